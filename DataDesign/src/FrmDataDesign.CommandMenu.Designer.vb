Partial Class FrmDataDesign
    Inherits System.Windows.Forms.Form

    Friend WithEvents 非主键列循环ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachColumnNotKey开始ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachColumnNotKey结束ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachColumnNotKeyEachColumnNotKeyToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 非索引列循环ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachColumnNotIndex开始ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachColumnNotIndex结束ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachColumnNotIndexEachColumnNotIndexToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 非标识列循环ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachColumnNotIndentity开始ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachColumnNotIndentity结束ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachColumnNotIndentityEachColumnNotIndentityToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvSelectColumns As System.Windows.Forms.DataGridView
    Friend WithEvents sc_IsSelect As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents sc_ColumnName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sc_ColumnDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents sc_DataType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents btnCmdSelectAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCmdUndo As System.Windows.Forms.ToolStripButton
    Friend WithEvents btnCmdClear As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsmiTempletSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTempletClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents cmsCmd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiCmdSelectAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCmdCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCmdCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCmdPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCmdUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiCmdClear As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents ColumnCount列数ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeyColumnCount主键列数ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexColumnCount索引列数ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IdentityColumnCount标识列数ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Space增加空格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BackSpace退格ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Enter回车ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 模板生成ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiBuildFromTemplet0 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiBuildFromTemplet1 As System.Windows.Forms.ToolStripMenuItem

End Class
