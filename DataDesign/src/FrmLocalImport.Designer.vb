<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLocalImport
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.btnImport = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.btnSelect = New System.Windows.Forms.ToolStripButton
        Me.btnClear = New System.Windows.Forms.ToolStripButton
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbTable = New System.Windows.Forms.ComboBox
        Me.dgvColumns = New System.Windows.Forms.DataGridView
        Me.IsSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.gcColumnId = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gcColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gcColumnDesc = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gcDataType = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.gcDataLen = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgvColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnImport, Me.ToolStripSeparator1, Me.btnSelect, Me.btnClear})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(545, 31)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnImport
        '
        Me.btnImport.Image = My.Resources.Resources.B24_导入
        Me.btnImport.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(75, 28)
        Me.btnImport.Text = "导入(&I)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 31)
        '
        'btnSelect
        '
        Me.btnSelect.Image = My.Resources.Resources.B24_确定
        Me.btnSelect.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSelect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(75, 28)
        Me.btnSelect.Text = "全选(&A)"
        '
        'btnClear
        '
        Me.btnClear.Image = My.Resources.Resources.B24_取消
        Me.btnClear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(75, 28)
        Me.btnClear.Text = "清除(&C)"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "选择本地表"
        '
        'cmbTable
        '
        Me.cmbTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTable.FormattingEnabled = True
        Me.cmbTable.Location = New System.Drawing.Point(83, 50)
        Me.cmbTable.Name = "cmbTable"
        Me.cmbTable.Size = New System.Drawing.Size(149, 20)
        Me.cmbTable.TabIndex = 2
        '
        'dgvColumns
        '
        Me.dgvColumns.AllowUserToAddRows = False
        Me.dgvColumns.AllowUserToDeleteRows = False
        Me.dgvColumns.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvColumns.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvColumns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvColumns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.IsSelect, Me.gcColumnId, Me.gcColumnName, Me.gcColumnDesc, Me.gcDataType, Me.gcDataLen})
        Me.dgvColumns.Location = New System.Drawing.Point(12, 89)
        Me.dgvColumns.Name = "dgvColumns"
        Me.dgvColumns.RowHeadersVisible = False
        Me.dgvColumns.RowTemplate.Height = 23
        Me.dgvColumns.Size = New System.Drawing.Size(521, 332)
        Me.dgvColumns.TabIndex = 3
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
        'gcDataType
        '
        Me.gcDataType.DataPropertyName = "DataType"
        Me.gcDataType.HeaderText = "数据类型"
        Me.gcDataType.Name = "gcDataType"
        Me.gcDataType.ReadOnly = True
        '
        'gcDataLen
        '
        Me.gcDataLen.DataPropertyName = "DataLen"
        Me.gcDataLen.HeaderText = "长度"
        Me.gcDataLen.Name = "gcDataLen"
        Me.gcDataLen.ReadOnly = True
        Me.gcDataLen.Width = 60
        '
        'FrmLocalImport
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(545, 433)
        Me.Controls.Add(Me.dgvColumns)
        Me.Controls.Add(Me.cmbTable)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLocalImport"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "从本地导入列"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgvColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents btnImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnSelect As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cmbTable As System.Windows.Forms.ComboBox
    Friend WithEvents dgvColumns As System.Windows.Forms.DataGridView
    Friend WithEvents IsSelect As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents gcColumnId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcColumnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcColumnDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcDataType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents gcDataLen As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
