Imports System.Windows.Forms
Imports DataDesign.DAL
Imports Xunit

''' <summary>The login window on the stand-in, and a new project made from a backup</summary>
Public Class LoginTests

    ''' <summary>Opens frmLogin, picks the project and presses 登录 with each password in turn</summary>
    Private Shared Function Login(strDatabase As String, ParamArray passwords() As String) As (Form As DataDesign.frmLogin, Messages As String)
        ' DatabaseName is set to master before the form opens. A successful login is then expected
        ' to replace it with the project database.
        DataDesign.My.MySettings.Default.DatabaseName = "master"
        Dim frm As New DataDesign.frmLogin
        Using boxes As New MessageBoxes
            frm.Show()
            ' DoEvents lets pending window messages run after Show, before the project and
            ' operator combos are set.
            Windows.Forms.Application.DoEvents()
            ' Projects are listed as "Project " plus the database name, and operator 1 is the
            ' admin used by the callers.
            frm.cmbProject.SelectedItem = "Project " & strDatabase
            frm.cmbOperatorId.SelectedValue = 1
            ' 登录 is pressed once per password, in the order given. The messages are read before
            ' the MessageBoxes block is disposed.
            For Each strPassword As String In passwords
                frm.txtOperatorPWD.Text = strPassword
                frm.btnLogin.PerformClick()
            Next
            Return (frm, boxes.All)
        End Using
    End Function

    <Fact>
    Public Sub OperatorLogsInToAProjectMadeFromABackup()
        Dim strDatabase As String = StandIn.NewProject()
        Dim result = Login(strDatabase, "admin")
        ' On failure, the recorded messages become the assertion's text.
        Assert.True(result.Form.FormResult, result.Messages)
        Assert.Equal(strDatabase, DataDesign.My.MySettings.Default.DatabaseName)
        Assert.Equal("admin", DataDesign.My.MyProject.Application.CurrentOperator.OperatorName)
    End Sub

    <Fact>
    Public Sub WrongPasswordsAreRefusedAndTheThirdTryEndsTheLogin()
        Dim strDatabase As String = StandIn.NewProject()
        ' The third try uses the right password, yet the two earlier failures make it the try that
        ' ends the login.
        Dim result = Login(strDatabase, "wrong", "wrong", "admin")
        Assert.False(result.Form.FormResult)
        Assert.Equal("您输入的密码验证失败！ | 您输入的密码验证失败！ | 您的登录次数超过了系统限制。", result.Messages)
    End Sub

    <Fact>
    Public Sub ConnectionSettingsOpenedByTheLoginAreTestedAndSaved()
        StandIn.UseDatabase("master")
        ' A wrong server, port and user make the login's first connection fail, which is what
        ' leads to the settings dialog being shown.
        With DataDesign.My.MySettings.Default
            .ServerName = "localhost"
            .PortId = "1"
            .UserId = "nobody"
        End With
        Using boxes As New MessageBoxes, settings As New Ticker(
                Sub()
                    For Each dlg As DataDesign.frmDatabaseType In Application.OpenForms.OfType(Of DataDesign.frmDatabaseType)().Where(Function(f) f.Visible).ToList()
                        dlg.txtServerName_1.Text = "127.0.0.1"
                        dlg.txtPort_1.Text = StandIn.Port.ToString
                        ' Windows login needs no user ID and is tried (the stand-in refuses it)
                        dlg.chkLoginMode_1.Checked = True
                        dlg.txtUserId_1.Text = ""
                        ' This first test, with Windows login and no user ID, gives the first
                        ' failure message. The wrong password gives the second, and the right one
                        ' gives success before Save and Exit.
                        dlg.btnTest.PerformClick()
                        dlg.chkLoginMode_1.Checked = False
                        dlg.txtUserId_1.Text = "sa"
                        dlg.txtUserPWD_1.Text = "wrong"
                        dlg.btnTest.PerformClick()
                        dlg.txtUserPWD_1.Text = StandIn.Password
                        dlg.btnTest.PerformClick()
                        dlg.btnSave.PerformClick()
                        dlg.btnExit.PerformClick()
                    Next
                End Sub), frm As New DataDesign.frmLogin
            frm.Show()
            Application.DoEvents()
            ' The expected messages, in order: the login offers to reset the connection, two
            ' failures, success, then the save.
            Assert.Equal("数据库连接失败，是否重新设置服务器连接参数？ | 数据库连接失败！请检查服务器名称、文件路径、用户ID、用户密码及端口是否设置正确。 | " &
                         "数据库连接失败！请检查服务器名称、文件路径、用户ID、用户密码及端口是否设置正确。 | " &
                         "数据库连接成功！请按[保存]将当前设置保存。 | 数据库设置保存成功。", boxes.All)
            ' Once the saved settings are used, the project list must include DataDesign.
            Assert.Contains("DataDesign", frm.cmbProject.Items.Cast(Of String)())
        End Using
        With DataDesign.My.MySettings.Default
            ' The saved settings must be those entered in the dialog, not the values set before
            ' the form opened.
            Assert.Equal("127.0.0.1 " & StandIn.Port & " sa", String.Join(" ", .ServerName, .PortId, .UserId))
        End With
    End Sub

    ''' <summary>Fills FrmNewProject as frmLogin's 新 opens it and presses 创建</summary>
    Private Shared Function CreateProject(strDatabase As String, strPassword As String) As String
        ' The backup file is fetched before the current database is switched to master for the
        ' create.
        Dim strBackup As String = StandIn.BackupFile()
        StandIn.UseDatabase("master")
        Using frm As New DataDesign.FrmNewProject, boxes As New MessageBoxes
            frm.Show()
            frm.txtDatabaseName.Text = strDatabase
            frm.txtProjectName.Text = "Shop " & strDatabase
            frm.txtBackupFile.Text = strBackup
            frm.txtDataPath.Text = IO.Path.GetTempPath()
            frm.txtOperatorPWD.Text = strPassword
            frm.btnSave.PerformClick()
            Return boxes.All
        End Using
    End Function

    <Fact>
    Public Sub NewProjectIsRestoredFromABackupAndListedWithItsPassword()
        ' The name is N plus the first 10 hex digits of a new Guid, so it cannot collide with an
        ' existing project database.
        Dim strDatabase As String = "N" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Assert.Equal("设计方案创建成功.", CreateProject(strDatabase, "pw1"))
        ' GetProjectDatabaseList, indexed by database name, gives the project name entered in the
        ' form.
        Assert.Equal("Shop " & strDatabase, New DatabaseDAL(DataDesign.My.MyProject.Application.ServerDataInfo).GetProjectDatabaseList()(strDatabase))
        StandIn.UseDatabase(strDatabase)
        ' Operator 1 of the new project must accept the password given at creation.
        Assert.True(New OperatorDAL(DataDesign.My.MyProject.Application.ServerDataInfo).CheckPWD("pw1", 1))
        ' The project record is read by its key when the table holds another
        Dim projects As New ProjectDAL(DataDesign.My.MyProject.Application.ServerDataInfo)
        Assert.True(projects.Insert(New DataDesign.Model.ProjectInfo With {.ProjectId = 2, .ProjectName = "Other", .ProjectTime = Now}))
        Dim project As New DataDesign.Model.ProjectInfo With {.ProjectId = 2}
        ' GetByKey fills the object passed in from its ProjectId and returns True when a record is
        ' found, so "Other" shows the record with key 2 was read.
        Assert.True(projects.GetByKey(project))
        Assert.Equal("Other", project.ProjectName)
    End Sub

    <Fact>
    Public Sub NewProjectRefusesAnExistingDatabase()
        Dim strExisting As String = StandIn.NewProject()
        ' Creating over an existing database is refused with a message naming that database.
        Assert.Equal("数据库:" & strExisting & " 已经存在。", CreateProject(strExisting, "a"))
    End Sub

End Class
