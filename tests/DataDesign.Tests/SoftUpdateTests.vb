' Runs the update dialog FrmUpdate end to end against a python3 http.server on loopback. Serve
' picks a free port, starts the server on a temp folder and rewrites UpdateConfig.xml in the test
' folder to point at it. PressUpdate then shows the form, calls its private click handler and
' gathers the message boxes. Each test writes update.xml into the served folder before a press,
' and both tests share UpdateConfig.xml on disk, so Serve must run before the first PressUpdate of
' each test.
Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

''' <summary>
''' FrmUpdate against a static HTTP server on 127.0.0.1. FrmUpdate reads UpdateConfig.xml and keeps
''' its files in My.Application.Info.DirectoryPath, the folder that tests/run.sh runs the tests from.
''' </summary>
Public Class SoftUpdateTests

    ''' <summary>
    ''' The folder that UpdateConfig.xml and the downloaded files go to, with any trailing "/" from
    ''' BaseDirectory removed.
    ''' </summary>
    Private Shared ReadOnly AppDir As String = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c)

    ''' <summary>Serves folder strRoot on a free port and writes an UpdateConfig.xml pointing at it.</summary>
    Private Shared Function Serve(strRoot As String) As Process
        ' Port 0 lets the OS pick a free port; the listener is stopped again so the server process
        ' can bind the same number.
        Dim listener As New Sockets.TcpListener(IPAddress.Loopback, 0)
        listener.Start()
        Dim intPort As Integer = CType(listener.LocalEndpoint, IPEndPoint).Port
        listener.Stop()
        ' Output is redirected so the server's request log stays off the test console; the caller
        ' kills the process.
        Dim server As Process = Process.Start(New ProcessStartInfo("python3", $"-m http.server {intPort} --bind 127.0.0.1 --directory {strRoot}") With {.UseShellExecute = False, .RedirectStandardError = True, .RedirectStandardOutput = True})
        ' Waits up to about 5 seconds (50 tries, 100 ms apart) for the server to accept a
        ' connection; if it never does, the loop ends and the test goes on.
        For i As Integer = 1 To 50
            Try
                Using c As New Sockets.TcpClient("127.0.0.1", intPort) : End Using
                Exit For
            Catch ex As Sockets.SocketException
                Threading.Thread.Sleep(100)
            End Try
        Next
        ' UpdateHttp ends in "/" so file names can be appended to it, and VerId 1.0.0 is the
        ' installed version that the server's listing is compared with.
        File.WriteAllText(Path.Combine(AppDir, "UpdateConfig.xml"),
            $"<UpdateConfig><SoftName>DataDesign</SoftName><ProcessName>DataDesign</ProcessName><VerId>1.0.0</VerId><XmlFileName>update.xml</XmlFileName><UpdateHttp>http://127.0.0.1:{intPort}/</UpdateHttp></UpdateConfig>")
        Return server
    End Function

    ''' <summary>Opens FrmUpdate, presses 更新 and returns the form and the message texts.</summary>
    Private Shared Function PressUpdate() As (Form As SoftUpdate.FrmUpdate, Messages As String)
        Dim frm As New SoftUpdate.FrmUpdate
        Using boxes As New MessageBoxes
            frm.Show()
            ' The handler is private, so it is found and invoked by reflection with a null sender,
            ' after the form has been shown.
            GetType(SoftUpdate.FrmUpdate).GetMethod("btnUpdate_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Nothing, EventArgs.Empty})
            ' Lets queued window messages run before the labels are read.
            Application.DoEvents()
            ' The tuple is built inside the Using block, so boxes.All is read before the message
            ' capture ends.
            Return (frm, boxes.All)
        End Using
    End Function

    <Fact>
    Public Sub UpdateDownloadsTheListedFilesAndCopiesThemIntoPlace()
        Dim strRoot As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim server As Process = Serve(strRoot)
        Try
            ' FileSave \UpdateTest\ is relative to the app folder, which must exist before the
            ' files are copied into it.
            Directory.CreateDirectory(Path.Combine(AppDir, "UpdateTest"))
            File.WriteAllText(Path.Combine(strRoot, "a.txt"), "first file")
            File.WriteAllText(Path.Combine(strRoot, "b.txt"), "second file")
            ' Reads back the URL that Serve wrote (the text between the UpdateHttp tags, item 1 of
            ' the split), so each FileURL uses the same port.
            Dim strUrl As String = File.ReadAllText(Path.Combine(AppDir, "UpdateConfig.xml")).Split({"<UpdateHttp>", "</UpdateHttp>"}, StringSplitOptions.None)(1)
            ' Newest version 1.0.1; the files sit under a node named after the installed version
            ' v1.0.0, which holds FileCount 2 and entries File1 and File2.
            File.WriteAllText(Path.Combine(strRoot, "update.xml"),
                $"<Update><VerID>1.0.1</VerID><v1.0.0><FileCount>2</FileCount><RunFile></RunFile>" &
                $"<File1><FileName>a.txt</FileName><VerID>1.0.1</VerID><FileURL>{strUrl}a.txt</FileURL><FileSave>\UpdateTest\</FileSave></File1>" &
                $"<File2><FileName>b.txt</FileName><VerID>1.0.1</VerID><FileURL>{strUrl}b.txt</FileURL><FileSave>\UpdateTest\</FileSave></File2></v1.0.0></Update>")

            Dim result = PressUpdate()

            Assert.Equal("1.0.1", result.Form.Controls.Find("lblNewVerID", True)(0).Text)
            Assert.Equal("first file", File.ReadAllText(Path.Combine(AppDir, "UpdateTest", "a.txt")))
            Assert.Equal("second file", File.ReadAllText(Path.Combine(AppDir, "UpdateTest", "b.txt")))
            Assert.Equal("软件更新完成", result.Form.Controls.Find("lblDownLoadMsg", True)(0).Text)
        Finally
            ' Killed in Finally so a failed assertion does not leave the server running.
            server.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub UpdateStopsWhenNothingIsNewerOrTheServerIsDown()
        Dim strRoot As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())).FullName
        Dim server As Process = Serve(strRoot)
        Try
            ' Same version as the installed 1.0.0, so nothing is newer.
            File.WriteAllText(Path.Combine(strRoot, "update.xml"), "<Update><VerID>1.0.0</VerID></Update>")
            Dim result = PressUpdate()
            Assert.Equal("软件已经是最新版本不需要更新。", result.Messages)
            ' Versions compare part by part: 1.0.9 is older than 1.0.10
            File.WriteAllText(Path.Combine(strRoot, "update.xml"), "<Update><VerID>1.0.9</VerID></Update>")
            Dim strConfig As String = Path.Combine(AppDir, "UpdateConfig.xml")
            ' Only VerId changes; UpdateHttp still points at the running server.
            File.WriteAllText(strConfig, File.ReadAllText(strConfig).Replace("<VerId>1.0.0<", "<VerId>1.0.10<"))
            Assert.Equal("软件已经是最新版本不需要更新。", PressUpdate().Messages)
        Finally
            server.Kill()
            ' Waiting for exit makes sure the port is closed before the next press.
            server.WaitForExit()
        End Try

        ' UpdateConfig.xml still names the dead port, so this press cannot reach a listing.
        Dim down = PressUpdate()
        Assert.NotEmpty(down.Messages)
        Assert.DoesNotContain("最新版本", down.Messages)
        ' No version was read, so the new-version label stays empty.
        Assert.Equal("", down.Form.Controls.Find("lblNewVerID", True)(0).Text)
    End Sub

End Class
