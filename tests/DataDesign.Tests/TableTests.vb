' Exercises the category tree, the table grid and the column editor against a new SQL Server
' project database for each test: the constructor restores one and loads the admin operator, and
' Dispose closes the windows a test leaves open. Tests seed rows through the DAL helpers, open
' FrmDataDesign or FrmTableEdit, click toolbar buttons and fill the resulting modal dialogs
' through OnDialog. They then compare the tree or grid with what the DAL reads back. Captured
' message boxes are compared as one text joined with " | ". The last test runs the same DAL
' classes over ODBC on a SQLite file instead.
Imports System.Windows.Forms
Imports DataDesign
Imports DataDesign.DAL
Imports DataDesign.Model
Imports Xunit

''' <summary>Table categories, tables and their columns, from the main window and the table editor</summary>
Public Class TableTests
    Implements IDisposable

    Private Shared ReadOnly Property App As DataDesign.My.MyApplication
        Get
            Return DataDesign.My.MyProject.Application
        End Get
    End Property

    ''' <summary>A fresh project with the administrator logged in, as frmLogin leaves it</summary>
    Public Sub New()
        ' NewProject also points the settings and App.ServerDataInfo at the new database, so every
        ' DAL call below uses it.
        App.CurrentProject.ProjectName = StandIn.NewProject()
        ' Fills App.CurrentOperator from record 1 of the restored database and fails if that row
        ' is missing.
        Assert.True(New OperatorDAL(App.ServerDataInfo).GetByKey(App.CurrentOperator, 1))
    End Sub

    ''' <summary>Closes the windows a test opened, so that no later test finds them</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' ToList takes a snapshot first, because closing a form changes OpenForms while the loop
        ' runs.
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().Where(Function(f) TypeOf f Is FrmDataDesign OrElse TypeOf f Is FrmTableEdit).ToList()
            frm.Close()
        Next
    End Sub

    ''' <summary>
    ''' Calls open, which shows the modal dialog T, and fills that dialog with act. The dialog is
    ''' disposed afterwards: a few callers leave that to the finalizer, which fails under Mono once
    ''' the owner window has gone.
    ''' </summary>
    Private Shared Sub OnDialog(Of T As Form)(open As Action, act As Action(Of T))
        ' open() blocks while the dialog is modal, so the dialog is found and filled from the
        ' callback handed to Ticker, which runs while open() waits.
        Dim shown As T = Nothing
        Using New Ticker(Sub()
                             Dim d As T = Application.OpenForms.OfType(Of T)().FirstOrDefault(Function(f) f.Visible)
                             ' shown makes act run only once, on the first visible T, even if the
                             ' callback fires again before the dialog closes.
                             If d Is Nothing OrElse shown IsNot Nothing Then Return
                             shown = d
                             act(d)
                         End Sub)
            open()
        End Using
        ' Fails with the dialog's type name if it never appeared, instead of a null error on
        ' Dispose.
        Assert.True(shown IsNot Nothing, GetType(T).Name & " was not shown")
        shown.Dispose()
    End Sub

    Private Shared Function AddType(strName As String) As Integer
        Dim dal As New TableTypeDAL(App.ServerDataInfo)
        ' NewId supplies the next free id from the database, and IsNew marks the record as an
        ' insert.
        Dim t As New TableType With {.TypeID = dal.NewId(), .TypeName = strName, .Note = "", .IsNew = True}
        Assert.True(dal.Insert(t))
        Return t.TypeID
    End Function

    Private Shared Function AddTable(strName As String, intTypeId As Integer) As Integer
        Dim dal As New TableDAL(App.ServerDataInfo)
        Dim t As New TableInfo With {.TableID = dal.NewId(), .TableName = strName, .TableDesc = "", .TypeID = intTypeId, .Note = ""}
        Assert.True(dal.Insert(t))
        Return t.TableID
    End Function

    ''' <summary>Data types int (no length) and varchar (length 1 to 8000, 50 by default); returns their ids</summary>
    Private Shared Function AddDataTypes() As Integer()
        Dim dal As New DataTypeDAL(App.ServerDataInfo)
        Assert.True(dal.Insert(New DataType With {.TypeName = "int", .AllowKey = True, .D_Value = "", .Note = ""}))
        Assert.True(dal.Insert(New DataType With {.TypeName = "varchar", .AllowLen = True, .D_Len = 50, .Max_Len = 8000, .Min_Len = 1, .D_Value = "", .Note = ""}))
        Dim ds As New DataSet
        dal.Fill(ds, "d")
        ' Ids come back in the order Fill returns the rows; callers take types(0) as int and
        ' types(1) as varchar, so they rely on that order.
        Return ds.Tables("d").Rows.Cast(Of DataRow)().Select(Function(r) CInt(r("RecordId"))).ToArray()
    End Function

    Private Shared Sub AddColumn(intTableId As Integer, strName As String, strDataType As String, intLen As Integer)
        Dim dal As New ColumnInfoDAL(App.ServerDataInfo)
        Assert.True(dal.Insert(New ColumnInfo With {.ColumnId = dal.NewId(), .ColumnName = strName, .ColumnDesc = "", .DataType = strDataType,
                                                   .DataLen = intLen, .TableId = intTableId, .DefaultValue = "", .Note = "", .IsNew = True}))
    End Sub

    Private Shared Function TypeNames() As String()
        Dim ds As New DataSet
        Call New TableTypeDAL(App.ServerDataInfo).Fill(ds, "t")
        Return ds.Tables("t").Rows.Cast(Of DataRow)().Select(Function(r) r("TypeName").ToString()).ToArray()
    End Function

    Private Shared Function TableNames() As String()
        Dim ds As New DataSet
        Call New TableDAL(App.ServerDataInfo).Fill(ds, "t")
        Return ds.Tables("t").Rows.Cast(Of DataRow)().Select(Function(r) r("TableName").ToString()).ToArray()
    End Function

    Private Shared Function ColumnNames(intTableId As Integer) As String()
        Dim ds As New DataSet
        Call New ColumnInfoDAL(App.ServerDataInfo).GetByTableId(ds, "c", intTableId)
        Return ds.Tables("c").Rows.Cast(Of DataRow)().Select(Function(r) r("ColumnName").ToString()).ToArray()
    End Function

    Private Shared Function TreeNames(frm As FrmDataDesign) As String()
        ' Only the children of the root node keyed "A_TableType" are read, in tree order.
        Return frm.tvTableType.Nodes("A_TableType").Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text).ToArray()
    End Function

    Private Shared Function GridNames(dgv As DataGridView, strColumn As String) As String()
        ' Cell values are compared as text, so a length of 80 appears as "80".
        Return dgv.Rows.Cast(Of DataGridViewRow)().Select(Function(r) r.Cells(strColumn).Value.ToString()).ToArray()
    End Function

    Private Shared Sub SelectRow(dgv As DataGridView, strColumn As String, strName As String)
        ' Setting CurrentCell selects the row; First throws and fails the test if no row has that
        ' name.
        dgv.CurrentCell = dgv.Rows.Cast(Of DataGridViewRow)().First(Function(r) r.Cells(strColumn).Value.ToString() = strName).Cells(strColumn)
    End Sub

    Private Shared Sub SelectNode(frm As FrmDataDesign, strName As String)
        frm.tvTableType.SelectedNode = frm.tvTableType.Nodes("A_TableType").Nodes.Cast(Of TreeNode)().First(Function(n) n.Text = strName)
    End Sub

    ''' <summary>Saves a category in FrmTableTypeEdit, opened by one of the main window's buttons</summary>
    Private Shared Sub SaveCategory(button As ToolStripButton, strName As String)
        ' A successful save may close the dialog itself; after a refusal it stays open and is
        ' closed here, so OnDialog's open() can return.
        OnDialog(Of FrmTableTypeEdit)(AddressOf button.PerformClick, Sub(d)
                                                                        d.txtTypeName.Text = strName
                                                                        d.btnSave.PerformClick()
                                                                        If d.Visible Then d.Close()
                                                                    End Sub)
    End Sub

    ''' <summary>Saves a table in FrmTableEdit, opened by one of the main window's buttons</summary>
    Private Shared Sub SaveTable(button As ToolStripButton, strName As String)
        OnDialog(Of FrmTableEdit)(AddressOf button.PerformClick, Sub(d)
                                                                    d.txtTableName.Text = strName
                                                                    d.btnSave.PerformClick()
                                                                    d.Close()
                                                                End Sub)
    End Sub

    ''' <summary>Saves a column in FrmColumnEdit, opened by one of the table editor's buttons</summary>
    Private Shared Sub SaveColumn(button As ToolStripButton, strName As String, Optional intType As Integer = 0, Optional intLen As Integer = 0)
        OnDialog(Of FrmColumnEdit)(AddressOf button.PerformClick, Sub(d)
                                                                     d.txtColumnName.Text = strName
                                                                     ' A value of 0 leaves the dialog's own choice in
                                                                     ' place, so an edit keeps the stored type and
                                                                     ' length.
                                                                     If intType > 0 Then d.cmbDataType.SelectedValue = intType
                                                                     If intLen > 0 Then d.numDataLen.Value = intLen
                                                                     d.btnSave.PerformClick()
                                                                     If d.Visible Then d.Close()
                                                                 End Sub)
    End Sub

    ''' <summary>Opens FrmTableEdit on a table, after loading the lists that the main window loads</summary>
    Private Shared Function OpenTableEditor(intTableId As Integer) As FrmTableEdit
        ' FrmTableEdit reads its table and data type lists from MainDS, so both are loaded first,
        ' as the main window does.
        App.TableRefresh("TableInfo", App.MainDS, True)
        App.DataTypeRefresh("DataType", App.MainDS, True)
        Dim frm As New FrmTableEdit With {.RecordId = intTableId}
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    <Fact>
    Public Sub NewCategoriesShowInTheTree()
        Dim frm As FrmDataDesign = StandIn.OpenMainWindow()
        Using boxes As New MessageBoxes
            SaveCategory(frm.btnNewTableType, "Sales")
            SaveCategory(frm.btnNewTableType, "Stock")
            ' The tree and the database both list categories in the order they were saved.
            Assert.Equal({"Sales", "Stock"}, TreeNames(frm))
            Assert.Equal({"Sales", "Stock"}, TypeNames())
            ' An instance made for another project's database takes its ids from that database
            Dim strProject As String = DataDesign.My.MySettings.Default.DatabaseName
            Dim other As New TableTypeDAL(StandIn.Server(StandIn.NewProject()).GetConnectString, RenviRen.Common.DataTypeEnum.SQLServer2000, RenviRen.Common.DataProvider.SqlClient)
            StandIn.UseDatabase(strProject)
            Dim ds As New DataSet
            Call New TableTypeDAL(App.ServerDataInfo).Fill(ds, "t")
            ' The other project was restored from the same backup, so its next id is the first id
            ' handed out here: if Sales got N and Stock N+1, other.NewId() returns N, the minimum.
            Assert.Equal(CInt(ds.Tables("t").Compute("MIN(TypeID)", "")), other.NewId())
        End Using
    End Sub

    <Fact>
    Public Sub EditedCategoryShowsInTheTree()
        AddType("Sales")
        AddType("Stock")
        Dim frm As FrmDataDesign = StandIn.OpenMainWindow()
        Using boxes As New MessageBoxes
            SelectNode(frm, "Stock")
            ' The edit button acts on the selected node; the renamed category keeps its place in
            ' the tree.
            SaveCategory(frm.btnEditTableType, "Inventory")
            Assert.Equal({"Sales", "Inventory"}, TreeNames(frm))
            Assert.Equal({"Sales", "Inventory"}, TypeNames())
        End Using
    End Sub

    <Fact>
    Public Sub DeletedCategoryLeavesTheTree()
        AddType("Sales")
        AddType("Temp")
        Dim frm As FrmDataDesign = StandIn.OpenMainWindow()
        Using boxes As New MessageBoxes
            SelectNode(frm, "Temp")
            ' Deleting acts on the selected node.
            frm.btnDeleteTableType.PerformClick()
            Assert.Equal({"Sales"}, TreeNames(frm))
            Assert.Equal({"Sales"}, TypeNames())
        End Using
    End Sub

    <Fact>
    Public Sub RefreshShowsCategoriesAddedElsewhere()
        AddType("Sales")
        Dim frm As FrmDataDesign = StandIn.OpenMainWindow()
        ' Added after the window has loaded its tree, so only the refresh menu item brings it in.
        AddType("Shared")
        frm.tsmiTableTypeRefresh.PerformClick()
        Assert.Equal({"Sales", "Shared"}, TreeNames(frm))
    End Sub

    <Fact>
    Public Sub CategoryTreeFiltersTheTableGrid()
        Dim intSales As Integer = AddType("Sales")
        AddTable("Orders", intSales)
        AddTable("Goods", AddType("Stock"))
        AddTable("Customers", intSales)
        Dim frm As FrmDataDesign = StandIn.OpenMainWindow()
        SelectNode(frm, "Sales")
        Assert.Equal({"Orders", "Customers"}, GridNames(frm.dgvTableInfo, "gcTableName"))
        ' Selecting the root shows the tables of every category, in insertion order.
        frm.tvTableType.SelectedNode = frm.tvTableType.Nodes("A_TableType")
        Assert.Equal({"Orders", "Goods", "Customers"}, GridNames(frm.dgvTableInfo, "gcTableName"))
    End Sub

    <Fact>
    Public Sub CategoryNamesEmptyOrTakenAreRefused()
        AddType("Sales")
        AddType("Stock")
        Dim frm As FrmDataDesign = StandIn.OpenMainWindow()
        Using boxes As New MessageBoxes
            ' An empty name, a taken name on a new category, and a taken name on an edit are each
            ' refused with a message.
            SaveCategory(frm.btnNewTableType, "")
            SaveCategory(frm.btnNewTableType, "Sales")
            SelectNode(frm, "Stock")
            SaveCategory(frm.btnEditTableType, "Sales")
            Assert.Equal("请输入分类名称. | 分类名称:Sales 已经存在。 | 分类名称:Sales 已经存在。", boxes.All)
            ' The refused saves leave the stored categories unchanged.
            Assert.Equal({"Sales", "Stock"}, TypeNames())
        End Using
    End Sub

    <Fact>
    Public Sub NewTablesShowInTheGridUnderTheirCategory()
        Dim intSales As Integer = AddType("Sales")
        Dim frm As FrmDataDesign = StandIn.OpenMainWindow()
        Using boxes As New MessageBoxes
            SelectNode(frm, "Sales")
            SaveTable(frm.btnNewTable, "Orders")
            SaveTable(frm.btnNewTable, "Customers")
            Assert.Equal({"Orders", "Customers"}, GridNames(frm.dgvTableInfo, "gcTableName"))
            Dim ds As New DataSet
            Call New TableDAL(App.ServerDataInfo).Fill(ds, "t")
            Assert.All(ds.Tables("t").Rows.Cast(Of DataRow)(), Sub(r) Assert.Equal(intSales, CInt(r("TypeID"))))
        End Using
    End Sub

    <Fact>
    Public Sub EditedTableShowsInTheGrid()
        Dim intSales As Integer = AddType("Sales")
        AddTable("Orders", intSales)
        AddTable("Customers", intSales)
        Dim frm As FrmDataDesign = StandIn.OpenMainWindow()
        Using boxes As New MessageBoxes
            SelectRow(frm.dgvTableInfo, "gcTableName", "Orders")
            SaveTable(frm.btnEditTable, "SalesOrders")
            Assert.Equal({"SalesOrders", "Customers"}, GridNames(frm.dgvTableInfo, "gcTableName"))
            Assert.Equal({"SalesOrders", "Customers"}, TableNames())
        End Using
    End Sub

    <Fact>
    Public Sub DeletedTableLeavesTheGrid()
        Dim intSales As Integer = AddType("Sales")
        AddTable("Orders", intSales)
        AddTable("Temp", intSales)
        Dim frm As FrmDataDesign = StandIn.OpenMainWindow()
        Using boxes As New MessageBoxes
            SelectRow(frm.dgvTableInfo, "gcTableName", "Temp")
            frm.btnDeleteTable.PerformClick()
            Assert.Equal({"Orders"}, GridNames(frm.dgvTableInfo, "gcTableName"))
            Assert.Equal({"Orders"}, TableNames())
        End Using
    End Sub

    <Fact>
    Public Sub RefreshShowsTablesAddedElsewhere()
        Dim intSales As Integer = AddType("Sales")
        AddTable("Orders", intSales)
        Dim frm As FrmDataDesign = StandIn.OpenMainWindow()
        AddTable("AuditLog", intSales)
        frm.btnRefreshTable.PerformClick()
        Assert.Equal({"Orders", "AuditLog"}, GridNames(frm.dgvTableInfo, "gcTableName"))
    End Sub

    <Fact>
    Public Sub TableNamesEmptyTakenOrNotAsciiAreRefused()
        Dim intSales As Integer = AddType("Sales")
        AddTable("Orders", intSales)
        AddTable("Customers", intSales)
        Dim frm As FrmDataDesign = StandIn.OpenMainWindow()
        Using boxes As New MessageBoxes
            SaveTable(frm.btnNewTable, "")
            ' A name with non-ASCII characters gets its own refusal, distinct from the empty and
            ' taken cases.
            SaveTable(frm.btnNewTable, "订单")
            SaveTable(frm.btnNewTable, "Orders")
            SelectRow(frm.dgvTableInfo, "gcTableName", "Customers")
            SaveTable(frm.btnEditTable, "Orders")
            ' Both taken-name cases, new and edit, give the same message.
            Assert.Equal("请输入数据表的名称。 | 数据表名称不能包含有中文或全角符号。 | 数据表名:Orders 已经存在。 | 数据表名:Orders 已经存在。", boxes.All)
            Assert.Equal({"Orders", "Customers"}, TableNames())
        End Using
    End Sub

    <Fact>
    Public Sub NewColumnsShowInTheTableEditor()
        Dim types() As Integer = AddDataTypes()
        App.TableRefresh("TableInfo", App.MainDS, True)
        App.DataTypeRefresh("DataType", App.MainDS, True)
        ' An editor opened with IsNew has no table id yet; saving the table first sets lblId,
        ' which the new columns are stored under.
        Dim frm As New FrmTableEdit With {.IsNew = True}
        Using boxes As New MessageBoxes
            frm.Show()
            frm.txtTableName.Text = "Orders"
            frm.btnSave.PerformClick()
            ' int allows no length, so it is saved with length 0; varchar takes 80.
            SaveColumn(frm.btnNewColumn, "OrderId", types(0))
            SaveColumn(frm.btnNewColumn, "BuyerName", types(1), 80)
            Assert.Equal({"OrderId", "BuyerName"}, GridNames(frm.dgvColumnInfo, "gcColumnName"))
            Assert.Equal({"int", "varchar"}, GridNames(frm.dgvColumnInfo, "gcDataTypeName"))
            ' int shows 0 as its length, varchar the 80 that was entered.
            Assert.Equal({"0", "80"}, GridNames(frm.dgvColumnInfo, "gcDataLen"))
            Assert.Equal({"OrderId", "BuyerName"}, ColumnNames(CInt(frm.lblId.Text)))
        End Using
    End Sub

    ''' <summary>The editor loads the stored type and a length the first type in the list would not allow</summary>
    <Fact>
    Public Sub EditedColumnShowsInTheTableEditor()
        Dim types() As Integer = AddDataTypes()
        Dim intSales As Integer = AddType("Sales")
        Dim intTable As Integer = AddTable("Orders", intSales)
        Dim intGoods As Integer = AddTable("Goods", intSales)
        ' AddColumn stores the data type as the text of its id.
        AddColumn(intTable, "OrderId", types(0).ToString(), 0)
        AddColumn(intTable, "CustomerName", types(1).ToString(), 80)
        Dim frm As FrmTableEdit = OpenTableEditor(intTable)
        Using boxes As New MessageBoxes
            SelectRow(frm.dgvColumnInfo, "gcColumnName", "CustomerName")
            ' Only the name changes, so the stored varchar type and length 80 must survive the
            ' edit.
            SaveColumn(frm.btnEditColumn, "BuyerName")
            ' A successful save shows only this message.
            Assert.Equal("数据保存成功.", boxes.All)
            Assert.Equal({"OrderId", "BuyerName"}, GridNames(frm.dgvColumnInfo, "gcColumnName"))
            Assert.Equal({"0", "80"}, GridNames(frm.dgvColumnInfo, "gcDataLen"))
            Assert.Equal({"OrderId", "BuyerName"}, ColumnNames(intTable))
            ' A column moved to another table leaves this table's editor
            SelectRow(frm.dgvColumnInfo, "gcColumnName", "BuyerName")
            OnDialog(Of FrmColumnEdit)(AddressOf frm.btnEditColumn.PerformClick, Sub(d)
                                                                                    ' Choosing another table in the dialog moves the
                                                                                    ' column there on save.
                                                                                    d.cmbTable.SelectedValue = intGoods
                                                                                    d.btnSave.PerformClick()
                                                                                    If d.Visible Then d.Close()
                                                                                End Sub)
            Assert.Equal({"OrderId"}, GridNames(frm.dgvColumnInfo, "gcColumnName"))
            Assert.Equal({"BuyerName"}, ColumnNames(intGoods))
        End Using
    End Sub

    <Fact>
    Public Sub CopiedColumnShowsInTheTableEditor()
        Dim types() As Integer = AddDataTypes()
        Dim intTable As Integer = AddTable("Orders", AddType("Sales"))
        AddColumn(intTable, "BuyerName", types(1).ToString(), 80)
        Dim frm As FrmTableEdit = OpenTableEditor(intTable)
        Using boxes As New MessageBoxes
            SelectRow(frm.dgvColumnInfo, "gcColumnName", "BuyerName")
            ' The copy dialog starts from the selected column, so ShipName gets BuyerName's type
            ' and length.
            SaveColumn(frm.btnCopyColumn, "ShipName")
            Assert.Equal({"BuyerName", "ShipName"}, GridNames(frm.dgvColumnInfo, "gcColumnName"))
            ' The copied column keeps length 80.
            Assert.Equal({"80", "80"}, GridNames(frm.dgvColumnInfo, "gcDataLen"))
            Assert.Equal({"BuyerName", "ShipName"}, ColumnNames(intTable))
        End Using
    End Sub

    <Fact>
    Public Sub DeletedColumnLeavesTheTableEditor()
        Dim types() As Integer = AddDataTypes()
        Dim intTable As Integer = AddTable("Orders", AddType("Sales"))
        AddColumn(intTable, "OrderId", types(0).ToString(), 0)
        AddColumn(intTable, "Temp", types(0).ToString(), 0)
        Dim frm As FrmTableEdit = OpenTableEditor(intTable)
        Using boxes As New MessageBoxes
            SelectRow(frm.dgvColumnInfo, "gcColumnName", "Temp")
            ' Deletes the selected row's column.
            frm.btnDeleteColumn.PerformClick()
            Assert.Equal({"OrderId"}, GridNames(frm.dgvColumnInfo, "gcColumnName"))
            Assert.Equal({"OrderId"}, ColumnNames(intTable))
        End Using
    End Sub

    <Fact>
    Public Sub ColumnNamesEmptyOrTakenAreRefused()
        Dim types() As Integer = AddDataTypes()
        Dim intSales As Integer = AddType("Sales")
        Dim intTable As Integer = AddTable("Orders", intSales)
        Dim intGoods As Integer = AddTable("Goods", intSales)
        AddColumn(intTable, "OrderId", types(0).ToString(), 0)
        AddColumn(intTable, "BuyerName", types(1).ToString(), 80)
        AddColumn(intGoods, "GoodsName", types(1).ToString(), 80)
        Dim frm As FrmTableEdit = OpenTableEditor(intTable)
        Using boxes As New MessageBoxes
            ' In turn: empty name, a name taken on new, a name taken on edit, and a copy keeping
            ' its source's name; each is refused.
            SaveColumn(frm.btnNewColumn, "", types(0))
            SaveColumn(frm.btnNewColumn, "OrderId", types(0))
            SelectRow(frm.dgvColumnInfo, "gcColumnName", "BuyerName")
            SaveColumn(frm.btnEditColumn, "OrderId")
            SaveColumn(frm.btnCopyColumn, "BuyerName")
            ' A name is checked in the table chosen in the editor, not the one it was opened from
            OnDialog(Of FrmColumnEdit)(AddressOf frm.btnNewColumn.PerformClick, Sub(d)
                                                                                   d.txtColumnName.Text = "GoodsName"
                                                                                   d.cmbDataType.SelectedValue = types(0)
                                                                                   d.cmbTable.SelectedValue = intGoods
                                                                                   d.btnSave.PerformClick()
                                                                                   If d.Visible Then d.Close()
                                                                               End Sub)
            ' Five refusals give five messages in order, and neither table gains a column.
            Assert.Equal("请输入列的名称. | 列名:OrderId 在当前表已经存在。 | 列名:OrderId 在当前表已经存在。 | 列名:BuyerName 在当前表已经存在。 | 列名:GoodsName 在当前表已经存在。", boxes.All)
            Assert.Equal({"OrderId", "BuyerName"}, ColumnNames(intTable))
            Assert.Equal({"GoodsName"}, ColumnNames(intGoods))
        End Using
    End Sub

    ''' <summary>Names the target table already holds are skipped</summary>
    <Fact>
    Public Sub ColumnsAreImportedFromAnotherTable()
        Dim types() As Integer = AddDataTypes()
        Dim intSales As Integer = AddType("Sales")
        Dim intSource As Integer = AddTable("Orders", intSales)
        Dim intTarget As Integer = AddTable("Goods", intSales)
        AddColumn(intSource, "OrderId", types(0).ToString(), 0)
        AddColumn(intSource, "BuyerName", types(1).ToString(), 80)
        AddColumn(intTarget, "OrderId", types(0).ToString(), 0)
        Dim frm As FrmTableEdit = OpenTableEditor(intTarget)
        Using boxes As New MessageBoxes
            OnDialog(Of FrmLocalImport)(AddressOf frm.btnImportColumn_L.PerformClick, Sub(d)
                                                                                         ' The source table is chosen, its columns listed
                                                                                         ' with btnSelect, then imported with btnImport.
                                                                                         d.cmbTable.SelectedValue = intSource
                                                                                         d.btnSelect.PerformClick()
                                                                                         d.btnImport.PerformClick()
                                                                                     End Sub)
            Assert.Equal({"OrderId", "BuyerName"}, GridNames(frm.dgvColumnInfo, "gcColumnName"))
            ' Imported columns keep their stored lengths.
            Assert.Equal({"0", "80"}, GridNames(frm.dgvColumnInfo, "gcDataLen"))
            Assert.Equal({"OrderId", "BuyerName"}, ColumnNames(intTarget))
        End Using
    End Sub

    <Fact>
    Public Sub DesignRecordsAreWrittenAndReadOverOdbc()
        ' A SQLite file through unixODBC's SQLite3 driver, which takes positional ? markers only
        Dim strConnect As String = "Driver=SQLite3;Database=" & IO.Path.GetTempFileName()
        ' The same DAL classes are built from a connection string, a database type and a provider
        ' instead of App.ServerDataInfo.
        Dim emType As RenviRen.Common.DataTypeEnum = RenviRen.Common.DataTypeEnum.SQLite
        Dim emOdbc As RenviRen.Common.DataProvider = RenviRen.Common.DataProvider.ODBC
        ' Creates only the tables these DAL calls touch, with one operator and one parameter row
        ' to read back.
        Assert.True(New RenviRen.Common.PellaDor(strConnect, emType, emOdbc).ExecuteSqlTran(New List(Of String) From {
            "CREATE TABLE TableType (TypeID int, TypeName varchar(30), Note varchar(60))",
            "CREATE TABLE TableInfo (TableID int, TableName varchar(60), TableDesc varchar(100), TypeID int, Note varchar(200))",
            "CREATE TABLE ProjectInfo (ProjectID int, ProjectName varchar(60), ProjectTime datetime)",
            "CREATE TABLE OperatorInfo (OperatorID int, OperatorName varchar(20), OperatorPWD varchar(100), OperatorRight varchar(200))",
            "CREATE TABLE SysParamaters (ParamaterID int, ParamaterName varchar(30), ParamaterValue varchar(200), ParamaterDesc varchar(100))",
            "INSERT INTO OperatorInfo VALUES (1, 'admin', 'x', '|R0')",
            "INSERT INTO SysParamaters VALUES (1, 'Lang', '1', 'language')"}))

        Dim types As New TableTypeDAL(strConnect, emType, emOdbc)
        Assert.True(types.Insert(New TableType With {.TypeID = 1, .TypeName = "Sales", .Note = ""}))
        ' The update must overwrite both name and note, as GetByKey shows.
        Assert.True(types.Update(New TableType With {.TypeID = 1, .TypeName = "Stock", .Note = "n"}))
        Dim objType As New TableType
        Assert.True(types.GetByKey(objType, 1))
        Assert.Equal("Stock n", objType.TypeName & " " & objType.Note)
        Assert.True(types.Delete(1))

        Dim tables As New TableDAL(strConnect, emType, emOdbc)
        Assert.True(tables.Insert(New TableInfo With {.TableID = 1, .TableName = "Orders", .TableDesc = "", .TypeID = 1, .Note = ""}))
        Assert.True(tables.Update(New TableInfo With {.TableID = 1, .TableName = "Sales", .TableDesc = "d", .TypeID = 1, .Note = ""}))
        Assert.Equal("Sales", tables.GetByKey(1).TableName)
        Assert.True(tables.Delete(1))

        Dim projects As New ProjectDAL(strConnect, emType, emOdbc)
        Assert.True(projects.Insert(New ProjectInfo With {.ProjectId = 1, .ProjectName = "P", .ProjectTime = Now}))
        ' The update is given no ProjectTime.
        Assert.True(projects.Update(New ProjectInfo With {.ProjectId = 1, .ProjectName = "Q"}))
        Assert.True(projects.Delete(1))

        Dim operators As New OperatorDAL(strConnect, emType, emOdbc)
        Dim objOperator As New OperatorInfo
        Assert.True(operators.GetByKey(objOperator, 1))
        ' GetOperatorPWD returns the stored password text 'x'.
        Assert.Equal("admin x", objOperator.OperatorName & " " & operators.GetOperatorPWD(1))
        Assert.True(operators.Delete(1))

        Dim parameters As New SysParamaterDAL(strConnect, emType, emOdbc)
        Dim objParameter As New SysParamater
        ' SysParamaterDAL.GetByKey takes the key first and the object to fill second.
        Assert.True(parameters.GetByKey(1, objParameter))
        Assert.Equal("Lang", objParameter.ParamaterName)
        Assert.True(parameters.Delete(1))
    End Sub

End Class
