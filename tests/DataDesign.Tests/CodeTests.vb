Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms
Imports DataDesign.DAL
Imports DataDesign.Model
Imports Xunit

''' <summary>Code generation on the main window: SQL, templates, the output box and syntax colouring</summary>
Public Class CodeTests

    ''' <summary>
    ''' A new project holding four data types mapped to VB types (language 1, the current one) and
    ''' table Product: ProductId int identity key, Name varchar(50) indexed, Price decimal(18,2)
    ''' default 0, Created datetime. It also writes the project as the program's own DALs do.
    ''' </summary>
    Friend Shared Function Seed() As String
        Dim strDatabase As String = StandIn.NewProject()
        Dim info As RenviRen.Common.ServerDataInfo = DataDesign.My.MyProject.Application.ServerDataInfo
        Call New ProgramLangueDAL(info).Insert(New DataDesign.ProgramLangue With {.LangueName = "VB.Net", .Note = ""})
        Call New ProviderInfoDAL(info).Insert(New DataDesign.ProviderInfo With {.ProviderName = "SqlClient", .Note = ""})
        Dim types = {("int", "Integer"), ("varchar", "String"), ("decimal", "Decimal"), ("datetime", "Date")}
        For i As Integer = 0 To types.Length - 1
            Call New DataTypeDAL(info).Insert(New DataDesign.DataType With {.TypeName = types(i).Item1, .D_Value = "", .Note = ""})
            Call New DataTypeListDAL(info).Insert(New DataDesign.DataTypeList With {.LangueId = 1, .DataTypeId = i + 1, .LangueType = types(i).Item2, .ProviderType = "SqlDbType." & types(i).Item1, .ProviderId = 1})
        Next
        Dim tables As New TableDAL(info)
        Dim table As New TableInfo With {.TableID = tables.NewId(), .TableName = "Product", .TableDesc = "Products", .TypeID = 0, .Note = ""}
        tables.Insert(table)
        Dim columns As New ColumnInfoDAL(info)
        For Each c As ColumnInfo In {
                New ColumnInfo With {.ColumnName = "ProductId", .DataType = "1", .IsIdentity = True, .IdStart = 1, .StepLen = 1, .IsKey = True},
                New ColumnInfo With {.ColumnName = "Name", .DataType = "2", .DataLen = 50, .IsIndex = True},
                New ColumnInfo With {.ColumnName = "Price", .DataType = "3", .DataLen = 18, .DataDecLen = 2, .DefaultValue = "0", .AllowNull = True},
                New ColumnInfo With {.ColumnName = "Created", .DataType = "4", .AllowNull = True}}
            c.ColumnId = columns.NewId()
            c.TableId = table.TableID
            c.ColumnDesc = c.ColumnName & " desc"
            c.Note = ""
            If c.DefaultValue Is Nothing Then c.DefaultValue = ""
            columns.Insert(c)
        Next
        Return strDatabase
    End Function

    ''' <summary>The main window after login on a seeded project, Product as the current table</summary>
    Private Shared Function Open() As DataDesign.FrmDataDesign
        Seed()
        With DataDesign.My.MyProject.Application
            .CurrentOperator = New OperatorInfo With {.OperatorId = 1, .OperatorName = "admin", .OperatorRight = "|R0"}
            .CurrentProject = New ProjectInfo With {.ProjectName = "Product"}
            .ParametersRefresh("SysParamaters", .MainDS)
            .DataTypeListInit()
        End With
        DataDesign.My.MySettings.Default.ColorXmlFile = Nothing
        Dim frm As New DataDesign.FrmDataDesign
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    ''' <summary>Text of the box with line ends as CRLF (Mono's RichTextBox keeps LF)</summary>
    Private Shared Function Lines(box As TextBoxBase) As String
        Return box.Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
    End Function

    ''' <summary>Runs an action on each tick of a timer while the code under test shows a modal window; not re-entered</summary>
    Private NotInheritable Class Ticker
        Implements IDisposable
        Private ReadOnly Act As Action
        Private Busy As Boolean
        Private WithEvents Pump As New Timer With {.Interval = 50, .Enabled = True}
        Friend Sub New(a As Action)
            Act = a
        End Sub
        Private Sub Pump_Tick(sender As Object, e As EventArgs) Handles Pump.Tick
            If Busy Then Exit Sub
            Busy = True
            Act()
            Busy = False
        End Sub
        Public Sub Dispose() Implements IDisposable.Dispose
            Pump.Dispose()
        End Sub
    End Class

    ''' <summary>Answers a file dialog with a path once it is open (Mono's dialog keeps its window in private fields)</summary>
    Private Shared Function AnswerFile(dlg As FileDialog, strFile As String) As Ticker
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        Return New Ticker(Sub()
                              Dim frm As Form = CType(GetType(FileDialog).GetField("form", flags).GetValue(dlg), Form)
                              If frm Is Nothing OrElse Not frm.Visible Then Exit Sub
                              CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = strFile
                              CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
                          End Sub)
    End Function

    Private Const CreateSql As String = "CREATE TABLE Product( " & vbCrLf &
        "    ProductId int IDENTITY(1,1) NOT NULL," & vbCrLf &
        "    Name varchar(50)  NOT NULL," & vbCrLf &
        "    Price decimal(18,2)  DEFAULT 0 NULL," & vbCrLf &
        "    Created datetime NULL," & vbCrLf &
        "    CONSTRAINT PK_Product_ProductId PRIMARY KEY (ProductId) )"

    <Fact>
    Public Sub SqlMenuBuildsEachStatementForTheCurrentTable()
        Dim frm As DataDesign.FrmDataDesign = Open()
        Using boxes As New MessageBoxes
            Assert.Equal("Product", frm.cmbCurrentTable.Text)
            Dim expected As New Dictionary(Of ToolStripItem, String) From {
                {frm.tsmiCreateTable, CreateSql},
                {frm.tsmiInsert, "INSERT INTO Product" & vbCrLf & "        (ProductId, Name, Price, Created) " & vbCrLf & "VALUES (@ProductId, @Name, @Price, @Created) "},
                {frm.tsmiUpdate, "UPDATE Product SET " & vbCrLf & "        Name=@Name, Price=@Price, Created=@Created" & vbCrLf & "WHERE ProductId=@ProductId"},
                {frm.tsmiDelete, "DELETE FROM Product WHERE ProductId=@ProductId"},
                {frm.tsmiSelect, "SELECT " & vbCrLf & "        ProductId, Name, Price, Created" & vbCrLf & "FROM Product WHERE ProductId=@ProductId"}}
            For Each item In expected
                item.Key.PerformClick()
                Assert.Equal(item.Value, Lines(frm.txtCommandText))
            Next
            frm.tsmiAllSqlCmd.PerformClick()
            Assert.Equal(String.Join(vbCrLf & vbCrLf & vbCrLf, expected.Values) & vbCrLf & vbCrLf & vbCrLf & vbCrLf, Lines(frm.txtCommandText))
            Assert.Equal("", boxes.All)
        End Using
        frm.Close()
    End Sub

    Private Const EntityTemplet As String = "Public Class [TableName][Enter][EachColumn]    Private _[ColumnName] As [L_DataType] ' [DataType][Enter][/EachColumn]" &
        "[ExistsIdentity]    ' identity [IdentityColumn][Enter][/ExistsIdentity]    ' [EachColumn_NotKey][ColumnName],[/EachColumn_NotKey][RemoveChar][Enter]End Class"
    Private Const Built As String = "Public Class Product" & vbCrLf &
        "    Private _ProductId As Integer ' int" & vbCrLf & "    Private _Name As String ' varchar" & vbCrLf &
        "    Private _Price As Decimal ' decimal" & vbCrLf & "    Private _Created As Date ' datetime" & vbCrLf &
        "    ' identity ProductId" & vbCrLf & "    ' Name,Price,Created" & vbCrLf & "End Class" & vbCrLf

    ''' <summary>A template as the editor stores it (RTF; Mono reads it back with a final line end) in a new category, and the trees refreshed</summary>
    Private Shared Function AddTemplet(frm As DataDesign.FrmDataDesign, strName As String, strText As String) As DataDesign.CodeTemplet
        Dim info As RenviRen.Common.ServerDataInfo = DataDesign.My.MyProject.Application.ServerDataInfo
        Call New TempletTypeDAL(info).Insert(New DataDesign.TempletType With {.TypeName = "VB", .Note = ""})
        Dim templet As New DataDesign.CodeTemplet With {.TempletName = strName, .TempletFile = New RichTextBox With {.Text = strText}.Rtf, .TypeId = 1}
        Call New CodeTempletDAL(info).Insert(templet)
        frm.tsmiRefreshTempletType.PerformClick()
        Return templet
    End Function

    <Fact>
    Public Sub TempletBuildsReplaceAppendAndInsertFromToolbarPanelAndTree()
        Dim frm As DataDesign.FrmDataDesign = Open()
        Using boxes As New MessageBoxes
            Dim templet As DataDesign.CodeTemplet = AddTemplet(frm, "Entity", EntityTemplet)
            frm.cmbTemplet.ComboBox.SelectedValue = templet.RecordId
            frm.btnBuildFromTemplet0.PerformClick()
            Assert.Equal(Built, Lines(frm.txtCommandText))
            frm.btnBuildFromTemplet7.PerformClick()
            Assert.Equal(Built & Built, Lines(frm.txtCommandText))
            frm.txtCommandText.Text = "<>"
            frm.txtCommandText.Select(1, 0)
            frm.tvCmdTemplet.SelectedNode = frm.tvCmdTemplet.Nodes("Type_1").Nodes(templet.RecordId.ToString)
            frm.btnBuildFromTemplet5.PerformClick()
            Assert.Equal("<" & Built & ">", Lines(frm.txtCommandText))
            frm.生成ToolStripMenuItem.PerformClick()
            Assert.Equal(Built, Lines(frm.txtCommandText))
            Assert.Equal("", boxes.All)
        End Using
        frm.Close()
    End Sub

End Class
