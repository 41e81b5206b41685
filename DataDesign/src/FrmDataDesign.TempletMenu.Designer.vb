Partial Class FrmDataDesign
    Inherits System.Windows.Forms.Form

    Friend WithEvents cmsTemplet As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents tsmiTempletCopy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTempletCut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTempletPaste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmiTempletUndo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 插入ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 表ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 数据类型ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 系统命令ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableName表名ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TableDesc表描述ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnName列名ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnDesc列描述ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataType数据类型ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataLen数据长度ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataPLen数据精度ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DataDecLen小数长度ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents DefaultValue默认值ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ColumnNote列备注ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents KeyColumns键列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IndexColumns索引列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents IdentityColumn标识列ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 所有列循环ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachColumn开始ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachColumn结束ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 主键列循环ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachKeyColumn开始ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachKeyColumn结束ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachKeyColumnEachKeyColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 索引列循环ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachIndexColumn开始ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachIndexColumn结束ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachIndexColumnEachIndexColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 标识列循环ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachIdentityColumn开始ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachIdentityColumn结束ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents EachIdentityColumnEachIdentityColumnToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
End Class
