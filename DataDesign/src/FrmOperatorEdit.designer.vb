<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmOperatorEdit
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim TreeNode12 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("数据表管理")
        Dim TreeNode13 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("表分类管理")
        Dim TreeNode14 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("代码生成")
        Dim TreeNode15 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("代码模板管理")
        Dim TreeNode16 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("系统选项设置")
        Dim TreeNode17 As System.Windows.Forms.TreeNode = New System.Windows.Forms.TreeNode("操作权限", New System.Windows.Forms.TreeNode() {TreeNode12, TreeNode13, TreeNode14, TreeNode15, TreeNode16})
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnSave = New System.Windows.Forms.ToolStripButton
        Me.btnOperatorPWD = New System.Windows.Forms.ToolStripButton
        Me.btnCancel = New System.Windows.Forms.ToolStripButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtOperatorName = New System.Windows.Forms.TextBox
        Me.txtOperatorPWD = New System.Windows.Forms.TextBox
        Me.lblOperatorPWD = New System.Windows.Forms.Label
        Me.tvRight = New System.Windows.Forms.TreeView
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSave, Me.btnOperatorPWD, Me.btnCancel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(580, 31)
        Me.ToolStrip1.TabIndex = 12
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnSave
        '
        Me.btnSave.Image = My.Resources.Resources.B24_确定
        Me.btnSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(75, 28)
        Me.btnSave.Text = "保存(&S)"
        '
        'btnOperatorPWD
        '
        Me.btnOperatorPWD.Image = My.Resources.Resources.B24_确定
        Me.btnOperatorPWD.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnOperatorPWD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnOperatorPWD.Name = "btnOperatorPWD"
        Me.btnOperatorPWD.Size = New System.Drawing.Size(75, 28)
        Me.btnOperatorPWD.Text = "密码(&M)"
        '
        'btnCancel
        '
        Me.btnCancel.Image = My.Resources.Resources.B24_取消
        Me.btnCancel.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 28)
        Me.btnCancel.Text = "取消(&C)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "操作员名称"
        '
        'txtOperatorName
        '
        Me.txtOperatorName.Location = New System.Drawing.Point(83, 45)
        Me.txtOperatorName.Name = "txtOperatorName"
        Me.txtOperatorName.Size = New System.Drawing.Size(162, 21)
        Me.txtOperatorName.TabIndex = 14
        '
        'txtOperatorPWD
        '
        Me.txtOperatorPWD.Location = New System.Drawing.Point(338, 45)
        Me.txtOperatorPWD.Name = "txtOperatorPWD"
        Me.txtOperatorPWD.Size = New System.Drawing.Size(162, 21)
        Me.txtOperatorPWD.TabIndex = 16
        '
        'lblOperatorPWD
        '
        Me.lblOperatorPWD.AutoSize = True
        Me.lblOperatorPWD.Location = New System.Drawing.Point(267, 49)
        Me.lblOperatorPWD.Name = "lblOperatorPWD"
        Me.lblOperatorPWD.Size = New System.Drawing.Size(65, 12)
        Me.lblOperatorPWD.TabIndex = 15
        Me.lblOperatorPWD.Text = "操作员密码"
        '
        'tvRight
        '
        Me.tvRight.CheckBoxes = True
        Me.tvRight.Location = New System.Drawing.Point(12, 83)
        Me.tvRight.Name = "tvRight"
        TreeNode12.ForeColor = System.Drawing.Color.Blue
        TreeNode12.Name = "R1"
        TreeNode12.Tag = "R1"
        TreeNode12.Text = "数据表管理"
        TreeNode13.ForeColor = System.Drawing.Color.Blue
        TreeNode13.Name = "R2"
        TreeNode13.Tag = "R2"
        TreeNode13.Text = "表分类管理"
        TreeNode14.ForeColor = System.Drawing.Color.Blue
        TreeNode14.Name = "R3"
        TreeNode14.Tag = "R3"
        TreeNode14.Text = "代码生成"
        TreeNode15.ForeColor = System.Drawing.Color.Blue
        TreeNode15.Name = "R4"
        TreeNode15.Tag = "R4"
        TreeNode15.Text = "代码模板管理"
        TreeNode16.ForeColor = System.Drawing.Color.Blue
        TreeNode16.Name = "R5"
        TreeNode16.Tag = "R5"
        TreeNode16.Text = "系统选项设置"
        TreeNode17.Name = "RightRoot"
        TreeNode17.Text = "操作权限"
        Me.tvRight.Nodes.AddRange(New System.Windows.Forms.TreeNode() {TreeNode17})
        Me.tvRight.Size = New System.Drawing.Size(554, 378)
        Me.tvRight.TabIndex = 17
        '
        'FrmOperatorEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 473)
        Me.Controls.Add(Me.tvRight)
        Me.Controls.Add(Me.txtOperatorPWD)
        Me.Controls.Add(Me.lblOperatorPWD)
        Me.Controls.Add(Me.txtOperatorName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmOperatorEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "操作员编辑"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtOperatorName As System.Windows.Forms.TextBox
    Friend WithEvents txtOperatorPWD As System.Windows.Forms.TextBox
    Friend WithEvents lblOperatorPWD As System.Windows.Forms.Label
    Friend WithEvents tvRight As System.Windows.Forms.TreeView
    Friend WithEvents btnOperatorPWD As System.Windows.Forms.ToolStripButton
End Class
