<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatabaseType
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意:  以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatabaseType))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbOracle = New System.Windows.Forms.RadioButton
        Me.rbSqlite = New System.Windows.Forms.RadioButton
        Me.rbAccess = New System.Windows.Forms.RadioButton
        Me.rbSqlServer = New System.Windows.Forms.RadioButton
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.cmbSqlDataType = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtPort_1 = New System.Windows.Forms.TextBox
        Me.chkUsePort_1 = New System.Windows.Forms.CheckBox
        Me.txtUserPWD_1 = New System.Windows.Forms.TextBox
        Me.txtUserId_1 = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtServerName_1 = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkLoginMode_1 = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.btnFile2 = New System.Windows.Forms.Button
        Me.txtUserPWD_2 = New System.Windows.Forms.TextBox
        Me.txtUserId_2 = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtServerName_2 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.btnFile3 = New System.Windows.Forms.Button
        Me.txtUserPWD_3 = New System.Windows.Forms.TextBox
        Me.txtUserId_3 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtServerName_3 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.txtPort_4 = New System.Windows.Forms.TextBox
        Me.chkUsePort_4 = New System.Windows.Forms.CheckBox
        Me.txtUserPWD_4 = New System.Windows.Forms.TextBox
        Me.txtUserId_4 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtServerName_4 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnSave = New System.Windows.Forms.ToolStripButton
        Me.btnTest = New System.Windows.Forms.ToolStripButton
        Me.btnExit = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rbOracle)
        Me.GroupBox1.Controls.Add(Me.rbSqlite)
        Me.GroupBox1.Controls.Add(Me.rbAccess)
        Me.GroupBox1.Controls.Add(Me.rbSqlServer)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 47)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(625, 41)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "数据库类型"
        '
        'rbOracle
        '
        Me.rbOracle.AutoSize = True
        Me.rbOracle.Location = New System.Drawing.Point(394, 18)
        Me.rbOracle.Name = "rbOracle"
        Me.rbOracle.Size = New System.Drawing.Size(59, 16)
        Me.rbOracle.TabIndex = 5
        Me.rbOracle.Text = "Oracle"
        Me.rbOracle.UseVisualStyleBackColor = True
        Me.rbOracle.Visible = False
        '
        'rbSqlite
        '
        Me.rbSqlite.AutoSize = True
        Me.rbSqlite.Location = New System.Drawing.Point(298, 18)
        Me.rbSqlite.Name = "rbSqlite"
        Me.rbSqlite.Size = New System.Drawing.Size(59, 16)
        Me.rbSqlite.TabIndex = 4
        Me.rbSqlite.Text = "SQLite"
        Me.rbSqlite.UseVisualStyleBackColor = True
        Me.rbSqlite.Visible = False
        '
        'rbAccess
        '
        Me.rbAccess.AutoSize = True
        Me.rbAccess.Location = New System.Drawing.Point(213, 18)
        Me.rbAccess.Name = "rbAccess"
        Me.rbAccess.Size = New System.Drawing.Size(59, 16)
        Me.rbAccess.TabIndex = 3
        Me.rbAccess.Text = "Access"
        Me.rbAccess.UseVisualStyleBackColor = True
        Me.rbAccess.Visible = False
        '
        'rbSqlServer
        '
        Me.rbSqlServer.AutoSize = True
        Me.rbSqlServer.Checked = True
        Me.rbSqlServer.Location = New System.Drawing.Point(16, 20)
        Me.rbSqlServer.Name = "rbSqlServer"
        Me.rbSqlServer.Size = New System.Drawing.Size(179, 16)
        Me.rbSqlServer.TabIndex = 0
        Me.rbSqlServer.TabStop = True
        Me.rbSqlServer.Text = "SQL 2000/SQL 2005/SQL 2008"
        Me.rbSqlServer.UseVisualStyleBackColor = True
        '
        'TabControl1
        '
        Me.TabControl1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage4)
        Me.TabControl1.Location = New System.Drawing.Point(10, 94)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(627, 363)
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cmbSqlDataType)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.txtPort_1)
        Me.TabPage1.Controls.Add(Me.chkUsePort_1)
        Me.TabPage1.Controls.Add(Me.txtUserPWD_1)
        Me.TabPage1.Controls.Add(Me.txtUserId_1)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Controls.Add(Me.Label2)
        Me.TabPage1.Controls.Add(Me.txtServerName_1)
        Me.TabPage1.Controls.Add(Me.Label1)
        Me.TabPage1.Controls.Add(Me.chkLoginMode_1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(619, 338)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "SQL 2000/SQL 2005/SQL 2008"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cmbSqlDataType
        '
        Me.cmbSqlDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSqlDataType.FormattingEnabled = True
        Me.cmbSqlDataType.Location = New System.Drawing.Point(125, 75)
        Me.cmbSqlDataType.Name = "cmbSqlDataType"
        Me.cmbSqlDataType.Size = New System.Drawing.Size(190, 20)
        Me.cmbSqlDataType.TabIndex = 10
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(54, 78)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(59, 12)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "数据类型:"
        '
        'txtPort_1
        '
        Me.txtPort_1.Location = New System.Drawing.Point(368, 112)
        Me.txtPort_1.Name = "txtPort_1"
        Me.txtPort_1.Size = New System.Drawing.Size(48, 21)
        Me.txtPort_1.TabIndex = 8
        Me.txtPort_1.Text = "1433"
        '
        'chkUsePort_1
        '
        Me.chkUsePort_1.AutoSize = True
        Me.chkUsePort_1.ForeColor = System.Drawing.Color.Blue
        Me.chkUsePort_1.Location = New System.Drawing.Point(321, 115)
        Me.chkUsePort_1.Name = "chkUsePort_1"
        Me.chkUsePort_1.Size = New System.Drawing.Size(48, 16)
        Me.chkUsePort_1.TabIndex = 7
        Me.chkUsePort_1.Text = "端口"
        Me.chkUsePort_1.UseVisualStyleBackColor = True
        '
        'txtUserPWD_1
        '
        Me.txtUserPWD_1.Location = New System.Drawing.Point(125, 196)
        Me.txtUserPWD_1.Name = "txtUserPWD_1"
        Me.txtUserPWD_1.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPWD_1.Size = New System.Drawing.Size(190, 21)
        Me.txtUserPWD_1.TabIndex = 6
        '
        'txtUserId_1
        '
        Me.txtUserId_1.Location = New System.Drawing.Point(125, 154)
        Me.txtUserId_1.Name = "txtUserId_1"
        Me.txtUserId_1.Size = New System.Drawing.Size(190, 21)
        Me.txtUserId_1.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(54, 199)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "用户密码:"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(54, 158)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "用户名称:"
        '
        'txtServerName_1
        '
        Me.txtServerName_1.Location = New System.Drawing.Point(125, 113)
        Me.txtServerName_1.Name = "txtServerName_1"
        Me.txtServerName_1.Size = New System.Drawing.Size(190, 21)
        Me.txtServerName_1.TabIndex = 2
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(53, 117)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "服务器名称:"
        '
        'chkLoginMode_1
        '
        Me.chkLoginMode_1.AutoSize = True
        Me.chkLoginMode_1.ForeColor = System.Drawing.Color.Blue
        Me.chkLoginMode_1.Location = New System.Drawing.Point(55, 34)
        Me.chkLoginMode_1.Name = "chkLoginMode_1"
        Me.chkLoginMode_1.Size = New System.Drawing.Size(138, 16)
        Me.chkLoginMode_1.TabIndex = 0
        Me.chkLoginMode_1.Text = "集成Windows身份验证"
        Me.chkLoginMode_1.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.btnFile2)
        Me.TabPage2.Controls.Add(Me.txtUserPWD_2)
        Me.TabPage2.Controls.Add(Me.txtUserId_2)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.Label5)
        Me.TabPage2.Controls.Add(Me.txtServerName_2)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(619, 338)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Access"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'btnFile2
        '
        Me.btnFile2.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFile2.Location = New System.Drawing.Point(477, 45)
        Me.btnFile2.Name = "btnFile2"
        Me.btnFile2.Size = New System.Drawing.Size(32, 21)
        Me.btnFile2.TabIndex = 13
        Me.btnFile2.Text = "..."
        Me.btnFile2.UseVisualStyleBackColor = True
        '
        'txtUserPWD_2
        '
        Me.txtUserPWD_2.Location = New System.Drawing.Point(135, 129)
        Me.txtUserPWD_2.Name = "txtUserPWD_2"
        Me.txtUserPWD_2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPWD_2.Size = New System.Drawing.Size(190, 21)
        Me.txtUserPWD_2.TabIndex = 12
        '
        'txtUserId_2
        '
        Me.txtUserId_2.Location = New System.Drawing.Point(135, 87)
        Me.txtUserId_2.Name = "txtUserId_2"
        Me.txtUserId_2.Size = New System.Drawing.Size(190, 21)
        Me.txtUserId_2.TabIndex = 11
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(64, 132)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 12)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "用户密码:"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(64, 91)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "用户名称:"
        '
        'txtServerName_2
        '
        Me.txtServerName_2.Location = New System.Drawing.Point(135, 46)
        Me.txtServerName_2.Name = "txtServerName_2"
        Me.txtServerName_2.Size = New System.Drawing.Size(338, 21)
        Me.txtServerName_2.TabIndex = 8
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(64, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 12)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "数据文件:"
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.btnFile3)
        Me.TabPage3.Controls.Add(Me.txtUserPWD_3)
        Me.TabPage3.Controls.Add(Me.txtUserId_3)
        Me.TabPage3.Controls.Add(Me.Label7)
        Me.TabPage3.Controls.Add(Me.Label8)
        Me.TabPage3.Controls.Add(Me.txtServerName_3)
        Me.TabPage3.Controls.Add(Me.Label9)
        Me.TabPage3.Location = New System.Drawing.Point(4, 4)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(619, 338)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "SQLite"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'btnFile3
        '
        Me.btnFile3.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnFile3.Location = New System.Drawing.Point(477, 48)
        Me.btnFile3.Name = "btnFile3"
        Me.btnFile3.Size = New System.Drawing.Size(32, 21)
        Me.btnFile3.TabIndex = 20
        Me.btnFile3.Text = "..."
        Me.btnFile3.UseVisualStyleBackColor = True
        '
        'txtUserPWD_3
        '
        Me.txtUserPWD_3.Location = New System.Drawing.Point(135, 132)
        Me.txtUserPWD_3.Name = "txtUserPWD_3"
        Me.txtUserPWD_3.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPWD_3.Size = New System.Drawing.Size(190, 21)
        Me.txtUserPWD_3.TabIndex = 19
        '
        'txtUserId_3
        '
        Me.txtUserId_3.Location = New System.Drawing.Point(135, 90)
        Me.txtUserId_3.Name = "txtUserId_3"
        Me.txtUserId_3.Size = New System.Drawing.Size(190, 21)
        Me.txtUserId_3.TabIndex = 18
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(64, 135)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 12)
        Me.Label7.TabIndex = 17
        Me.Label7.Text = "用户密码:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(64, 94)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 12)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "用户名称:"
        '
        'txtServerName_3
        '
        Me.txtServerName_3.Location = New System.Drawing.Point(135, 49)
        Me.txtServerName_3.Name = "txtServerName_3"
        Me.txtServerName_3.Size = New System.Drawing.Size(338, 21)
        Me.txtServerName_3.TabIndex = 15
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(64, 53)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 12)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "数据文件:"
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.txtPort_4)
        Me.TabPage4.Controls.Add(Me.chkUsePort_4)
        Me.TabPage4.Controls.Add(Me.txtUserPWD_4)
        Me.TabPage4.Controls.Add(Me.txtUserId_4)
        Me.TabPage4.Controls.Add(Me.Label10)
        Me.TabPage4.Controls.Add(Me.Label11)
        Me.TabPage4.Controls.Add(Me.txtServerName_4)
        Me.TabPage4.Controls.Add(Me.Label12)
        Me.TabPage4.Location = New System.Drawing.Point(4, 4)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(619, 338)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "Oracle"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'txtPort_4
        '
        Me.txtPort_4.Location = New System.Drawing.Point(385, 46)
        Me.txtPort_4.Name = "txtPort_4"
        Me.txtPort_4.Size = New System.Drawing.Size(48, 21)
        Me.txtPort_4.TabIndex = 16
        Me.txtPort_4.Text = "1433"
        '
        'chkUsePort_4
        '
        Me.chkUsePort_4.AutoSize = True
        Me.chkUsePort_4.ForeColor = System.Drawing.Color.Blue
        Me.chkUsePort_4.Location = New System.Drawing.Point(338, 48)
        Me.chkUsePort_4.Name = "chkUsePort_4"
        Me.chkUsePort_4.Size = New System.Drawing.Size(48, 16)
        Me.chkUsePort_4.TabIndex = 15
        Me.chkUsePort_4.Text = "端口"
        Me.chkUsePort_4.UseVisualStyleBackColor = True
        '
        'txtUserPWD_4
        '
        Me.txtUserPWD_4.Location = New System.Drawing.Point(142, 130)
        Me.txtUserPWD_4.Name = "txtUserPWD_4"
        Me.txtUserPWD_4.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtUserPWD_4.Size = New System.Drawing.Size(190, 21)
        Me.txtUserPWD_4.TabIndex = 14
        '
        'txtUserId_4
        '
        Me.txtUserId_4.Location = New System.Drawing.Point(142, 88)
        Me.txtUserId_4.Name = "txtUserId_4"
        Me.txtUserId_4.Size = New System.Drawing.Size(190, 21)
        Me.txtUserId_4.TabIndex = 13
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(71, 133)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "用户密码:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(71, 92)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "用户名称:"
        '
        'txtServerName_4
        '
        Me.txtServerName_4.Location = New System.Drawing.Point(142, 46)
        Me.txtServerName_4.Name = "txtServerName_4"
        Me.txtServerName_4.Size = New System.Drawing.Size(190, 21)
        Me.txtServerName_4.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(70, 50)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(71, 12)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "服务器名称:"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSave, Me.btnTest, Me.btnExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(649, 44)
        Me.ToolStrip1.TabIndex = 2
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnSave
        '
        Me.btnSave.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnSave.ForeColor = System.Drawing.Color.Blue
        Me.btnSave.Image = CType(resources.GetObject("btnSave.Image"), System.Drawing.Image)
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(51, 41)
        Me.btnSave.Text = "保存(&S)"
        '
        'btnTest
        '
        Me.btnTest.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnTest.ForeColor = System.Drawing.Color.Blue
        Me.btnTest.Image = CType(resources.GetObject("btnTest.Image"), System.Drawing.Image)
        Me.btnTest.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnTest.Name = "btnTest"
        Me.btnTest.Size = New System.Drawing.Size(51, 41)
        Me.btnTest.Text = "测试(&T)"
        '
        'btnExit
        '
        Me.btnExit.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.btnExit.ForeColor = System.Drawing.Color.Blue
        Me.btnExit.Image = CType(resources.GetObject("btnExit.Image"), System.Drawing.Image)
        Me.btnExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(51, 41)
        Me.btnExit.Text = "退出(&X)"
        '
        'frmDatabaseType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(649, 469)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmDatabaseType"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "数据库类型设置"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage4.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbOracle As System.Windows.Forms.RadioButton
    Friend WithEvents rbSqlite As System.Windows.Forms.RadioButton
    Friend WithEvents rbAccess As System.Windows.Forms.RadioButton
    Friend WithEvents rbSqlServer As System.Windows.Forms.RadioButton
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents txtServerName_1 As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkLoginMode_1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnTest As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtUserPWD_1 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserId_1 As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPort_1 As System.Windows.Forms.TextBox
    Friend WithEvents chkUsePort_1 As System.Windows.Forms.CheckBox
    Friend WithEvents btnFile2 As System.Windows.Forms.Button
    Friend WithEvents txtUserPWD_2 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserId_2 As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtServerName_2 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnFile3 As System.Windows.Forms.Button
    Friend WithEvents txtUserPWD_3 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserId_3 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtServerName_3 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtPort_4 As System.Windows.Forms.TextBox
    Friend WithEvents chkUsePort_4 As System.Windows.Forms.CheckBox
    Friend WithEvents txtUserPWD_4 As System.Windows.Forms.TextBox
    Friend WithEvents txtUserId_4 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtServerName_4 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cmbSqlDataType As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
End Class
