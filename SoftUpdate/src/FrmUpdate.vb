Imports System.Net
Imports System.IO
Imports System.Xml


Public Class FrmUpdate

    ''' <summary>
    ''' Installed version, read from the local config's VerId node; the web list is searched under a
    ''' node named "v" plus this string.
    ''' </summary>
    Dim strOldVerID As String
    ''' <summary>
    ''' Version from the downloaded list's VerID node. Note that the XPath names differ in case
    ''' ("VerId" locally, "VerID" on the web) and XPath matching is case-sensitive.
    ''' </summary>
    Dim strNewVerID As String
    Dim strSoftName As String
    ''' <summary>
    ''' Local file name for the downloaded update list; it is appended to strUpdateHttp to form
    ''' strXmlFileHttp.
    ''' </summary>
    Dim strXmlFileName As String
    Dim strUpdateHttp As String
    Dim strXmlFileHttp As String
    ''' <summary>
    ''' Compared case-insensitively by CheckProcess against Process.ProcessName, which carries no
    ''' ".exe" extension, so the configured value must omit it.
    ''' </summary>
    Dim strProcessName As String
    Dim objLocalXML As XmlDocument
    Dim objWebXML As XmlDocument
    Dim intFileCount As Int32 = 0
    ''' <summary>
    ''' Path relative to the application folder that is started after a successful update; an empty
    ''' value means nothing is launched.
    ''' </summary>
    Dim strRunFile As String
    ''' <summary>
    ''' Set True only at the very end of GetUpdateMessage, so btnUpdate_Click can tell whether the
    ''' whole file list was built.
    ''' </summary>
    Dim blnIsUpdate As Boolean = False

    ''' <summary>
    ''' Declared WithEvents so each new WebClient assigned here is wired to
    ''' MyClient_DownloadFileCompleted, which ends UpdateSoft's wait loop.
    ''' </summary>
    Private WithEvents MyClient As WebClient

    Private strDownFileName As String
    Private strFileUri As String
    Private longFileSize As Long
    ''' <summary>
    ''' Polled by UpdateSoft's wait loop: set False before each async download and set True by the
    ''' completion handler.
    ''' </summary>
    Private blnDownCompleted As Boolean = True
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Windows.Forms.Application.Exit()
    End Sub

    ''' <summary>
    ''' Raising the connection limit lifts the framework's default cap on simultaneous connections
    ''' per host before any download starts.
    ''' </summary>
    Private Sub FrmUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '设置系统的最大连接数为100
        ServicePointManager.DefaultConnectionLimit = 100
        '读取本地XML软件升级控制文件
        LoadUpdateConfigFile()


    End Sub
    ''' <summary>
    ''' Fills the fields that GetUpdateMessage depends on, from UpdateConfig.xml in the application
    ''' folder. On the first missing node it shows a message and returns, leaving the later fields
    ''' Nothing.
    ''' </summary>
    Private Sub LoadUpdateConfigFile()
        Dim objNode As XmlNode = Nothing
        Try
            If File.Exists(My.Application.Info.DirectoryPath & "\UpdateConfig.xml") = False Then
                MsgBox("找不到软件更新配置文件。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Exit Sub
            End If

            objLocalXML = New XmlDocument
            objLocalXML.Load(My.Application.Info.DirectoryPath & "\UpdateConfig.xml")


            '获取软件名称
            objNode = objLocalXML.SelectSingleNode("//SoftName")

            If objNode Is Nothing Then
                MsgBox("获取软件的名称失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Exit Sub
            Else
                strSoftName = objNode.InnerText
                lblSoftName.Text = strSoftName
            End If

            '获取软件进程名称
            objNode = objLocalXML.SelectSingleNode("//ProcessName")
            If objNode Is Nothing Then
                MsgBox("获取软件的进程名称失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Exit Sub
            Else
                strProcessName = objNode.InnerText

            End If

            '获取软件版本号
            objNode = objLocalXML.SelectSingleNode("//VerId")
            If objNode Is Nothing Then
                MsgBox("获取软件的版本号失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Exit Sub
            Else
                strOldVerID = objNode.InnerText
                lblOldVerID.Text = strOldVerID
            End If

            '获取软件更新信息文件名称
            objNode = objLocalXML.SelectSingleNode("//XmlFileName")
            If objNode Is Nothing Then
                MsgBox("获取软件更新信息文件名称失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Exit Sub
            Else
                strXmlFileName = objNode.InnerText
            End If

            '获取网络上软件更新信息文件的位置
            objNode = objLocalXML.SelectSingleNode("//UpdateHttp")
            If objNode Is Nothing Then
                MsgBox("获取软件更新网址失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Exit Sub
            Else
                strUpdateHttp = objNode.InnerText
                ' Plain concatenation with no separator added, so UpdateHttp must end with "/" for
                ' the list file name to land in the right place.
                strXmlFileHttp = strUpdateHttp & strXmlFileName
            End If

        Catch MyEx As Exception
            MsgBox(MyEx.Message & vbCrLf & MyEx.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
            btnExit.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Downloads the update list and compares versions. For the entry under node v&lt;old
    ''' version&gt; it validates every file's paths and fills dbgFile, one row per file. Every
    ''' failure exits before blnIsUpdate is set, so UpdateSoft is never reached.
    ''' </summary>
    Private Sub GetUpdateMessage()
        Dim objNode As XmlNode = Nothing
        Try
            ' Deleting any earlier copy first means the File.Exists check below can only succeed
            ' on a file this call actually downloaded.
            If File.Exists(My.Application.Info.DirectoryPath & "\" & strXmlFileName) = True Then
                File.Delete(My.Application.Info.DirectoryPath & "\" & strXmlFileName)
            End If
            MyClient = New WebClient
            MyClient.DownloadFile(strXmlFileHttp, My.Application.Info.DirectoryPath & "\" & strXmlFileName)
            If File.Exists(My.Application.Info.DirectoryPath & "\" & strXmlFileName) = False Then
                MsgBox("获取软件更新列表失败！", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Exit Sub
            End If
            objWebXML = New XmlDocument
            ' With no resolver, the web-supplied document cannot pull in external DTDs or entities
            ' while loading.
            objWebXML.XmlResolver = Nothing
            objWebXML.Load(My.Application.Info.DirectoryPath & "\" & strXmlFileName)

            '获取网络上的软件的版本号
            objNode = objWebXML.SelectSingleNode("//VerID")
            If objNode Is Nothing Then
                MsgBox("获取新的软件版本号失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Exit Sub
            Else
                ' The comparison below uses System.Version, which compares components numerically:
                ' "1.10" is newer than "1.9", though a string comparison would say otherwise. A
                ' malformed string throws and lands in the Catch.
                strNewVerID = objNode.InnerText
                lblNewVerID.Text = strNewVerID
            End If

            '判断新版本和旧版本的大小 
            If New Version(strNewVerID) > New Version(strOldVerID) Then
                If MsgBox("检测软件的新版本[版本号:" & strNewVerID & "],是否更新软件", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "请选择") <> MsgBoxResult.Yes Then
                    Exit Sub
                Else

                End If
            Else
                ' When the web version is not newer, the whole application exits rather than just
                ' returning.
                MsgBox("软件已经是最新版本不需要更新。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "信息提示")
                Windows.Forms.Application.Exit()
                Exit Sub
            End If

            '获取软件更新的文件数
            objNode = objWebXML.SelectSingleNode("//v" & strOldVerID & "/FileCount")
            If objNode Is Nothing Then
                MsgBox("获取更新文件数量失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Exit Sub
            Else
                ' CInt throws on non-numeric text and is handled by the Catch. A count of 0 leaves
                ' the grid empty, yet the update still proceeds.
                intFileCount = CInt(objNode.InnerText)
                lblFileCount.Text = objNode.InnerText
            End If

            '获取更新运行文件
            objNode = objWebXML.SelectSingleNode("//v" & strOldVerID & "/RunFile")
            If objNode Is Nothing Then
                MsgBox("获取更新运行文件失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Exit Sub
            Else
                strRunFile = objNode.InnerText
            End If
            ' An empty RunFile skips this check. Any other value must resolve inside the
            ' application folder, so "..\x.exe" is refused.
            If strRunFile.Length > 0 AndAlso Not IsInsideFolder(My.Application.Info.DirectoryPath, My.Application.Info.DirectoryPath & "\" & strRunFile) Then
                MsgBox("更新运行文件位置无效。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Exit Sub
            End If

            '获取软件更新的信息
            Dim objRow As DataGridViewRow = Nothing
            Dim strFileName As String = ""
            Dim strUpdateVer As String = ""
            Dim strFileURL As String = ""
            Dim strFileSavePath As String = ""
            dbgFile.Rows.Clear()

            ' File entries are numbered from 1 as nodes File1, File2 … FileN under v<old version>.
            ' Each must have FileName, VerID, FileURL and FileSave.
            For intTmp As Int32 = 1 To intFileCount

                objNode = objWebXML.SelectSingleNode("//v" & strOldVerID & "/File" & intTmp.ToString & "/FileName")
                If objNode Is Nothing Then
                    MsgBox("获取第" & intTmp.ToString & "个更新文件名称失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                    Exit Sub
                Else
                    strFileName = objNode.InnerText
                End If

                objNode = objWebXML.SelectSingleNode("//v" & strOldVerID & "/File" & intTmp.ToString & "/VerID")
                If objNode Is Nothing Then
                    MsgBox("获取第" & intTmp.ToString & "个更新文件版本号失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                    Exit Sub
                Else
                    strUpdateVer = objNode.InnerText
                End If


                objNode = objWebXML.SelectSingleNode("//v" & strOldVerID & "/File" & intTmp.ToString & "/FileURL")
                If objNode Is Nothing Then
                    MsgBox("获取第" & intTmp.ToString & "个更新文件下载地址失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                    Exit Sub
                Else
                    strFileURL = objNode.InnerText
                End If


                objNode = objWebXML.SelectSingleNode("//v" & strOldVerID & "/File" & intTmp.ToString & "/FileSave")
                If objNode Is Nothing Then
                    MsgBox("获取第" & intTmp.ToString & "个更新文件保存位置失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                    Exit Sub
                Else
                    ' No separator is inserted, so FileSave must start and end with "\". For
                    ' example, "C:\App" & "\bin\" gives "C:\App\bin\", and the file name is
                    ' appended later.
                    strFileSavePath = My.Application.Info.DirectoryPath & objNode.InnerText
                End If

                ' The file name must stay inside UpdateTemp, and the final save path must stay
                ' inside the application folder. Either check failing aborts the whole list.
                If Not IsInsideFolder(My.Application.Info.DirectoryPath & "\UpdateTemp", My.Application.Info.DirectoryPath & "\UpdateTemp\" & strFileName) _
                    OrElse Not IsInsideFolder(My.Application.Info.DirectoryPath, strFileSavePath & strFileName) Then
                    MsgBox("第" & intTmp.ToString & "个更新文件保存位置无效。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                    Exit Sub
                End If


                ' Values are added by position. UpdateSoft reads the cells by the names FileName,
                ' FileURL, FileStatus and SavePath, so the grid's column order must line up with
                ' this call.
                dbgFile.Rows.Add(intTmp.ToString, strFileName, strUpdateVer, "未下载", strFileURL, strFileSavePath)

            Next
            dbgFile.Refresh()
            blnIsUpdate = True
            btnUpdate.Enabled = True
            MyClient.CancelAsync()
            MyClient.Dispose()
            MyClient = Nothing

        Catch MyEx As Exception
            MsgBox(MyEx.Message & vbCrLf & MyEx.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
            btnExit.Enabled = True
        Finally
            If Not MyClient Is Nothing Then
                MyClient.Dispose()
                MyClient = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Downloads each grid row's file into UpdateTemp, copies every file to its save path, then
    ''' optionally launches RunFile. It refuses to run while the target process is alive, so files
    ''' in use are not overwritten.
    ''' </summary>
    Private Sub UpdateSoft()
        Try
            If CheckProcess(strProcessName) = True Then
                MsgBox("请先关闭软件系统，再更新软件。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "信息提示")
                Exit Sub
            End If
            btnUpdate.Enabled = False
            '获取软件主目录
            Dim strMainPath As String = My.Application.Info.DirectoryPath
            Dim strFileUsePath As String = ""
            Dim strUpdateTempPath As String = strMainPath & "\UpdateTemp"
            Dim intDownTmp As Long = 0
            Dim objRequest As WebRequest = Nothing
            Dim objCurrentRow As DataGridViewRow = Nothing
            Dim objResponse As WebResponse = Nothing
            If Directory.Exists(strUpdateTempPath) = False Then
                Directory.CreateDirectory(strUpdateTempPath)
            End If

            ' The files are downloaded one at a time: each iteration waits for its download to
            ' finish before starting the next.
            For intTmp As Int32 = 0 To dbgFile.RowCount - 1

                objCurrentRow = dbgFile.Rows(intTmp)
                strDownFileName = CStr(objCurrentRow.Cells("FileName").Value)
                strFileUri = objCurrentRow.Cells("FileURL").Value.ToString

                ' A separate request is made only to read ContentLength, which sizes the progress
                ' bar and the "KB" total.
                objRequest = WebRequest.Create(strFileUri)
                objResponse = objRequest.GetResponse
                longFileSize = objResponse.ContentLength()

                intDownTmp = 0
                lblDownLoadMsg.Text = String.Format("正在下载:{0}", strDownFileName)
                lblDownLoadMsg.Refresh()
                pbDownLoad.Maximum = CInt(longFileSize)
                ' This must be reset before DownloadFileAsync; otherwise the wait loop below would
                ' see the previous file's True and exit at once.
                blnDownCompleted = False

                MyClient = New WebClient
                MyClient.DownloadFileAsync(New Uri(strFileUri), strUpdateTempPath & "\" & strDownFileName)
                ' The loop polls the partial file's size for progress. Application.DoEvents keeps
                ' the form responsive and lets the completion event be raised, which flips
                ' blnDownCompleted and ends the loop.
                While blnDownCompleted = False
                    If File.Exists(My.Application.Info.DirectoryPath & "\UpdateTemp\" & strDownFileName) = True Then
                        intDownTmp = My.Computer.FileSystem.GetFileInfo(My.Application.Info.DirectoryPath & "\UpdateTemp\" & strDownFileName).Length
                        ' Sizes are divided by 1000, not 1024. For example, 250000 bytes shows as
                        ' 250KB.
                        lblDownLoadMsg.Text = String.Format("正在下载:{0},已下载:{1}KB/{2}KB ", strDownFileName, intDownTmp / 1000, longFileSize / 1000)
                        lblDownLoadMsg.Refresh()
                        pbDownLoad.Value = CInt(intDownTmp)
                    End If
                    Application.DoEvents()
                End While
                objCurrentRow.Cells("FileStatus").Value = "下载完成"
            Next

            lblDownLoadMsg.Text = "文件下载完成，正在更新软件..."
            btnCancel.Enabled = False
            '拷贝软件文件
            For Each objCurrentRow In dbgFile.Rows
                ' strDownFileName is reused here to hold the full temp path instead of a bare
                ' name.
                strDownFileName = strUpdateTempPath & "\" & objCurrentRow.Cells("FileName").Value
                strFileUsePath = objCurrentRow.Cells("SavePath").Value & objCurrentRow.Cells("FileName").Value
                ' The overwrite flag replaces the installed file; the temp copy is removed only
                ' after a successful copy.
                File.Copy(strDownFileName, strFileUsePath, True)
                File.Delete(strDownFileName)
            Next

            lblDownLoadMsg.Text = "软件更新完成"

            ' A missing or empty RunFile leaves the form open after the update. Otherwise the
            ' program starts and this updater exits.
            If strRunFile Is Nothing Then

            Else
                If strRunFile.Length < 1 Then
                Else
                    System.Diagnostics.Process.Start(Path.Combine(strMainPath, strRunFile))
                    Windows.Forms.Application.Exit()
                End If
            End If

        Catch MyEx As Exception
            MsgBox(MyEx.Message & vbCrLf & MyEx.StackTrace, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
            btnExit.Enabled = True
        End Try


    End Sub


    ''' <summary>
    ''' The event is raised once per async download. It is the only place that ends UpdateSoft's
    ''' wait loop.
    ''' </summary>
    Private Sub MyClient_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs) Handles MyClient.DownloadFileCompleted
        blnDownCompleted = True
    End Sub

    ''' <summary>
    ''' The flag is cleared first so a stale True from an earlier click cannot start UpdateSoft
    ''' after a failed check.
    ''' </summary>
    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        blnIsUpdate = False
        GetUpdateMessage()
        If blnIsUpdate Then
            UpdateSoft()
        End If
    End Sub

    ''' <summary>
    ''' Checks whether strTarget resolves inside strBase after both are normalised with GetFullPath.
    ''' </summary>
    Private Function IsInsideFolder(ByVal strBase As String, ByVal strTarget As String) As Boolean
        ' The trailing separator keeps sibling folders out. For example, "C:\App" becomes
        ' "C:\App\", so "C:\AppOld\x" no longer matches.
        Dim strFullBase As String = Path.GetFullPath(strBase).TrimEnd(Path.DirectorySeparatorChar) & Path.DirectorySeparatorChar
        Dim strFullTarget As String = Path.GetFullPath(strTarget)
        ' Normalisation collapses "..", so "C:\App\..\x.dll" becomes "C:\x.dll" and fails the
        ' check. The ordinal comparison ignores case, matching Windows paths.
        Return strFullTarget.StartsWith(strFullBase, StringComparison.OrdinalIgnoreCase)
    End Function

    ''' <summary>
    '''  检查请求升级的软件是否在运行
    ''' </summary>
    Private Function CheckProcess(ByVal strProcessName As String) As Boolean
        Dim blnRunning As Boolean = False
        Dim NetProcess() As Process
        Dim SingleProcess As Process
        Try
            NetProcess = Process.GetProcesses
            If NetProcess.Length > 0 Then
                For Each SingleProcess In NetProcess
                    ' Both names are upper-cased before comparing, so "MyApp" matches "MYAPP". The
                    ' loop stops at the first match.
                    If String.Compare(SingleProcess.ProcessName.ToUpper, strProcessName.ToUpper) = 0 Then
                        blnRunning = True
                        Exit For
                    End If
                Next
            End If
        Catch Ex As Exception
            MsgBox(Ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
            ' When the process list cannot be read, the function reports not running, which lets
            ' the update continue.
            blnRunning = False
        End Try
        Return blnRunning

    End Function


End Class
