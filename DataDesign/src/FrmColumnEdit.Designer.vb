<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmColumnEdit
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.dgvFColumns = New System.Windows.Forms.DataGridView()
        Me.IsSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.gcColumnId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcColumnDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.numStepLen = New System.Windows.Forms.NumericUpDown()
        Me.lblStepLen = New System.Windows.Forms.Label()
        Me.numIdStart = New System.Windows.Forms.NumericUpDown()
        Me.lblIdStart = New System.Windows.Forms.Label()
        Me.chkIsIdentity = New System.Windows.Forms.CheckBox()
        Me.chkIsIndex = New System.Windows.Forms.CheckBox()
        Me.chkAllowNull = New System.Windows.Forms.CheckBox()
        Me.chkIsUnIQue = New System.Windows.Forms.CheckBox()
        Me.cmbFColumnId = New System.Windows.Forms.ComboBox()
        Me.cmbFTableId = New System.Windows.Forms.ComboBox()
        Me.chkIsFKey = New System.Windows.Forms.CheckBox()
        Me.chkIsKey = New System.Windows.Forms.CheckBox()
        Me.txtNote = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtDefaultValue = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbTable = New System.Windows.Forms.ComboBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.numDataDecLen = New System.Windows.Forms.NumericUpDown()
        Me.lblDecLen = New System.Windows.Forms.Label()
        Me.numDataPLen = New System.Windows.Forms.NumericUpDown()
        Me.lblPLen = New System.Windows.Forms.Label()
        Me.numDataLen = New System.Windows.Forms.NumericUpDown()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtColumnDesc = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbDataType = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtColumnName = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblId = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.tsSave = New System.Windows.Forms.ToolStrip()
        Me.btnSave = New System.Windows.Forms.ToolStripButton()
        Me.btnCancel = New System.Windows.Forms.ToolStripButton()
        Me.chkSaveNew = New System.Windows.Forms.CheckBox()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvFColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numStepLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numIdStart, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDataDecLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDataPLen, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numDataLen, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsSave.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Controls.Add(Me.numStepLen)
        Me.GroupBox1.Controls.Add(Me.lblStepLen)
        Me.GroupBox1.Controls.Add(Me.numIdStart)
        Me.GroupBox1.Controls.Add(Me.lblIdStart)
        Me.GroupBox1.Controls.Add(Me.chkIsIdentity)
        Me.GroupBox1.Controls.Add(Me.chkIsIndex)
        Me.GroupBox1.Controls.Add(Me.chkAllowNull)
        Me.GroupBox1.Controls.Add(Me.chkIsUnIQue)
        Me.GroupBox1.Controls.Add(Me.cmbFColumnId)
        Me.GroupBox1.Controls.Add(Me.cmbFTableId)
        Me.GroupBox1.Controls.Add(Me.chkIsFKey)
        Me.GroupBox1.Controls.Add(Me.chkIsKey)
        Me.GroupBox1.Controls.Add(Me.txtNote)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.txtDefaultValue)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.cmbTable)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.numDataDecLen)
        Me.GroupBox1.Controls.Add(Me.lblDecLen)
        Me.GroupBox1.Controls.Add(Me.numDataPLen)
        Me.GroupBox1.Controls.Add(Me.lblPLen)
        Me.GroupBox1.Controls.Add(Me.numDataLen)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.txtColumnDesc)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.cmbDataType)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtColumnName)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblId)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 37)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(678, 443)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "列信息"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvFColumns)
        Me.GroupBox2.Location = New System.Drawing.Point(337, 255)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(335, 182)
        Me.GroupBox2.TabIndex = 35
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "外键连接表查询列"
        Me.GroupBox2.Visible = False
        '
        'dgvFColumns
        '
        Me.dgvFColumns.AllowUserToAddRows = False
        Me.dgvFColumns.AllowUserToDeleteRows = False
        Me.dgvFColumns.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvFColumns.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvFColumns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFColumns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IsSelect, Me.gcColumnId, Me.gcColumnName, Me.gcColumnDesc})
        Me.dgvFColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvFColumns.Location = New System.Drawing.Point(3, 17)
        Me.dgvFColumns.Name = "dgvFColumns"
        Me.dgvFColumns.RowHeadersVisible = False
        Me.dgvFColumns.RowTemplate.Height = 23
        Me.dgvFColumns.Size = New System.Drawing.Size(329, 162)
        Me.dgvFColumns.TabIndex = 0
        '
        'IsSelect
        '
        Me.IsSelect.HeaderText = "选择"
        Me.IsSelect.Name = "IsSelect"
        Me.IsSelect.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.IsSelect.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.IsSelect.Width = 60
        '
        'gcColumnId
        '
        Me.gcColumnId.DataPropertyName = "ColumnId"
        Me.gcColumnId.HeaderText = "列Id"
        Me.gcColumnId.Name = "gcColumnId"
        Me.gcColumnId.ReadOnly = True
        Me.gcColumnId.Visible = False
        '
        'gcColumnName
        '
        Me.gcColumnName.DataPropertyName = "ColumnName"
        Me.gcColumnName.HeaderText = "列名"
        Me.gcColumnName.Name = "gcColumnName"
        Me.gcColumnName.ReadOnly = True
        Me.gcColumnName.Width = 130
        '
        'gcColumnDesc
        '
        Me.gcColumnDesc.DataPropertyName = "ColumnDesc"
        Me.gcColumnDesc.HeaderText = "列说明"
        Me.gcColumnDesc.Name = "gcColumnDesc"
        Me.gcColumnDesc.ReadOnly = True
        Me.gcColumnDesc.Width = 130
        '
        'numStepLen
        '
        Me.numStepLen.Location = New System.Drawing.Point(572, 157)
        Me.numStepLen.Maximum = New Decimal(New Integer() {276447231, 23283, 0, 0})
        Me.numStepLen.Name = "numStepLen"
        Me.numStepLen.Size = New System.Drawing.Size(41, 21)
        Me.numStepLen.TabIndex = 15
        Me.numStepLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblStepLen
        '
        Me.lblStepLen.AutoSize = True
        Me.lblStepLen.ForeColor = System.Drawing.Color.Blue
        Me.lblStepLen.Location = New System.Drawing.Point(535, 161)
        Me.lblStepLen.Name = "lblStepLen"
        Me.lblStepLen.Size = New System.Drawing.Size(35, 12)
        Me.lblStepLen.TabIndex = 33
        Me.lblStepLen.Text = "增量:"
        '
        'numIdStart
        '
        Me.numIdStart.Location = New System.Drawing.Point(489, 157)
        Me.numIdStart.Maximum = New Decimal(New Integer() {276447231, 23283, 0, 0})
        Me.numIdStart.Name = "numIdStart"
        Me.numIdStart.Size = New System.Drawing.Size(41, 21)
        Me.numIdStart.TabIndex = 14
        Me.numIdStart.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblIdStart
        '
        Me.lblIdStart.AutoSize = True
        Me.lblIdStart.ForeColor = System.Drawing.Color.Blue
        Me.lblIdStart.Location = New System.Drawing.Point(452, 161)
        Me.lblIdStart.Name = "lblIdStart"
        Me.lblIdStart.Size = New System.Drawing.Size(35, 12)
        Me.lblIdStart.TabIndex = 31
        Me.lblIdStart.Text = "种子:"
        '
        'chkIsIdentity
        '
        Me.chkIsIdentity.AutoSize = True
        Me.chkIsIdentity.ForeColor = System.Drawing.Color.Red
        Me.chkIsIdentity.Location = New System.Drawing.Point(385, 159)
        Me.chkIsIdentity.Name = "chkIsIdentity"
        Me.chkIsIdentity.Size = New System.Drawing.Size(60, 16)
        Me.chkIsIdentity.TabIndex = 13
        Me.chkIsIdentity.Text = "自动Id"
        Me.chkIsIdentity.UseVisualStyleBackColor = True
        '
        'chkIsIndex
        '
        Me.chkIsIndex.AutoSize = True
        Me.chkIsIndex.ForeColor = System.Drawing.Color.Red
        Me.chkIsIndex.Location = New System.Drawing.Point(385, 67)
        Me.chkIsIndex.Name = "chkIsIndex"
        Me.chkIsIndex.Size = New System.Drawing.Size(48, 16)
        Me.chkIsIndex.TabIndex = 10
        Me.chkIsIndex.Text = "索引"
        Me.chkIsIndex.UseVisualStyleBackColor = True
        '
        'chkAllowNull
        '
        Me.chkAllowNull.AutoSize = True
        Me.chkAllowNull.ForeColor = System.Drawing.Color.Red
        Me.chkAllowNull.Location = New System.Drawing.Point(385, 97)
        Me.chkAllowNull.Name = "chkAllowNull"
        Me.chkAllowNull.Size = New System.Drawing.Size(84, 16)
        Me.chkAllowNull.TabIndex = 11
        Me.chkAllowNull.Text = "允许NULL值"
        Me.chkAllowNull.UseVisualStyleBackColor = True
        '
        'chkIsUnIQue
        '
        Me.chkIsUnIQue.AutoSize = True
        Me.chkIsUnIQue.ForeColor = System.Drawing.Color.Red
        Me.chkIsUnIQue.Location = New System.Drawing.Point(385, 127)
        Me.chkIsUnIQue.Name = "chkIsUnIQue"
        Me.chkIsUnIQue.Size = New System.Drawing.Size(84, 16)
        Me.chkIsUnIQue.TabIndex = 12
        Me.chkIsUnIQue.Text = "UnIQue约束"
        Me.chkIsUnIQue.UseVisualStyleBackColor = True
        '
        'cmbFColumnId
        '
        Me.cmbFColumnId.FormattingEnabled = True
        Me.cmbFColumnId.Location = New System.Drawing.Point(527, 232)
        Me.cmbFColumnId.Name = "cmbFColumnId"
        Me.cmbFColumnId.Size = New System.Drawing.Size(122, 20)
        Me.cmbFColumnId.TabIndex = 18
        Me.cmbFColumnId.Visible = False
        '
        'cmbFTableId
        '
        Me.cmbFTableId.FormattingEnabled = True
        Me.cmbFTableId.Location = New System.Drawing.Point(390, 232)
        Me.cmbFTableId.Name = "cmbFTableId"
        Me.cmbFTableId.Size = New System.Drawing.Size(131, 20)
        Me.cmbFTableId.TabIndex = 17
        Me.cmbFTableId.Visible = False
        '
        'chkIsFKey
        '
        Me.chkIsFKey.AutoSize = True
        Me.chkIsFKey.ForeColor = System.Drawing.Color.Blue
        Me.chkIsFKey.Location = New System.Drawing.Point(339, 234)
        Me.chkIsFKey.Name = "chkIsFKey"
        Me.chkIsFKey.Size = New System.Drawing.Size(48, 16)
        Me.chkIsFKey.TabIndex = 16
        Me.chkIsFKey.Text = "外键"
        Me.chkIsFKey.UseVisualStyleBackColor = True
        Me.chkIsFKey.Visible = False
        '
        'chkIsKey
        '
        Me.chkIsKey.AutoSize = True
        Me.chkIsKey.ForeColor = System.Drawing.Color.Red
        Me.chkIsKey.Location = New System.Drawing.Point(385, 37)
        Me.chkIsKey.Name = "chkIsKey"
        Me.chkIsKey.Size = New System.Drawing.Size(48, 16)
        Me.chkIsKey.TabIndex = 9
        Me.chkIsKey.Text = "主键"
        Me.chkIsKey.UseVisualStyleBackColor = True
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(95, 279)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(577, 158)
        Me.txtNote.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(55, 281)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 12)
        Me.Label10.TabIndex = 21
        Me.Label10.Text = "备注:"
        '
        'txtDefaultValue
        '
        Me.txtDefaultValue.Location = New System.Drawing.Point(95, 230)
        Me.txtDefaultValue.Name = "txtDefaultValue"
        Me.txtDefaultValue.Size = New System.Drawing.Size(218, 21)
        Me.txtDefaultValue.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(43, 235)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(47, 12)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "默认值:"
        '
        'cmbTable
        '
        Me.cmbTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTable.Enabled = False
        Me.cmbTable.FormattingEnabled = True
        Me.cmbTable.Location = New System.Drawing.Point(95, 190)
        Me.cmbTable.Name = "cmbTable"
        Me.cmbTable.Size = New System.Drawing.Size(134, 20)
        Me.cmbTable.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(43, 194)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(47, 12)
        Me.Label8.TabIndex = 17
        Me.Label8.Text = "所属表:"
        '
        'numDataDecLen
        '
        Me.numDataDecLen.Location = New System.Drawing.Point(272, 147)
        Me.numDataDecLen.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.numDataDecLen.Name = "numDataDecLen"
        Me.numDataDecLen.Size = New System.Drawing.Size(41, 21)
        Me.numDataDecLen.TabIndex = 5
        Me.numDataDecLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblDecLen
        '
        Me.lblDecLen.AutoSize = True
        Me.lblDecLen.ForeColor = System.Drawing.Color.Blue
        Me.lblDecLen.Location = New System.Drawing.Point(235, 152)
        Me.lblDecLen.Name = "lblDecLen"
        Me.lblDecLen.Size = New System.Drawing.Size(35, 12)
        Me.lblDecLen.TabIndex = 15
        Me.lblDecLen.Text = "小数:"
        '
        'numDataPLen
        '
        Me.numDataPLen.Location = New System.Drawing.Point(189, 147)
        Me.numDataPLen.Maximum = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.numDataPLen.Name = "numDataPLen"
        Me.numDataPLen.Size = New System.Drawing.Size(41, 21)
        Me.numDataPLen.TabIndex = 4
        Me.numDataPLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'lblPLen
        '
        Me.lblPLen.AutoSize = True
        Me.lblPLen.ForeColor = System.Drawing.Color.Blue
        Me.lblPLen.Location = New System.Drawing.Point(152, 152)
        Me.lblPLen.Name = "lblPLen"
        Me.lblPLen.Size = New System.Drawing.Size(35, 12)
        Me.lblPLen.TabIndex = 13
        Me.lblPLen.Text = "精度:"
        '
        'numDataLen
        '
        Me.numDataLen.Location = New System.Drawing.Point(96, 147)
        Me.numDataLen.Maximum = New Decimal(New Integer() {276447231, 23283, 0, 0})
        Me.numDataLen.Name = "numDataLen"
        Me.numDataLen.Size = New System.Drawing.Size(53, 21)
        Me.numDataLen.TabIndex = 3
        Me.numDataLen.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(31, 152)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(59, 12)
        Me.Label5.TabIndex = 11
        Me.Label5.Text = "数据长度:"
        '
        'txtColumnDesc
        '
        Me.txtColumnDesc.Location = New System.Drawing.Point(95, 73)
        Me.txtColumnDesc.Name = "txtColumnDesc"
        Me.txtColumnDesc.Size = New System.Drawing.Size(218, 21)
        Me.txtColumnDesc.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(43, 78)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(47, 12)
        Me.Label4.TabIndex = 9
        Me.Label4.Text = "列说明:"
        '
        'cmbDataType
        '
        Me.cmbDataType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataType.Location = New System.Drawing.Point(96, 109)
        Me.cmbDataType.Name = "cmbDataType"
        Me.cmbDataType.Size = New System.Drawing.Size(134, 20)
        Me.cmbDataType.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(31, 113)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(59, 12)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "数据类型:"
        '
        'txtColumnName
        '
        Me.txtColumnName.Location = New System.Drawing.Point(95, 37)
        Me.txtColumnName.Name = "txtColumnName"
        Me.txtColumnName.Size = New System.Drawing.Size(218, 21)
        Me.txtColumnName.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(43, 41)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "列名称:"
        '
        'lblId
        '
        Me.lblId.AutoSize = True
        Me.lblId.ForeColor = System.Drawing.Color.Blue
        Me.lblId.Location = New System.Drawing.Point(83, 2)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(0, 12)
        Me.lblId.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(59, 2)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "ID:"
        '
        'tsSave
        '
        Me.tsSave.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSave, Me.btnCancel})
        Me.tsSave.Location = New System.Drawing.Point(0, 0)
        Me.tsSave.Name = "tsSave"
        Me.tsSave.Size = New System.Drawing.Size(697, 31)
        Me.tsSave.TabIndex = 2
        Me.tsSave.Text = "ToolStrip1"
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
        'chkSaveNew
        '
        Me.chkSaveNew.AutoSize = True
        Me.chkSaveNew.ForeColor = System.Drawing.Color.Blue
        Me.chkSaveNew.Location = New System.Drawing.Point(14, 491)
        Me.chkSaveNew.Name = "chkSaveNew"
        Me.chkSaveNew.Size = New System.Drawing.Size(84, 16)
        Me.chkSaveNew.TabIndex = 4
        Me.chkSaveNew.Text = "保存后新建"
        Me.chkSaveNew.UseVisualStyleBackColor = True
        '
        'FrmColumnEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(697, 517)
        Me.Controls.Add(Me.chkSaveNew)
        Me.Controls.Add(Me.tsSave)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmColumnEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "列信息编辑"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvFColumns, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numStepLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numIdStart, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDataDecLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDataPLen, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numDataLen, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsSave.ResumeLayout(False)
        Me.tsSave.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tsSave As System.Windows.Forms.ToolStrip
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtColumnDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbDataType As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtColumnName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents numDataLen As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents numDataDecLen As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblDecLen As System.Windows.Forms.Label
    Friend WithEvents numDataPLen As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblPLen As System.Windows.Forms.Label
    Friend WithEvents chkIsKey As System.Windows.Forms.CheckBox
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtDefaultValue As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents cmbTable As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents cmbFColumnId As System.Windows.Forms.ComboBox
    Friend WithEvents cmbFTableId As System.Windows.Forms.ComboBox
    Friend WithEvents chkIsFKey As System.Windows.Forms.CheckBox
    Friend WithEvents chkIsIndex As System.Windows.Forms.CheckBox
    Friend WithEvents chkAllowNull As System.Windows.Forms.CheckBox
    Friend WithEvents chkIsUnIQue As System.Windows.Forms.CheckBox
    Friend WithEvents numStepLen As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblStepLen As System.Windows.Forms.Label
    Friend WithEvents numIdStart As System.Windows.Forms.NumericUpDown
    Friend WithEvents lblIdStart As System.Windows.Forms.Label
    Friend WithEvents chkIsIdentity As System.Windows.Forms.CheckBox
    Friend WithEvents chkSaveNew As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvFColumns As System.Windows.Forms.DataGridView
    Friend WithEvents IsSelect As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents gcColumnId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcColumnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcColumnDesc As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
