<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmGetTableList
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmGetTableList))
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnLink = New System.Windows.Forms.ToolStripButton()
        Me.btnRefresh = New System.Windows.Forms.ToolStripButton()
        Me.btnImport = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnSelectAll = New System.Windows.Forms.ToolStripButton()
        Me.btnClear = New System.Windows.Forms.ToolStripButton()
        Me.tvDatabase = New System.Windows.Forms.TreeView()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.dgvTable = New System.Windows.Forms.DataGridView()
        Me.T_Select = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.g_TableName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.dgvColumnInfo = New System.Windows.Forms.DataGridView()
        Me.C_Select = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.gcColumnId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcColumnDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcDataType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcDataLen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcDataPLen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcDataDecLen = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcIsKey = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.gcIsIndex = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.ToolStrip1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        CType(Me.dgvTable, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        CType(Me.dgvColumnInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.AutoSize = False
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnLink, Me.btnRefresh, Me.btnImport, Me.ToolStripSeparator1, Me.btnSelectAll, Me.btnClear})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(999, 40)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnLink
        '
        Me.btnLink.Image = Global.DataDesign.My.Resources.Resources.B24_链接
        Me.btnLink.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnLink.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnLink.Name = "btnLink"
        Me.btnLink.Size = New System.Drawing.Size(57, 37)
        Me.btnLink.Text = "连接"
        '
        'btnRefresh
        '
        Me.btnRefresh.Image = Global.DataDesign.My.Resources.Resources.B24_刷新
        Me.btnRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(57, 37)
        Me.btnRefresh.Text = "刷新"
        '
        'btnImport
        '
        Me.btnImport.Image = Global.DataDesign.My.Resources.Resources.B24_导入
        Me.btnImport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(57, 37)
        Me.btnImport.Text = "导入"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        '
        'btnSelectAll
        '
        Me.btnSelectAll.Image = Global.DataDesign.My.Resources.Resources.B24_确定
        Me.btnSelectAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSelectAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSelectAll.Name = "btnSelectAll"
        Me.btnSelectAll.Size = New System.Drawing.Size(57, 37)
        Me.btnSelectAll.Text = "全选"
        '
        'btnClear
        '
        Me.btnClear.Image = Global.DataDesign.My.Resources.Resources.B24_取消
        Me.btnClear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(57, 37)
        Me.btnClear.Text = "清除"
        '
        'tvDatabase
        '
        Me.tvDatabase.ImageIndex = 0
        Me.tvDatabase.ImageList = Me.ImageList1
        Me.tvDatabase.Location = New System.Drawing.Point(6, 43)
        Me.tvDatabase.Name = "tvDatabase"
        Me.tvDatabase.SelectedImageIndex = 0
        Me.tvDatabase.Size = New System.Drawing.Size(232, 548)
        Me.tvDatabase.TabIndex = 1
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "B24_数据库1.png")
        Me.ImageList1.Images.SetKeyName(1, "B24_数据表1.png")
        Me.ImageList1.Images.SetKeyName(2, "B24_向右.PNG")
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Location = New System.Drawing.Point(244, 43)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(755, 548)
        Me.TabControl1.TabIndex = 2
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.dgvTable)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(747, 523)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "数据表"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'dgvTable
        '
        Me.dgvTable.AllowUserToAddRows = False
        Me.dgvTable.AllowUserToDeleteRows = False
        Me.dgvTable.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTable.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvTable.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTable.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.T_Select, Me.g_TableName})
        Me.dgvTable.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvTable.Location = New System.Drawing.Point(3, 3)
        Me.dgvTable.Name = "dgvTable"
        Me.dgvTable.RowTemplate.Height = 23
        Me.dgvTable.Size = New System.Drawing.Size(741, 517)
        Me.dgvTable.TabIndex = 3
        '
        'T_Select
        '
        Me.T_Select.DataPropertyName = "IsSelect"
        Me.T_Select.HeaderText = "选择"
        Me.T_Select.Name = "T_Select"
        Me.T_Select.Width = 60
        '
        'g_TableName
        '
        Me.g_TableName.HeaderText = "表名称"
        Me.g_TableName.Name = "g_TableName"
        Me.g_TableName.ReadOnly = True
        Me.g_TableName.Width = 180
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.dgvColumnInfo)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(747, 523)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "数据列"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'dgvColumnInfo
        '
        Me.dgvColumnInfo.AllowUserToAddRows = False
        Me.dgvColumnInfo.AllowUserToDeleteRows = False
        Me.dgvColumnInfo.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvColumnInfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvColumnInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvColumnInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.C_Select, Me.gcColumnId, Me.gcColumnName, Me.gcColumnDesc, Me.gcDataType, Me.gcDataLen, Me.gcDataPLen, Me.gcDataDecLen, Me.gcIsKey, Me.gcIsIndex})
        Me.dgvColumnInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvColumnInfo.Location = New System.Drawing.Point(3, 3)
        Me.dgvColumnInfo.Name = "dgvColumnInfo"
        Me.dgvColumnInfo.RowTemplate.Height = 23
        Me.dgvColumnInfo.Size = New System.Drawing.Size(741, 517)
        Me.dgvColumnInfo.TabIndex = 14
        '
        'C_Select
        '
        Me.C_Select.DataPropertyName = "IsSelect"
        Me.C_Select.HeaderText = "选定"
        Me.C_Select.Name = "C_Select"
        Me.C_Select.Width = 60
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
        Me.gcDataType.HeaderText = "数据类型 "
        Me.gcDataType.Name = "gcDataType"
        Me.gcDataType.ReadOnly = True
        Me.gcDataType.Width = 80
        '
        'gcDataLen
        '
        Me.gcDataLen.DataPropertyName = "DataLen"
        Me.gcDataLen.HeaderText = "长度"
        Me.gcDataLen.Name = "gcDataLen"
        Me.gcDataLen.ReadOnly = True
        Me.gcDataLen.Width = 60
        '
        'gcDataPLen
        '
        Me.gcDataPLen.DataPropertyName = "DataPLen"
        Me.gcDataPLen.HeaderText = "精度"
        Me.gcDataPLen.Name = "gcDataPLen"
        Me.gcDataPLen.ReadOnly = True
        '
        'gcDataDecLen
        '
        Me.gcDataDecLen.DataPropertyName = "DataDecLen"
        Me.gcDataDecLen.HeaderText = "小数位"
        Me.gcDataDecLen.Name = "gcDataDecLen"
        Me.gcDataDecLen.ReadOnly = True
        Me.gcDataDecLen.Width = 80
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
        'FrmGetTableList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(999, 599)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.tvDatabase)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmGetTableList"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "获取外部数据库列表"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        CType(Me.dgvTable, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        CType(Me.dgvColumnInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tvDatabase As System.Windows.Forms.TreeView
    Friend WithEvents btnLink As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents dgvTable As System.Windows.Forms.DataGridView
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents dgvColumnInfo As System.Windows.Forms.DataGridView
    Friend WithEvents btnSelectAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents T_Select As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents g_TableName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents C_Select As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents gcColumnId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcColumnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcColumnDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcDataType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcDataLen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcDataPLen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcDataDecLen As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcIsKey As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents gcIsIndex As System.Windows.Forms.DataGridViewCheckBoxColumn
End Class
