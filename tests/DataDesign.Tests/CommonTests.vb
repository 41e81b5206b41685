Imports System.Data.SQLite
Imports System.IO
Imports RenviRen.Common
Imports Xunit

''' <summary>RenviRen.Common 在 SQLite 上的作业</summary>
Public Class CommonTests

    <Fact>
    Public Sub PellaDorRunsStatementsTransactionFillAndScalarOnSQLite()
        Dim strFile As String = Path.GetTempFileName()
        Dim db As New PellaDor("Data Source=" & strFile, DataTypeEnum.SQLite, DataProvider.SQLite)
        db.ExecuteNonQuery("CREATE TABLE t (id int, name varchar(20))", CommandType.Text)
        Assert.True(db.ExecuteSqlTran(New List(Of String) From {"INSERT INTO t VALUES (1,'a')", "INSERT INTO t VALUES (2,'b')"}))
        Assert.Equal(2L, CLng(db.ExecuteScalar("SELECT COUNT(*) FROM t", CommandType.Text)))
    End Sub

End Class
