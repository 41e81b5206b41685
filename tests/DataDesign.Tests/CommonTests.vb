Imports System.Data.Odbc
Imports System.Data.SQLite
Imports System.IO
Imports RenviRen.Common
Imports Xunit

''' <summary>RenviRen.Common 在 SQLite 文件与 ODBC（unixODBC 的 SQLite3 驱动）上的作业</summary>
Public Class CommonTests

    ''' <summary>
    ''' Path.GetTempFileName gives a new empty file on each call, so every test gets its own
    ''' database holding only the Item table.
    ''' </summary>
    Private Shared Function NewSQLite() As PellaDor
        Dim db As New PellaDor("Data Source=" & Path.GetTempFileName(), DataTypeEnum.SQLite, DataProvider.SQLite)
        db.ExecuteNonQuery("CREATE TABLE Item (Id int, Name varchar(20))", CommandType.Text)
        Return db
    End Function

    <Fact>
    Public Sub SQLiteRunsStatementsTransactionFillScalarExistsAndMaxId()
        Dim db As PellaDor = NewSQLite()
        Assert.True(db.ExecuteSqlTran(New List(Of String) From {"INSERT INTO Item VALUES (1,'a')", "INSERT INTO Item VALUES (7,'b')"}))
        Dim ds As New DataSet
        db.FillDataset(ds, "Item", "SELECT Id, Name FROM Item ORDER BY Id", CommandType.Text)
        Assert.Equal("b", ds.Tables("Item").Rows(1)("Name"))
        ' SQLite's COUNT(*) comes back as a 64-bit integer, hence 2L and CLng rather than CInt.
        Assert.Equal(2L, CLng(db.ExecuteScalar("SELECT COUNT(*) FROM Item", CommandType.Text)))
        ' Exists takes SQLiteParameter values. A name that matches a row gives True, and "z",
        ' which matches none, gives False.
        Assert.True(db.Exists("SELECT Id FROM Item WHERE Name=@Name", New SQLiteParameter() {New SQLiteParameter("@Name", "a")}))
        Assert.False(db.Exists("SELECT Id FROM Item WHERE Name=@Name", New SQLiteParameter() {New SQLiteParameter("@Name", "z")}))
        ' The rows hold Ids 1 and 7, so 8 shows that GetMaxID works from the largest Id and not
        ' from the row count of 2.
        Assert.Equal(8, db.GetMaxID("Id", "Item"))
    End Sub

    <Fact>
    Public Sub CommandListIsRolledBackWhenAStatementChangesTooFewRows()
        Dim db As PellaDor = NewSQLite()
        ' The INSERT changes 1 row as required. The UPDATE matches no row (there is no Id 99), so
        ' it changes 0, fewer than its ChangeRowCount of 1.
        Dim commands As New List(Of SqlCommandInfo) From {
            New SqlCommandInfo With {.CommandText = "INSERT INTO Item VALUES (@Id, 'a')", .ChangeRowCount = 1,
                                     .Parameters = New SQLiteParameter() {New SQLiteParameter("@Id", 1)}},
            New SqlCommandInfo With {.CommandText = "UPDATE Item SET Name='x' WHERE Id=99", .ChangeRowCount = 1}}
        ' False is expected for the whole list. A COUNT of 0 afterwards shows that the INSERT run
        ' before the failing UPDATE was undone too.
        Assert.False(db.ExecuteSqlTran(commands))
        Assert.Equal(0L, CLng(db.ExecuteScalar("SELECT COUNT(*) FROM Item", CommandType.Text)))
    End Sub

    <Fact>
    Public Sub OdbcCommitsBothKindsOfStatementListAndAScript()
        ' An ODBC connect string naming the SQLite3 driver. Parameters here bind to positional ?
        ' markers, so the "Id" names are not matched against the SQL text.
        Dim db As New PellaDor("Driver=SQLite3;Database=" & Path.GetTempFileName(), DataTypeEnum.SQLite, DataProvider.ODBC)
        db.ExecuteNonQuery("CREATE TABLE Item (Id int, Name varchar(20))", CommandType.Text)
        Dim script As String = Path.GetTempFileName()
        ' Two INSERTs separated by a line holding only GO. The one parameter array passed below
        ' supplies Id 3 to both.
        File.WriteAllText(script, "INSERT INTO Item VALUES (?, 'c')" & vbLf & "GO" & vbLf & "INSERT INTO Item VALUES (?, 'd')" & vbLf)
        db.ExecuteScript(script, New OdbcParameter() {New OdbcParameter("Id", 3)})
        Assert.True(db.ExecuteSqlTran(New List(Of String) From {"INSERT INTO Item VALUES (1,'a')"}))
        Assert.True(db.ExecuteSqlTran(New List(Of SqlCommandInfo) From {
            New SqlCommandInfo With {.CommandText = "INSERT INTO Item VALUES (?, 'b')", .ChangeRowCount = 1,
                                     .Parameters = New OdbcParameter() {New OdbcParameter("Id", 2)}}}))
        Dim ds As New DataSet
        db.FillDataset(ds, "Item", "SELECT Id, Name FROM Item ORDER BY Id", CommandType.Text)
        ' Four rows are expected: Id 1 'a', Id 2 'b', and two rows with Id 3 ('c' and 'd') from
        ' the script. That shows both script parts ran.
        Assert.Equal(4, ds.Tables("Item").Rows.Count)
        ' Row 1 is Id 2, so "b" shows that the parameter in the command-list form was bound.
        Assert.Equal("b", ds.Tables("Item").Rows(1)("Name"))
    End Sub

End Class
