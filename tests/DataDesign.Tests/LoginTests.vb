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

    <Fact>
    Public Sub NewProjectIsRefusedOverAnExistingDatabase()
        Dim strDatabase As String = StandIn.NewProject()
        StandIn.UseDatabase("master")
        Assert.True(New DatabaseDAL(DataDesign.My.MyProject.Application.ServerDataInfo).CheckDatabaseName(strDatabase))
    End Sub

End Class
