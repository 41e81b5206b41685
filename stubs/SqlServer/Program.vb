' A stand-in for Microsoft SQL Server written for this project: the console program.
' Usage: SqlServer.exe PORT DATAFOLDER USER PASSWORD [SCRIPT.sql ...]
' It runs the scripts first (as sqlcmd -i does: a line holding only GO ends a batch), then serves
' TDS on 127.0.0.1:PORT, one thread per connection.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Module Program
    Public User As String, Pwd As String

    Function Main(args As String()) As Integer
        If args.Length < 4 Then
            Console.Error.WriteLine("usage: SqlServer.exe PORT DATAFOLDER USER PASSWORD [SCRIPT.sql ...]")
            Return 2
        End If
        Session.DataDir = Path.GetFullPath(args(1))
        Directory.CreateDirectory(Session.DataDir)
        User = args(2) : Pwd = args(3)
        Dim failed = 0
        For Each f In args.Skip(4)
            failed += RunScript(f)
        Next
        Dim l As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        l.Start()
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{args(0)}, data in {Session.DataDir}" & If(failed > 0, $" ({failed} script batches failed)", ""))
        Do
            Dim th As New Thread(AddressOf Serve) With {.IsBackground = True}
            th.Start(l.AcceptTcpClient())
        Loop
    End Function

    Sub Serve(c As Object)
        Using tc = CType(c, TcpClient)
            tc.NoDelay = True
            Call New TdsConn(tc).Run()
        End Using
    End Sub

    ''' <summary>Runs a T-SQL script file batch by batch; returns how many batches failed.</summary>
    Function RunScript(f As String) As Integer
        Dim ses As New Session(), batch As New Text.StringBuilder, failed = 0
        For Each line In File.ReadAllLines(f).Concat({"GO"})
            If line.Trim().ToUpperInvariant() <> "GO" Then batch.AppendLine(line) : Continue For
            SyncLock Session.Lock
                For Each r In ses.Exec(batch.ToString(), Nothing)
                    If r.Err IsNot Nothing Then Console.Error.WriteLine($"{f}: Msg {r.Err.Num}, Level {r.Err.Cls}: {r.Err.Message}") : failed += 1
                Next
            End SyncLock
            batch.Clear()
        Next
        ses.Close()
        Return failed
    End Function
End Module
