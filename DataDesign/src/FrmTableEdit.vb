''' <summary>
''' Edits one table-definition record and the list of its columns. On load, the form binds the type
''' combo to the shared MainDs "TableType" table and applies the user's rights. It then either
''' clears the fields for a new record or reads the record given by RecordId and fills FormDs
''' "ColumnInfo" for the grid. Saving validates the name, checks that it is unique, and inserts or
''' updates through m_Table, then clears IsNew so later saves update. Column actions open child
''' dialogs keyed by the id shown in lblId, reload the grid when the child reports a change, and set
''' IsChange so the caller knows something was saved.
''' </summary>
Public Class FrmTableEdit

    ''' <summary>
    ''' 是否新建记录
    ''' </summary>
    ''' <remarks></remarks>
    Friend IsNew As Boolean

    ''' <summary>
    ''' 数据是否改变
    ''' </summary>
    ''' <remarks></remarks>
    Friend IsChange As Boolean

    ''' <summary>
    ''' 表操作对象
    ''' </summary>
    ''' <remarks></remarks>
    Friend m_Table As DataDesign.DAL.TableDAL

    ''' <summary>
    ''' 当前编辑的记录ID
    ''' </summary>
    ''' <remarks></remarks>
    Friend RecordId As Integer

    ''' <summary>
    ''' 当前新建记录所属类型Id,非新建记录使用此参数
    ''' </summary>
    ''' <remarks></remarks>
    Friend TableTypeId As Integer

    ''' <summary>
    ''' 主数据集(全部表信息数据)
    ''' </summary>
    ''' <remarks></remarks>
    Private MainDs As DataSet = My.Application.MainDS

    ''' <summary>
    ''' 窗体内部使用数据集
    ''' </summary>
    ''' <remarks></remarks>
    Private FormDs As New DataSet

    ''' <summary>
    ''' 表类型字典
    ''' </summary>
    ''' <remarks></remarks>
    Private dvTableType As DataView

    Private Sub FrmTableEdit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        '禁用自动生成的数据列
        Me.dgvColumnInfo.AutoGenerateColumns = False

        '实例化全局数据表访问对象
        If (m_Table Is Nothing) Then
            m_Table = New DAL.TableDAL(My.Application.ServerDataInfo)
        End If

        '刷新(或载入)表类型表
        My.Application.TableTypeRefresh("TableType", MainDs, True)

        '创建TableType字典视图
        dvTableType = New DataView(MainDs.Tables("TableType"))
        ' The display and value members are set before DataSource, so SelectedValue later matches
        ' TypeId values rather than whole rows.
        Me.cmbTableType.DisplayMember = "TypeName"
        Me.cmbTableType.ValueMember = "TypeId"
        Me.cmbTableType.DataSource = dvTableType

        ' Rights are applied first, so a read-only user keeps the column toolbar hidden even
        ' though LoadRecord enables it.
        SetRight()
        If IsNew Then
            ' Remote import needs a saved table id, and a new record has none until its first save
            ' re-enables this button.
            Me.btnImportColumn_R.Enabled = False
            NewRecord()
        Else
            LoadRecord(Me.RecordId)
        End If
    End Sub

    ''' <summary>
    ''' 检查当前用户的操作权限是否能编辑
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetRight()
        ' The rights string is searched for the markers "|R0" and "|R1"; with neither present, for
        ' example a value holding only "|R2", saving is disabled and the column toolbar is hidden,
        ' leaving the form read-only.
        If My.Application.CurrentOperator.OperatorRight.Contains("|R0") = False AndAlso My.Application.CurrentOperator.OperatorRight.Contains("|R1") = False Then
            Me.tsSave.Enabled = False
            Me.tsColumn.Visible = False
        End If
    End Sub

#Region "一般方法"
    ''' <summary>
    ''' 加载记录并显示
    ''' </summary>
    ''' <param name="intRecordId"></param>
    ''' <remarks></remarks>
    Private Sub LoadRecord(ByVal intRecordId As Integer)
        ' Ids below 1 are rejected, which covers a caller that never set RecordId and left the
        ' default 0.
        If intRecordId < 1 Then
            MsgBox("您要编辑的记录ID有错误！ID: " & intRecordId.ToString, MsgBoxStyle.Exclamation, "出错了")
            Me.Close()
            Exit Sub
        End If
        Dim t As New Model.TableInfo
        Try
            ' GetByKey fills t in place, and a False result means no record could be read for that
            ' id.
            If m_Table.GetByKey(t, intRecordId) = False Then
                MsgBox("记录ID:" & intRecordId & " 数据读取错误!", MsgBoxStyle.Exclamation, "出错了")
                Me.Close()
                Exit Sub
            End If

            ' 将数据显示到控件中
            With t
                Me.lblId.Text = .TableID.ToString
                Me.cmbTableType.SelectedValue = .TypeID
                Me.txtTableName.Text = .TableName
                Me.txtTableDesc.Text = .TableDesc
                Me.txtNote.Text = .Note
            End With
            ' Clearing IsNew makes the next SaveRecord take the update path and check uniqueness
            ' against this id.
            Me.IsNew = False
            Me.tsColumn.Enabled = True
            Me.cmbTableType.Focus()

            '载入列表
            If LoadColumn(intRecordId) = False Then
                MsgBox("读取表记录ID:" & intRecordId & " 的列数据错误!", MsgBoxStyle.Exclamation, "出错了")
                Me.Close()
                Exit Sub
            End If

            '绑定列详细信息到界面
            dgvColumnInfo.DataSource = FormDs.Tables("ColumnInfo")

        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' 加载表列信息到窗体
    ''' </summary>
    ''' <param name="intTableId"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function LoadColumn(ByVal intTableId As Integer) As Boolean
        Dim blnR As Boolean = False
        Try
            ' GetColumns fills FormDs "ColumnInfo" with the columns of the given table; the grid
            ' is bound only the first time, and later reloads reuse that binding.
            blnR = m_Table.GetColumns(FormDs, "ColumnInfo", intTableId, True)
            If blnR AndAlso (dgvColumnInfo.DataSource Is Nothing) Then
                dgvColumnInfo.DataSource = FormDs.Tables("ColumnInfo")
            End If
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
        ' The result is False both when the read fails and when an exception was shown.
        Return blnR
    End Function

    ''' <summary>
    ''' 新建一条记录
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NewRecord()
        Me.IsNew = True

        ' An empty lblId marks an unsaved record, and the column actions that parse it are kept
        ' out of reach by disabling tsColumn below.
        Me.lblId.Text = ""
        ' A positive TableTypeId preselects that type, for example when the form is opened from a
        ' type node; otherwise the combo starts with nothing selected.
        If TableTypeId > 0 Then
            Me.cmbTableType.SelectedValue = Me.TableTypeId
        Else
            Me.cmbTableType.SelectedIndex = -1
        End If
        Me.txtTableName.Text = ""
        Me.txtTableDesc.Text = ""
        Me.txtNote.Text = ""

        Me.tsColumn.Enabled = False
        Me.cmbTableType.Focus()
    End Sub

    ''' <summary>
    ''' 保存当前更改
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SaveRecord() As Boolean
        Dim blnResult As Boolean = False 'ok?
        Try
            'Check Name                
            If Me.txtTableName.Text.Length < 1 Then
                MsgBox("请输入数据表的名称。", MsgBoxStyle.Information, "操作提示")
                Me.txtTableName.Focus()
                Exit Try
            End If
            ' In a double-byte default code page, any non-ASCII character takes more than one
            ' byte. A name such as "表A" has 2 characters but more than 2 bytes and is refused,
            ' while a plain ASCII name gives equal counts.
            If System.Text.Encoding.Default.GetBytes(Me.txtTableName.Text).Length > Me.txtTableName.Text.Length Then
                MsgBox("数据表名称不能包含有中文或全角符号。", MsgBoxStyle.Information, "操作提示")
                Me.txtTableName.Focus()
                Exit Try
            End If


            'Check unique
            If IsNew Then                     'Insert
                If m_Table.ExistsTableName(Me.txtTableName.Text) Then
                    MsgBox("数据表名:" & Me.txtTableName.Text & " 已经存在。", MsgBoxStyle.Information, "信息提示")
                    Me.txtTableName.Focus()
                    Exit Try
                End If
            Else                            'Update
                ' For an update, the current id is passed so that the record's own unchanged name
                ' does not count as a duplicate.
                If m_Table.ExistsTableName(Me.txtTableName.Text, CInt(Me.lblId.Text)) Then
                    MsgBox("数据表名:" & Me.txtTableName.Text & " 已经存在。", MsgBoxStyle.Information, "信息提示")
                    Me.txtTableName.Focus()
                    Exit Try
                End If
            End If

            Dim CurTable As New DataDesign.Model.TableInfo 'Create entity
            With CurTable
                '                                                  Load control's value
                If IsNew Then   'Load Identity
                    ' A new id is taken before the insert, and a value below 1 is treated as
                    ' failure.
                    .TableID = m_Table.NewId()
                    If .TableID < 1 Then
                        MsgBox("获取表Id失败。", MsgBoxStyle.Exclamation, "出错了")
                        Exit Try
                    End If
                Else            'Load primary key
                    .TableID = Integer.Parse(Me.lblId.Text)
                End If

                ' With nothing selected, SelectedValue is Nothing, and CInt turns that into 0.
                .TypeID = CInt(Me.cmbTableType.SelectedValue)
                .TableName = Me.txtTableName.Text
                .TableDesc = Me.txtTableDesc.Text
                .Note = Me.txtNote.Text

                '                                   Update or Create new record
                If IsNew Then 'Insert
                    If m_Table.Insert(CurTable) = False Then
                        MsgBox("创建数据记录失败！", MsgBoxStyle.Exclamation, "出错了")
                        Exit Try
                    End If
                    ' Showing the new id matters because every column action and the remote import
                    ' read the table id from lblId.
                    Me.lblId.Text = CurTable.TableID.ToString         '显示Id
                    ' The column editor takes the column's table from MainDs, so the new table is
                    ' loaded there before any column is added to it.
                    My.Application.TableRefresh("TableInfo", MainDs, True)
                Else    'Update
                    If m_Table.Update(CurTable) = False Then
                        MsgBox("更新数据记录失败！", MsgBoxStyle.Exclamation, "出错了")
                        Exit Try
                    End If
                End If

                ' After any successful save the record counts as existing: the next save updates,
                ' the caller sees IsChange, and remote import becomes usable.
                blnResult = True                                  'Set flag
                IsNew = False
                Me.IsChange = True
                Me.btnImportColumn_R.Enabled = True
            End With
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
        Return blnResult
    End Function


    ''' <summary>
    ''' 新建列信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub NewColumn()
        Dim frmColumnEdit As New FrmColumnEdit
        Try
            With frmColumnEdit
                .IsNew = True
                ' An empty lblId would make the parse throw, which the Catch below reports through
                ' ShowError.
                .TableId = Integer.Parse(lblId.Text)
                .ShowDialog()
                ' The child sets IsChange only when it stored something, so the grid is reloaded
                ' only then.
                If .IsChange Then
                    LoadColumn(CType(lblId.Text, Integer))
                End If
            End With
        Catch ex As Exception
            My.Application.ShowError(ex)
        Finally
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' explicitly.
            If (frmColumnEdit IsNot Nothing) Then
                frmColumnEdit.Dispose()
                frmColumnEdit = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 编辑当前选择列信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EditColumn()
        If dgvColumnInfo.CurrentCell Is Nothing Then Exit Sub

        '获取当前选择的Id
        Dim id As Integer = Integer.Parse(CStr(dgvColumnInfo.Rows(dgvColumnInfo.CurrentCell.RowIndex).Cells("gcColumnId").Value))
        Dim frmColumnEdit As New FrmColumnEdit
        Try
            With frmColumnEdit
                '                             载入并显示数据
                .IsNew = False
                .TableId = Integer.Parse(Me.lblId.Text)
                .RecordId = id

                .ShowDialog()
                If .IsChange Then
                    '                            改变了，更新显示
                    m_Table.GetColumns(FormDs, "ColumnInfo", CType(Me.lblId.Text, Integer), True)
                End If
            End With
        Catch ex As Exception
            My.Application.ShowError(ex)
        Finally
            If (frmColumnEdit IsNot Nothing) Then
                frmColumnEdit.Dispose()
                frmColumnEdit = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 复制并新建列信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CopyColumn()
        If dgvColumnInfo.CurrentCell Is Nothing Then Exit Sub

        '                                获取当前选择的Id
        Dim id As Integer = Integer.Parse(CStr(dgvColumnInfo.Rows(dgvColumnInfo.CurrentCell.RowIndex).Cells("gcColumnId").Value))
        Dim frmColumnEdit As New FrmColumnEdit
        ' Rows.Find looks the row up by the table's primary key; if the row is not in memory, no
        ' copy dialog is opened.
        Dim drC As DataRow = FormDs.Tables("ColumnInfo").Rows.Find(id)
        If drC Is Nothing Then Exit Sub

        Try
            With frmColumnEdit
                .IsNew = False
                ' The child gets the source column's id with IsCopy set, and the form reloads the
                ' list afterwards if the child reports a change.
                .IsCopy = True
                .TableId = Integer.Parse(Me.lblId.Text)
                .RecordId = id

                .ShowDialog()
                If .IsChange Then
                    LoadColumn(CType(lblId.Text, Integer))
                End If
            End With
        Catch ex As Exception
            My.Application.ShowError(ex)
        Finally
            If (frmColumnEdit IsNot Nothing) Then
                frmColumnEdit.Dispose()
                frmColumnEdit = Nothing
            End If

        End Try
    End Sub

    ''' <summary>
    ''' 从本地导入列信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ImportColumn_L()
        Dim frmLocalImport As New FrmLocalImport
        Try
            With frmLocalImport
                .TableId = Integer.Parse(Me.lblId.Text)
                ' IsImport is cleared before the dialog opens, so only an import made inside the
                ' dialog sets it and triggers the reload.
                .IsImport = False
                .ShowDialog()
                If .IsImport Then
                    LoadColumn(CType(Me.lblId.Text, Integer))
                End If
            End With
        Catch ex As Exception
            My.Application.ShowError(ex)
        Finally
            If (frmLocalImport IsNot Nothing) Then
                frmLocalImport.Dispose()
                frmLocalImport = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 删除列信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub DeleteColumn()
        If dgvColumnInfo.CurrentCell Is Nothing Then Exit Sub

        '获取当前选择的Id
        Dim id As Integer = Integer.Parse(CStr(dgvColumnInfo.Rows(dgvColumnInfo.CurrentCell.RowIndex).Cells("gcColumnId").Value))
        Dim name As String = dgvColumnInfo.Rows(dgvColumnInfo.CurrentCell.RowIndex).Cells("gcColumnName").Value.ToString()

        ' The prompt shows the id and the name on separate lines through CR LF, and any answer
        ' other than OK cancels the delete.
        If MsgBox("您真的要删除这个资料吗？" & Chr(13) & Chr(10) & "编号:" & id.ToString() & Chr(13) & Chr(10) & "名称:" & name, MsgBoxStyle.OkCancel Or MsgBoxStyle.Question, "请确认") <> MsgBoxResult.Ok Then Exit Sub

        Dim m_Column As New DAL.ColumnInfoDAL(My.Application.ServerDataInfo)
        Try
            ' The database row is deleted first; the in-memory row is removed only after that
            ' succeeds, so the grid never drops a column that still exists.
            If m_Column.Delete(id) = False Then
                MsgBox("删除操作失败！", MsgBoxStyle.Exclamation, "出错了")
                Exit Try
            End If

            '删除内存数据
            Dim drC As DataRow = FormDs.Tables("ColumnInfo").Rows.Find(id)
            If drC IsNot Nothing Then
                FormDs.Tables("ColumnInfo").Rows.Remove(drC)
                drC = Nothing
            End If
        Catch ex As Exception
            My.Application.ShowError(ex)
        Finally
            m_Column = Nothing
        End Try
    End Sub

