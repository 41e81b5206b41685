<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmTableEdit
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.tsSave = New System.Windows.Forms.ToolStrip
        Me.btnSave = New System.Windows.Forms.ToolStripButton
        Me.btnCancel = New System.Windows.Forms.ToolStripButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtNote = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbTableType = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtTableDesc = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtTableName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.lblId = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.chkSaveNew = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dgvColumnInfo = New System.Windows.Forms.DataGridView
        Me.gcColumnId = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gcColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gcColumnDesc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gcDataType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gcDataTypeName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gcDataLen = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gcIsKey = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.gcIsIndex = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.tsColumn = New System.Windows.Forms.ToolStrip
        Me.btnNewColumn = New System.Windows.Forms.ToolStripButton
        Me.btnEditColumn = New System.Windows.Forms.ToolStripButton
        Me.btnDeleteColumn = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnCopyColumn = New System.Windows.Forms.ToolStripButton
        Me.btnImportColumn_L = New System.Windows.Forms.ToolStripButton
        Me.btnImportColumn_R = New System.Windows.Forms.ToolStripButton
        Me.tsSave.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvColumnInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsColumn.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsSave
        '
        Me.tsSave.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSave, Me.btnCancel})
        Me.tsSave.Location = New System.Drawing.Point(0, 0)
        Me.tsSave.Name = "tsSave"
        Me.tsSave.Size = New System.Drawing.Size(872, 31)
        Me.tsSave.TabIndex = 1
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
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtNote)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.cmbTableType)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtTableDesc)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.txtTableName)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.lblId)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 43)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(270, 430)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "表资料"
        '
        'txtNote
        '
        Me.txtNote.Location = New System.Drawing.Point(14, 183)
        Me.txtNote.Multiline = True
        Me.txtNote.Name = "txtNote"
        Me.txtNote.Size = New System.Drawing.Size(250, 241)
        Me.txtNote.TabIndex = 9
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(14, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 12)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "备注:"
        '
        'cmbTableType
        '
        Me.cmbTableType.FormattingEnabled = True
        Me.cmbTableType.Location = New System.Drawing.Point(67, 38)
        Me.cmbTableType.Name = "cmbTableType"
        Me.cmbTableType.Size = New System.Drawing.Size(121, 20)
        Me.cmbTableType.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(8, 41)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(59, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "所属分类:"
        '
        'txtTableDesc
        '
        Me.txtTableDesc.Location = New System.Drawing.Point(67, 119)
        Me.txtTableDesc.Name = "txtTableDesc"
        Me.txtTableDesc.Size = New System.Drawing.Size(189, 21)
        Me.txtTableDesc.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 123)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(47, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "表描述:"
        '
        'txtTableName
        '
        Me.txtTableName.Location = New System.Drawing.Point(67, 80)
        Me.txtTableName.Name = "txtTableName"
        Me.txtTableName.Size = New System.Drawing.Size(176, 21)
        Me.txtTableName.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(20, 84)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(47, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "表名称:"
        '
        'lblId
        '
        Me.lblId.AutoSize = True
        Me.lblId.ForeColor = System.Drawing.Color.Blue
        Me.lblId.Location = New System.Drawing.Point(80, 1)
        Me.lblId.Name = "lblId"
        Me.lblId.Size = New System.Drawing.Size(0, 12)
        Me.lblId.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(56, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(23, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "ID:"
        '
        'chkSaveNew
        '
        Me.chkSaveNew.AutoSize = True
        Me.chkSaveNew.ForeColor = System.Drawing.Color.Blue
        Me.chkSaveNew.Location = New System.Drawing.Point(15, 485)
        Me.chkSaveNew.Name = "chkSaveNew"
        Me.chkSaveNew.Size = New System.Drawing.Size(84, 16)
        Me.chkSaveNew.TabIndex = 3
        Me.chkSaveNew.Text = "保存后新建"
        Me.chkSaveNew.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvColumnInfo)
        Me.GroupBox2.Controls.Add(Me.tsColumn)
        Me.GroupBox2.Location = New System.Drawing.Point(288, 43)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(572, 430)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "表的列信息"
        '
        'dgvColumnInfo
        '
        Me.dgvColumnInfo.AllowUserToAddRows = False
        Me.dgvColumnInfo.AllowUserToDeleteRows = False
        Me.dgvColumnInfo.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvColumnInfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvColumnInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvColumnInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.gcColumnId, Me.gcColumnName, Me.gcColumnDesc, Me.gcDataType, Me.gcDataTypeName, Me.gcDataLen, Me.gcIsKey, Me.gcIsIndex})
        Me.dgvColumnInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvColumnInfo.Location = New System.Drawing.Point(3, 17)
        Me.dgvColumnInfo.Name = "dgvColumnInfo"
        Me.dgvColumnInfo.ReadOnly = True
        Me.dgvColumnInfo.RowTemplate.Height = 23
        Me.dgvColumnInfo.Size = New System.Drawing.Size(566, 379)
        Me.dgvColumnInfo.TabIndex = 13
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
        Me.gcColumnName.HeaderText = "列名称"
        Me.gcColumnName.Name = "gcColumnName"
        Me.gcColumnName.ReadOnly = True
        '
        'gcColumnDesc
        '
        Me.gcColumnDesc.DataPropertyName = "ColumnDesc"
        Me.gcColumnDesc.HeaderText = "列描述"
        Me.gcColumnDesc.Name = "gcColumnDesc"
        Me.gcColumnDesc.ReadOnly = True
        Me.gcColumnDesc.Width = 150
        '
        'gcDataType
        '
        Me.gcDataType.DataPropertyName = "DataType"
        Me.gcDataType.HeaderText = "数据类型Id "
        Me.gcDataType.Name = "gcDataType"
        Me.gcDataType.ReadOnly = True
        Me.gcDataType.Visible = False
        Me.gcDataType.Width = 80
        '
        'gcDataTypeName
        '
        Me.gcDataTypeName.DataPropertyName = "DataTypeName"
        Me.gcDataTypeName.HeaderText = "数据类型"
        Me.gcDataTypeName.Name = "gcDataTypeName"
        Me.gcDataTypeName.ReadOnly = True
        '
        'gcDataLen
        '
        Me.gcDataLen.DataPropertyName = "DataLen"
        Me.gcDataLen.HeaderText = "长度"
        Me.gcDataLen.Name = "gcDataLen"
        Me.gcDataLen.ReadOnly = True
        Me.gcDataLen.Width = 60
        '
        'gcIsKey
        '
        Me.gcIsKey.DataPropertyName = "IsKey"
        Me.gcIsKey.HeaderText = "主键"
        Me.gcIsKey.Name = "gcIsKey"
        Me.gcIsKey.ReadOnly = True
        Me.gcIsKey.Width = 60
        '
        'gcIsIndex
        '
        Me.gcIsIndex.DataPropertyName = "IsIndex"
        Me.gcIsIndex.HeaderText = "索引"
        Me.gcIsIndex.Name = "gcIsIndex"
        Me.gcIsIndex.ReadOnly = True
        Me.gcIsIndex.Width = 60
        '
        'tsColumn
        '
        Me.tsColumn.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tsColumn.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsColumn.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewColumn, Me.btnEditColumn, Me.btnDeleteColumn, Me.ToolStripSeparator1, Me.btnCopyColumn, Me.btnImportColumn_L, Me.btnImportColumn_R})
        Me.tsColumn.Location = New System.Drawing.Point(3, 396)
        Me.tsColumn.Name = "tsColumn"
        Me.tsColumn.Size = New System.Drawing.Size(566, 31)
        Me.tsColumn.TabIndex = 12
        Me.tsColumn.Text = "ToolStrip3"
        '
        'btnNewColumn
        '
        Me.btnNewColumn.Image = My.Resources.Resources.B24_添加
        Me.btnNewColumn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnNewColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewColumn.Name = "btnNewColumn"
        Me.btnNewColumn.Size = New System.Drawing.Size(69, 28)
        Me.btnNewColumn.Text = "新建列"
        '
        'btnEditColumn
        '
        Me.btnEditColumn.Image = My.Resources.Resources.B24_修改
        Me.btnEditColumn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnEditColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditColumn.Name = "btnEditColumn"
        Me.btnEditColumn.Size = New System.Drawing.Size(69, 28)
        Me.btnEditColumn.Text = "编辑列"
        '
        'btnDeleteColumn
        '
        Me.btnDeleteColumn.Image = My.Resources.Resources.B24_删除
        Me.btnDeleteColumn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnDeleteColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteColumn.Name = "btnDeleteColumn"
        Me.btnDeleteColumn.Size = New System.Drawing.Size(69, 28)
        Me.btnDeleteColumn.Text = "删除列"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'btnCopyColumn
        '
        Me.btnCopyColumn.Image = My.Resources.Resources.B24_复制
        Me.btnCopyColumn.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnCopyColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCopyColumn.Name = "btnCopyColumn"
        Me.btnCopyColumn.Size = New System.Drawing.Size(57, 28)
        Me.btnCopyColumn.Text = "复制"
        '
        'btnImportColumn_L
        '
        Me.btnImportColumn_L.Image = My.Resources.Resources.B24_导入
        Me.btnImportColumn_L.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnImportColumn_L.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImportColumn_L.Name = "btnImportColumn_L"
        Me.btnImportColumn_L.Size = New System.Drawing.Size(81, 28)
        Me.btnImportColumn_L.Text = "本地导入"
        '
        'btnImportColumn_R
        '
        Me.btnImportColumn_R.Image = My.Resources.Resources.B24_导入
        Me.btnImportColumn_R.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnImportColumn_R.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImportColumn_R.Name = "btnImportColumn_R"
        Me.btnImportColumn_R.Size = New System.Drawing.Size(81, 28)
        Me.btnImportColumn_R.Text = "外部导入"
        '
        'FrmTableEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(872, 509)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.chkSaveNew)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.tsSave)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTableEdit"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "表资料编辑"
        Me.tsSave.ResumeLayout(False)
        Me.tsSave.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvColumnInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsColumn.ResumeLayout(False)
        Me.tsColumn.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsSave As System.Windows.Forms.ToolStrip
    Friend WithEvents btnSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents chkSaveNew As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents tsColumn As System.Windows.Forms.ToolStrip
    Friend WithEvents btnNewColumn As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnEditColumn As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnDeleteColumn As System.Windows.Forms.ToolStripButton
    Friend WithEvents txtTableName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents lblId As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dgvColumnInfo As System.Windows.Forms.DataGridView
    Friend WithEvents txtTableDesc As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtNote As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbTableType As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnCopyColumn As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImportColumn_L As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnImportColumn_R As System.Windows.Forms.ToolStripButton
    Friend WithEvents gcColumnId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcColumnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcColumnDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcDataType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcDataTypeName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcDataLen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcIsKey As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents gcIsIndex As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
