' Connects to an external database through a connection dialog, lets the user browse its databases
' and tables, and copies table or column definitions into the project's design store. In Tables
' mode, choosing a database fills a checkbox grid of table names. Import then creates a design
' table, plus its columns, for each checked name not yet stored. In FromDB mode the tree shows
' tables under each database, choosing a table fills the column grid, and Import adds the checked
' columns to the table whose id is in TableId. Reads go through DataDal, built on the dialog's
' connection string; writes go through TableDal and ColumnDal, built from My.Settings on first
' import.
Imports Microsoft.Data.ConnectionUI
Imports DataDesign.Model
Public Class FrmGetTableList
    Private ConnectionString As String
    ''' <summary>
    ''' Default provider; LinkDatabase overwrites it after the dialog closes.
    ''' </summary>
    Private objDataProvider As RenviRen.Common.DataProvider = RenviRen.Common.DataProvider.SqlClient
    Private DataDal As DAL.DatabaseDAL
    Private TableDal As DAL.TableDAL
    Private ColumnDal As DAL.ColumnInfoDAL
    ''' <summary>
    ''' Only the SQL provider branch of LinkDatabase assigns this, so other providers keep the
    ''' current value.
    ''' </summary>
    Private DataType As RenviRen.Common.DataTypeEnum = RenviRen.Common.DataTypeEnum.SQLServer2000
    Private FormDs As New DataSet

    Private DatabaseList As List(Of String)
    Private ColumnList As List(Of ColumnInfo)

    ''' <summary>
    ''' True while LoadDatabase rebuilds the tree, so tvDatabase_AfterSelect ignores selection
    ''' events raised by clearing and adding nodes.
    ''' </summary>
    Private LoadData As Boolean = False
    ''' <summary>
    ''' Set by tree selection; ImportTable reads the external columns from this database.
    ''' </summary>
    Private DatabaseName As String = ""
    ''' <summary>
    ''' Not assigned in this form; btnImport_Click passes it through CInt as the target table id in
    ''' FromDB mode.
    ''' </summary>
    Friend TableId As String = Nothing
    ''' <summary>
    ''' Must be set before the form loads, because Load removes the tab page of the other mode.
    ''' </summary>
    Friend SelectMode As Byte = SelectModeEunm.Tables

    ''' <summary>SelectMode 的取值</summary>
    Friend Enum SelectModeEunm As Byte
        Tables = 0
        FromDB = 1
    End Enum

    ''' <summary>
    ''' Offers only the SQL data source, maps the chosen provider onto the provider enum, builds
    ''' DataDal and fills the tree. Returns True only when the dialog ends with OK; on cancel any
    ''' earlier DataDal stays in place.
    ''' </summary>
    Private Function LinkDatabase() As Boolean
        Dim ReturnValue As Boolean = False
        Dim dialog As New DataConnectionDialog
        With dialog
            .DataSources.Add(DataSource.SqlDataSource)
            .SelectedDataSource = DataSource.SqlDataSource
            .SelectedDataProvider = DataProvider.SqlDataProvider

            If DataConnectionDialog.Show(dialog) = DialogResult.OK Then
                ConnectionString = .ConnectionString
                If .SelectedDataProvider Is DataProvider.SqlDataProvider Then
                    objDataProvider = RenviRen.Common.DataProvider.SqlClient
                    DataType = RenviRen.Common.DataTypeEnum.SQLServer2000
                ElseIf .SelectedDataProvider Is DataProvider.OleDBDataProvider Then
                    objDataProvider = RenviRen.Common.DataProvider.OleDB
                ElseIf .SelectedDataProvider Is DataProvider.OdbcDataProvider Then
                    objDataProvider = RenviRen.Common.DataProvider.ODBC
                ElseIf .SelectedDataProvider Is DataProvider.OracleDataProvider Then
                    objDataProvider = RenviRen.Common.DataProvider.ORACLE
                End If
                ' Replaced on each successful connection, so later loads and imports read from the
                ' newest connection.
                DataDal = New DAL.DatabaseDAL(ConnectionString, Me.DataType, objDataProvider)
                LoadDatabase()
                ReturnValue = True
            Else
                objDataProvider = Nothing
            End If
        End With
        dialog.Dispose()
        Return ReturnValue
    End Function

    ''' <summary>
    ''' Each database node is keyed "D_" plus its name so that LoadTable can find it by key; image 0
    ''' normally, image 2 when selected.
    ''' </summary>
    Private Sub LoadDatabase()
        LoadData = True
        Try
            tvDatabase.Nodes.Clear()
            DatabaseList = DataDal.GetDatabaseList()
            If DatabaseList.Count > 0 Then
                For Each strDatabase As String In DatabaseList
                    tvDatabase.Nodes.Add("D_" & strDatabase, strDatabase, 0, 2)
                Next
            End If
            LoadData = False
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

    '加载数据表
    Private Sub LoadTable(ByVal strDatabaseName As String)
        ' In FromDB mode table names become child nodes keyed "T_" plus the name; in Tables mode
        ' they become unchecked grid rows. The grid is cleared in both modes.
        Dim TableNameList As List(Of String) = Nothing

        ' Two cells per row, the checkbox then the table name, matching the grid's column order.
        Dim DtTable() As Object = New [Object](1) {}
        Try
            TableNameList = DataDal.GetTableList(strDatabaseName)
            ' If the database node is gone, the fetched names are dropped and neither the tree nor
            ' the grid changes.
            If tvDatabase.Nodes.ContainsKey("D_" & strDatabaseName) Then
                tvDatabase.Nodes("D_" & strDatabaseName).Nodes.Clear()
                dgvTable.Rows.Clear()

                If TableNameList.Count > 0 Then
                    For Each strTable As String In TableNameList
                        If Me.SelectMode = SelectModeEunm.FromDB Then
                            tvDatabase.Nodes("D_" & strDatabaseName).Nodes.Add("T_" & strTable, strTable, 1, 2)
                        Else
                            DtTable(0) = False
                            DtTable(1) = strTable
                            dgvTable.Rows.Add(DtTable)
                        End If
                    Next
                End If
            End If

        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

    '加载数据列
    Private Sub LoadColumn(ByVal strTableName As String, ByVal strDatablaseName As String)
        ' The list is bound directly; an empty or Nothing result leaves the previous binding
        ' shown. ImportColumn later reads IsSelect from this same ColumnList field.
        Try
            ColumnList = DataDal.GetColumnList(strTableName, strDatablaseName)
            If Not ColumnList Is Nothing AndAlso ColumnList.Count > 0 Then
                dgvColumnInfo.DataSource = ColumnList
            End If
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the loop finishes. A cancel, an unknown type, an id failure or an
    ''' insert failure returns False, and tables stored earlier in the loop stay stored. Names
    ''' already in the design store are skipped without a message.
    ''' </summary>
    Private Function ImportTable(ByVal strDatabaseName As String) As Boolean
        Dim blnResult As Boolean = False
        If MsgBox("您真的导入选定的表吗？", MsgBoxStyle.OkCancel, "请确认") <> vbOK Then Return blnResult

        ' Writes go to the project's own store from My.Settings, not to the external connection.
        If TableDal Is Nothing Then TableDal = New DAL.TableDAL(My.Settings.SqlConnectString, My.Settings.DataType, My.Settings.ProvidType)
        If ColumnDal Is Nothing Then ColumnDal = New DAL.ColumnInfoDAL(My.Settings.SqlConnectString, My.Settings.DataType, My.Settings.ProvidType)

        Dim strTableName As String = ""
        Dim ColumnList As List(Of ColumnInfo) = Nothing
        ' One instance is reused for every table; each pass overwrites its fields before Insert.
        Dim TableInfo As New TableInfo
        Dim colInfo As ColumnInfo = Nothing
        Dim newTableId As Integer = -1
        Dim columnid As Integer = -1

        Try
            ' Commits a pending checkbox edit so that the current row's T_Select value is read
            ' correctly.
            Me.dgvTable.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Me.dgvTable.EndEdit()

            For Each dgRow As DataGridViewRow In Me.dgvTable.Rows
                If CBool(dgRow.Cells("T_Select").Value) Then
                    strTableName = dgRow.Cells("g_TableName").Value.ToString.Trim
                    ' Skipping existing names lets the same table be imported twice without
                    ' creating a duplicate design table.
                    If Not TableDal.ExistsTableName(strTableName) Then
                        Dim lstColumns As List(Of ColumnInfo) = Me.DataDal.GetColumnList(strTableName, strDatabaseName)
                        ' The type check runs before NewId, so a table with an unknown column type
                        ' gets no id and no row.
                        If Not CheckDataTypes(lstColumns) Then Exit Function
                        newTableId = TableDal.NewId
                        ' A negative id from NewId means no id could be obtained.
                        If newTableId < 0 Then
                            MsgBox("创建表:" & strTableName & "，获取新表Id失败.", MsgBoxStyle.Exclamation, "出错了")
                            Exit Function
                        Else
                            With TableInfo
                                .TableID = newTableId
                                ' The external list gives no description, so the name is used for
                                ' both fields.
                                .TableDesc = strTableName
                                .TableName = strTableName
                                .Note = ""
                                .TypeID = -1
                            End With
                            If Not TableDal.Insert(TableInfo) Then
                                MsgBox("创建表:" & strTableName & " 失败.", MsgBoxStyle.Exclamation, "出错了")
                                Exit Function
                            Else
                                If Not ImportTableColumn(lstColumns, strTableName, newTableId) Then
                                    Exit Function
                                End If
                            End If
                        End If
                    End If
                End If
            Next
            blnResult = True
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try

        Return blnResult
    End Function

    ''' <summary>
    ''' Inserts each of the table's columns, read from the external database, whose name
    ''' is not yet stored under intTableId. Returns False on the first failure.
    ''' </summary>
    Private Function ImportTableColumn(ByVal ColumnList As List(Of ColumnInfo), ByVal strTableName As String, ByVal intTableId As Integer) As Boolean
        Dim blnResult As Boolean = False
        Dim columnid As Integer = -1

        Try
            If ColumnDal Is Nothing Then ColumnDal = New DAL.ColumnInfoDAL(My.Settings.SqlConnectString, My.Settings.DataType, My.Settings.ProvidType)

            If Not ColumnList Is Nothing AndAlso ColumnList.Count > 0 Then
                For Each col As ColumnInfo In ColumnList
                    With col
                        If Not ColumnDal.ExistsColumnName(intTableId, .ColumnName) Then
                            columnid = ColumnDal.NewId
                            If columnid < 0 Then
                                MsgBox("创建表:" & strTableName & "，获取新表Id失败.", MsgBoxStyle.Exclamation, "出错了")
                                Exit Function
                            Else
                                ' Must run before Insert: it swaps the external type name for the
                                ' project's RecordId, changing the object in the caller's list.
                                SetDataTypeId(col)
                                .ColumnId = columnid
                                .TableId = intTableId
                                If Not ColumnDal.Insert(col) Then
                                    MsgBox("创建表:" & strTableName & " 的列:" & .ColumnName & " 失败.", MsgBoxStyle.Exclamation, "出错了")
                                    Exit Function
                                End If
                            End If
                        End If
                    End With
                Next
            End If
            blnResult = True
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Same insertion steps as ImportTableColumn, but only for columns checked in the grid, and
    ''' only after confirmation; returns False on cancel or on the first failure.
    ''' </summary>
    Private Function ImportColumn(ByVal intTableId As Integer) As Boolean
        Dim blnResult As Boolean = False
        Dim columnid As Integer = -1

        Try
            If MsgBox("您真的导入选定的列吗？", MsgBoxStyle.OkCancel, "请确认") <> vbOK Then Exit Function
            If ColumnDal Is Nothing Then ColumnDal = New DAL.ColumnInfoDAL(My.Settings.SqlConnectString, My.Settings.DataType, My.Settings.ProvidType)
            Me.dgvColumnInfo.CommitEdit(DataGridViewDataErrorContexts.Commit)
            Me.dgvColumnInfo.EndEdit()

            If Not ColumnList Is Nothing AndAlso ColumnList.Count > 0 Then
                ' Only columns that would actually be inserted are type-checked. A checked column
                ' whose name already exists under intTableId cannot block the import, even if its
                ' type is unknown.
                If Not CheckDataTypes(ColumnList.FindAll(Function(col) col.IsSelect AndAlso Not ColumnDal.ExistsColumnName(intTableId, col.ColumnName))) Then Exit Function
                For Each col As ColumnInfo In ColumnList
                    If col.IsSelect Then
                        With col
                            If Not ColumnDal.ExistsColumnName(intTableId, .ColumnName) Then
                                columnid = ColumnDal.NewId
                                If columnid < 0 Then
                                    MsgBox("获取新表Id失败.", MsgBoxStyle.Exclamation, "出错了")
                                    Exit Function
                                Else
                                    SetDataTypeId(col)
                                    .ColumnId = columnid
                                    .TableId = intTableId

                                    If Not ColumnDal.Insert(col) Then
                                        MsgBox("创建列:" & .ColumnName & " 失败.", MsgBoxStyle.Exclamation, "出错了")
                                        Exit Function
                                    End If
                                End If
                            End If
                        End With
                    End If
                Next
            End If
            blnResult = True
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' GetColumnList gives the external column's type name; the design tables keep the RecordId of
    ''' the project's DataType of that name.
    ''' </summary>
    Private Sub SetDataTypeId(ByVal col As ColumnInfo)
        ' DataTable.Select filter; doubling apostrophes keeps a name such as O'x one literal. With
        ' no matching row, DataType keeps the type name.
        Dim rows() As DataRow = My.Application.MainDS.Tables("DataType").Select("TypeName='" & col.DataType.Replace("'", "''") & "'")
        If rows.Length > 0 Then col.DataType = rows(0)("RecordId").ToString
    End Sub

    ''' <summary>
    ''' True when the project has a DataType of each column's type name. Otherwise names the first
    ''' type it lacks, so that nothing is imported before the type is added.
    ''' </summary>
    Private Function CheckDataTypes(ByVal ColumnList As List(Of ColumnInfo)) As Boolean
        For Each col As ColumnInfo In ColumnList
            If My.Application.MainDS.Tables("DataType").Select("TypeName='" & col.DataType.Replace("'", "''") & "'").Length = 0 Then
                MsgBox("列:" & col.ColumnName & " 的数据类型:" & col.DataType & " 在本项目中不存在，请先在选项设置的数据类型中添加.", MsgBoxStyle.Exclamation, "出错了")
                Return False
            End If
        Next
        Return True
    End Function

    ''' <summary>
    ''' Sets every checkbox in the grid of the current mode. CommitEdit pushes the value of the cell
    ''' being edited so that later reads see it.
    ''' </summary>
    Private Sub SelectOrClear(ByVal blnSelect As Boolean)
        If SelectMode = SelectModeEunm.Tables Then
            For Each dgRow As DataGridViewRow In Me.dgvTable.Rows
                dgRow.Cells("T_Select").Value = blnSelect
            Next
            Me.dgvTable.CommitEdit(DataGridViewDataErrorContexts.Commit)
        Else
            For Each dgRow As DataGridViewRow In Me.dgvColumnInfo.Rows
                dgRow.Cells("C_Select").Value = blnSelect
            Next
            Me.dgvColumnInfo.CommitEdit(DataGridViewDataErrorContexts.Commit)
        End If
    End Sub

    Private Sub btnLink_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnLink.Click
        LinkDatabase()
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        ' Refreshing is possible only after a successful connection has created DataDal.
        If DataDal IsNot Nothing Then LoadDatabase()
    End Sub

    Private Sub FrmGetTableList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Each mode shows a single page: table list or column list.
        If SelectMode = SelectModeEunm.Tables Then
            TabControl1.TabPages.Remove(TabPage2)
        Else
            TabControl1.TabPages.Remove(TabPage1)
        End If
        ' Mono leaves the remaining page hidden when the selected page before it is removed.
        TabControl1.SelectedTab.Show()
        ' With auto-generation off, binding ColumnList shows only the designer's columns.
        dgvColumnInfo.AutoGenerateColumns = False
        dgvTable.AutoGenerateColumns = False
        ' The connection dialog opens as soon as the form loads.
        LinkDatabase()
    End Sub

    Private Sub tvDatabase_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvDatabase.AfterSelect
        ' Level 0 is a database node; level 1 is a table node, which only FromDB mode creates.
        If e.Node.Level = 0 AndAlso Not LoadData Then
            Me.DatabaseName = e.Node.Text
            LoadTable(e.Node.Text)
            ' Expands the new table nodes so they can be picked right away.
            If Me.SelectMode = SelectModeEunm.FromDB Then e.Node.ExpandAll()
        ElseIf e.Node.Level = 1 AndAlso Not LoadData Then
            Me.DatabaseName = e.Node.Parent.Text
            LoadColumn(e.Node.Text, e.Node.Parent.Text)
        End If
    End Sub

    Private Sub btnSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectAll.Click
        SelectOrClear(True)
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        SelectOrClear(False)
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        If SelectMode = SelectModeEunm.Tables Then
            ' The success message appears only when ImportTable returns True, so a cancel or
            ' failure shows nothing more here.
            If ImportTable(Me.DatabaseName) Then MsgBox("从外部数据库导入表成功！", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "信息提示")
        Else
            If ImportColumn(CInt(Me.TableId)) Then MsgBox("从外部数据库导入列成功！", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "信息提示")
        End If
    End Sub
End Class
