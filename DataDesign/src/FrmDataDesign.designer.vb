Partial Class FrmDataDesign
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDataDesign))
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tcMain = New System.Windows.Forms.TabControl()
        Me.tpTable = New System.Windows.Forms.TabPage()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.dgvTableInfo = New System.Windows.Forms.DataGridView()
        Me.gcTableId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcTableName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcTableDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcTypeId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcTypeName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gcTableNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tsTable = New System.Windows.Forms.ToolStrip()
        Me.btnNewTable = New System.Windows.Forms.ToolStripButton()
        Me.btnEditTable = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteTable = New System.Windows.Forms.ToolStripButton()
        Me.btnRefreshTable = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnImports_F = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.tvTableType = New System.Windows.Forms.TreeView()
        Me.cmsTableType = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiTableTypeNew = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTableTypeEdit = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTableTypeDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTableTypeRefresh = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.tsTableType = New System.Windows.Forms.ToolStrip()
        Me.btnNewTableType = New System.Windows.Forms.ToolStripButton()
        Me.btnEditTableType = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteTableType = New System.Windows.Forms.ToolStripButton()
        Me.tpBuild = New System.Windows.Forms.TabPage()
        Me.txtCommandText = New Kevin.SyntaxTextBox.SyntaxTextBox()
        Me.cmsCmd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiCmdSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCmdSelectAndCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCmdCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCmdCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCmdPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCmdUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiCmdClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.模板生成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBuildFromTemplet0 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBuildFromTemplet1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiBuildFromTemplet2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.plCmdTemplet = New System.Windows.Forms.Panel()
        Me.chkAutoHideCmdTemplet = New System.Windows.Forms.CheckBox()
        Me.tvCmdTemplet = New System.Windows.Forms.TreeView()
        Me.ToolStrip3 = New System.Windows.Forms.ToolStrip()
        Me.btnBuildFromTemplet3 = New System.Windows.Forms.ToolStripButton()
        Me.btnBuildFromTemplet4 = New System.Windows.Forms.ToolStripButton()
        Me.btnBuildFromTemplet5 = New System.Windows.Forms.ToolStripButton()
        Me.btnHideCmdTemplet = New System.Windows.Forms.ToolStripButton()
        Me.tsCmdTemplet = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
        Me.plCmdSelectColumn = New System.Windows.Forms.Panel()
        Me.ToolStrip7 = New System.Windows.Forms.ToolStrip()
        Me.btnHideSelectColumn = New System.Windows.Forms.ToolStripButton()
        Me.btnBuildFromTemplet6 = New System.Windows.Forms.ToolStripButton()
        Me.btnBuildFromTemplet7 = New System.Windows.Forms.ToolStripButton()
        Me.btnBuildFromTemplet8 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.chkAutoHideSelectColumn = New System.Windows.Forms.CheckBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.dgvSelectColumns = New System.Windows.Forms.DataGridView()
        Me.sc_IsSelect = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.sc_ColumnName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sc_ColumnDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.sc_DataType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.btnCmdSelectColumn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip4 = New System.Windows.Forms.ToolStrip()
        Me.btnCmdSelectAll = New System.Windows.Forms.ToolStripButton()
        Me.btnCmdCopy = New System.Windows.Forms.ToolStripButton()
        Me.btnCmdClear = New System.Windows.Forms.ToolStripButton()
        Me.btnCmdUndo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSplitButton1 = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsmiCreateTable = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiInsert = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiSelect = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDelete = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiAllSqlCmd = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSplitButton3 = New System.Windows.Forms.ToolStripLabel()
        Me.cmbTemplet = New System.Windows.Forms.ToolStripComboBox()
        Me.btnBuildFromTemplet0 = New System.Windows.Forms.ToolStripButton()
        Me.btnBuildFromTemplet1 = New System.Windows.Forms.ToolStripButton()
        Me.btnBuildFromTemplet2 = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripLabel1 = New System.Windows.Forms.ToolStripLabel()
        Me.cmbCurrentTable = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnCodeSaveTo = New System.Windows.Forms.ToolStripButton()
        Me.tpTemplet = New System.Windows.Forms.TabPage()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbTempletType = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtTempletName = New System.Windows.Forms.TextBox()
        Me.lblCurrentTemplet = New System.Windows.Forms.Label()
        Me.txtTemplet = New Kevin.SyntaxTextBox.SyntaxTextBox()
        Me.cmsTemplet = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.插入ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColumnName列名ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColumnDesc列描述ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataType数据类型ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataLen数据长度ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataPLen数据精度ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DataDecLen小数长度ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.DefaultValue默认值ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColumnNote列备注ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeyColumns键列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexColumns索引列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IdentityColumn标识列ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.所有列循环ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachColumn开始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachColumn结束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.主键列循环ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachKeyColumn开始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachKeyColumn结束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachKeyColumnEachKeyColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.索引列循环ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachIndexColumn开始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachIndexColumn结束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachIndexColumnEachIndexColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.标识列循环ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachIdentityColumn开始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachIdentityColumn结束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachIdentityColumnEachIdentityColumnToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.非主键列循环ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachColumnNotKey开始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachColumnNotKey结束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachColumnNotKeyEachColumnNotKeyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.非索引列循环ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachColumnNotIndex开始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachColumnNotIndex结束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachColumnNotIndexEachColumnNotIndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.非标识列循环ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachColumnNotIndentity开始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachColumnNotIndentity结束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachColumnNotIndentityEachColumnNotIndentityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EachIndex循环索引ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.表ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableName表名ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.TableDesc表描述ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.数据类型ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ColumnCount列数ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.KeyColumnCount主键列数ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IndexColumnCount索引列数ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IdentityColumnCount标识列数ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.系统命令ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Space增加空格ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BackSpace退格ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Enter回车ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.逻辑相关ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistsKey主键判断ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistsKey开始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistsKey结束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistsKeyExistsKeyToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistsKey主键判断开始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistsIndex开始ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistsIndex结束ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistsIndexExistsIndexToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.标识列判断ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistsEachIdentityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistsEachIdentityToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExistsEachIdentityExistsEachIdentityToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiTempletSelectAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTempletCopy = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTempletCut = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTempletPaste = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTempletUndo = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiTempletClear = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip5 = New System.Windows.Forms.ToolStrip()
        Me.btnNewTemplet = New System.Windows.Forms.ToolStripButton()
        Me.btnSaveTemplet = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteTemplet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnTempletImports = New System.Windows.Forms.ToolStripButton()
        Me.btnTempletSaveTo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.lblBBS = New System.Windows.Forms.ToolStripLabel()
        Me.tvTemplet = New System.Windows.Forms.TreeView()
        Me.tpSetting = New System.Windows.Forms.TabPage()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.tcSetting = New System.Windows.Forms.TabControl()
        Me.tpSystemParamater = New System.Windows.Forms.TabPage()
        Me.ToolStrip2 = New System.Windows.Forms.ToolStrip()
        Me.btnSettingSave = New System.Windows.Forms.ToolStripButton()
        Me.btnSettingRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnBackupDatabase = New System.Windows.Forms.ToolStripButton()
        Me.btnUpdate = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnColorXmlFile = New System.Windows.Forms.Button()
        Me.txtColorXmlFile = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbCurrentProvider = New System.Windows.Forms.ComboBox()
        Me.cmbCurrentLangue = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.tpOperator = New System.Windows.Forms.TabPage()
        Me.dgvOperator = New System.Windows.Forms.DataGridView()
        Me.go_OperatorId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.go_OperatorName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip12 = New System.Windows.Forms.ToolStrip()
        Me.btnNewOperator = New System.Windows.Forms.ToolStripButton()
        Me.btnEditOperator = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteOperator = New System.Windows.Forms.ToolStripButton()
        Me.btnRefreshOperator = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.btnC_OperatorPWD = New System.Windows.Forms.ToolStripButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.TabControl2 = New System.Windows.Forms.TabControl()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.dgvDataTypeList = New System.Windows.Forms.DataGridView()
        Me.gl_TypeName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gl_LangueType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gl_ProviderType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gl_DataType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.gl_RecordId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip11 = New System.Windows.Forms.ToolStrip()
        Me.btnNewTypeList = New System.Windows.Forms.ToolStripButton()
        Me.btnEditTypeList = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteTypeList = New System.Windows.Forms.ToolStripButton()
        Me.btnRefreshTypeList = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripLabel2 = New System.Windows.Forms.ToolStripLabel()
        Me.cmbDL_Langue = New System.Windows.Forms.ToolStripComboBox()
        Me.TabPage7 = New System.Windows.Forms.TabPage()
        Me.dgvDataType = New System.Windows.Forms.DataGridView()
        Me.DataTypeId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataTypeName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DataTypeNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip9 = New System.Windows.Forms.ToolStrip()
        Me.btnNewDataType = New System.Windows.Forms.ToolStripButton()
        Me.btnEditDataType = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteDataType = New System.Windows.Forms.ToolStripButton()
        Me.btnRefreshDataType = New System.Windows.Forms.ToolStripButton()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.dgvLangue = New System.Windows.Forms.DataGridView()
        Me.LangueId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LangueName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LangueNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip8 = New System.Windows.Forms.ToolStrip()
        Me.btnNewLangue = New System.Windows.Forms.ToolStripButton()
        Me.btnEditLangue = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteLangue = New System.Windows.Forms.ToolStripButton()
        Me.btnRefreshLangue = New System.Windows.Forms.ToolStripButton()
        Me.TabPage8 = New System.Windows.Forms.TabPage()
        Me.dgvProvider = New System.Windows.Forms.DataGridView()
        Me.ProviderId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProviderName = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ProviderNote = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.ToolStrip10 = New System.Windows.Forms.ToolStrip()
        Me.btnNewProvider = New System.Windows.Forms.ToolStripButton()
        Me.btnEditProvider = New System.Windows.Forms.ToolStripButton()
        Me.btnDeleteProvider = New System.Windows.Forms.ToolStripButton()
        Me.btnRefreshProvider = New System.Windows.Forms.ToolStripButton()
        Me.tpAbout = New System.Windows.Forms.TabPage()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblVerId = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.cmsCmdTemplet = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.生成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.追加生成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.插入生成ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.timeCmdSelectColumn = New System.Windows.Forms.Timer(Me.components)
        Me.timeCmdTemplet = New System.Windows.Forms.Timer(Me.components)
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.PictureBox3 = New System.Windows.Forms.PictureBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.PictureBox2 = New System.Windows.Forms.PictureBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.cmsTempletType = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.tsmiNewTempletType = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiEditTempletType = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiDeleteTempletType = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsmiRefreshTempletType = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsmiNewCodeTemplet = New System.Windows.Forms.ToolStripMenuItem()
        Me.cmsTempletTree = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ofdFile = New System.Windows.Forms.OpenFileDialog()
        Me.sfFile = New System.Windows.Forms.SaveFileDialog()
        Me.tcMain.SuspendLayout()
        Me.tpTable.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        CType(Me.dgvTableInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsTable.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.cmsTableType.SuspendLayout()
        Me.tsTableType.SuspendLayout()
        Me.tpBuild.SuspendLayout()
        Me.cmsCmd.SuspendLayout()
        Me.plCmdTemplet.SuspendLayout()
        Me.ToolStrip3.SuspendLayout()
        Me.tsCmdTemplet.SuspendLayout()
        Me.plCmdSelectColumn.SuspendLayout()
        Me.ToolStrip7.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.dgvSelectColumns, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.ToolStrip4.SuspendLayout()
        Me.tpTemplet.SuspendLayout()
        Me.cmsTemplet.SuspendLayout()
        Me.ToolStrip5.SuspendLayout()
        Me.tpSetting.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.tcSetting.SuspendLayout()
        Me.tpSystemParamater.SuspendLayout()
        Me.ToolStrip2.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.tpOperator.SuspendLayout()
        CType(Me.dgvOperator, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip12.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.TabControl2.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        CType(Me.dgvDataTypeList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip11.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        CType(Me.dgvDataType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip9.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        CType(Me.dgvLangue, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip8.SuspendLayout()
        Me.TabPage8.SuspendLayout()
        CType(Me.dgvProvider, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip10.SuspendLayout()
        Me.tpAbout.SuspendLayout()
        Me.cmsCmdTemplet.SuspendLayout()
        Me.Panel2.SuspendLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.cmsTempletType.SuspendLayout()
        Me.cmsTempletTree.SuspendLayout()
        Me.SuspendLayout()
        '
        'tcMain
        '
        Me.tcMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tcMain.Controls.Add(Me.tpTable)
        Me.tcMain.Controls.Add(Me.tpBuild)
        Me.tcMain.Controls.Add(Me.tpTemplet)
        Me.tcMain.Controls.Add(Me.tpSetting)
        Me.tcMain.Controls.Add(Me.tpAbout)
        Me.tcMain.ImageList = Me.ImageList1
        Me.tcMain.Location = New System.Drawing.Point(0, 60)
        Me.tcMain.Name = "tcMain"
        Me.tcMain.SelectedIndex = 0
        Me.tcMain.Size = New System.Drawing.Size(1011, 538)
        Me.tcMain.TabIndex = 1
        '
        'tpTable
        '
        Me.tpTable.Controls.Add(Me.GroupBox5)
        Me.tpTable.Controls.Add(Me.GroupBox4)
        Me.tpTable.Location = New System.Drawing.Point(4, 23)
        Me.tpTable.Name = "tpTable"
        Me.tpTable.Padding = New System.Windows.Forms.Padding(3)
        Me.tpTable.Size = New System.Drawing.Size(1003, 511)
        Me.tpTable.TabIndex = 0
        Me.tpTable.Text = "数据表设计"
        Me.tpTable.UseVisualStyleBackColor = True
        '
        'GroupBox5
        '
        Me.GroupBox5.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox5.Controls.Add(Me.dgvTableInfo)
        Me.GroupBox5.Controls.Add(Me.tsTable)
        Me.GroupBox5.Location = New System.Drawing.Point(281, 6)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(708, 493)
        Me.GroupBox5.TabIndex = 11
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "数据表"
        '
        'dgvTableInfo
        '
        Me.dgvTableInfo.AllowUserToAddRows = False
        Me.dgvTableInfo.AllowUserToDeleteRows = False
        Me.dgvTableInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTableInfo.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTableInfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTableInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTableInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.gcTableId, Me.gcTableName, Me.gcTableDesc, Me.gcTypeId, Me.gcTypeName, Me.gcTableNote})
        Me.dgvTableInfo.Location = New System.Drawing.Point(6, 51)
        Me.dgvTableInfo.Name = "dgvTableInfo"
        Me.dgvTableInfo.ReadOnly = True
        Me.dgvTableInfo.RowTemplate.Height = 23
        Me.dgvTableInfo.Size = New System.Drawing.Size(696, 440)
        Me.dgvTableInfo.TabIndex = 2
        '
        'gcTableId
        '
        Me.gcTableId.DataPropertyName = "TableId"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.gcTableId.DefaultCellStyle = DataGridViewCellStyle2
        Me.gcTableId.HeaderText = "表ID"
        Me.gcTableId.Name = "gcTableId"
        Me.gcTableId.ReadOnly = True
        Me.gcTableId.Width = 60
        '
        'gcTableName
        '
        Me.gcTableName.DataPropertyName = "TableName"
        Me.gcTableName.HeaderText = "表名称"
        Me.gcTableName.Name = "gcTableName"
        Me.gcTableName.ReadOnly = True
        Me.gcTableName.Width = 150
        '
        'gcTableDesc
        '
        Me.gcTableDesc.DataPropertyName = "TableDesc"
        Me.gcTableDesc.HeaderText = "描述"
        Me.gcTableDesc.Name = "gcTableDesc"
        Me.gcTableDesc.ReadOnly = True
        Me.gcTableDesc.Width = 150
        '
        'gcTypeId
        '
        Me.gcTypeId.DataPropertyName = "TypeId"
        Me.gcTypeId.HeaderText = "分类Id"
        Me.gcTypeId.Name = "gcTypeId"
        Me.gcTypeId.ReadOnly = True
        Me.gcTypeId.Visible = False
        '
        'gcTypeName
        '
        Me.gcTypeName.DataPropertyName = "TypeName"
        Me.gcTypeName.HeaderText = "所属分类"
        Me.gcTypeName.Name = "gcTypeName"
        Me.gcTypeName.ReadOnly = True
        '
        'gcTableNote
        '
        Me.gcTableNote.DataPropertyName = "Note"
        Me.gcTableNote.HeaderText = "备注"
        Me.gcTableNote.Name = "gcTableNote"
        Me.gcTableNote.ReadOnly = True
        Me.gcTableNote.Width = 230
        '
        'tsTable
        '
        Me.tsTable.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTable.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewTable, Me.btnEditTable, Me.btnDeleteTable, Me.btnRefreshTable, Me.ToolStripSeparator2, Me.btnImports_F})
        Me.tsTable.Location = New System.Drawing.Point(3, 17)
        Me.tsTable.Name = "tsTable"
        Me.tsTable.Size = New System.Drawing.Size(702, 31)
        Me.tsTable.TabIndex = 0
        Me.tsTable.Text = "ToolStrip2"
        '
        'btnNewTable
        '
        Me.btnNewTable.Image = My.Resources.Resources.B24_添加
        Me.btnNewTable.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnNewTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewTable.Name = "btnNewTable"
        Me.btnNewTable.Size = New System.Drawing.Size(69, 28)
        Me.btnNewTable.Text = "新建表"
        '
        'btnEditTable
        '
        Me.btnEditTable.Image = My.Resources.Resources.B24_修改
        Me.btnEditTable.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnEditTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditTable.Name = "btnEditTable"
        Me.btnEditTable.Size = New System.Drawing.Size(69, 28)
        Me.btnEditTable.Text = "编辑表"
        '
        'btnDeleteTable
        '
        Me.btnDeleteTable.Image = My.Resources.Resources.B24_删除
        Me.btnDeleteTable.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnDeleteTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteTable.Name = "btnDeleteTable"
        Me.btnDeleteTable.Size = New System.Drawing.Size(69, 28)
        Me.btnDeleteTable.Text = "删除表"
        '
        'btnRefreshTable
        '
        Me.btnRefreshTable.Image = My.Resources.Resources.B24_刷新
        Me.btnRefreshTable.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnRefreshTable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefreshTable.Name = "btnRefreshTable"
        Me.btnRefreshTable.Size = New System.Drawing.Size(69, 28)
        Me.btnRefreshTable.Text = "刷新表"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 31)
        '
        'btnImports_F
        '
        Me.btnImports_F.Image = My.Resources.Resources.B24_导入
        Me.btnImports_F.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnImports_F.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnImports_F.Name = "btnImports_F"
        Me.btnImports_F.Size = New System.Drawing.Size(81, 28)
        Me.btnImports_F.Text = "外部导入"
        '
        'GroupBox4
        '
        Me.GroupBox4.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox4.Controls.Add(Me.tvTableType)
        Me.GroupBox4.Controls.Add(Me.tsTableType)
        Me.GroupBox4.Location = New System.Drawing.Point(8, 6)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(267, 496)
        Me.GroupBox4.TabIndex = 10
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "数据表分类"
        '
        'tvTableType
        '
        Me.tvTableType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvTableType.ContextMenuStrip = Me.cmsTableType
        Me.tvTableType.ImageIndex = 0
        Me.tvTableType.ImageList = Me.ImageList1
        Me.tvTableType.Location = New System.Drawing.Point(3, 51)
        Me.tvTableType.Name = "tvTableType"
        Me.tvTableType.SelectedImageIndex = 0
        Me.tvTableType.Size = New System.Drawing.Size(261, 442)
        Me.tvTableType.TabIndex = 6
        '
        'cmsTableType
        '
        Me.cmsTableType.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiTableTypeNew, Me.tsmiTableTypeEdit, Me.tsmiTableTypeDelete, Me.tsmiTableTypeRefresh, Me.ToolStripSeparator1})
        Me.cmsTableType.Name = "ContextMenuStrip1"
        Me.cmsTableType.Size = New System.Drawing.Size(119, 98)
        '
        'tsmiTableTypeNew
        '
        Me.tsmiTableTypeNew.Image = My.Resources.Resources.B24_添加
        Me.tsmiTableTypeNew.Name = "tsmiTableTypeNew"
        Me.tsmiTableTypeNew.Size = New System.Drawing.Size(118, 22)
        Me.tsmiTableTypeNew.Text = "新建分类"
        '
        'tsmiTableTypeEdit
        '
        Me.tsmiTableTypeEdit.Image = My.Resources.Resources.B24_修改
        Me.tsmiTableTypeEdit.Name = "tsmiTableTypeEdit"
        Me.tsmiTableTypeEdit.Size = New System.Drawing.Size(118, 22)
        Me.tsmiTableTypeEdit.Text = "编辑分类"
        '
        'tsmiTableTypeDelete
        '
        Me.tsmiTableTypeDelete.Image = My.Resources.Resources.B24_删除
        Me.tsmiTableTypeDelete.Name = "tsmiTableTypeDelete"
        Me.tsmiTableTypeDelete.Size = New System.Drawing.Size(118, 22)
        Me.tsmiTableTypeDelete.Text = "删除分类"
        '
        'tsmiTableTypeRefresh
        '
        Me.tsmiTableTypeRefresh.Image = My.Resources.Resources.B24_刷新
        Me.tsmiTableTypeRefresh.Name = "tsmiTableTypeRefresh"
        Me.tsmiTableTypeRefresh.Size = New System.Drawing.Size(118, 22)
        Me.tsmiTableTypeRefresh.Text = "刷新分类"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(115, 6)
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "B24_分类.PNG")
        Me.ImageList1.Images.SetKeyName(1, "B24_向右.PNG")
        Me.ImageList1.Images.SetKeyName(2, "B32_模板.png")
        '
        'tsTableType
        '
        Me.tsTableType.AutoSize = False
        Me.tsTableType.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsTableType.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewTableType, Me.btnEditTableType, Me.btnDeleteTableType})
        Me.tsTableType.Location = New System.Drawing.Point(3, 17)
        Me.tsTableType.Name = "tsTableType"
        Me.tsTableType.Size = New System.Drawing.Size(261, 31)
        Me.tsTableType.TabIndex = 7
        Me.tsTableType.Text = "ToolStrip6"
        '
        'btnNewTableType
        '
        Me.btnNewTableType.Image = My.Resources.Resources.B24_添加
        Me.btnNewTableType.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnNewTableType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewTableType.Name = "btnNewTableType"
        Me.btnNewTableType.Size = New System.Drawing.Size(81, 28)
        Me.btnNewTableType.Text = "新建分类"
        '
        'btnEditTableType
        '
        Me.btnEditTableType.Image = My.Resources.Resources.B24_修改
        Me.btnEditTableType.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnEditTableType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditTableType.Name = "btnEditTableType"
        Me.btnEditTableType.Size = New System.Drawing.Size(81, 28)
        Me.btnEditTableType.Text = "编辑分类"
        '
        'btnDeleteTableType
        '
        Me.btnDeleteTableType.Image = My.Resources.Resources.B24_添加
        Me.btnDeleteTableType.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnDeleteTableType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteTableType.Name = "btnDeleteTableType"
        Me.btnDeleteTableType.Size = New System.Drawing.Size(81, 28)
        Me.btnDeleteTableType.Text = "删除分类"
        '
        'tpBuild
        '
        Me.tpBuild.Controls.Add(Me.txtCommandText)
        Me.tpBuild.Controls.Add(Me.plCmdTemplet)
        Me.tpBuild.Controls.Add(Me.tsCmdTemplet)
        Me.tpBuild.Controls.Add(Me.plCmdSelectColumn)
        Me.tpBuild.Controls.Add(Me.ToolStrip1)
        Me.tpBuild.Controls.Add(Me.ToolStrip4)
        Me.tpBuild.Location = New System.Drawing.Point(4, 23)
        Me.tpBuild.Name = "tpBuild"
        Me.tpBuild.Padding = New System.Windows.Forms.Padding(3)
        Me.tpBuild.Size = New System.Drawing.Size(1003, 511)
        Me.tpBuild.TabIndex = 1
        Me.tpBuild.Text = "代码生成"
        Me.tpBuild.UseVisualStyleBackColor = True
        '
        'txtCommandText
        '
        Me.txtCommandText.AcceptsTab = True
        Me.txtCommandText.CaseSensitive = False
        Me.txtCommandText.ConfigFile = "vb.xml"
        Me.txtCommandText.ContextMenuStrip = Me.cmsCmd
        Me.txtCommandText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtCommandText.FilterAutoComplete = True
        Me.txtCommandText.Location = New System.Drawing.Point(245, 42)
        Me.txtCommandText.MaxUndoRedoSteps = 50
        Me.txtCommandText.Name = "txtCommandText"
        Me.txtCommandText.Size = New System.Drawing.Size(360, 466)
        Me.txtCommandText.TabIndex = 2
        Me.txtCommandText.Text = ""
        Me.txtCommandText.WordWrap = False
        '
        'cmsCmd
        '
        Me.cmsCmd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCmdSelectAll, Me.tsmiCmdSelectAndCopy, Me.tsmiCmdCopy, Me.tsmiCmdCut, Me.tsmiCmdPaste, Me.tsmiCmdUndo, Me.tsmiCmdClear, Me.ToolStripSeparator11, Me.模板生成ToolStripMenuItem})
        Me.cmsCmd.Name = "cmsTemplet"
        Me.cmsCmd.Size = New System.Drawing.Size(131, 186)
        '
        'tsmiCmdSelectAll
        '
        Me.tsmiCmdSelectAll.Name = "tsmiCmdSelectAll"
        Me.tsmiCmdSelectAll.Size = New System.Drawing.Size(130, 22)
        Me.tsmiCmdSelectAll.Text = "全选"
        '
        'tsmiCmdSelectAndCopy
        '
        Me.tsmiCmdSelectAndCopy.Name = "tsmiCmdSelectAndCopy"
        Me.tsmiCmdSelectAndCopy.Size = New System.Drawing.Size(130, 22)
        Me.tsmiCmdSelectAndCopy.Text = "全选并复制"
        '
        'tsmiCmdCopy
        '
        Me.tsmiCmdCopy.Name = "tsmiCmdCopy"
        Me.tsmiCmdCopy.Size = New System.Drawing.Size(130, 22)
        Me.tsmiCmdCopy.Text = "复制"
        '
        'tsmiCmdCut
        '
        Me.tsmiCmdCut.Name = "tsmiCmdCut"
        Me.tsmiCmdCut.Size = New System.Drawing.Size(130, 22)
        Me.tsmiCmdCut.Text = "剪切"
        '
        'tsmiCmdPaste
        '
        Me.tsmiCmdPaste.Name = "tsmiCmdPaste"
        Me.tsmiCmdPaste.Size = New System.Drawing.Size(130, 22)
        Me.tsmiCmdPaste.Text = "粘贴"
        '
        'tsmiCmdUndo
        '
        Me.tsmiCmdUndo.Name = "tsmiCmdUndo"
        Me.tsmiCmdUndo.Size = New System.Drawing.Size(130, 22)
        Me.tsmiCmdUndo.Text = "撤消"
        '
        'tsmiCmdClear
        '
        Me.tsmiCmdClear.Name = "tsmiCmdClear"
        Me.tsmiCmdClear.Size = New System.Drawing.Size(130, 22)
        Me.tsmiCmdClear.Text = "清除"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(127, 6)
        '
        '模板生成ToolStripMenuItem
        '
        Me.模板生成ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiBuildFromTemplet0, Me.tsmiBuildFromTemplet1, Me.tsmiBuildFromTemplet2})
        Me.模板生成ToolStripMenuItem.Name = "模板生成ToolStripMenuItem"
        Me.模板生成ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.模板生成ToolStripMenuItem.Text = "模板生成"
        '
        'tsmiBuildFromTemplet0
        '
        Me.tsmiBuildFromTemplet0.Name = "tsmiBuildFromTemplet0"
        Me.tsmiBuildFromTemplet0.Size = New System.Drawing.Size(118, 22)
        Me.tsmiBuildFromTemplet0.Text = "生成"
        '
        'tsmiBuildFromTemplet1
        '
        Me.tsmiBuildFromTemplet1.Name = "tsmiBuildFromTemplet1"
        Me.tsmiBuildFromTemplet1.Size = New System.Drawing.Size(118, 22)
        Me.tsmiBuildFromTemplet1.Text = "追加生成"
        '
        'tsmiBuildFromTemplet2
        '
        Me.tsmiBuildFromTemplet2.Name = "tsmiBuildFromTemplet2"
        Me.tsmiBuildFromTemplet2.Size = New System.Drawing.Size(118, 22)
        Me.tsmiBuildFromTemplet2.Text = "插入生成"
        '
        'plCmdTemplet
        '
        Me.plCmdTemplet.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.plCmdTemplet.Controls.Add(Me.chkAutoHideCmdTemplet)
        Me.plCmdTemplet.Controls.Add(Me.tvCmdTemplet)
        Me.plCmdTemplet.Controls.Add(Me.ToolStrip3)
        Me.plCmdTemplet.Dock = System.Windows.Forms.DockStyle.Left
        Me.plCmdTemplet.Location = New System.Drawing.Point(3, 42)
        Me.plCmdTemplet.Name = "plCmdTemplet"
        Me.plCmdTemplet.Size = New System.Drawing.Size(242, 466)
        Me.plCmdTemplet.TabIndex = 5
        Me.plCmdTemplet.Visible = False
        '
        'chkAutoHideCmdTemplet
        '
        Me.chkAutoHideCmdTemplet.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAutoHideCmdTemplet.AutoSize = True
        Me.chkAutoHideCmdTemplet.ForeColor = System.Drawing.Color.Blue
        Me.chkAutoHideCmdTemplet.Location = New System.Drawing.Point(3, 446)
        Me.chkAutoHideCmdTemplet.Name = "chkAutoHideCmdTemplet"
        Me.chkAutoHideCmdTemplet.Size = New System.Drawing.Size(72, 16)
        Me.chkAutoHideCmdTemplet.TabIndex = 2
        Me.chkAutoHideCmdTemplet.Text = "自动隐藏"
        Me.chkAutoHideCmdTemplet.UseVisualStyleBackColor = True
        '
        'tvCmdTemplet
        '
        Me.tvCmdTemplet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tvCmdTemplet.ImageIndex = 0
        Me.tvCmdTemplet.ImageList = Me.ImageList1
        Me.tvCmdTemplet.Location = New System.Drawing.Point(3, 28)
        Me.tvCmdTemplet.Name = "tvCmdTemplet"
        Me.tvCmdTemplet.SelectedImageIndex = 0
        Me.tvCmdTemplet.Size = New System.Drawing.Size(232, 413)
        Me.tvCmdTemplet.TabIndex = 1
        '
        'ToolStrip3
        '
        Me.ToolStrip3.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip3.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnBuildFromTemplet3, Me.btnBuildFromTemplet4, Me.btnBuildFromTemplet5, Me.btnHideCmdTemplet})
        Me.ToolStrip3.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip3.Name = "ToolStrip3"
        Me.ToolStrip3.Size = New System.Drawing.Size(238, 25)
        Me.ToolStrip3.TabIndex = 0
        Me.ToolStrip3.Text = "ToolStrip3"
        '
        'btnBuildFromTemplet3
        '
        Me.btnBuildFromTemplet3.Image = My.Resources.Resources.B24_向右
        Me.btnBuildFromTemplet3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuildFromTemplet3.Name = "btnBuildFromTemplet3"
        Me.btnBuildFromTemplet3.Size = New System.Drawing.Size(49, 22)
        Me.btnBuildFromTemplet3.Text = "生成"
        '
        'btnBuildFromTemplet4
        '
        Me.btnBuildFromTemplet4.Image = My.Resources.Resources.B24_向右
        Me.btnBuildFromTemplet4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuildFromTemplet4.Name = "btnBuildFromTemplet4"
        Me.btnBuildFromTemplet4.Size = New System.Drawing.Size(73, 22)
        Me.btnBuildFromTemplet4.Text = "追加生成"
        '
        'btnBuildFromTemplet5
        '
        Me.btnBuildFromTemplet5.Image = My.Resources.Resources.B24_向右
        Me.btnBuildFromTemplet5.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuildFromTemplet5.Name = "btnBuildFromTemplet5"
        Me.btnBuildFromTemplet5.Size = New System.Drawing.Size(73, 22)
        Me.btnBuildFromTemplet5.Text = "插入生成"
        '
        'btnHideCmdTemplet
        '
        Me.btnHideCmdTemplet.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnHideCmdTemplet.Image = My.Resources.Resources.B24_向左
        Me.btnHideCmdTemplet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHideCmdTemplet.Name = "btnHideCmdTemplet"
        Me.btnHideCmdTemplet.Size = New System.Drawing.Size(23, 22)
        Me.btnHideCmdTemplet.Text = "隐藏"
        '
        'tsCmdTemplet
        '
        Me.tsCmdTemplet.Dock = System.Windows.Forms.DockStyle.Left
        Me.tsCmdTemplet.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.tsCmdTemplet.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1})
        Me.tsCmdTemplet.Location = New System.Drawing.Point(3, 42)
        Me.tsCmdTemplet.Name = "tsCmdTemplet"
        Me.tsCmdTemplet.Size = New System.Drawing.Size(32, 466)
        Me.tsCmdTemplet.TabIndex = 4
        Me.tsCmdTemplet.Text = "ToolStrip3"
        '
        'ToolStripButton1
        '
        Me.ToolStripButton1.Image = My.Resources.Resources.B24_向右1
        Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripButton1.Name = "ToolStripButton1"
        Me.ToolStripButton1.Size = New System.Drawing.Size(21, 49)
        Me.ToolStripButton1.Text = "模板"
        Me.ToolStripButton1.TextDirection = System.Windows.Forms.ToolStripTextDirection.Vertical90
        Me.ToolStripButton1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'plCmdSelectColumn
        '
        Me.plCmdSelectColumn.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.plCmdSelectColumn.Controls.Add(Me.ToolStrip7)
        Me.plCmdSelectColumn.Controls.Add(Me.chkAutoHideSelectColumn)
        Me.plCmdSelectColumn.Controls.Add(Me.GroupBox3)
        Me.plCmdSelectColumn.Dock = System.Windows.Forms.DockStyle.Right
        Me.plCmdSelectColumn.Location = New System.Drawing.Point(605, 42)
        Me.plCmdSelectColumn.Name = "plCmdSelectColumn"
        Me.plCmdSelectColumn.Size = New System.Drawing.Size(371, 466)
        Me.plCmdSelectColumn.TabIndex = 4
        Me.plCmdSelectColumn.Visible = False
        '
        'ToolStrip7
        '
        Me.ToolStrip7.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip7.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnHideSelectColumn, Me.btnBuildFromTemplet6, Me.btnBuildFromTemplet7, Me.btnBuildFromTemplet8, Me.ToolStripSeparator12})
        Me.ToolStrip7.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip7.Name = "ToolStrip7"
        Me.ToolStrip7.Size = New System.Drawing.Size(367, 25)
        Me.ToolStrip7.TabIndex = 5
        Me.ToolStrip7.Text = "ToolStrip7"
        '
        'btnHideSelectColumn
        '
        Me.btnHideSelectColumn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.btnHideSelectColumn.Image = My.Resources.Resources.B24_向右1
        Me.btnHideSelectColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnHideSelectColumn.Name = "btnHideSelectColumn"
        Me.btnHideSelectColumn.Size = New System.Drawing.Size(23, 22)
        Me.btnHideSelectColumn.Text = "隐藏"
        '
        'btnBuildFromTemplet6
        '
        Me.btnBuildFromTemplet6.Image = My.Resources.Resources.B24_向右
        Me.btnBuildFromTemplet6.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuildFromTemplet6.Name = "btnBuildFromTemplet6"
        Me.btnBuildFromTemplet6.Size = New System.Drawing.Size(49, 22)
        Me.btnBuildFromTemplet6.Text = "生成"
        '
        'btnBuildFromTemplet7
        '
        Me.btnBuildFromTemplet7.Image = My.Resources.Resources.B24_向右
        Me.btnBuildFromTemplet7.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuildFromTemplet7.Name = "btnBuildFromTemplet7"
        Me.btnBuildFromTemplet7.Size = New System.Drawing.Size(73, 22)
        Me.btnBuildFromTemplet7.Text = "追加生成"
        '
        'btnBuildFromTemplet8
        '
        Me.btnBuildFromTemplet8.Image = My.Resources.Resources.B24_向右
        Me.btnBuildFromTemplet8.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuildFromTemplet8.Name = "btnBuildFromTemplet8"
        Me.btnBuildFromTemplet8.Size = New System.Drawing.Size(73, 22)
        Me.btnBuildFromTemplet8.Text = "插入生成"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(6, 25)
        '
        'chkAutoHideSelectColumn
        '
        Me.chkAutoHideSelectColumn.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.chkAutoHideSelectColumn.AutoSize = True
        Me.chkAutoHideSelectColumn.Checked = True
        Me.chkAutoHideSelectColumn.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkAutoHideSelectColumn.ForeColor = System.Drawing.Color.Blue
        Me.chkAutoHideSelectColumn.Location = New System.Drawing.Point(4, 445)
        Me.chkAutoHideSelectColumn.Name = "chkAutoHideSelectColumn"
        Me.chkAutoHideSelectColumn.Size = New System.Drawing.Size(72, 16)
        Me.chkAutoHideSelectColumn.TabIndex = 4
        Me.chkAutoHideSelectColumn.Text = "自动隐藏"
        Me.chkAutoHideSelectColumn.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox3.Controls.Add(Me.dgvSelectColumns)
        Me.GroupBox3.Location = New System.Drawing.Point(-2, 28)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(366, 413)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "选择参与生成的数据列"
        '
        'dgvSelectColumns
        '
        Me.dgvSelectColumns.AllowUserToAddRows = False
        Me.dgvSelectColumns.AllowUserToDeleteRows = False
        Me.dgvSelectColumns.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSelectColumns.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvSelectColumns.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSelectColumns.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.sc_IsSelect, Me.sc_ColumnName, Me.sc_ColumnDesc, Me.sc_DataType})
        Me.dgvSelectColumns.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvSelectColumns.Location = New System.Drawing.Point(3, 17)
        Me.dgvSelectColumns.Name = "dgvSelectColumns"
        Me.dgvSelectColumns.RowHeadersVisible = False
        Me.dgvSelectColumns.RowTemplate.Height = 23
        Me.dgvSelectColumns.Size = New System.Drawing.Size(360, 393)
        Me.dgvSelectColumns.TabIndex = 0
        '
        'sc_IsSelect
        '
        Me.sc_IsSelect.DataPropertyName = "IsSelect"
        Me.sc_IsSelect.HeaderText = "选择"
        Me.sc_IsSelect.Name = "sc_IsSelect"
        Me.sc_IsSelect.Width = 60
        '
        'sc_ColumnName
        '
        Me.sc_ColumnName.DataPropertyName = "ColumnName"
        Me.sc_ColumnName.HeaderText = "列名"
        Me.sc_ColumnName.Name = "sc_ColumnName"
        Me.sc_ColumnName.ReadOnly = True
        Me.sc_ColumnName.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.sc_ColumnName.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'sc_ColumnDesc
        '
        Me.sc_ColumnDesc.DataPropertyName = "ColumnDesc"
        Me.sc_ColumnDesc.HeaderText = "描述"
        Me.sc_ColumnDesc.Name = "sc_ColumnDesc"
        Me.sc_ColumnDesc.ReadOnly = True
        Me.sc_ColumnDesc.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.sc_ColumnDesc.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'sc_DataType
        '
        Me.sc_DataType.DataPropertyName = "DataType"
        Me.sc_DataType.HeaderText = "数据类型 "
        Me.sc_DataType.Name = "sc_DataType"
        Me.sc_DataType.ReadOnly = True
        Me.sc_DataType.Width = 80
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Dock = System.Windows.Forms.DockStyle.Right
        Me.ToolStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCmdSelectColumn})
        Me.ToolStrip1.Location = New System.Drawing.Point(976, 42)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(24, 466)
        Me.ToolStrip1.TabIndex = 3
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'btnCmdSelectColumn
        '
        Me.btnCmdSelectColumn.Image = My.Resources.Resources.B24_向左
        Me.btnCmdSelectColumn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCmdSelectColumn.Name = "btnCmdSelectColumn"
        Me.btnCmdSelectColumn.Size = New System.Drawing.Size(21, 97)
        Me.btnCmdSelectColumn.Text = "参与生成的列"
        Me.btnCmdSelectColumn.TextDirection = System.Windows.Forms.ToolStripTextDirection.Vertical90
        Me.btnCmdSelectColumn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStrip4
        '
        Me.ToolStrip4.AutoSize = False
        Me.ToolStrip4.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnCmdSelectAll, Me.btnCmdCopy, Me.btnCmdClear, Me.btnCmdUndo, Me.ToolStripSeparator6, Me.ToolStripSplitButton1, Me.ToolStripSeparator3, Me.ToolStripSplitButton3, Me.cmbTemplet, Me.btnBuildFromTemplet0, Me.btnBuildFromTemplet1, Me.btnBuildFromTemplet2, Me.ToolStripLabel1, Me.cmbCurrentTable, Me.ToolStripSeparator15, Me.btnCodeSaveTo})
        Me.ToolStrip4.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip4.Name = "ToolStrip4"
        Me.ToolStrip4.Size = New System.Drawing.Size(997, 39)
        Me.ToolStrip4.TabIndex = 1
        Me.ToolStrip4.Text = "ToolStrip4"
        '
        'btnCmdSelectAll
        '
        Me.btnCmdSelectAll.Image = My.Resources.Resources.B24_全选
        Me.btnCmdSelectAll.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnCmdSelectAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCmdSelectAll.Name = "btnCmdSelectAll"
        Me.btnCmdSelectAll.Size = New System.Drawing.Size(57, 36)
        Me.btnCmdSelectAll.Text = "全选"
        '
        'btnCmdCopy
        '
        Me.btnCmdCopy.Image = My.Resources.Resources.B24_复制
        Me.btnCmdCopy.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnCmdCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCmdCopy.Name = "btnCmdCopy"
        Me.btnCmdCopy.Size = New System.Drawing.Size(57, 36)
        Me.btnCmdCopy.Text = "复制"
        '
        'btnCmdClear
        '
        Me.btnCmdClear.Image = My.Resources.Resources.B24_清除
        Me.btnCmdClear.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnCmdClear.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCmdClear.Name = "btnCmdClear"
        Me.btnCmdClear.Size = New System.Drawing.Size(57, 36)
        Me.btnCmdClear.Text = "清除"
        '
        'btnCmdUndo
        '
        Me.btnCmdUndo.Image = My.Resources.Resources.B24_撤消
        Me.btnCmdUndo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnCmdUndo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCmdUndo.Name = "btnCmdUndo"
        Me.btnCmdUndo.Size = New System.Drawing.Size(57, 36)
        Me.btnCmdUndo.Text = "撤消"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripSplitButton1
        '
        Me.ToolStripSplitButton1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripSplitButton1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiCreateTable, Me.tsmiInsert, Me.tsmiUpdate, Me.tsmiSelect, Me.tsmiDelete, Me.tsmiAllSqlCmd})
        Me.ToolStripSplitButton1.Image = CType(resources.GetObject("ToolStripSplitButton1.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton1.Name = "ToolStripSplitButton1"
        Me.ToolStripSplitButton1.Size = New System.Drawing.Size(87, 36)
        Me.ToolStripSplitButton1.Text = "常用SQL语句"
        '
        'tsmiCreateTable
        '
        Me.tsmiCreateTable.Name = "tsmiCreateTable"
        Me.tsmiCreateTable.Size = New System.Drawing.Size(142, 22)
        Me.tsmiCreateTable.Text = "Create Table"
        '
        'tsmiInsert
        '
        Me.tsmiInsert.Name = "tsmiInsert"
        Me.tsmiInsert.Size = New System.Drawing.Size(142, 22)
        Me.tsmiInsert.Text = "Insert"
        '
        'tsmiUpdate
        '
        Me.tsmiUpdate.Name = "tsmiUpdate"
        Me.tsmiUpdate.Size = New System.Drawing.Size(142, 22)
        Me.tsmiUpdate.Text = "Update"
        '
        'tsmiSelect
        '
        Me.tsmiSelect.Name = "tsmiSelect"
        Me.tsmiSelect.Size = New System.Drawing.Size(142, 22)
        Me.tsmiSelect.Text = "Select"
        '
        'tsmiDelete
        '
        Me.tsmiDelete.Name = "tsmiDelete"
        Me.tsmiDelete.Size = New System.Drawing.Size(142, 22)
        Me.tsmiDelete.Text = "Delete"
        '
        'tsmiAllSqlCmd
        '
        Me.tsmiAllSqlCmd.Name = "tsmiAllSqlCmd"
        Me.tsmiAllSqlCmd.Size = New System.Drawing.Size(142, 22)
        Me.tsmiAllSqlCmd.Text = "全部SQL语句"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 39)
        '
        'ToolStripSplitButton3
        '
        Me.ToolStripSplitButton3.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripSplitButton3.Image = CType(resources.GetObject("ToolStripSplitButton3.Image"), System.Drawing.Image)
        Me.ToolStripSplitButton3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolStripSplitButton3.Name = "ToolStripSplitButton3"
        Me.ToolStripSplitButton3.Size = New System.Drawing.Size(59, 36)
        Me.ToolStripSplitButton3.Text = "选用模板:"
        '
        'cmbTemplet
        '
        Me.cmbTemplet.Name = "cmbTemplet"
        Me.cmbTemplet.Size = New System.Drawing.Size(121, 39)
        '
        'btnBuildFromTemplet0
        '
        Me.btnBuildFromTemplet0.Image = My.Resources.Resources.B24_向右
        Me.btnBuildFromTemplet0.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnBuildFromTemplet0.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuildFromTemplet0.Name = "btnBuildFromTemplet0"
        Me.btnBuildFromTemplet0.Size = New System.Drawing.Size(57, 36)
        Me.btnBuildFromTemplet0.Text = "生成"
        '
        'btnBuildFromTemplet1
        '
        Me.btnBuildFromTemplet1.Image = My.Resources.Resources.B24_向右
        Me.btnBuildFromTemplet1.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnBuildFromTemplet1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuildFromTemplet1.Name = "btnBuildFromTemplet1"
        Me.btnBuildFromTemplet1.Size = New System.Drawing.Size(81, 36)
        Me.btnBuildFromTemplet1.Text = "追加生成"
        '
        'btnBuildFromTemplet2
        '
        Me.btnBuildFromTemplet2.Image = My.Resources.Resources.B24_向右
        Me.btnBuildFromTemplet2.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnBuildFromTemplet2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBuildFromTemplet2.Name = "btnBuildFromTemplet2"
        Me.btnBuildFromTemplet2.Size = New System.Drawing.Size(81, 36)
        Me.btnBuildFromTemplet2.Text = "插入生成"
        '
        'ToolStripLabel1
        '
        Me.ToolStripLabel1.ForeColor = System.Drawing.Color.Blue
        Me.ToolStripLabel1.Name = "ToolStripLabel1"
        Me.ToolStripLabel1.Size = New System.Drawing.Size(77, 36)
        Me.ToolStripLabel1.Text = "当前选定表："
        '
        'cmbCurrentTable
        '
        Me.cmbCurrentTable.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCurrentTable.Name = "cmbCurrentTable"
        Me.cmbCurrentTable.Size = New System.Drawing.Size(121, 39)
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Size = New System.Drawing.Size(6, 39)
        '
        'btnCodeSaveTo
        '
        Me.btnCodeSaveTo.Image = My.Resources.Resources.B24_书写
        Me.btnCodeSaveTo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnCodeSaveTo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnCodeSaveTo.Name = "btnCodeSaveTo"
        Me.btnCodeSaveTo.Size = New System.Drawing.Size(93, 28)
        Me.btnCodeSaveTo.Text = "保存为文件"
        '
        'tpTemplet
        '
        Me.tpTemplet.Controls.Add(Me.ComboBox1)
        Me.tpTemplet.Controls.Add(Me.Label1)
        Me.tpTemplet.Controls.Add(Me.cmbTempletType)
        Me.tpTemplet.Controls.Add(Me.Label14)
        Me.tpTemplet.Controls.Add(Me.txtTempletName)
        Me.tpTemplet.Controls.Add(Me.lblCurrentTemplet)
        Me.tpTemplet.Controls.Add(Me.txtTemplet)
        Me.tpTemplet.Controls.Add(Me.ToolStrip5)
        Me.tpTemplet.Controls.Add(Me.tvTemplet)
        Me.tpTemplet.ImageIndex = 2
        Me.tpTemplet.Location = New System.Drawing.Point(4, 23)
        Me.tpTemplet.Name = "tpTemplet"
        Me.tpTemplet.Size = New System.Drawing.Size(1003, 511)
        Me.tpTemplet.TabIndex = 2
        Me.tpTemplet.Text = "模板管理"
        Me.tpTemplet.UseVisualStyleBackColor = True
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = True
        Me.ComboBox1.Location = New System.Drawing.Point(803, 43)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(151, 20)
        Me.ComboBox1.TabIndex = 9
        Me.ComboBox1.Visible = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(738, 46)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "编程语言:"
        Me.Label1.Visible = False
        '
        'cmbTempletType
        '
        Me.cmbTempletType.FormattingEnabled = True
        Me.cmbTempletType.Location = New System.Drawing.Point(588, 43)
        Me.cmbTempletType.Name = "cmbTempletType"
        Me.cmbTempletType.Size = New System.Drawing.Size(137, 20)
        Me.cmbTempletType.TabIndex = 7
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(526, 46)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(59, 12)
        Me.Label14.TabIndex = 6
        Me.Label14.Text = "所属分类:"
        '
        'txtTempletName
        '
        Me.txtTempletName.BackColor = System.Drawing.Color.White
        Me.txtTempletName.Location = New System.Drawing.Point(255, 43)
        Me.txtTempletName.Name = "txtTempletName"
        Me.txtTempletName.Size = New System.Drawing.Size(262, 21)
        Me.txtTempletName.TabIndex = 5
        '
        'lblCurrentTemplet
        '
        Me.lblCurrentTemplet.AutoSize = True
        Me.lblCurrentTemplet.ForeColor = System.Drawing.Color.Blue
        Me.lblCurrentTemplet.Location = New System.Drawing.Point(198, 46)
        Me.lblCurrentTemplet.Name = "lblCurrentTemplet"
        Me.lblCurrentTemplet.Size = New System.Drawing.Size(59, 12)
        Me.lblCurrentTemplet.TabIndex = 4
        Me.lblCurrentTemplet.Text = "模板名称:"
        '
        'txtTemplet
        '
        Me.txtTemplet.AcceptsTab = True
        Me.txtTemplet.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtTemplet.CaseSensitive = False
        Me.txtTemplet.ConfigFile = "vb.xml"
        Me.txtTemplet.ContextMenuStrip = Me.cmsTemplet
        Me.txtTemplet.FilterAutoComplete = True
        Me.txtTemplet.Location = New System.Drawing.Point(196, 70)
        Me.txtTemplet.MaxUndoRedoSteps = 50
        Me.txtTemplet.Name = "txtTemplet"
        Me.txtTemplet.Size = New System.Drawing.Size(800, 437)
        Me.txtTemplet.TabIndex = 3
        Me.txtTemplet.Text = ""
        Me.txtTemplet.WordWrap = False
        '
        'cmsTemplet
        '
        Me.cmsTemplet.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.插入ToolStripMenuItem, Me.ToolStripSeparator8, Me.tsmiTempletSelectAll, Me.tsmiTempletCopy, Me.tsmiTempletCut, Me.tsmiTempletPaste, Me.tsmiTempletUndo, Me.tsmiTempletClear})
        Me.cmsTemplet.Name = "cmsTemplet"
        Me.cmsTemplet.Size = New System.Drawing.Size(143, 164)
        '
        '插入ToolStripMenuItem
        '
        Me.插入ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.列ToolStripMenuItem, Me.表ToolStripMenuItem, Me.数据类型ToolStripMenuItem, Me.系统命令ToolStripMenuItem, Me.逻辑相关ToolStripMenuItem})
        Me.插入ToolStripMenuItem.Name = "插入ToolStripMenuItem"
        Me.插入ToolStripMenuItem.Size = New System.Drawing.Size(142, 22)
        Me.插入ToolStripMenuItem.Text = "插入模板命令"
        '
        '列ToolStripMenuItem
        '
        Me.列ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ColumnName列名ToolStripMenuItem, Me.ColumnDesc列描述ToolStripMenuItem, Me.DataType数据类型ToolStripMenuItem, Me.ToolStripMenuItem4, Me.ToolStripMenuItem5, Me.DataLen数据长度ToolStripMenuItem, Me.DataPLen数据精度ToolStripMenuItem, Me.DataDecLen小数长度ToolStripMenuItem, Me.DefaultValue默认值ToolStripMenuItem, Me.ColumnNote列备注ToolStripMenuItem, Me.KeyColumns键列ToolStripMenuItem, Me.IndexColumns索引列ToolStripMenuItem, Me.IdentityColumn标识列ToolStripMenuItem, Me.ToolStripSeparator9, Me.所有列循环ToolStripMenuItem, Me.主键列循环ToolStripMenuItem, Me.索引列循环ToolStripMenuItem, Me.标识列循环ToolStripMenuItem, Me.非主键列循环ToolStripMenuItem, Me.非索引列循环ToolStripMenuItem, Me.非标识列循环ToolStripMenuItem, Me.EachIndex循环索引ToolStripMenuItem, Me.ToolStripSeparator17})
        Me.列ToolStripMenuItem.Name = "列ToolStripMenuItem"
        Me.列ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.列ToolStripMenuItem.Text = "列相关"
        '
        'ColumnName列名ToolStripMenuItem
        '
        Me.ColumnName列名ToolStripMenuItem.Name = "ColumnName列名ToolStripMenuItem"
        Me.ColumnName列名ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.ColumnName列名ToolStripMenuItem.Tag = "[ColumnName]"
        Me.ColumnName列名ToolStripMenuItem.Text = "[ColumnName]列名"
        '
        'ColumnDesc列描述ToolStripMenuItem
        '
        Me.ColumnDesc列描述ToolStripMenuItem.Name = "ColumnDesc列描述ToolStripMenuItem"
        Me.ColumnDesc列描述ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.ColumnDesc列描述ToolStripMenuItem.Tag = "[ColumnDesc]"
        Me.ColumnDesc列描述ToolStripMenuItem.Text = "[ColumnDesc]列描述"
        '
        'DataType数据类型ToolStripMenuItem
        '
        Me.DataType数据类型ToolStripMenuItem.Name = "DataType数据类型ToolStripMenuItem"
        Me.DataType数据类型ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.DataType数据类型ToolStripMenuItem.Tag = "[DataType]"
        Me.DataType数据类型ToolStripMenuItem.Text = "[DataType]数据类型"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem4.Tag = "[L_DataType]"
        Me.ToolStripMenuItem4.Text = "[L_DataType]编程数据类型"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(238, 22)
        Me.ToolStripMenuItem5.Tag = "[P_DataType]"
        Me.ToolStripMenuItem5.Text = "[P_DataType]提供程序数据类型"
        '
        'DataLen数据长度ToolStripMenuItem
        '
        Me.DataLen数据长度ToolStripMenuItem.Name = "DataLen数据长度ToolStripMenuItem"
        Me.DataLen数据长度ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.DataLen数据长度ToolStripMenuItem.Tag = "[DataLen]"
        Me.DataLen数据长度ToolStripMenuItem.Text = "[DataLen]数据长度"
        '
        'DataPLen数据精度ToolStripMenuItem
        '
        Me.DataPLen数据精度ToolStripMenuItem.Name = "DataPLen数据精度ToolStripMenuItem"
        Me.DataPLen数据精度ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.DataPLen数据精度ToolStripMenuItem.Tag = "[DataPLen]"
        Me.DataPLen数据精度ToolStripMenuItem.Text = "[DataPLen]数据精度"
        '
        'DataDecLen小数长度ToolStripMenuItem
        '
        Me.DataDecLen小数长度ToolStripMenuItem.Name = "DataDecLen小数长度ToolStripMenuItem"
        Me.DataDecLen小数长度ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.DataDecLen小数长度ToolStripMenuItem.Tag = "[DataDecLen]"
        Me.DataDecLen小数长度ToolStripMenuItem.Text = "[DataDecLen]小数位数"
        '
        'DefaultValue默认值ToolStripMenuItem
        '
        Me.DefaultValue默认值ToolStripMenuItem.Name = "DefaultValue默认值ToolStripMenuItem"
        Me.DefaultValue默认值ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.DefaultValue默认值ToolStripMenuItem.Tag = "[DefaultValue]"
        Me.DefaultValue默认值ToolStripMenuItem.Text = "[DefaultValue]默认值"
        '
        'ColumnNote列备注ToolStripMenuItem
        '
        Me.ColumnNote列备注ToolStripMenuItem.Name = "ColumnNote列备注ToolStripMenuItem"
        Me.ColumnNote列备注ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.ColumnNote列备注ToolStripMenuItem.Tag = "[ColumnNote]"
        Me.ColumnNote列备注ToolStripMenuItem.Text = "[ColumnNote]列备注"
        '
        'KeyColumns键列ToolStripMenuItem
        '
        Me.KeyColumns键列ToolStripMenuItem.Name = "KeyColumns键列ToolStripMenuItem"
        Me.KeyColumns键列ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.KeyColumns键列ToolStripMenuItem.Tag = "[KeyColumns]"
        Me.KeyColumns键列ToolStripMenuItem.Text = "[KeyColumns]主键列"
        '
        'IndexColumns索引列ToolStripMenuItem
        '
        Me.IndexColumns索引列ToolStripMenuItem.Name = "IndexColumns索引列ToolStripMenuItem"
        Me.IndexColumns索引列ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.IndexColumns索引列ToolStripMenuItem.Tag = "[IndexColumns]"
        Me.IndexColumns索引列ToolStripMenuItem.Text = "[IndexColumns]索引列"
        '
        'IdentityColumn标识列ToolStripMenuItem
        '
        Me.IdentityColumn标识列ToolStripMenuItem.Name = "IdentityColumn标识列ToolStripMenuItem"
        Me.IdentityColumn标识列ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.IdentityColumn标识列ToolStripMenuItem.Tag = "[IdentityColumn]"
        Me.IdentityColumn标识列ToolStripMenuItem.Text = "[IdentityColumn]标识列"
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(235, 6)
        '
        '所有列循环ToolStripMenuItem
        '
        Me.所有列循环ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EachColumn开始ToolStripMenuItem, Me.EachColumn结束ToolStripMenuItem, Me.EachColumnToolStripMenuItem})
        Me.所有列循环ToolStripMenuItem.Name = "所有列循环ToolStripMenuItem"
        Me.所有列循环ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.所有列循环ToolStripMenuItem.Text = "所有列循环"
        '
        'EachColumn开始ToolStripMenuItem
        '
        Me.EachColumn开始ToolStripMenuItem.Name = "EachColumn开始ToolStripMenuItem"
        Me.EachColumn开始ToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.EachColumn开始ToolStripMenuItem.Tag = "[EachColumn]"
        Me.EachColumn开始ToolStripMenuItem.Text = "[EachColumn]开始"
        '
        'EachColumn结束ToolStripMenuItem
        '
        Me.EachColumn结束ToolStripMenuItem.Name = "EachColumn结束ToolStripMenuItem"
        Me.EachColumn结束ToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.EachColumn结束ToolStripMenuItem.Tag = "[/EachColumn]"
        Me.EachColumn结束ToolStripMenuItem.Text = "[/EachColumn]结束"
        '
        'EachColumnToolStripMenuItem
        '
        Me.EachColumnToolStripMenuItem.Name = "EachColumnToolStripMenuItem"
        Me.EachColumnToolStripMenuItem.Size = New System.Drawing.Size(220, 22)
        Me.EachColumnToolStripMenuItem.Tag = "[EachColumn][/EachColumn]"
        Me.EachColumnToolStripMenuItem.Text = "[EachColumn][/EachColumn]"
        '
        '主键列循环ToolStripMenuItem
        '
        Me.主键列循环ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EachKeyColumn开始ToolStripMenuItem, Me.EachKeyColumn结束ToolStripMenuItem, Me.EachKeyColumnEachKeyColumnToolStripMenuItem})
        Me.主键列循环ToolStripMenuItem.Name = "主键列循环ToolStripMenuItem"
        Me.主键列循环ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.主键列循环ToolStripMenuItem.Text = "主键列循环"
        '
        'EachKeyColumn开始ToolStripMenuItem
        '
        Me.EachKeyColumn开始ToolStripMenuItem.Name = "EachKeyColumn开始ToolStripMenuItem"
        Me.EachKeyColumn开始ToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.EachKeyColumn开始ToolStripMenuItem.Tag = "[EachKeyColumn]"
        Me.EachKeyColumn开始ToolStripMenuItem.Text = "[EachKeyColumn]开始"
        '
        'EachKeyColumn结束ToolStripMenuItem
        '
        Me.EachKeyColumn结束ToolStripMenuItem.Name = "EachKeyColumn结束ToolStripMenuItem"
        Me.EachKeyColumn结束ToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.EachKeyColumn结束ToolStripMenuItem.Tag = "[/EachKeyColumn]"
        Me.EachKeyColumn结束ToolStripMenuItem.Text = "[/EachKeyColumn]结束"
        '
        'EachKeyColumnEachKeyColumnToolStripMenuItem
        '
        Me.EachKeyColumnEachKeyColumnToolStripMenuItem.Name = "EachKeyColumnEachKeyColumnToolStripMenuItem"
        Me.EachKeyColumnEachKeyColumnToolStripMenuItem.Size = New System.Drawing.Size(256, 22)
        Me.EachKeyColumnEachKeyColumnToolStripMenuItem.Tag = "[EachKeyColumn][/EachKeyColumn]"
        Me.EachKeyColumnEachKeyColumnToolStripMenuItem.Text = "[EachKeyColumn][/EachKeyColumn]"
        '
        '索引列循环ToolStripMenuItem
        '
        Me.索引列循环ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EachIndexColumn开始ToolStripMenuItem, Me.EachIndexColumn结束ToolStripMenuItem, Me.EachIndexColumnEachIndexColumnToolStripMenuItem})
        Me.索引列循环ToolStripMenuItem.Name = "索引列循环ToolStripMenuItem"
        Me.索引列循环ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.索引列循环ToolStripMenuItem.Text = "索引列循环"
        '
        'EachIndexColumn开始ToolStripMenuItem
        '
        Me.EachIndexColumn开始ToolStripMenuItem.Name = "EachIndexColumn开始ToolStripMenuItem"
        Me.EachIndexColumn开始ToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.EachIndexColumn开始ToolStripMenuItem.Tag = "[EachIndexColumn]"
        Me.EachIndexColumn开始ToolStripMenuItem.Text = "[EachIndexColumn]开始"
        '
        'EachIndexColumn结束ToolStripMenuItem
        '
        Me.EachIndexColumn结束ToolStripMenuItem.Name = "EachIndexColumn结束ToolStripMenuItem"
        Me.EachIndexColumn结束ToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.EachIndexColumn结束ToolStripMenuItem.Tag = "[/EachIndexColumn]"
        Me.EachIndexColumn结束ToolStripMenuItem.Text = "[/EachIndexColumn]结束"
        '
        'EachIndexColumnEachIndexColumnToolStripMenuItem
        '
        Me.EachIndexColumnEachIndexColumnToolStripMenuItem.Name = "EachIndexColumnEachIndexColumnToolStripMenuItem"
        Me.EachIndexColumnEachIndexColumnToolStripMenuItem.Size = New System.Drawing.Size(280, 22)
        Me.EachIndexColumnEachIndexColumnToolStripMenuItem.Tag = "[EachIndexColumn][/EachIndexColumn]"
        Me.EachIndexColumnEachIndexColumnToolStripMenuItem.Text = "[EachIndexColumn][/EachIndexColumn]"
        '
        '标识列循环ToolStripMenuItem
        '
        Me.标识列循环ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EachIdentityColumn开始ToolStripMenuItem, Me.EachIdentityColumn结束ToolStripMenuItem, Me.EachIdentityColumnEachIdentityColumnToolStripMenuItem})
        Me.标识列循环ToolStripMenuItem.Name = "标识列循环ToolStripMenuItem"
        Me.标识列循环ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.标识列循环ToolStripMenuItem.Text = "标识列循环"
        '
        'EachIdentityColumn开始ToolStripMenuItem
        '
        Me.EachIdentityColumn开始ToolStripMenuItem.Name = "EachIdentityColumn开始ToolStripMenuItem"
        Me.EachIdentityColumn开始ToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.EachIdentityColumn开始ToolStripMenuItem.Tag = "[EachIdentityColumn]"
        Me.EachIdentityColumn开始ToolStripMenuItem.Text = "[EachIdentityColumn]开始"
        '
        'EachIdentityColumn结束ToolStripMenuItem
        '
        Me.EachIdentityColumn结束ToolStripMenuItem.Name = "EachIdentityColumn结束ToolStripMenuItem"
        Me.EachIdentityColumn结束ToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.EachIdentityColumn结束ToolStripMenuItem.Tag = "[/EachIdentityColumn]"
        Me.EachIdentityColumn结束ToolStripMenuItem.Text = "[/EachIdentityColumn]结束"
        '
        'EachIdentityColumnEachIdentityColumnToolStripMenuItem
        '
        Me.EachIdentityColumnEachIdentityColumnToolStripMenuItem.Name = "EachIdentityColumnEachIdentityColumnToolStripMenuItem"
        Me.EachIdentityColumnEachIdentityColumnToolStripMenuItem.Size = New System.Drawing.Size(316, 22)
        Me.EachIdentityColumnEachIdentityColumnToolStripMenuItem.Tag = "[EachIdentityColumn][/EachIdentityColumn]"
        Me.EachIdentityColumnEachIdentityColumnToolStripMenuItem.Text = "[EachIdentityColumn][/EachIdentityColumn]"
        '
        '非主键列循环ToolStripMenuItem
        '
        Me.非主键列循环ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EachColumnNotKey开始ToolStripMenuItem, Me.EachColumnNotKey结束ToolStripMenuItem, Me.EachColumnNotKeyEachColumnNotKeyToolStripMenuItem})
        Me.非主键列循环ToolStripMenuItem.Name = "非主键列循环ToolStripMenuItem"
        Me.非主键列循环ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.非主键列循环ToolStripMenuItem.Text = "非主键列循环"
        '
        'EachColumnNotKey开始ToolStripMenuItem
        '
        Me.EachColumnNotKey开始ToolStripMenuItem.Name = "EachColumnNotKey开始ToolStripMenuItem"
        Me.EachColumnNotKey开始ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.EachColumnNotKey开始ToolStripMenuItem.Tag = "[EachColumn_NotKey]"
        Me.EachColumnNotKey开始ToolStripMenuItem.Text = "[EachColumn_NotKey]开始"
        '
        'EachColumnNotKey结束ToolStripMenuItem
        '
        Me.EachColumnNotKey结束ToolStripMenuItem.Name = "EachColumnNotKey结束ToolStripMenuItem"
        Me.EachColumnNotKey结束ToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.EachColumnNotKey结束ToolStripMenuItem.Tag = "[/EachColumn_NotKey]"
        Me.EachColumnNotKey结束ToolStripMenuItem.Text = "[/EachColumn_NotKey]结束"
        '
        'EachColumnNotKeyEachColumnNotKeyToolStripMenuItem
        '
        Me.EachColumnNotKeyEachColumnNotKeyToolStripMenuItem.Name = "EachColumnNotKeyEachColumnNotKeyToolStripMenuItem"
        Me.EachColumnNotKeyEachColumnNotKeyToolStripMenuItem.Size = New System.Drawing.Size(304, 22)
        Me.EachColumnNotKeyEachColumnNotKeyToolStripMenuItem.Tag = "[EachColumn_NotKey][/EachColumn_NotKey]"
        Me.EachColumnNotKeyEachColumnNotKeyToolStripMenuItem.Text = "[EachColumn_NotKey][/EachColumn_NotKey]"
        '
        '非索引列循环ToolStripMenuItem
        '
        Me.非索引列循环ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EachColumnNotIndex开始ToolStripMenuItem, Me.EachColumnNotIndex结束ToolStripMenuItem, Me.EachColumnNotIndexEachColumnNotIndexToolStripMenuItem})
        Me.非索引列循环ToolStripMenuItem.Name = "非索引列循环ToolStripMenuItem"
        Me.非索引列循环ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.非索引列循环ToolStripMenuItem.Text = "非索引列循环"
        '
        'EachColumnNotIndex开始ToolStripMenuItem
        '
        Me.EachColumnNotIndex开始ToolStripMenuItem.Name = "EachColumnNotIndex开始ToolStripMenuItem"
        Me.EachColumnNotIndex开始ToolStripMenuItem.Size = New System.Drawing.Size(328, 22)
        Me.EachColumnNotIndex开始ToolStripMenuItem.Tag = "[EachColumn_NotIndex]"
        Me.EachColumnNotIndex开始ToolStripMenuItem.Text = "[EachColumn_NotIndex]开始"
        '
        'EachColumnNotIndex结束ToolStripMenuItem
        '
        Me.EachColumnNotIndex结束ToolStripMenuItem.Name = "EachColumnNotIndex结束ToolStripMenuItem"
        Me.EachColumnNotIndex结束ToolStripMenuItem.Size = New System.Drawing.Size(328, 22)
        Me.EachColumnNotIndex结束ToolStripMenuItem.Tag = "[/EachColumn_NotIndex]"
        Me.EachColumnNotIndex结束ToolStripMenuItem.Text = "[/EachColumn_NotIndex]结束"
        '
        'EachColumnNotIndexEachColumnNotIndexToolStripMenuItem
        '
        Me.EachColumnNotIndexEachColumnNotIndexToolStripMenuItem.Name = "EachColumnNotIndexEachColumnNotIndexToolStripMenuItem"
        Me.EachColumnNotIndexEachColumnNotIndexToolStripMenuItem.Size = New System.Drawing.Size(328, 22)
        Me.EachColumnNotIndexEachColumnNotIndexToolStripMenuItem.Tag = "[EachColumn_NotIndex][/EachColumn_NotIndex]"
        Me.EachColumnNotIndexEachColumnNotIndexToolStripMenuItem.Text = "[EachColumn_NotIndex][/EachColumn_NotIndex]"
        '
        '非标识列循环ToolStripMenuItem
        '
        Me.非标识列循环ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EachColumnNotIndentity开始ToolStripMenuItem, Me.EachColumnNotIndentity结束ToolStripMenuItem, Me.EachColumnNotIndentityEachColumnNotIndentityToolStripMenuItem})
        Me.非标识列循环ToolStripMenuItem.Name = "非标识列循环ToolStripMenuItem"
        Me.非标识列循环ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.非标识列循环ToolStripMenuItem.Text = "非标识列循环"
        '
        'EachColumnNotIndentity开始ToolStripMenuItem
        '
        Me.EachColumnNotIndentity开始ToolStripMenuItem.Name = "EachColumnNotIndentity开始ToolStripMenuItem"
        Me.EachColumnNotIndentity开始ToolStripMenuItem.Size = New System.Drawing.Size(376, 22)
        Me.EachColumnNotIndentity开始ToolStripMenuItem.Tag = "[EachColumn_NotIndentity]"
        Me.EachColumnNotIndentity开始ToolStripMenuItem.Text = "[EachColumn_NotIndentity]开始"
        '
        'EachColumnNotIndentity结束ToolStripMenuItem
        '
        Me.EachColumnNotIndentity结束ToolStripMenuItem.Name = "EachColumnNotIndentity结束ToolStripMenuItem"
        Me.EachColumnNotIndentity结束ToolStripMenuItem.Size = New System.Drawing.Size(376, 22)
        Me.EachColumnNotIndentity结束ToolStripMenuItem.Tag = "[/EachColumn_NotIndentity]"
        Me.EachColumnNotIndentity结束ToolStripMenuItem.Text = "[/EachColumn_NotIndentity]结束"
        '
        'EachColumnNotIndentityEachColumnNotIndentityToolStripMenuItem
        '
        Me.EachColumnNotIndentityEachColumnNotIndentityToolStripMenuItem.Name = "EachColumnNotIndentityEachColumnNotIndentityToolStripMenuItem"
        Me.EachColumnNotIndentityEachColumnNotIndentityToolStripMenuItem.Size = New System.Drawing.Size(376, 22)
        Me.EachColumnNotIndentityEachColumnNotIndentityToolStripMenuItem.Tag = "[EachColumn_NotIndentity][/EachColumn_NotIndentity]"
        Me.EachColumnNotIndentityEachColumnNotIndentityToolStripMenuItem.Text = "[EachColumn_NotIndentity][/EachColumn_NotIndentity]"
        '
        'EachIndex循环索引ToolStripMenuItem
        '
        Me.EachIndex循环索引ToolStripMenuItem.Name = "EachIndex循环索引ToolStripMenuItem"
        Me.EachIndex循环索引ToolStripMenuItem.Size = New System.Drawing.Size(238, 22)
        Me.EachIndex循环索引ToolStripMenuItem.Tag = "[EachIndex]"
        Me.EachIndex循环索引ToolStripMenuItem.Text = "[EachIndex]循环索引"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        Me.ToolStripSeparator17.Size = New System.Drawing.Size(235, 6)
        '
        '表ToolStripMenuItem
        '
        Me.表ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TableName表名ToolStripMenuItem, Me.TableDesc表描述ToolStripMenuItem})
        Me.表ToolStripMenuItem.Name = "表ToolStripMenuItem"
        Me.表ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.表ToolStripMenuItem.Text = "表相关"
        '
        'TableName表名ToolStripMenuItem
        '
        Me.TableName表名ToolStripMenuItem.Name = "TableName表名ToolStripMenuItem"
        Me.TableName表名ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.TableName表名ToolStripMenuItem.Tag = "[TableName]"
        Me.TableName表名ToolStripMenuItem.Text = "[TableName]表名"
        '
        'TableDesc表描述ToolStripMenuItem
        '
        Me.TableDesc表描述ToolStripMenuItem.Name = "TableDesc表描述ToolStripMenuItem"
        Me.TableDesc表描述ToolStripMenuItem.Size = New System.Drawing.Size(172, 22)
        Me.TableDesc表描述ToolStripMenuItem.Tag = "[TableDesc]"
        Me.TableDesc表描述ToolStripMenuItem.Text = "[TableDesc]表描述"
        '
        '数据类型ToolStripMenuItem
        '
        Me.数据类型ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ColumnCount列数ToolStripMenuItem, Me.KeyColumnCount主键列数ToolStripMenuItem, Me.IndexColumnCount索引列数ToolStripMenuItem, Me.IdentityColumnCount标识列数ToolStripMenuItem})
        Me.数据类型ToolStripMenuItem.Name = "数据类型ToolStripMenuItem"
        Me.数据类型ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.数据类型ToolStripMenuItem.Text = "计数相关"
        '
        'ColumnCount列数ToolStripMenuItem
        '
        Me.ColumnCount列数ToolStripMenuItem.Name = "ColumnCount列数ToolStripMenuItem"
        Me.ColumnCount列数ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.ColumnCount列数ToolStripMenuItem.Tag = "[ColumnCount]"
        Me.ColumnCount列数ToolStripMenuItem.Text = "[ColumnCount]列数"
        '
        'KeyColumnCount主键列数ToolStripMenuItem
        '
        Me.KeyColumnCount主键列数ToolStripMenuItem.Name = "KeyColumnCount主键列数ToolStripMenuItem"
        Me.KeyColumnCount主键列数ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.KeyColumnCount主键列数ToolStripMenuItem.Tag = "[KeyColumnCount]"
        Me.KeyColumnCount主键列数ToolStripMenuItem.Text = "[KeyColumnCount]主键列数"
        '
        'IndexColumnCount索引列数ToolStripMenuItem
        '
        Me.IndexColumnCount索引列数ToolStripMenuItem.Name = "IndexColumnCount索引列数ToolStripMenuItem"
        Me.IndexColumnCount索引列数ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.IndexColumnCount索引列数ToolStripMenuItem.Tag = "[IndexColumnCount]"
        Me.IndexColumnCount索引列数ToolStripMenuItem.Text = "[IndexColumnCount]索引列数"
        '
        'IdentityColumnCount标识列数ToolStripMenuItem
        '
        Me.IdentityColumnCount标识列数ToolStripMenuItem.Name = "IdentityColumnCount标识列数ToolStripMenuItem"
        Me.IdentityColumnCount标识列数ToolStripMenuItem.Size = New System.Drawing.Size(244, 22)
        Me.IdentityColumnCount标识列数ToolStripMenuItem.Tag = "[IdentityColumnCount]"
        Me.IdentityColumnCount标识列数ToolStripMenuItem.Text = "[IdentityColumnCount]标识列数"
        '
        '系统命令ToolStripMenuItem
        '
        Me.系统命令ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.Space增加空格ToolStripMenuItem, Me.BackSpace退格ToolStripMenuItem, Me.Enter回车ToolStripMenuItem})
        Me.系统命令ToolStripMenuItem.Name = "系统命令ToolStripMenuItem"
        Me.系统命令ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.系统命令ToolStripMenuItem.Text = "格式相关"
        '
        'Space增加空格ToolStripMenuItem
        '
        Me.Space增加空格ToolStripMenuItem.Name = "Space增加空格ToolStripMenuItem"
        Me.Space增加空格ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.Space增加空格ToolStripMenuItem.Tag = "[Space]"
        Me.Space增加空格ToolStripMenuItem.Text = "[Space]增加空格"
        '
        'BackSpace退格ToolStripMenuItem
        '
        Me.BackSpace退格ToolStripMenuItem.Name = "BackSpace退格ToolStripMenuItem"
        Me.BackSpace退格ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.BackSpace退格ToolStripMenuItem.Tag = "[BackSpace]"
        Me.BackSpace退格ToolStripMenuItem.Text = "[BackSpace]退格"
        '
        'Enter回车ToolStripMenuItem
        '
        Me.Enter回车ToolStripMenuItem.Name = "Enter回车ToolStripMenuItem"
        Me.Enter回车ToolStripMenuItem.Size = New System.Drawing.Size(160, 22)
        Me.Enter回车ToolStripMenuItem.Tag = "[Enter]"
        Me.Enter回车ToolStripMenuItem.Text = "[Enter]回车"
        '
        '逻辑相关ToolStripMenuItem
        '
        Me.逻辑相关ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExistsKey主键判断ToolStripMenuItem, Me.ExistsKey主键判断开始ToolStripMenuItem, Me.标识列判断ToolStripMenuItem})
        Me.逻辑相关ToolStripMenuItem.Name = "逻辑相关ToolStripMenuItem"
        Me.逻辑相关ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.逻辑相关ToolStripMenuItem.Text = "逻辑相关"
        '
        'ExistsKey主键判断ToolStripMenuItem
        '
        Me.ExistsKey主键判断ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExistsKey开始ToolStripMenuItem, Me.ExistsKey结束ToolStripMenuItem, Me.ExistsKeyExistsKeyToolStripMenuItem})
        Me.ExistsKey主键判断ToolStripMenuItem.Name = "ExistsKey主键判断ToolStripMenuItem"
        Me.ExistsKey主键判断ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.ExistsKey主键判断ToolStripMenuItem.Text = "主键列判断"
        '
        'ExistsKey开始ToolStripMenuItem
        '
        Me.ExistsKey开始ToolStripMenuItem.Name = "ExistsKey开始ToolStripMenuItem"
        Me.ExistsKey开始ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ExistsKey开始ToolStripMenuItem.Tag = "[ExistsKey]"
        Me.ExistsKey开始ToolStripMenuItem.Text = "[ExistsKey]开始"
        '
        'ExistsKey结束ToolStripMenuItem
        '
        Me.ExistsKey结束ToolStripMenuItem.Name = "ExistsKey结束ToolStripMenuItem"
        Me.ExistsKey结束ToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ExistsKey结束ToolStripMenuItem.Tag = "[/ExistsKey]"
        Me.ExistsKey结束ToolStripMenuItem.Text = "[/ExistsKey]结束"
        '
        'ExistsKeyExistsKeyToolStripMenuItem
        '
        Me.ExistsKeyExistsKeyToolStripMenuItem.Name = "ExistsKeyExistsKeyToolStripMenuItem"
        Me.ExistsKeyExistsKeyToolStripMenuItem.Size = New System.Drawing.Size(208, 22)
        Me.ExistsKeyExistsKeyToolStripMenuItem.Tag = "[ExistsKey][/ExistsKey]"
        Me.ExistsKeyExistsKeyToolStripMenuItem.Text = "[ExistsKey][/ExistsKey]"
        '
        'ExistsKey主键判断开始ToolStripMenuItem
        '
        Me.ExistsKey主键判断开始ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExistsIndex开始ToolStripMenuItem, Me.ExistsIndex结束ToolStripMenuItem, Me.ExistsIndexExistsIndexToolStripMenuItem})
        Me.ExistsKey主键判断开始ToolStripMenuItem.Name = "ExistsKey主键判断开始ToolStripMenuItem"
        Me.ExistsKey主键判断开始ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.ExistsKey主键判断开始ToolStripMenuItem.Text = "索引列判断"
        '
        'ExistsIndex开始ToolStripMenuItem
        '
        Me.ExistsIndex开始ToolStripMenuItem.Name = "ExistsIndex开始ToolStripMenuItem"
        Me.ExistsIndex开始ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.ExistsIndex开始ToolStripMenuItem.Tag = "[ExistsIndex]"
        Me.ExistsIndex开始ToolStripMenuItem.Text = "[ExistsIndex]开始"
        '
        'ExistsIndex结束ToolStripMenuItem
        '
        Me.ExistsIndex结束ToolStripMenuItem.Name = "ExistsIndex结束ToolStripMenuItem"
        Me.ExistsIndex结束ToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.ExistsIndex结束ToolStripMenuItem.Tag = "[/ExistsIndex]"
        Me.ExistsIndex结束ToolStripMenuItem.Text = "[/ExistsIndex]结束"
        '
        'ExistsIndexExistsIndexToolStripMenuItem
        '
        Me.ExistsIndexExistsIndexToolStripMenuItem.Name = "ExistsIndexExistsIndexToolStripMenuItem"
        Me.ExistsIndexExistsIndexToolStripMenuItem.Size = New System.Drawing.Size(232, 22)
        Me.ExistsIndexExistsIndexToolStripMenuItem.Tag = "[ExistsIndex][/ExistsIndex]"
        Me.ExistsIndexExistsIndexToolStripMenuItem.Text = "[ExistsIndex][/ExistsIndex]"
        '
        '标识列判断ToolStripMenuItem
        '
        Me.标识列判断ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExistsEachIdentityToolStripMenuItem, Me.ExistsEachIdentityToolStripMenuItem1, Me.ExistsEachIdentityExistsEachIdentityToolStripMenuItem})
        Me.标识列判断ToolStripMenuItem.Name = "标识列判断ToolStripMenuItem"
        Me.标识列判断ToolStripMenuItem.Size = New System.Drawing.Size(130, 22)
        Me.标识列判断ToolStripMenuItem.Text = "标识列判断"
        '
        'ExistsEachIdentityToolStripMenuItem
        '
        Me.ExistsEachIdentityToolStripMenuItem.Name = "ExistsEachIdentityToolStripMenuItem"
        Me.ExistsEachIdentityToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.ExistsEachIdentityToolStripMenuItem.Tag = "[ExistsIdentity]"
        Me.ExistsEachIdentityToolStripMenuItem.Text = "[ExistsIdentity]开始"
        '
        'ExistsEachIdentityToolStripMenuItem1
        '
        Me.ExistsEachIdentityToolStripMenuItem1.Name = "ExistsEachIdentityToolStripMenuItem1"
        Me.ExistsEachIdentityToolStripMenuItem1.Size = New System.Drawing.Size(268, 22)
        Me.ExistsEachIdentityToolStripMenuItem1.Tag = "[/ExistsIdentity]"
        Me.ExistsEachIdentityToolStripMenuItem1.Text = "[/ExistsIdentity]结束"
        '
        'ExistsEachIdentityExistsEachIdentityToolStripMenuItem
        '
        Me.ExistsEachIdentityExistsEachIdentityToolStripMenuItem.Name = "ExistsEachIdentityExistsEachIdentityToolStripMenuItem"
        Me.ExistsEachIdentityExistsEachIdentityToolStripMenuItem.Size = New System.Drawing.Size(268, 22)
        Me.ExistsEachIdentityExistsEachIdentityToolStripMenuItem.Tag = "[ExistsIdentity][/ExistsIdentity]"
        Me.ExistsEachIdentityExistsEachIdentityToolStripMenuItem.Text = "[ExistsIdentity][/ExistsIdentity]"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(139, 6)
        '
        'tsmiTempletSelectAll
        '
        Me.tsmiTempletSelectAll.Name = "tsmiTempletSelectAll"
        Me.tsmiTempletSelectAll.Size = New System.Drawing.Size(142, 22)
        Me.tsmiTempletSelectAll.Text = "全选"
        '
        'tsmiTempletCopy
        '
        Me.tsmiTempletCopy.Name = "tsmiTempletCopy"
        Me.tsmiTempletCopy.Size = New System.Drawing.Size(142, 22)
        Me.tsmiTempletCopy.Text = "复制"
        '
        'tsmiTempletCut
        '
        Me.tsmiTempletCut.Name = "tsmiTempletCut"
        Me.tsmiTempletCut.Size = New System.Drawing.Size(142, 22)
        Me.tsmiTempletCut.Text = "剪切"
        '
        'tsmiTempletPaste
        '
        Me.tsmiTempletPaste.Name = "tsmiTempletPaste"
        Me.tsmiTempletPaste.Size = New System.Drawing.Size(142, 22)
        Me.tsmiTempletPaste.Text = "粘贴"
        '
        'tsmiTempletUndo
        '
        Me.tsmiTempletUndo.Name = "tsmiTempletUndo"
        Me.tsmiTempletUndo.Size = New System.Drawing.Size(142, 22)
        Me.tsmiTempletUndo.Text = "撤消"
        '
        'tsmiTempletClear
        '
        Me.tsmiTempletClear.Name = "tsmiTempletClear"
        Me.tsmiTempletClear.Size = New System.Drawing.Size(142, 22)
        Me.tsmiTempletClear.Text = "清除"
        '
        'ToolStrip5
        '
        Me.ToolStrip5.AutoSize = False
        Me.ToolStrip5.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewTemplet, Me.btnSaveTemplet, Me.btnDeleteTemplet, Me.ToolStripSeparator7, Me.btnTempletImports, Me.btnTempletSaveTo, Me.ToolStripSeparator14, Me.lblBBS})
        Me.ToolStrip5.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip5.Name = "ToolStrip5"
        Me.ToolStrip5.Size = New System.Drawing.Size(1003, 36)
        Me.ToolStrip5.TabIndex = 2
        Me.ToolStrip5.Text = "ToolStrip5"
        '
        'btnNewTemplet
        '
        Me.btnNewTemplet.Image = My.Resources.Resources.B24_添加
        Me.btnNewTemplet.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnNewTemplet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewTemplet.Name = "btnNewTemplet"
        Me.btnNewTemplet.Size = New System.Drawing.Size(75, 33)
        Me.btnNewTemplet.Text = "新建(&N)"
        '
        'btnSaveTemplet
        '
        Me.btnSaveTemplet.Image = My.Resources.Resources.B24_保存
        Me.btnSaveTemplet.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSaveTemplet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSaveTemplet.Name = "btnSaveTemplet"
        Me.btnSaveTemplet.Size = New System.Drawing.Size(75, 33)
        Me.btnSaveTemplet.Text = "保存(&S)"
        '
        'btnDeleteTemplet
        '
        Me.btnDeleteTemplet.Image = My.Resources.Resources.B24_删除
        Me.btnDeleteTemplet.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnDeleteTemplet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteTemplet.Name = "btnDeleteTemplet"
        Me.btnDeleteTemplet.Size = New System.Drawing.Size(75, 33)
        Me.btnDeleteTemplet.Text = "删除(&D)"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 36)
        '
        'btnTempletImports
        '
        Me.btnTempletImports.Image = My.Resources.Resources.B24_导入
        Me.btnTempletImports.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnTempletImports.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnTempletImports.Name = "btnTempletImports"
        Me.btnTempletImports.Size = New System.Drawing.Size(111, 33)
        Me.btnTempletImports.Text = "从文件导入(&I)"
        '
        'btnTempletSaveTo
        '
        Me.btnTempletSaveTo.Image = My.Resources.Resources.B24_导出
        Me.btnTempletSaveTo.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnTempletSaveTo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnTempletSaveTo.Name = "btnTempletSaveTo"
        Me.btnTempletSaveTo.Size = New System.Drawing.Size(109, 33)
        Me.btnTempletSaveTo.Text = "导出到文件(&O)"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        Me.ToolStripSeparator14.Size = New System.Drawing.Size(6, 36)
        '
        'lblBBS
        '
        Me.lblBBS.ForeColor = System.Drawing.Color.Blue
        Me.lblBBS.IsLink = True
        Me.lblBBS.Name = "lblBBS"
        Me.lblBBS.Size = New System.Drawing.Size(77, 33)
        Me.lblBBS.Text = "模板交流论坛"
        '
        'tvTemplet
        '
        Me.tvTemplet.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.tvTemplet.ImageIndex = 0
        Me.tvTemplet.ImageList = Me.ImageList1
        Me.tvTemplet.Location = New System.Drawing.Point(8, 39)
        Me.tvTemplet.Name = "tvTemplet"
        Me.tvTemplet.SelectedImageIndex = 0
        Me.tvTemplet.Size = New System.Drawing.Size(182, 490)
        Me.tvTemplet.TabIndex = 0
        '
        'tpSetting
        '
        Me.tpSetting.Controls.Add(Me.GroupBox2)
        Me.tpSetting.Controls.Add(Me.GroupBox1)
        Me.tpSetting.Location = New System.Drawing.Point(4, 23)
        Me.tpSetting.Name = "tpSetting"
        Me.tpSetting.Size = New System.Drawing.Size(1003, 511)
        Me.tpSetting.TabIndex = 3
        Me.tpSetting.Text = "选项设置"
        Me.tpSetting.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox2.Controls.Add(Me.tcSetting)
        Me.GroupBox2.Location = New System.Drawing.Point(478, 28)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(509, 490)
        Me.GroupBox2.TabIndex = 2
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "系统设置及操作员"
        '
        'tcSetting
        '
        Me.tcSetting.Controls.Add(Me.tpSystemParamater)
        Me.tcSetting.Controls.Add(Me.tpOperator)
        Me.tcSetting.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tcSetting.Location = New System.Drawing.Point(3, 17)
        Me.tcSetting.Name = "tcSetting"
        Me.tcSetting.SelectedIndex = 0
        Me.tcSetting.Size = New System.Drawing.Size(503, 470)
        Me.tcSetting.TabIndex = 2
        '
        'tpSystemParamater
        '
        Me.tpSystemParamater.Controls.Add(Me.ToolStrip2)
        Me.tpSystemParamater.Controls.Add(Me.GroupBox6)
        Me.tpSystemParamater.Location = New System.Drawing.Point(4, 21)
        Me.tpSystemParamater.Name = "tpSystemParamater"
        Me.tpSystemParamater.Padding = New System.Windows.Forms.Padding(3)
        Me.tpSystemParamater.Size = New System.Drawing.Size(495, 445)
        Me.tpSystemParamater.TabIndex = 0
        Me.tpSystemParamater.Text = "系统设置"
        Me.tpSystemParamater.UseVisualStyleBackColor = True
        '
        'ToolStrip2
        '
        Me.ToolStrip2.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip2.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnSettingSave, Me.btnSettingRefresh, Me.ToolStripSeparator16, Me.btnBackupDatabase, Me.btnUpdate})
        Me.ToolStrip2.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip2.Name = "ToolStrip2"
        Me.ToolStrip2.Size = New System.Drawing.Size(489, 31)
        Me.ToolStrip2.TabIndex = 5
        Me.ToolStrip2.Text = "ToolStrip2"
        '
        'btnSettingSave
        '
        Me.btnSettingSave.Image = My.Resources.Resources.B24_保存
        Me.btnSettingSave.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSettingSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSettingSave.Name = "btnSettingSave"
        Me.btnSettingSave.Size = New System.Drawing.Size(57, 28)
        Me.btnSettingSave.Text = "保存"
        '
        'btnSettingRefresh
        '
        Me.btnSettingRefresh.Image = My.Resources.Resources.B24_刷新
        Me.btnSettingRefresh.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnSettingRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnSettingRefresh.Name = "btnSettingRefresh"
        Me.btnSettingRefresh.Size = New System.Drawing.Size(57, 28)
        Me.btnSettingRefresh.Text = "刷新"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        Me.ToolStripSeparator16.Size = New System.Drawing.Size(6, 31)
        '
        'btnBackupDatabase
        '
        Me.btnBackupDatabase.Image = My.Resources.Resources.B24_备份
        Me.btnBackupDatabase.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnBackupDatabase.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnBackupDatabase.Name = "btnBackupDatabase"
        Me.btnBackupDatabase.Size = New System.Drawing.Size(81, 28)
        Me.btnBackupDatabase.Text = "数据备份"
        '
        'btnUpdate
        '
        Me.btnUpdate.Image = My.Resources.Resources.B24_更新
        Me.btnUpdate.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnUpdate.Name = "btnUpdate"
        Me.btnUpdate.Size = New System.Drawing.Size(81, 28)
        Me.btnUpdate.Text = "软件更新"
        '
        'GroupBox6
        '
        Me.GroupBox6.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox6.Controls.Add(Me.btnColorXmlFile)
        Me.GroupBox6.Controls.Add(Me.txtColorXmlFile)
        Me.GroupBox6.Controls.Add(Me.Label2)
        Me.GroupBox6.Controls.Add(Me.cmbCurrentProvider)
        Me.GroupBox6.Controls.Add(Me.cmbCurrentLangue)
        Me.GroupBox6.Controls.Add(Me.Label15)
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Location = New System.Drawing.Point(6, 37)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(477, 402)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        '
        'btnColorXmlFile
        '
        Me.btnColorXmlFile.Location = New System.Drawing.Point(410, 140)
        Me.btnColorXmlFile.Name = "btnColorXmlFile"
        Me.btnColorXmlFile.Size = New System.Drawing.Size(32, 23)
        Me.btnColorXmlFile.TabIndex = 6
        Me.btnColorXmlFile.Text = "..."
        Me.btnColorXmlFile.UseVisualStyleBackColor = True
        '
        'txtColorXmlFile
        '
        Me.txtColorXmlFile.BackColor = System.Drawing.Color.White
        Me.txtColorXmlFile.Location = New System.Drawing.Point(99, 141)
        Me.txtColorXmlFile.Name = "txtColorXmlFile"
        Me.txtColorXmlFile.ReadOnly = True
        Me.txtColorXmlFile.Size = New System.Drawing.Size(308, 21)
        Me.txtColorXmlFile.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(19, 144)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "语法着色文件"
        '
        'cmbCurrentProvider
        '
        Me.cmbCurrentProvider.FormattingEnabled = True
        Me.cmbCurrentProvider.Location = New System.Drawing.Point(99, 83)
        Me.cmbCurrentProvider.Name = "cmbCurrentProvider"
        Me.cmbCurrentProvider.Size = New System.Drawing.Size(170, 20)
        Me.cmbCurrentProvider.TabIndex = 3
        '
        'cmbCurrentLangue
        '
        Me.cmbCurrentLangue.FormattingEnabled = True
        Me.cmbCurrentLangue.Location = New System.Drawing.Point(99, 30)
        Me.cmbCurrentLangue.Name = "cmbCurrentLangue"
        Me.cmbCurrentLangue.Size = New System.Drawing.Size(170, 20)
        Me.cmbCurrentLangue.TabIndex = 2
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(19, 34)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(77, 12)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "当前编程语言"
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(19, 87)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(77, 12)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "当前提供程序"
        '
        'tpOperator
        '
        Me.tpOperator.Controls.Add(Me.dgvOperator)
        Me.tpOperator.Controls.Add(Me.ToolStrip12)
        Me.tpOperator.Location = New System.Drawing.Point(4, 21)
        Me.tpOperator.Name = "tpOperator"
        Me.tpOperator.Padding = New System.Windows.Forms.Padding(3)
        Me.tpOperator.Size = New System.Drawing.Size(495, 445)
        Me.tpOperator.TabIndex = 1
        Me.tpOperator.Text = "操作员"
        Me.tpOperator.UseVisualStyleBackColor = True
        '
        'dgvOperator
        '
        Me.dgvOperator.AllowUserToAddRows = False
        Me.dgvOperator.AllowUserToDeleteRows = False
        Me.dgvOperator.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvOperator.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvOperator.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvOperator.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOperator.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.go_OperatorId, Me.go_OperatorName})
        Me.dgvOperator.Location = New System.Drawing.Point(6, 40)
        Me.dgvOperator.Name = "dgvOperator"
        Me.dgvOperator.ReadOnly = True
        Me.dgvOperator.RowTemplate.Height = 23
        Me.dgvOperator.Size = New System.Drawing.Size(483, 396)
        Me.dgvOperator.TabIndex = 4
        '
        'go_OperatorId
        '
        Me.go_OperatorId.DataPropertyName = "OperatorId"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.go_OperatorId.DefaultCellStyle = DataGridViewCellStyle5
        Me.go_OperatorId.HeaderText = "编号"
        Me.go_OperatorId.Name = "go_OperatorId"
        Me.go_OperatorId.ReadOnly = True
        Me.go_OperatorId.Width = 60
        '
        'go_OperatorName
        '
        Me.go_OperatorName.DataPropertyName = "OperatorName"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.go_OperatorName.DefaultCellStyle = DataGridViewCellStyle6
        Me.go_OperatorName.HeaderText = "用户名称"
        Me.go_OperatorName.Name = "go_OperatorName"
        Me.go_OperatorName.ReadOnly = True
        Me.go_OperatorName.Width = 200
        '
        'ToolStrip12
        '
        Me.ToolStrip12.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip12.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewOperator, Me.btnEditOperator, Me.btnDeleteOperator, Me.btnRefreshOperator, Me.ToolStripSeparator5, Me.btnC_OperatorPWD})
        Me.ToolStrip12.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip12.Name = "ToolStrip12"
        Me.ToolStrip12.Size = New System.Drawing.Size(489, 31)
        Me.ToolStrip12.TabIndex = 3
        Me.ToolStrip12.Text = "ToolStrip12"
        '
        'btnNewOperator
        '
        Me.btnNewOperator.Image = My.Resources.Resources.B24_添加
        Me.btnNewOperator.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnNewOperator.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewOperator.Name = "btnNewOperator"
        Me.btnNewOperator.Size = New System.Drawing.Size(57, 28)
        Me.btnNewOperator.Text = "新建"
        '
        'btnEditOperator
        '
        Me.btnEditOperator.Image = My.Resources.Resources.B24_修改
        Me.btnEditOperator.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnEditOperator.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditOperator.Name = "btnEditOperator"
        Me.btnEditOperator.Size = New System.Drawing.Size(57, 28)
        Me.btnEditOperator.Text = "编辑"
        '
        'btnDeleteOperator
        '
        Me.btnDeleteOperator.Image = My.Resources.Resources.B24_删除
        Me.btnDeleteOperator.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnDeleteOperator.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteOperator.Name = "btnDeleteOperator"
        Me.btnDeleteOperator.Size = New System.Drawing.Size(57, 28)
        Me.btnDeleteOperator.Text = "删除"
        '
        'btnRefreshOperator
        '
        Me.btnRefreshOperator.Image = My.Resources.Resources.B24_刷新
        Me.btnRefreshOperator.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnRefreshOperator.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefreshOperator.Name = "btnRefreshOperator"
        Me.btnRefreshOperator.Size = New System.Drawing.Size(57, 28)
        Me.btnRefreshOperator.Text = "刷新"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 31)
        '
        'btnC_OperatorPWD
        '
        Me.btnC_OperatorPWD.Image = My.Resources.Resources.B24_密码
        Me.btnC_OperatorPWD.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnC_OperatorPWD.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnC_OperatorPWD.Name = "btnC_OperatorPWD"
        Me.btnC_OperatorPWD.Size = New System.Drawing.Size(105, 28)
        Me.btnC_OperatorPWD.Text = "当前用户密码"
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.TabControl2)
        Me.GroupBox1.Location = New System.Drawing.Point(18, 28)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(448, 490)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "编程及数据类型设置"
        '
        'TabControl2
        '
        Me.TabControl2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TabControl2.Controls.Add(Me.TabPage5)
        Me.TabControl2.Controls.Add(Me.TabPage7)
        Me.TabControl2.Controls.Add(Me.TabPage6)
        Me.TabControl2.Controls.Add(Me.TabPage8)
        Me.TabControl2.Location = New System.Drawing.Point(6, 20)
        Me.TabControl2.Name = "TabControl2"
        Me.TabControl2.SelectedIndex = 0
        Me.TabControl2.Size = New System.Drawing.Size(436, 464)
        Me.TabControl2.TabIndex = 0
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.dgvDataTypeList)
        Me.TabPage5.Controls.Add(Me.ToolStrip11)
        Me.TabPage5.Location = New System.Drawing.Point(4, 21)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(428, 439)
        Me.TabPage5.TabIndex = 0
        Me.TabPage5.Text = "类型转换"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'dgvDataTypeList
        '
        Me.dgvDataTypeList.AllowUserToAddRows = False
        Me.dgvDataTypeList.AllowUserToDeleteRows = False
        Me.dgvDataTypeList.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle7.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDataTypeList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvDataTypeList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDataTypeList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.gl_TypeName, Me.gl_LangueType, Me.gl_ProviderType, Me.gl_DataType, Me.gl_RecordId})
        Me.dgvDataTypeList.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDataTypeList.Location = New System.Drawing.Point(3, 34)
        Me.dgvDataTypeList.Name = "dgvDataTypeList"
        Me.dgvDataTypeList.ReadOnly = True
        Me.dgvDataTypeList.RowHeadersVisible = False
        Me.dgvDataTypeList.RowTemplate.Height = 23
        Me.dgvDataTypeList.Size = New System.Drawing.Size(422, 402)
        Me.dgvDataTypeList.TabIndex = 5
        '
        'gl_TypeName
        '
        Me.gl_TypeName.DataPropertyName = "TypeName"
        Me.gl_TypeName.HeaderText = "数据类型"
        Me.gl_TypeName.Name = "gl_TypeName"
        Me.gl_TypeName.ReadOnly = True
        '
        'gl_LangueType
        '
        Me.gl_LangueType.DataPropertyName = "LangueType"
        Me.gl_LangueType.HeaderText = "编程语言数据类型"
        Me.gl_LangueType.Name = "gl_LangueType"
        Me.gl_LangueType.ReadOnly = True
        Me.gl_LangueType.Width = 130
        '
        'gl_ProviderType
        '
        Me.gl_ProviderType.DataPropertyName = "ProviderType"
        Me.gl_ProviderType.HeaderText = "提供程序数据类型"
        Me.gl_ProviderType.Name = "gl_ProviderType"
        Me.gl_ProviderType.ReadOnly = True
        Me.gl_ProviderType.Width = 130
        '
        'gl_DataType
        '
        Me.gl_DataType.DataPropertyName = "DataTypeId"
        Me.gl_DataType.HeaderText = "数据类型编号"
        Me.gl_DataType.Name = "gl_DataType"
        Me.gl_DataType.ReadOnly = True
        Me.gl_DataType.Visible = False
        '
        'gl_RecordId
        '
        Me.gl_RecordId.DataPropertyName = "RecordId"
        Me.gl_RecordId.HeaderText = "编号"
        Me.gl_RecordId.Name = "gl_RecordId"
        Me.gl_RecordId.ReadOnly = True
        Me.gl_RecordId.Visible = False
        '
        'ToolStrip11
        '
        Me.ToolStrip11.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip11.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewTypeList, Me.btnEditTypeList, Me.btnDeleteTypeList, Me.btnRefreshTypeList, Me.ToolStripSeparator13, Me.ToolStripLabel2, Me.cmbDL_Langue})
        Me.ToolStrip11.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip11.Name = "ToolStrip11"
        Me.ToolStrip11.Size = New System.Drawing.Size(422, 31)
        Me.ToolStrip11.TabIndex = 2
        Me.ToolStrip11.Text = "ToolStrip11"
        '
        'btnNewTypeList
        '
        Me.btnNewTypeList.Image = My.Resources.Resources.B24_添加
        Me.btnNewTypeList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnNewTypeList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewTypeList.Name = "btnNewTypeList"
        Me.btnNewTypeList.Size = New System.Drawing.Size(57, 28)
        Me.btnNewTypeList.Text = "新建"
        '
        'btnEditTypeList
        '
        Me.btnEditTypeList.Image = My.Resources.Resources.B24_修改
        Me.btnEditTypeList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnEditTypeList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditTypeList.Name = "btnEditTypeList"
        Me.btnEditTypeList.Size = New System.Drawing.Size(57, 28)
        Me.btnEditTypeList.Text = "编辑"
        '
        'btnDeleteTypeList
        '
        Me.btnDeleteTypeList.Image = My.Resources.Resources.B24_删除
        Me.btnDeleteTypeList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnDeleteTypeList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteTypeList.Name = "btnDeleteTypeList"
        Me.btnDeleteTypeList.Size = New System.Drawing.Size(57, 28)
        Me.btnDeleteTypeList.Text = "删除"
        '
        'btnRefreshTypeList
        '
        Me.btnRefreshTypeList.Image = My.Resources.Resources.B24_刷新
        Me.btnRefreshTypeList.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnRefreshTypeList.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefreshTypeList.Name = "btnRefreshTypeList"
        Me.btnRefreshTypeList.Size = New System.Drawing.Size(57, 28)
        Me.btnRefreshTypeList.Text = "刷新"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Size = New System.Drawing.Size(6, 31)
        '
        'ToolStripLabel2
        '
        Me.ToolStripLabel2.Name = "ToolStripLabel2"
        Me.ToolStripLabel2.Size = New System.Drawing.Size(53, 28)
        Me.ToolStripLabel2.Text = "编程语言"
        '
        'cmbDL_Langue
        '
        Me.cmbDL_Langue.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDL_Langue.Name = "cmbDL_Langue"
        Me.cmbDL_Langue.Size = New System.Drawing.Size(110, 31)
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.dgvDataType)
        Me.TabPage7.Controls.Add(Me.ToolStrip9)
        Me.TabPage7.Location = New System.Drawing.Point(4, 21)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage7.Size = New System.Drawing.Size(428, 439)
        Me.TabPage7.TabIndex = 2
        Me.TabPage7.Text = "数据类型"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'dgvDataType
        '
        Me.dgvDataType.AllowUserToAddRows = False
        Me.dgvDataType.AllowUserToDeleteRows = False
        Me.dgvDataType.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDataType.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle8.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDataType.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvDataType.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDataType.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DataTypeId, Me.DataTypeName, Me.DataTypeNote})
        Me.dgvDataType.Location = New System.Drawing.Point(7, 37)
        Me.dgvDataType.Name = "dgvDataType"
        Me.dgvDataType.ReadOnly = True
        Me.dgvDataType.RowTemplate.Height = 23
        Me.dgvDataType.Size = New System.Drawing.Size(415, 396)
        Me.dgvDataType.TabIndex = 4
        '
        'DataTypeId
        '
        Me.DataTypeId.DataPropertyName = "RecordId"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataTypeId.DefaultCellStyle = DataGridViewCellStyle9
        Me.DataTypeId.HeaderText = "编号"
        Me.DataTypeId.Name = "DataTypeId"
        Me.DataTypeId.ReadOnly = True
        Me.DataTypeId.Visible = False
        Me.DataTypeId.Width = 60
        '
        'DataTypeName
        '
        Me.DataTypeName.DataPropertyName = "TypeName"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.DataTypeName.DefaultCellStyle = DataGridViewCellStyle10
        Me.DataTypeName.HeaderText = "数据类型名称"
        Me.DataTypeName.Name = "DataTypeName"
        Me.DataTypeName.ReadOnly = True
        Me.DataTypeName.Width = 150
        '
        'DataTypeNote
        '
        Me.DataTypeNote.DataPropertyName = "Note"
        Me.DataTypeNote.HeaderText = "备注"
        Me.DataTypeNote.Name = "DataTypeNote"
        Me.DataTypeNote.ReadOnly = True
        Me.DataTypeNote.Width = 200
        '
        'ToolStrip9
        '
        Me.ToolStrip9.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip9.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewDataType, Me.btnEditDataType, Me.btnDeleteDataType, Me.btnRefreshDataType})
        Me.ToolStrip9.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip9.Name = "ToolStrip9"
        Me.ToolStrip9.Size = New System.Drawing.Size(422, 31)
        Me.ToolStrip9.TabIndex = 2
        Me.ToolStrip9.Text = "ToolStrip9"
        '
        'btnNewDataType
        '
        Me.btnNewDataType.Image = My.Resources.Resources.B24_添加
        Me.btnNewDataType.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnNewDataType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewDataType.Name = "btnNewDataType"
        Me.btnNewDataType.Size = New System.Drawing.Size(57, 28)
        Me.btnNewDataType.Text = "新建"
        '
        'btnEditDataType
        '
        Me.btnEditDataType.Image = My.Resources.Resources.B24_修改
        Me.btnEditDataType.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnEditDataType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditDataType.Name = "btnEditDataType"
        Me.btnEditDataType.Size = New System.Drawing.Size(57, 28)
        Me.btnEditDataType.Text = "编辑"
        '
        'btnDeleteDataType
        '
        Me.btnDeleteDataType.Image = My.Resources.Resources.B24_删除
        Me.btnDeleteDataType.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnDeleteDataType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteDataType.Name = "btnDeleteDataType"
        Me.btnDeleteDataType.Size = New System.Drawing.Size(57, 28)
        Me.btnDeleteDataType.Text = "删除"
        '
        'btnRefreshDataType
        '
        Me.btnRefreshDataType.Image = My.Resources.Resources.B24_刷新
        Me.btnRefreshDataType.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnRefreshDataType.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefreshDataType.Name = "btnRefreshDataType"
        Me.btnRefreshDataType.Size = New System.Drawing.Size(57, 28)
        Me.btnRefreshDataType.Text = "刷新"
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.dgvLangue)
        Me.TabPage6.Controls.Add(Me.ToolStrip8)
        Me.TabPage6.Location = New System.Drawing.Point(4, 21)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage6.Size = New System.Drawing.Size(428, 439)
        Me.TabPage6.TabIndex = 1
        Me.TabPage6.Text = "编程语言"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'dgvLangue
        '
        Me.dgvLangue.AllowUserToAddRows = False
        Me.dgvLangue.AllowUserToDeleteRows = False
        Me.dgvLangue.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvLangue.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvLangue.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvLangue.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvLangue.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.LangueId, Me.LangueName, Me.LangueNote})
        Me.dgvLangue.Location = New System.Drawing.Point(7, 37)
        Me.dgvLangue.Name = "dgvLangue"
        Me.dgvLangue.ReadOnly = True
        Me.dgvLangue.RowTemplate.Height = 23
        Me.dgvLangue.Size = New System.Drawing.Size(415, 396)
        Me.dgvLangue.TabIndex = 2
        '
        'LangueId
        '
        Me.LangueId.DataPropertyName = "RecordId"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.LangueId.DefaultCellStyle = DataGridViewCellStyle12
        Me.LangueId.HeaderText = "编号"
        Me.LangueId.Name = "LangueId"
        Me.LangueId.ReadOnly = True
        Me.LangueId.Visible = False
        Me.LangueId.Width = 60
        '
        'LangueName
        '
        Me.LangueName.DataPropertyName = "LangueName"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.LangueName.DefaultCellStyle = DataGridViewCellStyle13
        Me.LangueName.HeaderText = "语言名称"
        Me.LangueName.Name = "LangueName"
        Me.LangueName.ReadOnly = True
        '
        'LangueNote
        '
        Me.LangueNote.DataPropertyName = "Note"
        Me.LangueNote.HeaderText = "备注"
        Me.LangueNote.Name = "LangueNote"
        Me.LangueNote.ReadOnly = True
        Me.LangueNote.Width = 200
        '
        'ToolStrip8
        '
        Me.ToolStrip8.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip8.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewLangue, Me.btnEditLangue, Me.btnDeleteLangue, Me.btnRefreshLangue})
        Me.ToolStrip8.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip8.Name = "ToolStrip8"
        Me.ToolStrip8.Size = New System.Drawing.Size(422, 31)
        Me.ToolStrip8.TabIndex = 1
        Me.ToolStrip8.Text = "ToolStrip8"
        '
        'btnNewLangue
        '
        Me.btnNewLangue.Image = My.Resources.Resources.B24_添加
        Me.btnNewLangue.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnNewLangue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewLangue.Name = "btnNewLangue"
        Me.btnNewLangue.Size = New System.Drawing.Size(57, 28)
        Me.btnNewLangue.Text = "新建"
        '
        'btnEditLangue
        '
        Me.btnEditLangue.Image = My.Resources.Resources.B24_修改
        Me.btnEditLangue.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnEditLangue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditLangue.Name = "btnEditLangue"
        Me.btnEditLangue.Size = New System.Drawing.Size(57, 28)
        Me.btnEditLangue.Text = "编辑"
        '
        'btnDeleteLangue
        '
        Me.btnDeleteLangue.Image = My.Resources.Resources.B24_删除
        Me.btnDeleteLangue.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnDeleteLangue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteLangue.Name = "btnDeleteLangue"
        Me.btnDeleteLangue.Size = New System.Drawing.Size(57, 28)
        Me.btnDeleteLangue.Text = "删除"
        '
        'btnRefreshLangue
        '
        Me.btnRefreshLangue.Image = My.Resources.Resources.B24_刷新
        Me.btnRefreshLangue.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnRefreshLangue.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefreshLangue.Name = "btnRefreshLangue"
        Me.btnRefreshLangue.Size = New System.Drawing.Size(57, 28)
        Me.btnRefreshLangue.Text = "刷新"
        '
        'TabPage8
        '
        Me.TabPage8.Controls.Add(Me.dgvProvider)
        Me.TabPage8.Controls.Add(Me.ToolStrip10)
        Me.TabPage8.Location = New System.Drawing.Point(4, 21)
        Me.TabPage8.Name = "TabPage8"
        Me.TabPage8.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage8.Size = New System.Drawing.Size(428, 439)
        Me.TabPage8.TabIndex = 3
        Me.TabPage8.Text = "数据提供程序"
        Me.TabPage8.UseVisualStyleBackColor = True
        '
        'dgvProvider
        '
        Me.dgvProvider.AllowUserToAddRows = False
        Me.dgvProvider.AllowUserToDeleteRows = False
        Me.dgvProvider.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvProvider.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle14.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvProvider.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvProvider.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvProvider.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.ProviderId, Me.ProviderName, Me.ProviderNote})
        Me.dgvProvider.Location = New System.Drawing.Point(7, 37)
        Me.dgvProvider.Name = "dgvProvider"
        Me.dgvProvider.ReadOnly = True
        Me.dgvProvider.RowTemplate.Height = 23
        Me.dgvProvider.Size = New System.Drawing.Size(415, 397)
        Me.dgvProvider.TabIndex = 3
        '
        'ProviderId
        '
        Me.ProviderId.DataPropertyName = "RecordId"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ProviderId.DefaultCellStyle = DataGridViewCellStyle15
        Me.ProviderId.HeaderText = "编号"
        Me.ProviderId.Name = "ProviderId"
        Me.ProviderId.ReadOnly = True
        Me.ProviderId.Visible = False
        Me.ProviderId.Width = 60
        '
        'ProviderName
        '
        Me.ProviderName.DataPropertyName = "ProviderName"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.ProviderName.DefaultCellStyle = DataGridViewCellStyle16
        Me.ProviderName.HeaderText = "提供程序名称"
        Me.ProviderName.Name = "ProviderName"
        Me.ProviderName.ReadOnly = True
        Me.ProviderName.Width = 150
        '
        'ProviderNote
        '
        Me.ProviderNote.DataPropertyName = "Note"
        Me.ProviderNote.HeaderText = "备注"
        Me.ProviderNote.Name = "ProviderNote"
        Me.ProviderNote.ReadOnly = True
        Me.ProviderNote.Width = 200
        '
        'ToolStrip10
        '
        Me.ToolStrip10.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip10.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.btnNewProvider, Me.btnEditProvider, Me.btnDeleteProvider, Me.btnRefreshProvider})
        Me.ToolStrip10.Location = New System.Drawing.Point(3, 3)
        Me.ToolStrip10.Name = "ToolStrip10"
        Me.ToolStrip10.Size = New System.Drawing.Size(422, 31)
        Me.ToolStrip10.TabIndex = 2
        Me.ToolStrip10.Text = "ToolStrip10"
        '
        'btnNewProvider
        '
        Me.btnNewProvider.Image = My.Resources.Resources.B24_添加
        Me.btnNewProvider.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnNewProvider.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnNewProvider.Name = "btnNewProvider"
        Me.btnNewProvider.Size = New System.Drawing.Size(57, 28)
        Me.btnNewProvider.Text = "新建"
        '
        'btnEditProvider
        '
        Me.btnEditProvider.Image = My.Resources.Resources.B24_修改
        Me.btnEditProvider.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnEditProvider.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnEditProvider.Name = "btnEditProvider"
        Me.btnEditProvider.Size = New System.Drawing.Size(57, 28)
        Me.btnEditProvider.Text = "编辑"
        '
        'btnDeleteProvider
        '
        Me.btnDeleteProvider.Image = My.Resources.Resources.B24_删除
        Me.btnDeleteProvider.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnDeleteProvider.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnDeleteProvider.Name = "btnDeleteProvider"
        Me.btnDeleteProvider.Size = New System.Drawing.Size(57, 28)
        Me.btnDeleteProvider.Text = "删除"
        '
        'btnRefreshProvider
        '
        Me.btnRefreshProvider.Image = My.Resources.Resources.B24_刷新
        Me.btnRefreshProvider.ImageScaling = System.Windows.Forms.ToolStripItemImageScaling.None
        Me.btnRefreshProvider.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.btnRefreshProvider.Name = "btnRefreshProvider"
        Me.btnRefreshProvider.Size = New System.Drawing.Size(57, 28)
        Me.btnRefreshProvider.Text = "刷新"
        '
        'tpAbout
        '
        Me.tpAbout.Controls.Add(Me.Label18)
        Me.tpAbout.Controls.Add(Me.Label19)
        Me.tpAbout.Controls.Add(Me.Label11)
        Me.tpAbout.Controls.Add(Me.Label10)
        Me.tpAbout.Controls.Add(Me.Label9)
        Me.tpAbout.Controls.Add(Me.Label8)
        Me.tpAbout.Controls.Add(Me.LinkLabel2)
        Me.tpAbout.Controls.Add(Me.LinkLabel3)
        Me.tpAbout.Controls.Add(Me.Label7)
        Me.tpAbout.Controls.Add(Me.Label6)
        Me.tpAbout.Controls.Add(Me.Label5)
        Me.tpAbout.Controls.Add(Me.lblVerId)
        Me.tpAbout.Controls.Add(Me.Label3)
        Me.tpAbout.Location = New System.Drawing.Point(4, 23)
        Me.tpAbout.Name = "tpAbout"
        Me.tpAbout.Padding = New System.Windows.Forms.Padding(3)
        Me.tpAbout.Size = New System.Drawing.Size(1003, 511)
        Me.tpAbout.TabIndex = 4
        Me.tpAbout.Text = "关于 DataDesign"
        Me.tpAbout.UseVisualStyleBackColor = True
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Blue
        Me.Label18.Location = New System.Drawing.Point(222, 237)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(82, 12)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "13800000000"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(193, 237)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 12)
        Me.Label19.TabIndex = 17
        Me.Label19.Text = "手机:"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label11.Font = New System.Drawing.Font("宋体", 9.0!, CType((System.Drawing.FontStyle.Bold Or System.Drawing.FontStyle.Underline), System.Drawing.FontStyle), System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Blue
        Me.Label11.Location = New System.Drawing.Point(101, 237)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 12)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "100000000"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(50, 203)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(59, 12)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "业务联系:"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(77, 237)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(23, 12)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "QQ:"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(50, 163)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 12)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "电子邮箱:"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LinkLabel2.Location = New System.Drawing.Point(112, 163)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(117, 12)
        Me.LinkLabel2.TabIndex = 9
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "support@vendor.example"
        '
        'LinkLabel3
        '
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.LinkLabel3.Location = New System.Drawing.Point(112, 120)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(96, 12)
        Me.LinkLabel3.TabIndex = 8
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Text = "www.vendor.example"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("宋体", 14.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label7.Location = New System.Drawing.Point(45, 32)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(209, 19)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "宇通数据设计管理工具"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(50, 120)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(59, 12)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "官方网站:"
        '
        'Label5
        '
        Me.Label5.ForeColor = System.Drawing.Color.Red
        Me.Label5.Location = New System.Drawing.Point(53, 285)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(424, 83)
        Me.Label5.TabIndex = 2
        Me.Label5.Text = "警告:" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    本计算机程序受著作权法和国际公约的保护。未经授权擅自复制或传播本程序的部分或全部可能遭受严厉的民事及刑事制" & _
            "裁，并将在法律许可的范围内受到最大可能的起诉。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'lblVerId
        '
        Me.lblVerId.AutoSize = True
        Me.lblVerId.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblVerId.ForeColor = System.Drawing.Color.Blue
        Me.lblVerId.Location = New System.Drawing.Point(257, 40)
        Me.lblVerId.Name = "lblVerId"
        Me.lblVerId.Size = New System.Drawing.Size(33, 12)
        Me.lblVerId.TabIndex = 1
        Me.lblVerId.Text = "v1.0"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(49, 70)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(266, 14)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "(C) 2012 东莞宇通电脑科技  保留所权利"
        '
        'cmsCmdTemplet
        '
        Me.cmsCmdTemplet.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.生成ToolStripMenuItem, Me.追加生成ToolStripMenuItem, Me.插入生成ToolStripMenuItem})
        Me.cmsCmdTemplet.Name = "cmsCmdTemplet"
        Me.cmsCmdTemplet.Size = New System.Drawing.Size(119, 70)
        '
        '生成ToolStripMenuItem
        '
        Me.生成ToolStripMenuItem.Name = "生成ToolStripMenuItem"
        Me.生成ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.生成ToolStripMenuItem.Text = "生成"
        '
        '追加生成ToolStripMenuItem
        '
        Me.追加生成ToolStripMenuItem.Name = "追加生成ToolStripMenuItem"
        Me.追加生成ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.追加生成ToolStripMenuItem.Text = "追加生成"
        '
        '插入生成ToolStripMenuItem
        '
        Me.插入生成ToolStripMenuItem.Name = "插入生成ToolStripMenuItem"
        Me.插入生成ToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.插入生成ToolStripMenuItem.Text = "插入生成"
        '
        'timeCmdSelectColumn
        '
        Me.timeCmdSelectColumn.Interval = 500
        '
        'timeCmdTemplet
        '
        Me.timeCmdTemplet.Interval = 500
        '
        'Panel2
        '
        Me.Panel2.BackColor = System.Drawing.Color.Honeydew
        Me.Panel2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.Panel2.Controls.Add(Me.PictureBox3)
        Me.Panel2.Controls.Add(Me.Label12)
        Me.Panel2.Controls.Add(Me.Label17)
        Me.Panel2.Controls.Add(Me.PictureBox2)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.LinkLabel1)
        Me.Panel2.Controls.Add(Me.PictureBox1)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(1011, 54)
        Me.Panel2.TabIndex = 3
        '
        'PictureBox3
        '
        Me.PictureBox3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PictureBox3.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox3.Image = My.Resources.Resources.yt
        Me.PictureBox3.Location = New System.Drawing.Point(640, 13)
        Me.PictureBox3.Name = "PictureBox3"
        Me.PictureBox3.Size = New System.Drawing.Size(28, 24)
        Me.PictureBox3.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox3.TabIndex = 7
        Me.PictureBox3.TabStop = False
        '
        'Label12
        '
        Me.Label12.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label12.AutoSize = True
        Me.Label12.ForeColor = System.Drawing.Color.Blue
        Me.Label12.Location = New System.Drawing.Point(838, 25)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(161, 12)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "代码模板交流QQ群:100000001"
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(466, 19)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(0, 12)
        Me.Label17.TabIndex = 5
        '
        'PictureBox2
        '
        Me.PictureBox2.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox2.Image = My.Resources.Resources.comeon
        Me.PictureBox2.Location = New System.Drawing.Point(284, 7)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(150, 35)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox2.TabIndex = 4
        Me.PictureBox2.TabStop = False
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.Color.Transparent
        Me.Label4.Font = New System.Drawing.Font("华文行楷", 15.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Blue
        Me.Label4.Location = New System.Drawing.Point(51, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(220, 22)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "宇通数据设计管理工具"
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.ForeColor = System.Drawing.Color.Blue
        Me.LinkLabel1.LinkColor = System.Drawing.Color.Blue
        Me.LinkLabel1.Location = New System.Drawing.Point(673, 23)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(161, 12)
        Me.LinkLabel1.TabIndex = 2
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "宇通软件官网:www.vendor.example"
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.Design
        Me.PictureBox1.Location = New System.Drawing.Point(14, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(32, 32)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'cmsTempletType
        '
        Me.cmsTempletType.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmiNewTempletType, Me.tsmiEditTempletType, Me.tsmiDeleteTempletType, Me.tsmiRefreshTempletType, Me.ToolStripSeparator4, Me.tsmiNewCodeTemplet})
        Me.cmsTempletType.Name = "cmsTempletType"
        Me.cmsTempletType.Size = New System.Drawing.Size(119, 120)
        '
        'tsmiNewTempletType
        '
        Me.tsmiNewTempletType.Name = "tsmiNewTempletType"
        Me.tsmiNewTempletType.Size = New System.Drawing.Size(118, 22)
        Me.tsmiNewTempletType.Text = "新建分类"
        '
        'tsmiEditTempletType
        '
        Me.tsmiEditTempletType.Name = "tsmiEditTempletType"
        Me.tsmiEditTempletType.Size = New System.Drawing.Size(118, 22)
        Me.tsmiEditTempletType.Text = "编辑分类"
        '
        'tsmiDeleteTempletType
        '
        Me.tsmiDeleteTempletType.Name = "tsmiDeleteTempletType"
        Me.tsmiDeleteTempletType.Size = New System.Drawing.Size(118, 22)
        Me.tsmiDeleteTempletType.Text = "删除分类"
        '
        'tsmiRefreshTempletType
        '
        Me.tsmiRefreshTempletType.Name = "tsmiRefreshTempletType"
        Me.tsmiRefreshTempletType.Size = New System.Drawing.Size(118, 22)
        Me.tsmiRefreshTempletType.Text = "刷新"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(115, 6)
        '
        'tsmiNewCodeTemplet
        '
        Me.tsmiNewCodeTemplet.Name = "tsmiNewCodeTemplet"
        Me.tsmiNewCodeTemplet.Size = New System.Drawing.Size(118, 22)
        Me.tsmiNewCodeTemplet.Text = "新建模板"
        '
        'cmsTempletTree
        '
        Me.cmsTempletTree.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem1, Me.ToolStripMenuItem2, Me.ToolStripMenuItem3})
        Me.cmsTempletTree.Name = "cmsTempletType"
        Me.cmsTempletTree.Size = New System.Drawing.Size(119, 70)
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItem1.Text = "新建模板"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItem2.Text = "读取模板"
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(118, 22)
        Me.ToolStripMenuItem3.Text = "删除模板"
        '
        'ofdFile
        '
        Me.ofdFile.FileName = "OpenFileDialog1"
        '
        'FrmDataDesign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Honeydew
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(1011, 602)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.tcMain)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "FrmDataDesign"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "宇通数据库设计管理工具(DataDesign) v1.0"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tcMain.ResumeLayout(False)
        Me.tpTable.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        CType(Me.dgvTableInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsTable.ResumeLayout(False)
        Me.tsTable.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.cmsTableType.ResumeLayout(False)
        Me.tsTableType.ResumeLayout(False)
        Me.tsTableType.PerformLayout()
        Me.tpBuild.ResumeLayout(False)
        Me.tpBuild.PerformLayout()
        Me.cmsCmd.ResumeLayout(False)
        Me.plCmdTemplet.ResumeLayout(False)
        Me.plCmdTemplet.PerformLayout()
        Me.ToolStrip3.ResumeLayout(False)
        Me.ToolStrip3.PerformLayout()
        Me.tsCmdTemplet.ResumeLayout(False)
        Me.tsCmdTemplet.PerformLayout()
        Me.plCmdSelectColumn.ResumeLayout(False)
        Me.plCmdSelectColumn.PerformLayout()
        Me.ToolStrip7.ResumeLayout(False)
        Me.ToolStrip7.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        CType(Me.dgvSelectColumns, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ToolStrip4.ResumeLayout(False)
        Me.ToolStrip4.PerformLayout()
        Me.tpTemplet.ResumeLayout(False)
        Me.tpTemplet.PerformLayout()
        Me.cmsTemplet.ResumeLayout(False)
        Me.ToolStrip5.ResumeLayout(False)
        Me.ToolStrip5.PerformLayout()
        Me.tpSetting.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.tcSetting.ResumeLayout(False)
        Me.tpSystemParamater.ResumeLayout(False)
        Me.tpSystemParamater.PerformLayout()
        Me.ToolStrip2.ResumeLayout(False)
        Me.ToolStrip2.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.tpOperator.ResumeLayout(False)
        Me.tpOperator.PerformLayout()
        CType(Me.dgvOperator, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip12.ResumeLayout(False)
        Me.ToolStrip12.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.TabControl2.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        CType(Me.dgvDataTypeList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip11.ResumeLayout(False)
        Me.ToolStrip11.PerformLayout()
        Me.TabPage7.ResumeLayout(False)
        Me.TabPage7.PerformLayout()
        CType(Me.dgvDataType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip9.ResumeLayout(False)
        Me.ToolStrip9.PerformLayout()
        Me.TabPage6.ResumeLayout(False)
        Me.TabPage6.PerformLayout()
        CType(Me.dgvLangue, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip8.ResumeLayout(False)
        Me.ToolStrip8.PerformLayout()
        Me.TabPage8.ResumeLayout(False)
        Me.TabPage8.PerformLayout()
        CType(Me.dgvProvider, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip10.ResumeLayout(False)
        Me.ToolStrip10.PerformLayout()
        Me.tpAbout.ResumeLayout(False)
        Me.tpAbout.PerformLayout()
        Me.cmsCmdTemplet.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        CType(Me.PictureBox3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.cmsTempletType.ResumeLayout(False)
        Me.cmsTempletTree.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
