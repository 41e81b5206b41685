' Sets up the data design form and runs its table-related work: it refreshes the shared DataSets
' MainDs and FormDs through My.Application, binds grids, combo boxes and the table-type tree to
' them, and reloads that cached data after create, edit or delete actions. Each editor opens as a
' modal dialog and reports back through IsChange, and the form reloads data only when that flag is
' set. Deletes go to the database through a DAL object first, and only on success is the cached
' row removed. Code generation reads the table picked in cmbCurrentTable through the shared
' TableDal and writes SQL or VB model text into txtCommandText.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Windows.Forms
Imports Seldador.SyntaxTextBox

Partial Public Class FrmDataDesign
    Inherits System.Windows.Forms.Form

#Region "变量"

#End Region

    ''' <summary>
    ''' Order matters here: each DataTable must be refreshed into its DataSet before a DataView is
    ''' built over it, and cmbCurrentTable must be bound before LoadCurrentTable reads its
    ''' SelectedValue.
    ''' </summary>
    Private Sub FrmDataDesign_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' With auto-generation off, these grids show only the columns defined on them, not one per
        ' property or field of the bound source.
        Me.dgvSelectColumns.AutoGenerateColumns = False
        Me.dgvDataType.AutoGenerateColumns = False
        Me.dgvDataTypeList.AutoGenerateColumns = False
        Me.dgvOperator.AutoGenerateColumns = False
        ' Fills TableInfo in MainDs, which the two DataViews below need to exist.
        My.Application.TableRefresh("TableInfo", MainDs, True)

        LoadTableType(True)

        ' Two separate views over the same table let the grid and the combo box keep their own
        ' position, filter and sort, so selecting a row in one does not move the other.
        dvTable1 = New DataView(MainDs.Tables("TableInfo"))
        dvTable2 = New DataView(MainDs.Tables("TableInfo"))
        Me.dgvTableInfo.DataSource = dvTable1

        ' Display and value members are set before DataSource so the first binding already shows
        ' TableName and returns TableId.
        Me.cmbCurrentTable.ComboBox.DisplayMember = "TableName"
        Me.cmbCurrentTable.ComboBox.ValueMember = "TableId"
        Me.cmbCurrentTable.ComboBox.DataSource = dvTable2

        LoadTemplet(True)
        NewTemplet()

        ' Reads the CodeTemplet table from FormDs only after LoadTemplet and NewTemplet have run.
        Me.cmbTemplet.ComboBox.DataSource = New DataView(FormDs.Tables("CodeTemplet"))
        Me.cmbTemplet.ComboBox.DisplayMember = "TempletName"
        Me.cmbTemplet.ComboBox.ValueMember = "RecordId"

        ' IsInit is set just before LoadCurrentTable, which then loads the columns of whichever
        ' table the combo box selected on binding, normally the first row of dvTable2.
        IsInit = True
        LoadCurrentTable()

        Me.cmbTempletType.DataSource = New DataView(FormDs.Tables("TempletType"))
        Me.cmbTempletType.DisplayMember = "TypeName"
        Me.cmbTempletType.ValueMember = "TypeId"

        ShowCmdTemplet()

        My.Application.LangueRefresh("ProgramLangue", MainDs, True)
        Me.dgvLangue.DataSource = New DataView(MainDs.Tables("ProgramLangue"))

        My.Application.ProviderRefresh("ProviderInfo", MainDs, True)
        Me.dgvProvider.DataSource = New DataView(MainDs.Tables("ProviderInfo"))

        My.Application.DataTypeRefresh("DataType", MainDs, True)
        Me.dgvDataType.DataSource = New DataView(MainDs.Tables("DataType"))

        My.Application.DataTypeListRefresh("DataTypeList", FormDs, True)
        dvDataTypeList = New DataView(FormDs.Tables("DataTypeList"))
        Me.dgvDataTypeList.DataSource = dvDataTypeList

        Me.cmbDL_Langue.ComboBox.DisplayMember = "LangueName"
        Me.cmbDL_Langue.ComboBox.ValueMember = "RecordId"
        Me.cmbDL_Langue.ComboBox.DataSource = New DataView(MainDs.Tables("ProgramLangue"))

        My.Application.OperatorRefresh("OperatorInfo", MainDs, True)
        dvOperator = New DataView(MainDs.Tables("OperatorInfo"))
        ' Hides operators whose OperatorRight text contains "|R0"; for example "|R0|R3" is
        ' filtered out while "|R1" stays visible.
        dvOperator.RowFilter = "Not (OperatorRight Like '%|R0%') "
        Me.dgvOperator.DataSource = dvOperator

        ' Appends the current project name and operator name to the window caption.
        Me.Text &= " 当前设计方案:[" & My.Application.CurrentProject.ProjectName & "]   操作员:" & My.Application.CurrentOperator.OperatorName

        Me.cmbCurrentLangue.DisplayMember = "LangueName"
        Me.cmbCurrentLangue.ValueMember = "RecordId"
        Me.cmbCurrentLangue.DataSource = New DataView(MainDs.Tables("ProgramLangue"))

        Me.cmbCurrentProvider.DisplayMember = "ProviderName"
        Me.cmbCurrentProvider.ValueMember = "RecordId"
        Me.cmbCurrentProvider.DataSource = New DataView(MainDs.Tables("ProviderInfo"))

        LoadParameterValue(False)
        SetRight()
    End Sub


    ''' <summary>
    ''' Rebuilds the tree from scratch: one root keyed "A_TableType" with an empty Tag, then one
    ''' child per TableType row keyed by its TypeId string. Other methods rely on that key, turning
    ''' node names back into ids with CInt and excluding the root by name.
    ''' </summary>
    Private Sub LoadTableType(ByVal blnRefreshData As Boolean)
        Try
            Me.tvTableType.Nodes.Clear()
            ' Passing False rebuilds the tree from the rows already cached in MainDs without
            ' reading the database again.
            If (blnRefreshData = True) Then
                My.Application.TableTypeRefresh("TableType", MainDs, True)
            End If


            ' With no type rows only the root is added, with different text, so the ExpandAll
            ' below still finds "A_TableType" in both branches.
            If (MainDs.Tables("TableType").Rows.Count < 1) Then
                Me.tvTableType.Nodes.Add("A_TableType", "未创建表分类数据", 0, 1)
                Me.tvTableType.Nodes("A_TableType").ContextMenuStrip = cmsTableType
                Me.tvTableType.Nodes("A_TableType").Tag = ""

            Else

                Me.tvTableType.Nodes.Add("A_TableType", "所有表分类", 0, 1)
                With (Me.tvTableType.Nodes("A_TableType"))

                    .ContextMenuStrip = cmsTableType
                    .Tag = ""

                    For Each r As DataRow In MainDs.Tables("TableType").Rows
                        .Nodes.Add(r("TypeId").ToString(), r("TypeName").ToString(), 0, 1)
                        .Nodes(r("TypeId").ToString()).ContextMenuStrip = cmsTableType
                        ' For TypeId 5 the node gets key "5", text from TypeName and Tag
                        ' "TypeId=5"; the root's empty Tag marks the "all types" node.
                        .Nodes(r("TypeId").ToString()).Tag = "TypeId=" & r("TypeId").ToString()
                    Next
                End With
            End If

            Me.tvTableType.Nodes("A_TableType").ExpandAll()

        Catch ex As Exception
            ' Any failure is shown to the user, and the tree may be left partly built.
            My.Application.ShowError(ex)
        End Try

    End Sub

