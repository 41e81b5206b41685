' Runs the startup login dialog. Once the form is shown, it tests the saved database connection
' and offers the server-settings dialog if the test fails. It then lists the design projects found
' on the server. Picking a project rewrites the saved connection string and the shared application
' connection info, then loads that database's operators so one can be checked by password.
' FormResult tells the caller whether login succeeded, and failed password attempts are counted
' until the form closes itself.
Imports RenviRen.Common
Imports DataDesign.DAL

Public Class frmLogin


    ''' <summary>
    ''' Keys are database names and values are the project texts shown in cmbProject, added in index
    ''' order, so combo index i matches list position i.
    ''' </summary>
    Dim slDatabase As SortedList
    Dim dvOperator As DataView
    ''' <summary>
    ''' Set True only after OperatorLogin succeeds; exiting or hitting the attempt limit leaves it
    ''' False.
    ''' </summary>
    Friend FormResult As Boolean = False
    Dim m_Operator As OperatorDAL
    ''' <summary>
    ''' Counts wrong passwords only; the login handlers refuse further tries once it reaches 2.
    ''' </summary>
    Dim intLoginTime As Integer = 0

#Region "登陆窗体加载 显示 "

    ''' <summary>
    ''' 加载登陆窗体
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ''这里不处理内容，防止多次加载
    End Sub


    ''' <summary>
    ''' 初始化
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitForm()
        ' Nothing means the connection test passed; any string is the error message returned by
        ' CheckDataSetting.
        Dim strOK As String = Nothing

        '先检查数据库连接
        strOK = CheckDataSetting()
        If Not strOK Is Nothing Then
            ' Yes opens the server settings dialog, and No ends the application, because nothing
            ' can load without a connection.
            If MsgBox("数据库连接失败，是否重新设置服务器连接参数？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "请选择") = MsgBoxResult.Yes Then
                SetDataType()
            Else
                Application.Exit()
            End If
        Else
            ''加载方案
            LoadProject()
        End If

    End Sub

    ''' <summary>
    ''' 设置数据库连接类型
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetDataType()
        Dim frmDataMode As frmDatabaseType
        Dim strOK As String = Nothing
        frmDataMode = New frmDatabaseType
        frmDataMode.ShowDialog()
        ' Re-tests only when the settings dialog reports a save; cancelling leaves the form and
        ' project list as they were.
        If frmDataMode.IsSave = True Then
            strOK = CheckDataSetting()
            If Not strOK Is Nothing Then
                MsgBox("数据库连接失败！", MsgBoxStyle.Exclamation, "出错了")
                Application.Exit()
                Exit Sub
            End If
            ''加载方案
            LoadProject()
        End If
        frmDataMode.Dispose()
    End Sub

    ''' <summary>
    ''' 检查数据库设置，以及数据库连接
    ''' </summary>
    ''' <remarks></remarks>
    Private Function CheckDataSetting() As String
        Dim objSvrInfo As ServerInfo
        Dim strresult As String = Nothing
        objSvrInfo = New ServerInfo
        Try
            With objSvrInfo
                .DatabaseName = My.Settings.DatabaseName
                .DataType = My.Settings.DataType
                .SecurityMode = My.Settings.LoginMode
                .ServerName = My.Settings.ServerName
                .UserID = My.Settings.UserId
                .UserPWD = My.Settings.UserPWD
                ' IIf picks the port only when UsePort is set, otherwise 0.
                .TcpPort = IIf(My.Settings.UsePort, My.Settings.PortId, 0)

                ' Any result below 1 is treated as failure, and nothing is saved in that case.
                If .TestSQLConnection < 1 Then
                    strresult = "服务器连接失败,请检查服务器名称、用户名称、用户密码及登录方式是否正确。"
                Else
                    ' On success the connection string is persisted and copied into the shared
                    ' ServerDataInfo, which every DAL object in this form is built from.
                    My.Settings.SqlConnectString = .GetConnectString
                    My.Application.ServerDataInfo.ConnectString = My.Settings.SqlConnectString
                    My.Application.ServerDataInfo.DataType = My.Settings.DataType
                    My.Application.ServerDataInfo.ProviderType = My.Settings.ProvidType
                    My.Settings.Save()
                End If
            End With
            My.Application.ServerInfo = objSvrInfo
        Catch ex As Exception
            My.Application.ShowError(ex)
            strresult = ex.Message
        Finally
            objSvrInfo = Nothing
        End Try
        Return strresult
    End Function

    ''' <summary>
    ''' 加载设计方案
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadProject()
        ' Uses the shared connection info, so CheckDataSetting must have succeeded first.
        Dim objDatabaseData As New DAL.DatabaseDAL(My.Application.ServerDataInfo)
        Dim intX As Integer
        Try
            slDatabase = objDatabaseData.GetProjectDatabaseList
            ' With no projects, both combos are cleared so no stale operators stay selectable.
            If slDatabase.Count < 1 Then
                cmbProject.Items.Clear()
                cmbOperatorId.DataSource = Nothing
                cmbOperatorId.Items.Clear()
                If MsgBox("服务器不存在数据设计方案，是否新一个方案？", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "请选择") = MsgBoxResult.Yes Then
                    ''新方案
                    NewProject()
                    Exit Sub
                End If
            Else
                ''设置当前方案
                cmbProject.Items.Clear()
                ' Clearing first resets SelectedIndex to -1, which the selection handler ignores.
                For intX = 0 To slDatabase.Count - 1
                    cmbProject.Items.Add(slDatabase.GetByIndex(intX))
                Next
            End If
        Catch ex As Exception
            My.Application.ShowError(ex)
        Finally
            objDatabaseData = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 加载操作员
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadOperator()
        m_Operator = New OperatorDAL(My.Application.ServerDataInfo)
        Try
            With m_Operator
                ' Loads operators into the shared MainDS under the table name that the DataView
                ' below reads.
                .Fill(My.Application.MainDS, "OperatorInfo", True)
            End With
            dvOperator = New DataView(My.Application.MainDS.Tables("OperatorInfo"))
            ' The combo shows OperatorName while SelectedValue yields the OperatorId used by
            ' OperatorLogin.
            cmbOperatorId.DataSource = dvOperator
            cmbOperatorId.DisplayMember = "OperatorName"
            cmbOperatorId.ValueMember = "OperatorId"
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try

    End Sub
#End Region

#Region "登陆方案"

    ''' <summary>
    ''' 操作员登陆
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function OperatorLogin() As Boolean
        Dim blnResult As Boolean
        Dim intid As Integer
        m_Operator = New DAL.OperatorDAL(My.Application.ServerDataInfo)
        intid = CInt(cmbOperatorId.SelectedValue)
        blnResult = False
        Try
            ' An empty selection returns False without counting as a failed attempt.
            If cmbOperatorId.SelectedValue Is Nothing OrElse cmbOperatorId.SelectedValue.ToString.Length < 1 Then
                MsgBox("请选择要登录的操作员.", MsgBoxStyle.Information, "操作提示")
                cmbOperatorId.Focus()
                Exit Function
            Else
                ' The password is verified first, and only then is the operator record loaded into
                ' CurrentOperator; a failed load also returns False.
                If m_Operator.CheckPWD(txtOperatorPWD.Text, intid) = True Then
                    If m_Operator.GetByKey(My.Application.CurrentOperator, intid) = False Then
                        MsgBox("获取操作员资料出错.", MsgBoxStyle.Exclamation, "出错了")
                        Exit Function
                    End If
                Else
                    MsgBox("您输入的密码验证失败！", MsgBoxStyle.Exclamation, "验证失败")
                    ' For example, two wrong passwords raise this to 2, and the next click or
                    ' Enter shows the limit message and closes the form.
                    intLoginTime = intLoginTime + 1
                    Exit Function
                End If
            End If
            blnResult = True
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
        Return blnResult
    End Function

#End Region

#Region "选择事件"

    ''' <summary>
    ''' 选择方案
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmbProject_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbProject.SelectedIndexChanged
        ' Guards against -1, which occurs when the items are cleared.
        If cmbProject.SelectedIndex >= 0 Then
            If slDatabase.Count > 0 Then
                ' The key at the combo's index is the database name, which is saved as the current
                ' database.
                My.Settings.DatabaseName = slDatabase.Keys(cmbProject.SelectedIndex).ToString
                '保存当前设置的数据库连接
                Dim objSvrInfo As New ServerInfo
                With objSvrInfo
                    .DatabaseName = slDatabase.Keys(cmbProject.SelectedIndex).ToString
                    .DataType = My.Settings.DataType
                    .SecurityMode = My.Settings.LoginMode
                    .ServerName = My.Settings.ServerName
                    .UserID = My.Settings.UserId
                    .UserPWD = My.Settings.UserPWD
                    .TcpPort = IIf(My.Settings.UsePort, My.Settings.PortId, 0)

                    ' The connection string is rebuilt for the chosen database and pushed into
                    ' ServerDataInfo before LoadOperator, so operators come from that database.
                    My.Settings.SqlConnectString = .GetConnectString
                    My.Application.ServerDataInfo.ConnectString = My.Settings.SqlConnectString
                    My.Application.ServerDataInfo.DataType = My.Settings.DataType
                    My.Application.ServerDataInfo.ProviderType = My.Settings.ProvidType
                    My.Application.CurrentProject.ProjectName = cmbProject.Text
                    My.Application.CurrentProject.ProjectId = 1
                    My.Settings.Save()
                End With

                LoadOperator()
            End If
        End If
    End Sub

    ''' <summary>
    ''' 新方案
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NewProject()
        Dim frm As FrmNewProject
        frm = New FrmNewProject
        With frm
            .ShowDialog()
            .Dispose()
            ' The list is reloaded whatever the dialog did; if it is still empty, LoadProject asks
            ' again and can re-enter NewProject.
            LoadProject()
        End With
    End Sub

#End Region


    Private Sub frmLogin_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Shown
        ' Initialization runs on Shown rather than Load, so its message boxes and dialogs appear
        ' after the form is visible and run once.
        InitForm()
    End Sub

    Private Sub btnLogin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLogin.Click
        ' Checks the attempt limit before verifying, so a closed-out user cannot retry even with
        ' the right password.
        If intLoginTime < 2 Then
            If OperatorLogin() Then
                FormResult = True
                Close()
            End If
        Else
            MsgBox("您的登录次数超过了系统限制。", MsgBoxStyle.Exclamation, "验证失败")
            FormResult = False
            Close()
        End If
    End Sub

    ''' <summary>
    ''' Closes without logging in, leaving the caller to read FormResult as False.
    ''' </summary>
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        FormResult = False
        Close()

    End Sub


    Private Sub txtOperatorPWD_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtOperatorPWD.KeyUp
        ' Pressing Enter in the password box follows the same path as the login button, including
        ' the attempt limit.
        If e.KeyCode = Keys.Enter Then
            If intLoginTime < 2 Then
                If OperatorLogin() Then
                    FormResult = True
                    Close()
                End If
            Else
                MsgBox("您的登录次数超过了系统限制。", MsgBoxStyle.Exclamation, "验证失败")
                FormResult = False
                Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Lets the user change server settings at any time; a saved, working connection reloads the
    ''' project list.
    ''' </summary>
    Private Sub btnServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnServer.Click
        ''设置服务器
        SetDataType()
    End Sub

    Private Sub btnNewProject_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewProject.Click
        ''新方案
        NewProject()
    End Sub
End Class
