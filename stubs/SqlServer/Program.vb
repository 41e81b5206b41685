' A stand-in for Microsoft SQL Server written for this project: the console program.
' Usage: SqlServer.exe PORT DATAFOLDER USER PASSWORD [SCRIPT.sql ...]
' It runs the scripts first (as sqlcmd -i does: a line holding only GO ends a batch), then serves
' TDS on 127.0.0.1:PORT, one thread per connection.
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

''' <summary>
''' The console program: runs the scripts, then accepts connections.
''' </summary>
Module Program
    ''' <summary>
    ''' The one login the stand-in accepts.
    ''' </summary>
    Public UserName As String
    Public Password As String

    ''' <summary>
    ''' Starts the stand-in; it runs until it is stopped.
    ''' </summary>
    Function Main(ByVal args As String()) As Integer
        If args.Length < 4 Then
            Console.Error.WriteLine("usage: SqlServer.exe PORT DATAFOLDER USER PASSWORD [SCRIPT.sql ...]")
            Return 2
        End If
        Session.DataFolder = Path.GetFullPath(args(1))
        Directory.CreateDirectory(Session.DataFolder)
        UserName = args(2)
        Password = args(3)
        Dim intFailed As Integer = 0
        For Each strScript As String In args.Skip(4)
            intFailed += RunScript(strScript)
        Next
        Dim objListener As New TcpListener(IPAddress.Loopback, CInt(args(0)))
        objListener.Start()
        Console.WriteLine($"SQL Server stand-in listening on 127.0.0.1:{args(0)}, data in {Session.DataFolder}" & If(intFailed > 0, $" ({intFailed} script batches failed)", ""))
        Do
            Dim objThread As New Thread(AddressOf Serve) With {.IsBackground = True}
            objThread.Start(objListener.AcceptTcpClient())
        Loop
    End Function

    ''' <summary>
    ''' Serves one accepted client until it goes.
    ''' </summary>
    Sub Serve(ByVal objClient As Object)
        Using objTcpClient As TcpClient = CType(objClient, TcpClient)
            objTcpClient.NoDelay = True
            Call New TdsConnection(objTcpClient).Run()
        End Using
    End Sub

    ''' <summary>
    ''' Runs a T-SQL script file batch by batch; returns how many batches failed.
    ''' </summary>
    Function RunScript(ByVal strFile As String) As Integer
        Dim objSession As New Session()
        Dim objBatch As New Text.StringBuilder
        Dim intFailed As Integer = 0
        For Each strLine As String In File.ReadAllLines(strFile).Concat({"GO"})
            If strLine.Trim().ToUpperInvariant() <> "GO" Then
                objBatch.AppendLine(strLine)
                Continue For
            End If
            SyncLock Session.Lock
                For Each objResult As StatementResult In objSession.Exec(objBatch.ToString(), Nothing)
                    If objResult.ErrorInfo IsNot Nothing Then
                        Console.Error.WriteLine($"{strFile}: Msg {objResult.ErrorInfo.Number}, Level {objResult.ErrorInfo.ErrorClass}: {objResult.ErrorInfo.Message}")
                        intFailed += 1
                    End If
                Next
            End SyncLock
            objBatch.Clear()
        Next
        objSession.Close()
        Return intFailed
    End Function
End Module
