<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDataTypeEdit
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
    '可以使用 Windows 窗体设计器修改它。  不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnSave = New System.Windows.Forms.ToolStripButton
        Me.btnCancel = New System.Windows.Forms.ToolStripButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtTypeName = New System.Windows.Forms.TextBox
        Me.txtD_Value = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.chkAllowKey = New System.Windows.Forms.CheckBox
        Me.chkAllowIndex = New System.Windows.Forms.CheckBox
        Me.chkAllowNull = New System.Windows.Forms.CheckBox
        Me.chkAllowIdentity = New System.Windows.Forms.CheckBox
        Me.chkAllowLen = New System.Windows.Forms.CheckBox
        Me.chkAllowUnIQue = New System.Windows.Forms.CheckBox
        Me.chkAllowDec = New System.Windows.Forms.CheckBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.numD_Len = New System.Windows.Forms.NumericUpDown
        Me.numD_DecLen = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.numMax_Len = New System.Windows.Forms.NumericUpDown
        Me.Label6 = New System.Windows.Forms.Label
        Me.numD_PLen = New System.Windows.Forms.NumericUpDown
        Me.Label7 = New System.Windows.Forms.Label
        Me.numMax_PLen = New System.Windows.Forms.NumericUpDown
        Me.Label8 = New System.Windows.Forms.Label
        Me.numMax_DecLen = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.numMin_PLen = New System.Windows.Forms.NumericUpDown
        Me.Label10 = New System.Windows.Forms.Label
        Me.numMin_DecLen = New System.Windows.Forms.NumericUpDown
        Me.Label11 = New System.Windows.Forms.Label
        Me.numMin_Len = New System.Windows.Forms.NumericUpDown
        Me.Label12 = New System.Windows.Forms.Label
        Me.ToolStrip1.SuspendLayout()
        CType(Me.numD_Len, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numD_DecLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMax_Len, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numD_PLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMax_PLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMax_DecLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMin_PLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMin_DecLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numMin_Len, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSave, Me.btnCancel})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(598, 31)
        Me.ToolStrip1.TabIndex = 10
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
        Me.Label1.Location = New System.Drawing.Point(20, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "类型名称:"
        '
        'txtTypeName
        '
        Me.txtTypeName.Location = New System.Drawing.Point(81, 53)
        Me.txtTypeName.Name = "txtTypeName"
        Me.txtTypeName.Size = New System.Drawing.Size(180, 21)
        Me.txtTypeName.TabIndex = 12
        '
        'txtD_Value
        '
        Me.txtD_Value.Location = New System.Drawing.Point(81, 95)
        Me.txtD_Value.Name = "txtD_Value"
        Me.txtD_Value.Size = New System.Drawing.Size(180, 21)
        Me.txtD_Value.TabIndex = 14
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 101)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "默认值:"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(63, 276)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(507, 78)
        Me.txtNote.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(22, 276)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(35, 12)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "备注:"
        '
        'chkAllowKey
        '
        Me.chkAllowKey.AutoSize = True
        Me.chkAllowKey.ForeColor = System.Drawing.Color.Blue
        Me.chkAllowKey.Location = New System.Drawing.Point(289, 45)
        Me.chkAllowKey.Name = "chkAllowKey"
        Me.chkAllowKey.Size = New System.Drawing.Size(72, 16)
        Me.chkAllowKey.TabIndex = 17
        Me.chkAllowKey.Text = "允许主键"
        Me.chkAllowKey.UseVisualStyleBackColor = True
        '
        'chkAllowIndex
        '
        Me.chkAllowIndex.AutoSize = True
        Me.chkAllowIndex.ForeColor = System.Drawing.Color.Blue
        Me.chkAllowIndex.Location = New System.Drawing.Point(398, 45)
        Me.chkAllowIndex.Name = "chkAllowIndex"
        Me.chkAllowIndex.Size = New System.Drawing.Size(72, 16)
        Me.chkAllowIndex.TabIndex = 18
        Me.chkAllowIndex.Text = "允许索引"
        Me.chkAllowIndex.UseVisualStyleBackColor = True
        '
        'chkAllowNull
        '
        Me.chkAllowNull.AutoSize = True
        Me.chkAllowNull.ForeColor = System.Drawing.Color.Blue
        Me.chkAllowNull.Location = New System.Drawing.Point(398, 74)
        Me.chkAllowNull.Name = "chkAllowNull"
        Me.chkAllowNull.Size = New System.Drawing.Size(72, 16)
        Me.chkAllowNull.TabIndex = 20
        Me.chkAllowNull.Text = "允许空值"
        Me.chkAllowNull.UseVisualStyleBackColor = True
        '
        'chkAllowIdentity
        '
        Me.chkAllowIdentity.AutoSize = True
        Me.chkAllowIdentity.ForeColor = System.Drawing.Color.Blue
        Me.chkAllowIdentity.Location = New System.Drawing.Point(289, 74)
        Me.chkAllowIdentity.Name = "chkAllowIdentity"
        Me.chkAllowIdentity.Size = New System.Drawing.Size(72, 16)
        Me.chkAllowIdentity.TabIndex = 19
        Me.chkAllowIdentity.Text = "允许标识"
        Me.chkAllowIdentity.UseVisualStyleBackColor = True
        '
        'chkAllowLen
        '
        Me.chkAllowLen.AutoSize = True
        Me.chkAllowLen.ForeColor = System.Drawing.Color.Blue
        Me.chkAllowLen.Location = New System.Drawing.Point(289, 105)
        Me.chkAllowLen.Name = "chkAllowLen"
        Me.chkAllowLen.Size = New System.Drawing.Size(96, 16)
        Me.chkAllowLen.TabIndex = 22
        Me.chkAllowLen.Text = "允许调整长度"
        Me.chkAllowLen.UseVisualStyleBackColor = True
        '
        'chkAllowUnIQue
        '
        Me.chkAllowUnIQue.AutoSize = True
        Me.chkAllowUnIQue.ForeColor = System.Drawing.Color.Blue
        Me.chkAllowUnIQue.Location = New System.Drawing.Point(398, 105)
        Me.chkAllowUnIQue.Name = "chkAllowUnIQue"
        Me.chkAllowUnIQue.Size = New System.Drawing.Size(96, 16)
        Me.chkAllowUnIQue.TabIndex = 21
        Me.chkAllowUnIQue.Text = "允许唯一约束"
        Me.chkAllowUnIQue.UseVisualStyleBackColor = True
        '
        'chkAllowDec
        '
        Me.chkAllowDec.AutoSize = True
        Me.chkAllowDec.ForeColor = System.Drawing.Color.Blue
        Me.chkAllowDec.Location = New System.Drawing.Point(506, 45)
        Me.chkAllowDec.Name = "chkAllowDec"
        Me.chkAllowDec.Size = New System.Drawing.Size(84, 16)
        Me.chkAllowDec.TabIndex = 23
        Me.chkAllowDec.Text = "允许有小数"
        Me.chkAllowDec.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(20, 150)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 12)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "默认长度:"
        '
        'numD_Len
        '
        Me.numD_Len.Location = New System.Drawing.Point(81, 147)
        Me.numD_Len.Maximum = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.numD_Len.Name = "numD_Len"
        Me.numD_Len.Size = New System.Drawing.Size(83, 21)
        Me.numD_Len.TabIndex = 25
        Me.numD_Len.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'numD_DecLen
        '
        Me.numD_DecLen.Location = New System.Drawing.Point(233, 147)
        Me.numD_DecLen.Maximum = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.numD_DecLen.Name = "numD_DecLen"
        Me.numD_DecLen.Size = New System.Drawing.Size(83, 21)
        Me.numD_DecLen.TabIndex = 27
        Me.numD_DecLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(172, 150)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 12)
        Me.Label5.TabIndex = 26
        Me.Label5.Text = "默认小数:"
        '
        'numMax_Len
        '
        Me.numMax_Len.Location = New System.Drawing.Point(81, 188)
        Me.numMax_Len.Maximum = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.numMax_Len.Name = "numMax_Len"
        Me.numMax_Len.Size = New System.Drawing.Size(83, 21)
        Me.numMax_Len.TabIndex = 31
        Me.numMax_Len.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(20, 191)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 12)
        Me.Label6.TabIndex = 30
        Me.Label6.Text = "最大长度:"
        '
        'numD_PLen
        '
        Me.numD_PLen.Location = New System.Drawing.Point(391, 147)
        Me.numD_PLen.Maximum = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.numD_PLen.Name = "numD_PLen"
        Me.numD_PLen.Size = New System.Drawing.Size(83, 21)
        Me.numD_PLen.TabIndex = 29
        Me.numD_PLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(330, 150)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(59, 12)
        Me.Label7.TabIndex = 28
        Me.Label7.Text = "默认精度:"
        '
        'numMax_PLen
        '
        Me.numMax_PLen.Location = New System.Drawing.Point(391, 188)
        Me.numMax_PLen.Maximum = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.numMax_PLen.Name = "numMax_PLen"
        Me.numMax_PLen.Size = New System.Drawing.Size(83, 21)
        Me.numMax_PLen.TabIndex = 35
        Me.numMax_PLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(330, 191)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 12)
        Me.Label8.TabIndex = 34
        Me.Label8.Text = "最大精度:"
        '
        'numMax_DecLen
        '
        Me.numMax_DecLen.Location = New System.Drawing.Point(233, 188)
        Me.numMax_DecLen.Maximum = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.numMax_DecLen.Name = "numMax_DecLen"
        Me.numMax_DecLen.Size = New System.Drawing.Size(83, 21)
        Me.numMax_DecLen.TabIndex = 33
        Me.numMax_DecLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(172, 191)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(59, 12)
        Me.Label9.TabIndex = 32
        Me.Label9.Text = "最大小数:"
        '
        'numMin_PLen
        '
        Me.numMin_PLen.Location = New System.Drawing.Point(391, 227)
        Me.numMin_PLen.Maximum = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.numMin_PLen.Name = "numMin_PLen"
        Me.numMin_PLen.Size = New System.Drawing.Size(83, 21)
        Me.numMin_PLen.TabIndex = 41
        Me.numMin_PLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(330, 230)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 40
        Me.Label10.Text = "最小精度:"
        '
        'numMin_DecLen
        '
        Me.numMin_DecLen.Location = New System.Drawing.Point(233, 227)
        Me.numMin_DecLen.Maximum = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.numMin_DecLen.Name = "numMin_DecLen"
        Me.numMin_DecLen.Size = New System.Drawing.Size(83, 21)
        Me.numMin_DecLen.TabIndex = 39
        Me.numMin_DecLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(172, 230)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(59, 12)
        Me.Label11.TabIndex = 38
        Me.Label11.Text = "最小小数:"
        '
        'numMin_Len
        '
        Me.numMin_Len.Location = New System.Drawing.Point(81, 227)
        Me.numMin_Len.Maximum = New Decimal(New Integer() {-1530494977, 232830, 0, 0})
        Me.numMin_Len.Name = "numMin_Len"
        Me.numMin_Len.Size = New System.Drawing.Size(83, 21)
        Me.numMin_Len.TabIndex = 37
        Me.numMin_Len.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(20, 230)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(59, 12)
        Me.Label12.TabIndex = 36
        Me.Label12.Text = "最小长度:"
        '
        'FrmDataTypeEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(598, 377)
        Me.Controls.Add(Me.numMin_PLen)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.numMin_DecLen)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.numMin_Len)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.numMax_PLen)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.numMax_DecLen)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.numMax_Len)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.numD_PLen)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.numD_DecLen)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.numD_Len)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.chkAllowDec)
        Me.Controls.Add(Me.chkAllowLen)
        Me.Controls.Add(Me.chkAllowUnIQue)
        Me.Controls.Add(Me.chkAllowNull)
        Me.Controls.Add(Me.chkAllowIdentity)
        Me.Controls.Add(Me.chkAllowIndex)
        Me.Controls.Add(Me.chkAllowKey)
        Me.Controls.Add(Me.txtNote)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtD_Value)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtTypeName)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDataTypeEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "数据类型编辑"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.numD_Len, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numD_DecLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMax_Len, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numD_PLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMax_PLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMax_DecLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMin_PLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMin_DecLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numMin_Len, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTypeName As System.Windows.Forms.TextBox
    Friend WithEvents txtD_Value As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents chkAllowKey As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowIndex As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowNull As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowIdentity As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowLen As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowUnIQue As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowDec As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents numD_Len As System.Windows.Forms.NumericUpDown
    Friend WithEvents numD_DecLen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents numMax_Len As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents numD_PLen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents numMax_PLen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents numMax_DecLen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents numMin_PLen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents numMin_DecLen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents numMin_Len As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label12 As System.Windows.Forms.Label
End Class
