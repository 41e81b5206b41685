Imports System.Reflection
Imports System.Windows.Forms
Imports DataDesign.DAL
Imports DataDesign.Model
Imports Xunit

''' <summary>
''' Imports from the outside database ImportSource (tests/ImportSource.sql) through FrmGetTableList:
''' whole tables (the main window's 外部导入) and chosen columns into one design table (FromDB mode).
''' </summary>
Public Class ImportTests

    ''' <summary>A new project holding DataType rows named like the SQL types but text and smallint</summary>
    Private Shared Sub NewProjectWithTypes()
        ' The list leaves out text and smallint, which the source tables use, so the imports below
        ' first meet a column whose type the project lacks.
        StandIn.NewProject()
        AddTypes("int", "varchar", "nvarchar", "char", "decimal", "numeric", "money", "bit", "datetime")
    End Sub

    ''' <summary>Adds DataType rows to the project, loaded into MainDS as at login</summary>
    Private Shared Sub AddTypes(ParamArray strTypes() As String)
        Dim dal As New DataTypeDAL(DataDesign.My.MyProject.Application.ServerDataInfo)
        For Each strType As String In strTypes
            ' Each type gets length 8000, precision 38 and scale 38, and Insert must return True.
            Assert.True(dal.Insert(New DataDesign.DataType With {.TypeName = strType, .Max_Len = 8000, .Max_Plen = 38, .Max_DecLen = 38, .Note = ""}))
        Next
        ' MainDS's DataType table is refilled after the inserts. Without this, a type added by a
        ' later AddTypes("text") call would not be seen by the form already open.
        dal.Fill(DataDesign.My.MyProject.Application.MainDS, "DataType", True)
    End Sub

    ''' <summary>Shows the form; its data-connection dialog is answered with the stand-in's address and login</summary>
    Private Shared Function OpenTableList(bytMode As Byte, Optional strTableId As String = Nothing) As DataDesign.FrmGetTableList
        ' SelectMode chooses between importing whole tables and importing columns. Only the column
        ' import is given the design table's Id, as a string.
        Dim frm As New DataDesign.FrmGetTableList With {.SelectMode = bytMode, .TableId = strTableId}
        ' The callback handed to Ticker stays active only inside this Using block around frm.Show.
        ' It fills the port and password boxes of any visible DataConnectionDialog and sets
        ' DialogResult OK to close that dialog.
        Using New Ticker(Sub()
                             ' ToList copies the open dialogs first, so the loop does not walk
                             ' Application.OpenForms while a dialog it answers is closing.
                             For Each dialog In Application.OpenForms.OfType(Of Microsoft.Data.ConnectionUI.DataConnectionDialog)().Where(Function(d) d.Visible).ToList()
                                 SetText(dialog, "txtPort", StandIn.Port.ToString)
                                 SetText(dialog, "txtPWD", StandIn.Password)
                                 dialog.DialogResult = DialogResult.OK
                             Next
                         End Sub)
            frm.Show()
        End Using
        ' The tree nodes are keyed "D_" plus the database name. Selecting this node must happen
        ' before callers read the table grid or the table child nodes.
        frm.tvDatabase.SelectedNode = frm.tvDatabase.Nodes("D_ImportSource")
        Return frm
    End Function

    Private Shared Sub SetText(dialog As Form, strField As String, strText As String)
        ' The private field is read by reflection with NonPublic and Instance. If no field of that
        ' name exists, GetField returns Nothing and the GetValue call throws.
        CType(dialog.GetType().GetField(strField, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(dialog), TextBox).Text = strText
    End Sub

    ''' <summary>The design table of that name with its columns, by name</summary>
    Private Shared Function DesignTable(strName As String) As (Count As Integer, Columns As Dictionary(Of String, ColumnInfo))
        Dim ds As New DataSet
        Dim dal As New TableDAL(DataDesign.My.MyProject.Application.ServerDataInfo)
        dal.Fill(ds, "TableInfo", True)
        ' Count is the number of design tables with that name, so a table imported twice would
        ' show as 2.
        Dim rows() As DataRow = ds.Tables("TableInfo").Select("TableName='" & strName & "'")
        ' When no table matches, Columns is Nothing rather than an empty dictionary.
        If rows.Length = 0 Then Return (0, Nothing)
        ' The columns of the first match are keyed by ColumnName, and ToDictionary throws if two
        ' columns share a name.
        Return (rows.Length, dal.GetColumns(CInt(rows(0)("TableId"))).ToDictionary(Function(c) c.ColumnName))
    End Function

    <Fact>
    Public Sub WholeTablesAreImportedWithTheirColumnsAndAnExistingTableIsNotDoubled()
        NewProjectWithTypes()
        Dim frm = OpenTableList(DataDesign.FrmGetTableList.SelectModeEunm.Tables)
        Dim names = frm.dgvTable.Rows.Cast(Of DataGridViewRow)().Select(Function(r) CStr(r.Cells("g_TableName").Value)).ToList()
        Assert.Equal({"Customer", "Orders", "Product"}, names)
        Using boxes As New MessageBoxes
            For Each row As DataGridViewRow In frm.dgvTable.Rows
                ' Customer and Orders are ticked, and Product is left out.
                row.Cells("T_Select").Value = CStr(row.Cells("g_TableName").Value) <> "Product"
            Next
            ' Orders has a Note column of type text, which the project lacks, so this press must
            ' not create Orders.
            frm.btnImport.PerformClick()
            Assert.Equal(0, DesignTable("Orders").Count)
            ' Once text is added and MainDS is refilled, the second press is expected to succeed.
            AddTypes("text")
            frm.btnImport.PerformClick()
            ' The expected messages, in order: confirmation, the missing-type message naming Note
            ' and text, confirmation, then import success.
            Assert.Equal("您真的导入选定的表吗？ | 列:Note 的数据类型:text 在本项目中不存在，请先在选项设置的数据类型中添加. | 您真的导入选定的表吗？ | 从外部数据库导入表成功！", boxes.All)
        End Using
        frm.Close()

        Dim customer = DesignTable("Customer")
        ' After two presses with Customer ticked both times, exactly one Customer design table
        ' must exist.
        Assert.Equal(1, customer.Count)
        Assert.Equal(0, DesignTable("Product").Count)
        Assert.Equal({"CustomerId", "CustomerName", "Credit", "Active", "CreatedAt"}, customer.Columns.Keys)
        ' The eight fields are joined with spaces. An empty DefaultValue leaves a trailing space,
        ' as in the CustomerId line.
        Dim describe = Function(c As ColumnInfo) String.Join(" ", c.DataTypeName, c.DataLen, c.DataPLen, c.DataDecLen, c.IsKey, c.IsIdentity, c.AllowNull, c.DefaultValue)
        ' An int identity key is expected as length 4, precision 10, scale 0, with nulls not
        ' allowed.
        Assert.Equal("int 4 10 0 True True False ", describe(customer.Columns("CustomerId")))
        Assert.Equal("varchar 50 50 0 False False False ", describe(customer.Columns("CustomerName")))
        ' Defaults come across in SQL Server's stored form, wrapped in parentheses, such as (0)
        ' and (getdate()).
        Assert.Equal("decimal 9 10 2 False False True (0)", describe(customer.Columns("Credit")))
        Assert.Equal("datetime 8 23 3 False False True (getdate())", describe(customer.Columns("CreatedAt")))
        Dim orders = DesignTable("Orders")
        Assert.Equal(1, orders.Count)
        ' For nvarchar, DataLen is expected as 40 while DataPLen is 20, twice as many bytes as
        ' characters.
        Assert.Equal("nvarchar 40 20 0 False False True ", describe(orders.Columns("OrderNo")))
        ' money is expected as length 8, precision 19 and scale 4.
        Assert.Equal("money 8 19 4 False False True (0)", describe(orders.Columns("Amount")))
    End Sub

    <Fact>
    Public Sub ChosenColumnsAreImportedIntoADesignTable()
        NewProjectWithTypes()
        Dim dal As New TableDAL(DataDesign.My.MyProject.Application.ServerDataInfo)
        Dim intTableId As Integer = dal.NewId
        ' The design table Goods is created first, under a fresh Id from NewId, so that chosen
        ' columns have a table to go into.
        Assert.True(dal.Insert(New TableInfo With {.TableID = intTableId, .TableName = "Goods", .TableDesc = "Goods", .Note = "", .TypeID = -1}))

        Dim frm = OpenTableList(DataDesign.FrmGetTableList.SelectModeEunm.FromDB, intTableId.ToString)
        Dim dbNode As TreeNode = frm.tvDatabase.Nodes("D_ImportSource")
        Assert.Equal({"Customer", "Orders", "Product"}, dbNode.Nodes.Cast(Of TreeNode)().Select(Function(n) n.Text))
        ' Choosing the T_Product child node must bring up the column grid, which the assertion
        ' checks.
        frm.tvDatabase.SelectedNode = dbNode.Nodes("T_Product")
        Assert.True(frm.dgvColumnInfo.Visible, "the column grid is hidden")
        Using boxes As New MessageBoxes
            frm.btnSelectAll.PerformClick()
            ' Select all includes Stock, whose type smallint the project lacks, so no column may
            ' be added.
            frm.btnImport.PerformClick()
            ' Assert.Empty needs Columns not to be Nothing, so Goods still exists and only its
            ' columns are missing.
            Assert.Empty(DesignTable("Goods").Columns)
            For Each row As DataGridViewRow In frm.dgvColumnInfo.Rows
                ' Every column except Stock stays ticked for the second press.
                row.Cells("C_Select").Value = CStr(row.Cells("gcColumnName").Value) <> "Stock"
            Next
            frm.btnImport.PerformClick()
            Assert.Equal("您真的导入选定的列吗？ | 列:Stock 的数据类型:smallint 在本项目中不存在，请先在选项设置的数据类型中添加. | 您真的导入选定的列吗？ | 从外部数据库导入列成功！", boxes.All)
        End Using
        frm.Close()

        Dim goods = DesignTable("Goods")
        Assert.Equal({"ProductCode", "Title", "Price"}, goods.Columns.Keys)
        Dim describe = Function(c As ColumnInfo) String.Join(" ", c.DataTypeName, c.DataLen, c.DataPLen, c.DataDecLen, c.IsKey, c.TableId, c.DefaultValue)
        ' Each imported column carries the Goods Id, which shows the chosen columns were attached
        ' to the table passed as TableId.
        Assert.Equal("char 10 10 0 True " & intTableId & " ", describe(goods.Columns("ProductCode")))
        Assert.Equal("varchar 100 100 0 False " & intTableId & " ('new')", describe(goods.Columns("Title")))
        ' numeric(8,2) is expected with DataLen 5, DataPLen 8 and DataDecLen 2.
        Assert.Equal("numeric 5 8 2 False " & intTableId & " ", describe(goods.Columns("Price")))

        ' The column editor shows an imported column with its type and default
        DataDesign.My.MyProject.Application.CurrentOperator.OperatorRight = "|R0"
        ' TableInfo in MainDS is refreshed so that the Goods table made above is present when the
        ' column editor opens.
        DataDesign.My.MyProject.Application.TableRefresh("TableInfo", DataDesign.My.MyProject.Application.MainDS, True)
        Dim frmColumn As New DataDesign.FrmColumnEdit With {.IsNew = False, .TableId = intTableId, .RecordId = goods.Columns("Title").ColumnId}
        Using boxes As New MessageBoxes
            frmColumn.Show()
            ' Opening the editor on an existing column must raise no message box at all.
            Assert.Equal("", boxes.All)
        End Using
        Assert.Equal("varchar ('new')", frmColumn.cmbDataType.Text & " " & frmColumn.txtDefaultValue.Text)
        frmColumn.Close()
    End Sub

End Class
