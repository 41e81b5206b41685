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
        ' Seed inserts rows in an order the ids below rely on. The first language and provider are
        ' used as id 1, and the four data types as ids 1 to 4. That is why each DataTypeList row
        ' points at LangueId 1, ProviderId 1 and DataTypeId i + 1, and why each column's DataType
        ' is the text "1" to "4".
        Dim strDatabase As String = StandIn.NewProject()
        Dim info As RenviRen.Common.ServerDataInfo = DataDesign.My.MyProject.Application.ServerDataInfo
        Call New ProgramLangueDAL(info).Insert(New DataDesign.ProgramLangue With {.LangueName = "VB.Net", .Note = ""})
        Call New ProviderInfoDAL(info).Insert(New DataDesign.ProviderInfo With {.ProviderName = "SqlClient", .Note = ""})
        ' Pairs of database type and VB type. Index i becomes DataTypeId i + 1, so int is 1 and
        ' datetime is 4, and ProviderType comes out as, for example, "SqlDbType.int".
        Dim types = {("int", "Integer"), ("varchar", "String"), ("decimal", "Decimal"), ("datetime", "Date")}
        For i As Integer = 0 To types.Length - 1
            Call New DataTypeDAL(info).Insert(New DataDesign.DataType With {.TypeName = types(i).Item1, .D_Value = "", .Note = ""})
            Call New DataTypeListDAL(info).Insert(New DataDesign.DataTypeList With {.LangueId = 1, .DataTypeId = i + 1, .LangueType = types(i).Item2, .ProviderType = "SqlDbType." & types(i).Item1, .ProviderId = 1})
        Next
        Dim tables As New TableDAL(info)
        Dim table As New TableInfo With {.TableID = tables.NewId(), .TableName = "Product", .TableDesc = "Products", .TypeID = 0, .Note = ""}
        tables.Insert(table)
        Dim columns As New ColumnInfoDAL(info)
        ' The column order set here is the order every generated statement lists them: ProductId,
        ' Name, Price, Created. CreateSql, the INSERT and SELECT texts and the template outputs
        ' all expect that order.
        For Each c As ColumnInfo In {
                New ColumnInfo With {.ColumnName = "ProductId", .DataType = "1", .IsIdentity = True, .IdStart = 1, .StepLen = 1, .IsKey = True},
                New ColumnInfo With {.ColumnName = "Name", .DataType = "2", .DataLen = 50, .IsIndex = True},
                New ColumnInfo With {.ColumnName = "Price", .DataType = "3", .DataLen = 18, .DataDecLen = 2, .DefaultValue = "0", .AllowNull = True},
                New ColumnInfo With {.ColumnName = "Created", .DataType = "4", .AllowNull = True}}
            ' Each column takes its own id from NewId just before its Insert, and TableId ties it
            ' to the Product row inserted above.
            c.ColumnId = columns.NewId()
            c.TableId = table.TableID
            ' The description is derived from the name, for example "Name desc".
            c.ColumnDesc = c.ColumnName & " desc"
            c.Note = ""
            ' Only Price sets DefaultValue, so the other three columns get "" here instead of
            ' Nothing before they are inserted.
            If c.DefaultValue Is Nothing Then c.DefaultValue = ""
            columns.Insert(c)
        Next
        Return strDatabase
    End Function

    ''' <summary>The main window after login on a seeded project, Product as the current table</summary>
    Private Shared Function Open() As DataDesign.FrmDataDesign
        ' The value Seed returns is not used here; only the seeded rows matter.
        Seed()
        ' With the setting cleared here, the syntax test still expects both boxes to report
        ' "vb.xml" right after the window opens.
        DataDesign.My.MySettings.Default.ColorXmlFile = Nothing
        Return StandIn.OpenMainWindow()
    End Function

    ''' <summary>Text of the box with line ends as CRLF (Mono's RichTextBox keeps LF)</summary>
    Private Shared Function Lines(box As TextBoxBase) As String
        ' Turning CRLF into LF first and then every LF into CRLF gives one form for both. "a\r\nb"
        ' and "a\nb" both become "a\r\nb". Without the first step, an existing CRLF would come out
        ' as CR CR LF.
        Return box.Text.Replace(vbCrLf, vbLf).Replace(vbLf, vbCrLf)
    End Function

    ''' <summary>
    ''' NOT NULL or NULL follows each column's AllowNull, and Price carries DEFAULT 0 from its
    ''' DefaultValue "0". The spacing is compared exactly: there is a space after "Product(", two
    ''' spaces before NOT NULL on Name, and two before DEFAULT on Price.
    ''' </summary>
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
            ' The All menu's output is checked against expected.Values joined in the order these
            ' pairs were added. The statements must therefore be listed here in the order that
            ' menu writes them.
            Dim expected As New Dictionary(Of ToolStripItem, String) From {
                {frm.tsmiCreateTable, CreateSql},
                {frm.tsmiInsert, "INSERT INTO Product" & vbCrLf & "        (ProductId, Name, Price, Created) " & vbCrLf & "VALUES (@ProductId, @Name, @Price, @Created) "},
                {frm.tsmiUpdate, "UPDATE Product SET " & vbCrLf & "        Name=@Name, Price=@Price, Created=@Created" & vbCrLf & "WHERE ProductId=@ProductId"},
                {frm.tsmiDelete, "DELETE FROM Product WHERE ProductId=@ProductId"},
                {frm.tsmiSelect, "SELECT " & vbCrLf & "        ProductId, Name, Price, Created" & vbCrLf & "FROM Product WHERE ProductId=@ProductId"}}
            For Each item In expected
                ' Each click replaces the box's text. The text is compared only after line ends
                ' are normalised.
                item.Key.PerformClick()
                Assert.Equal(item.Value, Lines(frm.txtCommandText))
            Next
            frm.tsmiAllSqlCmd.PerformClick()
            ' Five statements give four separators of three CRLFs each, followed by four more
            ' CRLFs at the end.
            Assert.Equal(String.Join(vbCrLf & vbCrLf & vbCrLf, expected.Values) & vbCrLf & vbCrLf & vbCrLf & vbCrLf, Lines(frm.txtCommandText))
            ' boxes.All is compared with the shown message texts joined by " | ", so "" expects
            ' that no message was shown.
            Assert.Equal("", boxes.All)
        End Using
        frm.Close()
    End Sub

    ''' <summary>
    ''' Judging by Built, [EachColumn] repeats its body per column, with [L_DataType] as the VB type
    ''' and [DataType] as the database type. [ExistsIdentity] is kept because ProductId is an
    ''' identity. [EachColumn_NotKey] walks Name, Price and Created, and [RemoveChar] drops the last
    ''' comma, giving "Name,Price,Created".
    ''' </summary>
    Private Const EntityTemplet As String = "Public Class [TableName][Enter][EachColumn]    Private _[ColumnName] As [L_DataType] ' [DataType][Enter][/EachColumn]" &
        "[ExistsIdentity]    ' identity [IdentityColumn][Enter][/ExistsIdentity]    ' [EachColumn_NotKey][ColumnName],[/EachColumn_NotKey][RemoveChar][Enter]End Class"
    ''' <summary>
    ''' The template ends at "End Class" with no [Enter]. The final CRLF in Built comes from the RTF
    ''' round trip that AddTemplet makes.
    ''' </summary>
    Private Const Built As String = "Public Class Product" & vbCrLf &
        "    Private _ProductId As Integer ' int" & vbCrLf & "    Private _Name As String ' varchar" & vbCrLf &
        "    Private _Price As Decimal ' decimal" & vbCrLf & "    Private _Created As Date ' datetime" & vbCrLf &
        "    ' identity ProductId" & vbCrLf & "    ' Name,Price,Created" & vbCrLf & "End Class" & vbCrLf

    ''' <summary>A template as the editor stores it (RTF; Mono reads it back with a final line end) in a new category, and the trees refreshed</summary>
    Private Shared Function AddTemplet(frm As DataDesign.FrmDataDesign, strName As String, strText As String) As DataDesign.CodeTemplet
        Dim info As RenviRen.Common.ServerDataInfo = DataDesign.My.MyProject.Application.ServerDataInfo
        ' Each call adds one more category named VB, but the template is always filed under TypeId
        ' 1.
        Call New TempletTypeDAL(info).Insert(New DataDesign.TempletType With {.TypeName = "VB", .Note = ""})
        ' The text goes through a fresh RichTextBox so it is stored as RTF, the form the editor
        ' saves.
        Dim templet As New DataDesign.CodeTemplet With {.TempletName = strName, .TempletFile = New RichTextBox With {.Text = strText}.Rtf, .TypeId = 1}
        Call New CodeTempletDAL(info).Insert(templet)
        ' Refreshing makes the trees and the template list pick up the rows inserted directly
        ' through the DALs.
        frm.tsmiRefreshTempletType.PerformClick()
        Return templet
    End Function

    <Fact>
    Public Sub TempletBuildsReplaceAppendAndInsertFromToolbarPanelAndTree()
        Dim frm As DataDesign.FrmDataDesign = Open()
        Using boxes As New MessageBoxes
            Dim templet As DataDesign.CodeTemplet = AddTemplet(frm, "Entity", EntityTemplet)
            frm.cmbTemplet.ComboBox.SelectedValue = templet.RecordId
            ' Button 0 replaces the box's text, button 7 appends to it, and button 5 inserts at
            ' the caret. The three assertions after each click check exactly these effects.
            frm.btnBuildFromTemplet0.PerformClick()
            Assert.Equal(Built, Lines(frm.txtCommandText))
            frm.btnBuildFromTemplet7.PerformClick()
            Assert.Equal(Built & Built, Lines(frm.txtCommandText))
            frm.txtCommandText.Text = "<>"
            ' With "<>" and the caret after "<", an insert at the caret gives "<" & Built & ">".
            frm.txtCommandText.Select(1, 0)
            ' Tree nodes are keyed "Type_" plus the category id, and their children are keyed by
            ' the template's RecordId as text.
            frm.tvCmdTemplet.SelectedNode = frm.tvCmdTemplet.Nodes("Type_1").Nodes(templet.RecordId.ToString)
            frm.btnBuildFromTemplet5.PerformClick()
            Assert.Equal("<" & Built & ">", Lines(frm.txtCommandText))
            ' This menu item is expected to replace the whole text with a single Built.
            frm.生成ToolStripMenuItem.PerformClick()
            Assert.Equal(Built, Lines(frm.txtCommandText))
            Assert.Equal("", boxes.All)
            ' A template deleted since the list was loaded builds nothing over the text
            Call New CodeTempletDAL(DataDesign.My.MyProject.Application.ServerDataInfo).Delete(templet.RecordId)
            frm.txtCommandText.Text = "<>"
            frm.btnBuildFromTemplet0.PerformClick()
            ' Raw Text is compared here because "<>" has no line ends to normalise.
            Assert.Equal("<>", frm.txtCommandText.Text)
            ' A loop nested in another's body leaves the outer loop's index as it was
            Dim nested As DataDesign.CodeTemplet = AddTemplet(frm, "Nested", "[EachColumn_NotKey][EachIndex]:[EachKeyColumn][ColumnName][/EachKeyColumn] [/EachColumn_NotKey]")
            frm.cmbTemplet.ComboBox.SelectedValue = nested.RecordId
            frm.btnBuildFromTemplet0.PerformClick()
            ' The three non-key columns give indices 0, 1 and 2. The inner loop prints the one key
            ' column each time, and the outer index still counts on in between.
            Assert.Equal("0:ProductId 1:ProductId 2:ProductId " & vbCrLf, Lines(frm.txtCommandText))
        End Using
        frm.Close()
    End Sub

    <Fact>
    Public Sub OutputBoxEditsAndSavesToAFile()
        Dim frm As DataDesign.FrmDataDesign = Open()
        ' A random name in the temp folder, so runs do not share a file.
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName())
        ' strFile goes to Ticker.AnswerFile together with ofdFile, and the save below is expected
        ' to write to it.
        Using boxes As New MessageBoxes, answer As Ticker = Ticker.AnswerFile(frm.ofdFile, strFile)
            ' The DELETE statement gives a short, known text to edit.
            frm.tsmiDelete.PerformClick()
            Dim strSql As String = frm.txtCommandText.Text
            frm.btnCmdSelectAll.PerformClick()
            Assert.Equal(strSql, frm.txtCommandText.SelectedText)
            frm.btnCmdCopy.PerformClick()
            Assert.Equal(strSql, Clipboard.GetText())
            frm.tsmiCmdCut.PerformClick()
            Assert.Equal("", frm.txtCommandText.Text)
            ' Undo is expected to bring back the text the cut removed.
            frm.btnCmdUndo.PerformClick()
            Assert.Equal(strSql, frm.txtCommandText.Text)
            frm.btnCmdClear.PerformClick()
            Assert.Equal("", frm.txtCommandText.Text)
            frm.tsmiCmdPaste.PerformClick()
            ' TrimEnd lets a trailing line end after the paste still match.
            Assert.Equal(strSql, frm.txtCommandText.Text.TrimEnd())
            frm.btnCodeSaveTo.PerformClick()
            Assert.Equal(frm.txtCommandText.Text, File.ReadAllText(strFile))
            ' The save is expected to show exactly one message: the success text with the file's
            ' name.
            Assert.Equal("已经成功保存到文件:" & Path.GetFileName(strFile), boxes.All)
        End Using
        frm.Close()
    End Sub

    <Fact>
    Public Sub TempletCategoriesAreMadeEditedRefreshedAndDeleted()
        Dim frm As DataDesign.FrmDataDesign = Open()
        Dim strName As String = "VB"
        Using boxes As New MessageBoxes, edit As New Ticker(
                Sub()
                    ' ToList copies the open dialogs first, because a click can close one while
                    ' Application.OpenForms is still being enumerated. strName is read each time,
                    ' so the later change to "C#" reaches the edit dialog.
                    For Each dlg As DataDesign.FrmTempletTypeEdit In Application.OpenForms.OfType(Of DataDesign.FrmTempletTypeEdit)().Where(Function(f) f.Visible).ToList()
                        dlg.txtTypeName.Text = strName
                        dlg.btnSave.PerformClick()
                    Next
                End Sub)
            frm.tsmiNewTempletType.PerformClick()
            ' The first category gets id 1, hence node key "Type_1".
            Assert.Equal("VB", frm.tvTemplet.Nodes("Type_1").Text)
            frm.tvTemplet.SelectedNode = frm.tvTemplet.Nodes("Type_1")
            strName = "C#"
            frm.tsmiEditTempletType.PerformClick()
            Assert.Equal("C#", frm.tvTemplet.Nodes("Type_1").Text)
            ' Renaming is expected to show in both trees, not only in the one that was edited.
            Assert.Equal("C#", frm.tvCmdTemplet.Nodes("Type_1").Text)
            ' This row is inserted through the DAL and skips the dialog, so it shows only after
            ' the refresh that follows.
            Call New TempletTypeDAL(DataDesign.My.MyProject.Application.ServerDataInfo).Insert(New DataDesign.TempletType With {.TypeName = "SQL", .Note = ""})
            frm.tsmiRefreshTempletType.PerformClick()
            Assert.Equal("SQL", frm.tvTemplet.Nodes("Type_2").Text)
            frm.tvTemplet.SelectedNode = frm.tvTemplet.Nodes("Type_2")
            frm.tsmiDeleteTempletType.PerformClick()
            Assert.False(frm.tvTemplet.Nodes.ContainsKey("Type_2"))
            ' Two messages come from the two dialog saves and one from the delete confirmation
            ' with id and name. The delete itself adds no message.
            Assert.Equal("数据保存成功. | 数据保存成功. | 您真的要删除这个资料吗？" & vbCrLf & "编号:2" & vbCrLf & "名称:SQL", boxes.All)
        End Using
        frm.Close()
    End Sub

    <Fact>
    Public Sub TempletCategoryWithTempletsOrWithoutNameIsRefused()
        Dim frm As DataDesign.FrmDataDesign = Open()
        Using boxes As New MessageBoxes, edit As New Ticker(
                Sub()
                    For Each dlg As DataDesign.FrmTempletTypeEdit In Application.OpenForms.OfType(Of DataDesign.FrmTempletTypeEdit)().Where(Function(f) f.Visible).ToList()
                        ' Save with an empty name is refused, so Cancel closes the dialog and no
                        ' category is made by the menu.
                        dlg.btnSave.PerformClick()
                        dlg.btnCancel.PerformClick()
                    Next
                End Sub)
            frm.tsmiNewTempletType.PerformClick()
            ' AddTemplet is what creates category 1 here, and puts a template in it.
            AddTemplet(frm, "Entity", EntityTemplet)
            frm.tvTemplet.SelectedNode = frm.tvTemplet.Nodes("Type_1")
            frm.tsmiDeleteTempletType.PerformClick()
            ' The delete is refused because category 1 still holds a template, so its node stays.
            Assert.True(frm.tvTemplet.Nodes.ContainsKey("Type_1"))
            Assert.Equal("请输入分类名称. | 您真的要删除这个资料吗？" & vbCrLf & "编号:1" & vbCrLf & "名称:VB | 模板分类:VB 存在模板记录。", boxes.All)
        End Using
        frm.Close()
    End Sub

    <Fact>
    Public Sub TempletIsWrittenWithKeywordsSavedOpenedExportedImportedAndDeleted()
        Dim frm As DataDesign.FrmDataDesign = Open()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".rtf")
        Using boxes As New MessageBoxes, answer As Ticker = Ticker.AnswerFile(frm.ofdFile, strFile)
            ' The template from AddTemplet takes id 1, so the one written below is saved as id 2
            ' and keyed "2".
            AddTemplet(frm, "Entity", "")
            frm.tvTemplet.SelectedNode = frm.tvTemplet.Nodes("Type_1")
            frm.ToolStripMenuItem1.PerformClick()
            frm.txtTempletName.Text = "Names"
            frm.txtTemplet.Text = ""
            frm.EachColumnToolStripMenuItem.PerformClick()
            ' The keyword menu writes an opening and a closing tag. The caret is moved after
            ' "[EachColumn]" so that [ColumnName] lands inside the loop.
            frm.txtTemplet.Select("[EachColumn]".Length, 0)
            frm.ColumnName列名ToolStripMenuItem.PerformClick()
            frm.txtTemplet.Select(frm.txtTemplet.TextLength, 0)
            frm.ExistsEachIdentityExistsEachIdentityToolStripMenuItem.PerformClick()
            ' Moving back by the length of "[/ExistsIdentity]" puts [IdentityColumn] inside that
            ' block.
            frm.txtTemplet.Select(frm.txtTemplet.TextLength - "[/ExistsIdentity]".Length, 0)
            frm.IdentityColumn标识列ToolStripMenuItem.PerformClick()
            ' TrimEnd drops the line end the RTF box may add, so the text can be compared with the
            ' import and the reopen below.
            Dim strTemplet As String = frm.txtTemplet.Text.TrimEnd()
            Assert.Equal("[EachColumn][ColumnName][/EachColumn][ExistsIdentity][IdentityColumn][/ExistsIdentity]", strTemplet)
            frm.btnSaveTemplet.PerformClick()
            Dim node As TreeNode = frm.tvTemplet.Nodes("Type_1").Nodes("2")
            Assert.Equal("Names", node.Text)
            frm.btnTempletSaveTo.PerformClick()
            frm.btnNewTemplet.PerformClick()
            ' The import reads back the file just exported, and is expected to show no message.
            frm.btnTempletImports.PerformClick()
            Assert.Equal(strTemplet, frm.txtTemplet.Text.TrimEnd())
            frm.btnNewTemplet.PerformClick()
            frm.tvTemplet.SelectedNode = node
            frm.ToolStripMenuItem2.PerformClick()
            Assert.Equal(strTemplet, frm.txtTemplet.Text.TrimEnd())
            Assert.Equal("Names", frm.txtTempletName.Text)
            frm.cmbTemplet.ComboBox.SelectedValue = 2
            frm.btnBuildFromTemplet0.PerformClick()
            ' The columns come first, then "ProductId" from the identity block.
            Assert.Equal("ProductIdNamePriceCreatedProductId", frm.txtCommandText.Text.TrimEnd())
            frm.tvTemplet.SelectedNode = frm.tvTemplet.Nodes("Type_1").Nodes("2")
            frm.ToolStripMenuItem3.PerformClick()
            Assert.False(frm.tvTemplet.Nodes("Type_1").Nodes.ContainsKey("2"))
            ' & "" turns a Nothing name into "", so a blank record matches either way.
            Assert.Equal("", New CodeTempletDAL(DataDesign.My.MyProject.Application.ServerDataInfo).GetById(2).TempletName & "")
            Assert.Equal("数据保存成功. | 已经成功导出到文件:" & Path.GetFileName(strFile) & " | 您真的要删除这个模板吗？" & vbCrLf & "模板Id:2" & vbCrLf & "模板名称:Names", boxes.All)
        End Using
        frm.Close()
    End Sub

    <Fact>
    Public Sub TempletWithoutNameOrTextIsNotSaved()
        Dim frm As DataDesign.FrmDataDesign = Open()
        Using boxes As New MessageBoxes
            AddTemplet(frm, "Entity", "")
            frm.btnNewTemplet.PerformClick()
            frm.txtTempletName.Text = ""
            ' The first save has text but no name, and the second has a name but no text. Each is
            ' refused with its own message.
            frm.txtTemplet.Text = "[TableName]"
            frm.btnSaveTemplet.PerformClick()
            frm.txtTempletName.Text = "Name"
            frm.txtTemplet.Text = ""
            frm.btnSaveTemplet.PerformClick()
            ' Only the template from AddTemplet is left in category 1.
            Assert.Equal(1, frm.tvTemplet.Nodes("Type_1").Nodes.Count)
            Assert.Equal("请输入模板的名称。 | 请输入模板代码内容。", boxes.All)
        End Using
        frm.Close()
    End Sub

    <Fact>
    Public Sub SyntaxColoursComeFromTheColourFileChosenInSettings()
        Dim frm As DataDesign.FrmDataDesign = Open()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".xml")
        ' A colour file with one word, enough for the control to load.
        File.WriteAllText(strFile, "<Syntax><Words Color=""Red"">Product</Words></Syntax>")
        Assert.Equal("vb.xml", frm.txtCommandText.ConfigFile)
        Assert.Equal("vb.xml", frm.txtTemplet.ConfigFile)
        Using boxes As New MessageBoxes, answer As Ticker = Ticker.AnswerFile(frm.ofdFile, strFile)
            frm.tcMain.SelectedTab = frm.tpSetting
            frm.tcSetting.SelectedTab = frm.tpSystemParamater
            frm.btnColorXmlFile.PerformClick()
            frm.btnSettingSave.PerformClick()
            Assert.Equal("参数保存成功！", boxes.All)
        End Using
        ' The chosen file is expected in the saved setting and in both syntax boxes.
        Assert.Equal(strFile, DataDesign.My.MySettings.Default.ColorXmlFile)
        Assert.Equal(strFile, frm.txtCommandText.ConfigFile)
        Assert.Equal(strFile, frm.txtTemplet.ConfigFile)
        ' The setting is put back to "vb.xml" and saved, because the next Open expects both boxes
        ' to report that file.
        DataDesign.My.MySettings.Default.ColorXmlFile = "vb.xml"
        DataDesign.My.MySettings.Default.Save()
        frm.Close()
    End Sub

    <Fact>
    Public Sub GenerationIsRefusedWithoutColumns()
        Dim frm As DataDesign.FrmDataDesign = Open()
        Using boxes As New MessageBoxes
            AddTemplet(frm, "Entity", EntityTemplet)
            ' Every column in the selection grid is unticked, so the build below is refused with
            ' the first message.
            CType(frm.dgvSelectColumns.DataSource, List(Of ColumnInfo)).ForEach(Sub(c) c.IsSelect = False)
            frm.btnBuildFromTemplet0.PerformClick()
            Dim tables As New TableDAL(DataDesign.My.MyProject.Application.ServerDataInfo)
            ' A table with no columns, which makes CREATE TABLE refuse with the second message.
            tables.Insert(New TableInfo With {.TableID = tables.NewId(), .TableName = "Empty", .TableDesc = "", .TypeID = 0, .Note = ""})
            frm.btnRefreshTable.PerformClick()
            frm.cmbCurrentTable.Text = "Empty"
            frm.tsmiCreateTable.PerformClick()
            ' Neither refusal writes anything, so the box stays empty.
            Assert.Equal("", frm.txtCommandText.Text)
            Assert.Equal("至少选择一个参与生成代码的列． | 获取表:Empty　至少创建一个列．", boxes.All)
        End Using
        frm.Close()
    End Sub

End Class
