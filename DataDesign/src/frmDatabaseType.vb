''' <summary>
''' A settings form for choosing a database kind (SQL Server, Access, SQLite or Oracle), editing its
''' connection details, testing a connection and saving the choice to My.Settings. On load and on
''' each radio-button change, LoadForm keeps only the one tab page for the chosen kind and refills
''' its fields from the saved settings. GetDataType turns the radio state into a code from 0 to 3,
''' and both SaveSetting and TestLink branch on that code with the same required-field checks.
''' TestLink only builds a ServerInfo for a trial connection, while SaveSetting writes My.Settings
''' and persists it. A successful save sets IsSave, which code outside the form can read after it
''' closes.
''' </summary>
Public Class frmDatabaseType
    ''' <summary>
    ''' Friend so code in the same assembly can check afterwards whether a save succeeded; only
    ''' btnSave_Click sets it, and nothing here sets it back to False.
    ''' </summary>
    Friend IsSave As Boolean = False
    Private Sub frmDatabaseType_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Opening on the saved DataType makes the form show the last saved choice.
        Call LoadForm(My.Settings.DataType)
    End Sub

    ''' <summary>
    ''' Each branch clears every tab page and adds back just one, so only the chosen kind's fields
    ''' are visible. The fields are refilled from saved settings, so switching kinds drops unsaved
    ''' edits. Setting a radio button's Checked here can raise its CheckedChanged handler, which
    ''' calls LoadForm again with the same kind; on that second pass the button is already checked,
    ''' so the calls stop.
    ''' </summary>
    Private Sub LoadForm(ByVal intDataType As RenviRen.Common.DataTypeEnum)
        Select Case intDataType
            Case RenviRen.Common.DataTypeEnum.Access
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage2)
                txtServerName_2.Text = My.Settings.ServerName
                txtUserId_2.Text = My.Settings.UserId
                txtUserPWD_2.Text = My.Settings.UserPWD
                rbAccess.Checked = True
            Case RenviRen.Common.DataTypeEnum.SQLite
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage3)
                txtServerName_3.Text = My.Settings.ServerName
                txtUserId_3.Text = My.Settings.UserId
                txtUserPWD_3.Text = My.Settings.UserPWD
                rbSqlite.Checked = True
            Case RenviRen.Common.DataTypeEnum.Oracle
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage4)
                txtServerName_4.Text = My.Settings.ServerName
                txtUserId_4.Text = My.Settings.UserId
                txtUserPWD_4.Text = My.Settings.UserPWD
                chkUsePort_4.Checked = My.Settings.UsePort
                txtPort_4.Text = My.Settings.PortId
                rbOracle.Checked = True
            ' Covers all SQL Server versions and any other DataType value.
            Case Else
                TabControl1.TabPages.Clear()
                TabControl1.TabPages.Add(TabPage1)
                chkLoginMode_1.Checked = My.Settings.LoginMode
                txtServerName_1.Text = My.Settings.ServerName
                txtUserId_1.Text = My.Settings.UserId
                txtUserPWD_1.Text = My.Settings.UserPWD
                chkUsePort_1.Checked = My.Settings.UsePort
                txtPort_1.Text = My.Settings.PortId

                ' LoadForm runs on every switch to SQL Server, so without this check the three
                ' versions would be added again each time.
                If cmbSqlDataType.Items.Count < 1 Then
                    cmbSqlDataType.Items.Add("SQL Server 2000")
                    cmbSqlDataType.Items.Add("SQL Server 2005")
                    cmbSqlDataType.Items.Add("SQL Server 2008")
                End If

                ' The version comes from the saved DataType, not from intDataType. For example,
                ' saved SQLServer2005 gives index 1, saved SQLServer2008 gives 2, and anything
                ' else, including Access, gives 0.
                cmbSqlDataType.SelectedIndex = IIf(My.Settings.DataType = RenviRen.Common.DataTypeEnum.SQLServer2008, _
                                                   2, IIf(My.Settings.DataType = RenviRen.Common.DataTypeEnum.SQLServer2005, 1, 0))
                rbSqlServer.Checked = True
        End Select
    End Sub

    ''' <summary>
    ''' Returns True only after My.Settings.Save. A failed check focuses the field and uses Exit
    ''' Function, which returns the default False. An exception shows its message and also returns
    ''' False.
    ''' </summary>
    Private Function SaveSetting() As Boolean
        Dim blnResult As Boolean = False

        Try
            '根据数据类型，禁用或启用其它设置
            Select Case GetDataType()
                ' For Access and SQLite the file path is stored in ServerName.
                Case 1  'sql access
                    If txtServerName_2.Text.Length < 1 Then
                        MsgBox("请选择Access数据库文件。", MsgBoxStyle.Information, "操作提示")
                        txtServerName_2.Focus()
                        Exit Function
                    Else
                        My.Settings.ServerName = txtServerName_2.Text
                        My.Settings.UserId = txtUserId_2.Text
                        My.Settings.UserPWD = txtUserPWD_2.Text
                        My.Settings.DataType = RenviRen.Common.DataTypeEnum.Access
                        My.Settings.ProvidType = RenviRen.Common.DataProvider.OLEDB
                        My.Settings.Save()
                        blnResult = True
                    End If
                Case 2 'sqlite
                    If txtServerName_3.Text.Length < 1 Then
                        MsgBox("请选择SQLite数据库文件。", MsgBoxStyle.Information, "操作提示")
                        txtServerName_3.Focus()
                        Exit Function
                    Else
                        My.Settings.ServerName = txtServerName_3.Text
                        My.Settings.UserId = txtUserId_3.Text
                        My.Settings.UserPWD = txtUserPWD_3.Text
                        My.Settings.DataType = RenviRen.Common.DataTypeEnum.SQLite
                        My.Settings.ProvidType = RenviRen.Common.DataProvider.SQLITE
                        My.Settings.Save()
                        blnResult = True
                    End If
                ' Oracle needs a server name and a user ID, but the password may be empty. PortId
                ' is saved even when UsePort is unchecked.
                Case 3 'ORACLE
                    If txtServerName_4.Text.Length < 1 Then
                        MsgBox("请输入Oracle服务器名称.", MsgBoxStyle.Information, "操作提示")
                        txtServerName_4.Focus()
                        Exit Function
                    End If
                    If txtUserId_4.Text.Length < 1 Then
                        MsgBox("请输入用户ID.", MsgBoxStyle.Information, "操作提示")
                        txtUserId_4.Focus()
                        Exit Function
                    End If

                    My.Settings.ServerName = txtServerName_4.Text
                    My.Settings.UserId = txtUserId_4.Text
                    My.Settings.UserPWD = txtUserPWD_4.Text
                    My.Settings.UsePort = chkUsePort_4.Checked
                    My.Settings.PortId = txtPort_4.Text

                    My.Settings.DataType = RenviRen.Common.DataTypeEnum.Oracle
                    My.Settings.ProvidType = RenviRen.Common.DataProvider.Oracle
                    My.Settings.Save()
                    blnResult = True
                Case Else 'sql server
                    If txtServerName_1.Text.Length < 1 Then
                        MsgBox("请输入SQL Server服务器名称.", MsgBoxStyle.Information, "操作提示")
                        txtServerName_1.Focus()
                        Exit Function
                    End If

                    ' A user ID is demanded only when the login-mode box is unchecked; otherwise
                    ' an empty ID is accepted.
                    If chkLoginMode_1.Checked = False Then
                        If txtUserId_1.Text.Length < 1 Then
                            MsgBox("请输入用户ID.", MsgBoxStyle.Information, "操作提示")
                            txtUserId_1.Focus()
                            Exit Function
                        End If
                    End If

                    My.Settings.LoginMode = chkLoginMode_1.Checked
                    My.Settings.ServerName = txtServerName_1.Text
                    My.Settings.UserId = txtUserId_1.Text
                    My.Settings.UserPWD = txtUserPWD_1.Text
                    My.Settings.UsePort = chkUsePort_1.Checked
                    My.Settings.PortId = txtPort_1.Text
                    ' SQL Server always stores "master" as the database name; the other branches
                    ' leave DatabaseName as it was.
                    My.Settings.DatabaseName = "master"
                    ' LoadForm always sets an index from 0 to 2. If the index were -1, no case
                    ' would match and DataType would keep its earlier value while ProvidType still
                    ' changes.
                    Select Case cmbSqlDataType.SelectedIndex
                        Case 0
                            My.Settings.DataType = RenviRen.Common.DataTypeEnum.SQLServer2000
                        Case 1
                            My.Settings.DataType = RenviRen.Common.DataTypeEnum.SQLServer2005
                        Case 2
                            My.Settings.DataType = RenviRen.Common.DataTypeEnum.SQLServer2008
                    End Select

                    My.Settings.ProvidType = RenviRen.Common.DataProvider.SqlClient
                    My.Settings.Save()

                    blnResult = True
            End Select
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "出错了")
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Applies the same checks as SaveSetting but fills a fresh ServerInfo instead of My.Settings,
    ''' so a test never changes saved settings. Unlike SaveSetting, Access and SQLite put the file
    ''' path into DatabaseName rather than ServerName.
    ''' </summary>
    Private Sub TestLink()
        Dim SvrInfo As New RenviRen.Common.ServerInfo

        Try
            With SvrInfo
                '根据数据类型，禁用或启用其它设置
                Select Case GetDataType()
                    Case 1  'sql access
                        If txtServerName_2.Text.Length < 1 Then
                            MsgBox("请选择Access数据库文件。", MsgBoxStyle.Information, "操作提示")
                            txtServerName_2.Focus()
                            Exit Sub
                        Else
                            .DataType = RenviRen.Common.DataTypeEnum.Access
                            .DatabaseName = txtServerName_2.Text
                            .UserID = txtUserId_2.Text
                            .UserPWD = txtUserPWD_2.Text
                        End If
                    Case 2 'sqlite
                        If txtServerName_3.Text.Length < 1 Then
                            MsgBox("请选择SQLite数据库文件。", MsgBoxStyle.Information, "操作提示")
                            txtServerName_3.Focus()
                            Exit Sub
                        Else
                            .DataType = RenviRen.Common.DataTypeEnum.SQLite
                            .DatabaseName = txtServerName_3.Text
                            .UserID = txtUserId_3.Text
                            .UserPWD = txtUserPWD_3.Text
                        End If
                    Case 3 'ORACLE
                        If txtServerName_4.Text.Length < 1 Then
                            MsgBox("请输入Oracle服务器名称.", MsgBoxStyle.Information, "操作提示")
                            txtServerName_4.Focus()
                            Exit Sub
                        End If
                        If txtUserId_4.Text.Length < 1 Then
                            MsgBox("请输入用户ID.", MsgBoxStyle.Information, "操作提示")
                            txtUserId_4.Focus()
                            Exit Sub
                        End If

                        .DataType = RenviRen.Common.DataTypeEnum.Oracle
                        .ServerName = txtServerName_4.Text
                        .UserID = txtUserId_4.Text
                        .UserPWD = txtUserPWD_4.Text
                        ' IIf evaluates both arguments and returns Object, so TcpPort gets the
                        ' port text when the box is checked and 0 otherwise; any conversion error
                        ' at assignment is reported by the Catch below.
                        .TcpPort = IIf(chkUsePort_4.Checked, txtPort_4.Text, 0)
                    Case Else 'sql server
                        If txtServerName_1.Text.Length < 1 Then
                            MsgBox("请输入SQL Server服务器名称.", MsgBoxStyle.Information, "操作提示")
                            txtServerName_1.Focus()
                            Exit Sub
                        End If

                        If chkLoginMode_1.Checked = False AndAlso txtUserId_1.Text.Length < 1 Then
                            MsgBox("请输入用户ID.", MsgBoxStyle.Information, "操作提示")
                            txtUserId_1.Focus()
                            Exit Sub
                        End If
                        .SecurityMode = chkLoginMode_1.Checked
                        ' The test always uses SQLServer2000 here, whatever version the combo box
                        ' shows.
                        .DataType = RenviRen.Common.DataTypeEnum.SQLServer2000
                        .ServerName = txtServerName_1.Text
                        .DatabaseName = "master"
                        .UserID = txtUserId_1.Text
                        .UserPWD = txtUserPWD_1.Text
                        .TcpPort = IIf(chkUsePort_1.Checked, txtPort_1.Text, 0)
                End Select

                ' Only a return value of 1 counts as success; every other value shows the failure
                ' message. Either way the user still has to press Save.
                Select Case .TestSQLConnection()
                    Case 1 '连接成功，保存设置
                        MsgBox("数据库连接成功！请按[保存]将当前设置保存。", MsgBoxStyle.Information, "信息提示")
                    Case Else
                        MsgBox("数据库连接失败！请检查服务器名称、文件路径、用户ID、用户密码及端口是否设置正确。", MsgBoxStyle.Information, "信息提示")

                End Select


            End With
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "出错了")
        Finally
            ' Drops the local reference whether the test succeeded, failed or threw.
            If SvrInfo Is Nothing = False Then SvrInfo = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Code 0 is SQL Server, 1 Access, 2 SQLite and 3 Oracle. For example, with only rbSqlite
    ''' checked the nested IIf gives 2, and with no button checked it falls through to 3.
    ''' </summary>
    Private Function GetDataType() As Integer
        Return IIf(rbSqlServer.Checked, 0, IIf(rbAccess.Checked, 1, _
                   IIf(rbSqlite.Checked, 2, 3)))
    End Function

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        ' IsSave becomes True only when SaveSetting succeeded; a failed save leaves it as it was.
        If SaveSetting() = True Then
            MsgBox("数据库设置保存成功。", MsgBoxStyle.Information, "信息提示")
            IsSave = True
        End If
    End Sub

    Private Sub btnTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTest.Click
        Call TestLink()
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub


    ''' <summary>
    ''' CheckedChanged fires both for the button being checked and for the one being cleared, so
    ''' each handler reloads only when its own button is now checked. Passing SQLServer2000 just
    ''' selects the SQL Server branch, since the version in the combo box comes from the saved
    ''' settings.
    ''' </summary>
    Private Sub rbSqlServer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSqlServer.CheckedChanged
        If rbSqlServer.Checked Then Call LoadForm(RenviRen.Common.DataTypeEnum.SQLServer2000)
    End Sub

    Private Sub rbAccess_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbAccess.CheckedChanged
        If rbAccess.Checked Then Call LoadForm(RenviRen.Common.DataTypeEnum.Access)
    End Sub

    Private Sub rbSqlite_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbSqlite.CheckedChanged
        If rbSqlite.Checked Then Call LoadForm(RenviRen.Common.DataTypeEnum.SQLite)
    End Sub

    Private Sub rbOracle_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbOracle.CheckedChanged
        If rbOracle.Checked Then Call LoadForm(RenviRen.Common.DataTypeEnum.Oracle)
    End Sub

End Class