#Region "表分类新增修改删除"
    ''' <summary>
    ''' Opens the type editor in new mode; the Using block disposes the dialog, and the tree reloads
    ''' from the database only if the dialog set IsChange.
    ''' </summary>
    Private Sub NewTableType()
        Using frm As New FrmTableTypeEdit
            Try
                With (frm)
                    .IsNew = True
                    .IsChange = False
                    .ShowDialog()

                    If (.IsChange = True) Then
                        LoadTableType(True)
                    End If

                End With
            Catch ex As Exception
                My.Application.ShowError(ex)
            End Try

        End Using

    End Sub
    ''' <summary>
    ''' Needs a selected non-root node, whose Name holds the TypeId that the dialog edits.
    ''' </summary>
    Private Sub EditTableType()

        If (Me.tvTableType.SelectedNode Is Nothing) Then
            Exit Sub
        End If

        Dim strId As String = Me.tvTableType.SelectedNode.Name

        If (strId.Contains("A_TableType")) Then
            Exit Sub
        End If

        Dim strTypeId As Integer = CInt(strId)
        Using frm As New FrmTableTypeEdit
            Try
                With (frm)
                    .IsNew = False
                    .IsChange = False
                    .RecordId = strTypeId
                    .ShowDialog()

                    If (.IsChange = True) Then
                        LoadTableType(True)
                    End If

                End With
            Catch ex As Exception
                My.Application.ShowError(ex)
            End Try

        End Using

    End Sub
    ''' <summary>
    ''' Asks for confirmation showing the id and name, deletes the type in the database, then
    ''' removes the cached row and the tree node instead of rebuilding the whole tree.
    ''' </summary>
    Private Sub DeleteTableType()
        If (Me.tvTableType.SelectedNode Is Nothing) Then
            Exit Sub
        End If

        Dim strId As String = Me.tvTableType.SelectedNode.Name
        If (strId.Contains("A_TableType")) Then
            Exit Sub
        End If

        Dim nTypeId As Integer = CInt(strId)
        Dim strName As String = Me.tvTableType.SelectedNode.Text

        If ((MsgBox("您真的要删除这个资料吗？" & ControlChars.CrLf _
                & "编号:" & nTypeId.ToString() & ControlChars.CrLf _
                & "名称:" & strName,
                MsgBoxStyle.Question Or MsgBoxStyle.OkCancel,
                "请确认")) <> MsgBoxResult.Ok) Then
            Exit Sub
        End If

        Dim TableTypeal As New DAL.TableTypeDAL(My.Application.ServerDataInfo)

        Try
            ' A False result stops here, so the cache and tree stay unchanged when the database
            ' delete did not happen.
            If (TableTypeal.Delete(nTypeId) = False) Then
                MsgBox("删除操作失败！", MsgBoxStyle.Exclamation, "出错了")
                Exit Sub
            End If

            ' Rows.Find searches by the DataTable's primary key, so the cached TableType table
            ' must have one set for this lookup to work.
            Dim row As DataRow = MainDs.Tables("TableType").Rows.Find(nTypeId)

            If (row Is Nothing = False) Then
                MainDs.Tables("TableType").Rows.Remove(row)
                row = Nothing
            End If
            Me.tvTableType.SelectedNode.Remove()
        Catch ex As Exception
            My.Application.ShowError(ex)
        Finally
            TableTypeal = Nothing
        End Try

    End Sub
#End Region

#Region "表信息新增修改删除"
    ''' <summary>
    ''' Opens the table editor in new mode, passing the selected type so the new table can default
    ''' to it; -1 is passed when nothing or the root node is selected.
    ''' </summary>
    Private Sub NewTable()

        Dim n As Integer = -1
        If (Me.tvTableType.SelectedNode Is Nothing = False) Then
            If (Me.tvTableType.SelectedNode.Name.Contains("A_TableType") = False) Then
                ' For a selected node keyed "7", TableTypeId becomes 7.
                n = CInt(Me.tvTableType.SelectedNode.Name)
            End If
        End If

        Using frm As New FrmTableEdit()
            Try
                With (frm)
                    .IsNew = True
                    .IsChange = False
                    .TableTypeId = n
                    .ShowDialog()

                    If (.IsChange = True) Then
                        ' Refreshes TableInfo in MainDs, the table behind both dvTable1 and
                        ' dvTable2.
                        My.Application.TableRefresh("TableInfo", MainDs, True)
                    End If

                End With
            Catch ex As Exception
                My.Application.ShowError(ex)
            End Try

        End Using

    End Sub
    Private Sub EditTable()
        If (Me.dgvTableInfo.CurrentCell Is Nothing) Then
            Exit Sub
        End If

        ' Reads the id from the gcTableId cell of the row holding the current cell; the cell value
        ' is converted to Integer implicitly.
        Dim nTableId As Integer = Me.dgvTableInfo.Rows(Me.dgvTableInfo.CurrentCell.RowIndex).Cells("gcTableId").Value
        Using frm As New FrmTableEdit

            Try
                With (frm)
                    .IsNew = False
                    .IsChange = False
                    .RecordId = nTableId
                    .ShowDialog()

                    If (.IsChange = True) Then
                        My.Application.TableRefresh("TableInfo", MainDs, True)
                    End If

                End With
            Catch ex As Exception
                My.Application.ShowError(ex)
            End Try

        End Using
    End Sub
    ''' <summary>
    ''' Same confirm, database delete, then cache removal order as DeleteTableType; removing the row
    ''' from TableInfo also drops it from the DataViews, so the grid updates without a reload.
    ''' </summary>
    Private Sub DeleteTable()
        If (Me.dgvTableInfo.CurrentCell Is Nothing) Then
            Exit Sub
        End If

        Dim nTableId As Integer = Me.dgvTableInfo.Rows(Me.dgvTableInfo.CurrentCell.RowIndex).Cells("gcTableId").Value
        Dim strName As String = Me.dgvTableInfo.Rows(Me.dgvTableInfo.CurrentCell.RowIndex).Cells("gcTableName").Value.ToString()

        If ((MsgBox("您真的要删除这个资料吗？" & ControlChars.CrLf _
                & "编号:" & nTableId.ToString() & ControlChars.CrLf _
                & "名称:" & strName,
                MsgBoxStyle.Question Or MsgBoxStyle.OkCancel,
                "请确认")) <> MsgBoxResult.Ok) Then
            Exit Sub
        End If

        Dim Tableal As New DAL.TableDAL(My.Application.ServerDataInfo)

        Try
            If (Tableal.Delete(nTableId) = False) Then
                MsgBox("删除操作失败！", MsgBoxStyle.Exclamation, "出错了")
                Exit Sub
            End If

            Dim row As DataRow = MainDs.Tables("TableInfo").Rows.Find(nTableId)

            If (row Is Nothing = False) Then
                MainDs.Tables("TableInfo").Rows.Remove(row)
                row = Nothing
            End If
        Catch ex As Exception
            My.Application.ShowError(ex)
        Finally
            Tableal = Nothing
        End Try
    End Sub
#End Region

#Region "生成SQL语句"

    ''' <summary>
    ''' Loads the table chosen in cmbCurrentTable into CurrentTable and CurrentTableColumns,
    ''' creating the shared TableDal from My.Settings on first use. When nothing is selected, or the
    ''' table is not found, the previous values are kept.
    ''' </summary>
    Private Sub LoadCurrentTable()
        Try
            If (TableDal Is Nothing) Then
                TableDal = New DAL.TableDAL(My.Settings.SqlConnectString,
                                            My.Settings.DataType,
                                            My.Settings.ProvidType)
            End If
            If (Me.cmbCurrentTable.ComboBox.SelectedValue Is Nothing = False) Then
                CurrentTable = TableDal.GetByKey(CInt(Me.cmbCurrentTable.ComboBox.SelectedValue))

                If (CurrentTable Is Nothing = False) Then

                    CurrentTableColumns = TableDal.GetColumns(CInt(Me.cmbCurrentTable.ComboBox.SelectedValue))
                    For Each c As Model.ColumnInfo In CurrentTableColumns
                        ' Every column starts checked, so model generation includes all columns
                        ' until the user unchecks some in dgvSelectColumns.
                        c.IsSelect = True
                    Next

                    ' The grid is bound to the same ColumnInfo objects, so checkbox edits change
                    ' IsSelect on the objects that GetSelectColumns filters.
                    Me.dgvSelectColumns.DataSource = CurrentTableColumns

                End If
            End If

        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub


    ''' <summary>
    ''' Returns a new list holding only the checked columns, in their original order, or an empty
    ''' list if none are checked.
    ''' </summary>
    Private Function GetSelectColumns(ByVal lsColumns As List(Of Model.ColumnInfo)) As List(Of Model.ColumnInfo)
        Dim ds As New List(Of Model.ColumnInfo)
        ' Commits a pending cell edit first; without this, a checkbox just clicked but not yet
        ' left would not reach its ColumnInfo before filtering.
        dgvSelectColumns.CommitEdit(DataGridViewDataErrorContexts.Commit)
        dgvSelectColumns.EndEdit()

        For Each c As Model.ColumnInfo In lsColumns
            If (c.IsSelect) Then
                ds.Add(c)
            End If
        Next

        Return ds
    End Function
    ''' <summary>
    ''' Reads the table and its columns fresh from the database on each call and uses every column,
    ''' ignoring the checkboxes. strCmdName picks the statement, and a name matching no Case leaves
    ''' strCommand empty, which clears the text box.
    ''' </summary>
    Private Sub BuildCode_SQL(ByVal strCmdName As String)

        If (Me.cmbCurrentTable.ComboBox.SelectedValue Is Nothing) Then
            MsgBox("请选择要生成语句的表。", MsgBoxStyle.Information, "操作提示")
            tcMain.SelectedTab = tpBuild
            Me.cmbCurrentTable.Focus()
            Exit Sub
        End If

        If (TableDal Is Nothing) Then
            TableDal = New DAL.TableDAL(My.Settings.SqlConnectString,
                                      My.Settings.DataType,
                                      My.Settings.ProvidType)
        End If

        Dim table As Model.TableInfo = Nothing
        Dim lsColumns As List(Of Model.ColumnInfo) = Nothing

        Dim strCommand As String = ""
        Try
            table = TableDal.GetByKey(CInt(Me.cmbCurrentTable.ComboBox.SelectedValue))

            If (table Is Nothing) Then
                MsgBox("获取表:" & Me.cmbCurrentTable.Text & "　的信息失败！", MsgBoxStyle.Exclamation, "出错了")
                Exit Sub
            End If
            lsColumns = TableDal.GetColumns(CInt(Me.cmbCurrentTable.ComboBox.SelectedValue))

            ' A table with no columns stops here, because each generator below is given the full
            ' column list.
            If (lsColumns.Count < 1) Then
                MsgBox("获取表:" & Me.cmbCurrentTable.Text & "　至少创建一个列．", MsgBoxStyle.Information, "信息提示")
                Exit Sub
            End If

            Select Case strCmdName
                Case "BuildTable"
                    strCommand = BuildCommand.SQL_CreateTable(table, lsColumns)
                Case "Insert"
                    strCommand = BuildCommand.SQL_Insert(table, lsColumns)
                Case "Update"
                    strCommand = BuildCommand.SQL_Update(table, lsColumns)
                Case "Delete"
                    strCommand = BuildCommand.SQL_Delete(table, lsColumns)
                Case "Select"
                    strCommand = BuildCommand.SQL_Select(table, lsColumns)
                ' Joins the five statements with three line breaks between each, which leaves two
                ' blank lines between them, and ends with four more line breaks.
                Case "AllSqlCmd"
                    strCommand = BuildCommand.SQL_CreateTable(table, lsColumns)
                    strCommand &= ControlChars.CrLf & ControlChars.CrLf & ControlChars.CrLf & BuildCommand.SQL_Insert(table, lsColumns)
                    strCommand &= ControlChars.CrLf & ControlChars.CrLf & ControlChars.CrLf & BuildCommand.SQL_Update(table, lsColumns)
                    strCommand &= ControlChars.CrLf & ControlChars.CrLf & ControlChars.CrLf & BuildCommand.SQL_Delete(table, lsColumns)
                    strCommand &= ControlChars.CrLf & ControlChars.CrLf & ControlChars.CrLf & BuildCommand.SQL_Select(table, lsColumns) _
                                & ControlChars.CrLf & ControlChars.CrLf & ControlChars.CrLf & ControlChars.CrLf

            End Select

            Me.txtCommandText.Text = strCommand

        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

#End Region

#Region "生成实体类Model"

    ''' <summary>
    ''' Works from the cached CurrentTable and only the checked columns, unlike BuildCode_SQL, which
    ''' rereads the database.
    ''' </summary>
    Private Sub BuildCode_Model()

        If (Me.CurrentTable Is Nothing) Then
            MsgBox("请选择要生成语句的表。", MsgBoxStyle.Information, "操作提示")
            tcMain.SelectedTab = tpBuild
            Me.cmbCurrentTable.Focus()
            Exit Sub
        End If

        Dim table As Model.TableInfo = Me.CurrentTable
        Dim lsColumns As List(Of Model.ColumnInfo) = Me.GetSelectColumns(Me.CurrentTableColumns)

        Dim strCommand As String = ""
        Try
            If (table Is Nothing) Then
                MsgBox("当前表信息不存在！", MsgBoxStyle.Exclamation, "出错了")
                Exit Sub
            End If

            If (lsColumns.Count < 1) Then
                MsgBox("至少选择一个参与生成代码的列．", MsgBoxStyle.Information, "信息提示")
                Me.dgvSelectColumns.Focus()
                Exit Sub
            End If

            ' My.Application.DataTypeList is passed alongside the table and columns to produce the
            ' VB class text.
            strCommand = BuildCommand.Model_VB(table, lsColumns, My.Application.DataTypeList)
            Me.txtCommandText.Text = strCommand

        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

#End Region


#Region "语句模板处理"


    ''' <summary>
    ''' Inserts text at the caret by going through the clipboard: it saves the current clipboard
    ''' text, pastes strString, then restores the saved text. strString must not be empty, because
    ''' the clipboard refuses to store an empty string.
    ''' </summary>
    Private Sub InsertStringCmd(ByVal strString As String)
        Dim str As String = My.Computer.Clipboard.GetText()
        My.Computer.Clipboard.SetText(strString)
        Me.txtCommandText.Paste()
        ' The restore is skipped when the saved text is empty, since setting an empty string would
        ' throw; in that case strString stays on the clipboard.
        If (str IsNot Nothing AndAlso str.Length > 0) Then
            My.Computer.Clipboard.SetText(str)
        End If
    End Sub

    ''' <summary>
    ''' Same clipboard swap as InsertStringCmd, but pastes into txtTemplet.
    ''' </summary>
    Private Sub InsertStringTemplet(ByVal strString As String)
        Dim str As String = My.Computer.Clipboard.GetText()
        My.Computer.Clipboard.SetText(strString)
        Me.txtTemplet.Paste()
        If (str IsNot Nothing AndAlso str.Length > 0) Then
            My.Computer.Clipboard.SetText(str)
        End If
    End Sub

#End Region

End Class
