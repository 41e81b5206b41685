' RenviRen.Common used as a caller would: PellaDor on a SQLite file runs statements, a transaction,
' a fill and a scalar. Usage: Example.exe <database file> <name>=<amount> ...
Imports System.Data.SQLite
Imports RenviRen.Common

Module Program

    Function Main(ByVal args As String()) As Integer
        ' With fewer than two arguments the program prints usage and returns 1 before any database
        ' file is opened.
        If args.Length < 2 Then
            Console.WriteLine("usage: Example.exe <database file> <name>=<amount> ...")
            Return 1
        End If
        Dim db As New PellaDor("Data Source=" & args(0), DataTypeEnum.SQLite, DataProvider.SQLite)
        db.ExecuteNonQuery("CREATE TABLE IF NOT EXISTS Item (Name varchar(30), Amount int)", CommandType.Text)

        Dim commands As New List(Of SqlCommandInfo)
        For Each strArg As String In args.Skip(1)
            ' An argument without "=" fails when parts(1) is read, and a non-numeric amount makes
            ' CInt throw, in both cases before any insert runs.
            Dim parts() As String = strArg.Split("="c)
            commands.Add(New SqlCommandInfo With {
                .CommandText = "INSERT INTO Item (Name, Amount) VALUES (@Name, @Amount)",
                .ChangeRowCount = 1,
                .Parameters = New SQLiteParameter() {New SQLiteParameter("@Name", parts(0)), New SQLiteParameter("@Amount", CInt(parts(1)))}})
        Next
        db.ExecuteSqlTran(commands)

        Dim ds As New DataSet
        ' Rows from earlier runs stay in the file, so each name's total covers every run; for
        ' example, "a=2" now after "a=3" before prints "a: 5".
        db.FillDataset(ds, "Item", "SELECT Name, SUM(Amount) AS Total FROM Item GROUP BY Name ORDER BY Name", CommandType.Text)
        For Each row As DataRow In ds.Tables("Item").Rows
            Console.WriteLine("{0}: {1}", row("Name"), row("Total"))
        Next
        ' The scalar is the sum over all names, so it equals the sum of the totals printed above.
        Console.WriteLine("all: {0}", db.ExecuteScalar("SELECT SUM(Amount) FROM Item", CommandType.Text))
        Return 0
    End Function

End Module
