Imports DataDesign.DAL
Imports Xunit

''' <summary>The login window on the stand-in, and a new project made from a backup</summary>
Public Class LoginTests

    ''' <summary>Opens frmLogin, picks the project and presses 登录 with each password in turn</summary>
    Private Shared Function Login(strDatabase As String, ParamArray passwords() As String) As (Form As DataDesign.frmLogin, Messages As String)
        DataDesign.My.MySettings.Default.DatabaseName = "master"
        Dim frm As New DataDesign.frmLogin
        Using boxes As New MessageBoxes
            frm.Show()
            Windows.Forms.Application.DoEvents()
            frm.cmbProject.SelectedItem = "Project " & strDatabase
            frm.cmbOperatorId.SelectedValue = 1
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
        Assert.True(result.Form.FormResult, result.Messages)
        Assert.Equal(strDatabase, DataDesign.My.MySettings.Default.DatabaseName)
        Assert.Equal("admin", DataDesign.My.MyProject.Application.CurrentOperator.OperatorName)
    End Sub

    <Fact>
    Public Sub WrongPasswordsAreRefusedAndTheThirdTryEndsTheLogin()
        Dim strDatabase As String = StandIn.NewProject()
        Dim result = Login(strDatabase, "wrong", "wrong", "admin")
        Assert.False(result.Form.FormResult)
        Assert.Equal("您输入的密码验证失败！ | 您输入的密码验证失败！ | 您的登录次数超过了系统限制。", result.Messages)
    End Sub

    ''' <summary>Fills FrmNewProject as frmLogin's 新 opens it and presses 创建</summary>
    Private Shared Function CreateProject(strDatabase As String, strPassword As String) As String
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
        Dim strDatabase As String = "N" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Assert.Equal("设计方案创建成功.", CreateProject(strDatabase, "pw1"))
        Assert.Equal("Shop " & strDatabase, New DatabaseDAL(DataDesign.My.MyProject.Application.ServerDataInfo).GetProjectDatabaseList()(strDatabase))
        StandIn.UseDatabase(strDatabase)
        Assert.True(New OperatorDAL(DataDesign.My.MyProject.Application.ServerDataInfo).CheckPWD("pw1", 1))
    End Sub

    <Fact>
    Public Sub NewProjectRefusesAnExistingDatabase()
        Dim strExisting As String = StandIn.NewProject()
        Assert.Equal("数据库:" & strExisting & " 已经存在。", CreateProject(strExisting, "a"))
    End Sub

End Class