#End Region

#Region "事件函数"

    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If SaveRecord() = True Then
            MsgBox("数据保存成功.", MsgBoxStyle.Information, "信息提示")
            ' With "save and new" checked, the form is cleared for another record, and NewRecord
            ' keeps the TableTypeId preselection. Otherwise the column toolbar opens now that the
            ' table has an id.
            If Me.chkSaveNew.Checked Then
                NewRecord()
            Else
                Me.tsColumn.Enabled = True
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnNewColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewColumn.Click
        NewColumn()
    End Sub

    Private Sub btnEditColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditColumn.Click
        EditColumn()
    End Sub

    Private Sub btnDeleteColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteColumn.Click
        DeleteColumn()
    End Sub

    ''' <summary>
    ''' A double click on any cell edits the row holding the current cell.
    ''' </summary>
    Private Sub dgvColumnInfo_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvColumnInfo.CellDoubleClick
        EditColumn()
    End Sub

    Private Sub btnCopyColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCopyColumn.Click
        CopyColumn()
    End Sub

    Private Sub btnImportColumn_L_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportColumn_L.Click
        ImportColumn_L()
    End Sub

    Private Sub btnImportColumn_R_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImportColumn_R.Click
        Dim frmTableList As New FrmGetTableList
        frmTableList.SelectMode = FrmGetTableList.SelectModeEunm.FromDB
        ' Passing through CInt first normalises the id text, so for example " 12" reaches the
        ' dialog as "12".
        frmTableList.TableId = CType(CInt(lblId.Text), String)
        frmTableList.ShowDialog()
        frmTableList.Dispose()
        ' This dialog gives back no change flag, so the columns are always reloaded after it
        ' closes.
        If LoadColumn(CType(lblId.Text, Integer)) = False Then
            MsgBox("读取表记录ID:" & lblId.Text & " 的列数据错误!", MsgBoxStyle.Exclamation, "出错了")
        End If
    End Sub

#End Region
End Class
