Imports System.Data.SqlClient
Imports RenviRen.Common
Imports Xunit

''' <summary>RenviRen.Common on the SQL Server stand-in: PellaDor over SqlClient, IDClass and ServerInfo</summary>
Public Class CommonServerTests

    <Fact>
    Public Sub SqlClientRunsStatementsTransactionsFillScalarAndReader()
        Dim strConnect As String = StandIn.Server(StandIn.NewProject()).GetConnectString
        Dim db As New PellaDor(strConnect, DataTypeEnum.SQLServer2000, DataProvider.SqlClient)
        db.ExecuteNonQuery("CREATE TABLE Item (Id int, Name varchar(20))", CommandType.Text)
        ' Both INSERTs run as one list, and ExecuteSqlTran returns True once they commit; the
        ' later checks count on exactly these two rows.
        Assert.True(db.ExecuteSqlTran(New List(Of String) From {"INSERT INTO Item VALUES (1,'a')", "INSERT INTO Item VALUES (2,'b')"}))
        ' ChangeRowCount = 1 states how many rows the UPDATE must change. CommonTests shows that a
        ' list in which a statement changes fewer rows returns False.
        Assert.True(db.ExecuteSqlTran(New List(Of SqlCommandInfo) From {
            New SqlCommandInfo With {.CommandText = "UPDATE Item SET Name=@Name WHERE Id=2", .ChangeRowCount = 1,
                                     .Parameters = New SqlParameter() {New SqlParameter("@Name", "c")}}}))
        Dim ds As New DataSet
        db.FillDataset(ds, "Item", "SELECT Id, Name FROM Item ORDER BY Id", CommandType.Text)
        ' ORDER BY Id makes Rows(1) the Id 2 row, so "c" shows that the @Name parameter reached
        ' the UPDATE.
        Assert.Equal("c", ds.Tables("Item").Rows(1)("Name"))
        Assert.Equal(2, CInt(db.ExecuteScalar("SELECT COUNT(*) FROM Item", CommandType.Text)))
        Using reader As IDataReader = db.ExecuteIDateReader("SELECT Name FROM Item WHERE Id=1", CommandType.Text)
            Assert.True(reader.Read())
            Assert.Equal("a", reader.GetString(0))
        End Using
        ' With Ids 1 and 2 stored, GetMaxID is expected to give 3, one past the largest Id.
        Assert.Equal(3, db.GetMaxID("Id", "Item"))
        Assert.True(db.TestConnect())
    End Sub

    <Fact>
    Public Sub IdClassHandsOutTheNextIdInEachFormat()
        Dim strConnect As String = StandIn.Server(StandIn.NewProject()).GetConnectString
        Dim day As New Date(2026, 3, 5)
        ' Each call builds a fresh IDClass named "Id" plus the enum's name. The other arguments
        ' are a number width of 4, prefix "P", station "S1" and the fixed day. Each format
        ' therefore uses its own name.
        Dim NewId = Function(kind As IdTypeEnum) New IDClass("Id" & kind.ToString, 4, kind, "P", "S1", day, strConnect, DataTypeEnum.SQLServer2000, DataProvider.SqlClient).GetNewID()
        Assert.Equal("0001", NewId(IdTypeEnum.NumOnly))
        ' The second NumOnly call must give 0002, so the count carries over between separate
        ' IDClass objects of the same name.
        Assert.Equal("0002", NewId(IdTypeEnum.NumOnly))
        Assert.Equal("202603050001", NewId(IdTypeEnum.DateNum))
        Assert.Equal("P202603050001", NewId(IdTypeEnum.PrefixDataNum))
        ' In the Sta formats, the station code "S1" sits between the date digits and the
        ' four-digit number. In the Prefix formats, "P" comes first.
        Assert.Equal("20260305S10001", NewId(IdTypeEnum.StaDateNum))
        Assert.Equal("P20260305S10001", NewId(IdTypeEnum.PrefixStaDateNum))
        Assert.Equal("P0001", NewId(IdTypeEnum.PrefixNum))
    End Sub

    <Fact>
    Public Sub ServerInfoTestsTheLoginAndNamesEachFailure()
        Dim info As ServerInfo = StandIn.Server("master")
        ' SqlConnectionStringBuilder parses the connect string so that only its DataSource is
        ' compared: tcp:, the loopback address and StandIn.Port.
        Assert.Equal("tcp:127.0.0.1," & StandIn.Port, New SqlConnectionStringBuilder(info.GetConnectString).DataSource)
        Assert.Equal(1, info.TestSQLConnection())
        info.UserPWD = "wrong"
        ' 1 means the login worked, and -2 is expected once only the password is wrong.
        Assert.Equal(-2, info.TestSQLConnection())
        info.DatabaseName = ""
        ' With the database name emptied and the password still wrong, the result is -1.
        Assert.Equal(-1, info.TestSQLConnection())
    End Sub

End Class
