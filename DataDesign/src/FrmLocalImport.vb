' Copies column definitions from another table into the table identified by TableId. On load, the
' combo box lists every table in the shared TableInfo data except the target. Choosing a table
' loads its columns into FormDs through ColumnInfoDAL and shows them in a grid with a selection
' checkbox. Import walks the checked grid rows, finds each source row in FormDs and inserts a copy
' under a new id. Callers set TableId, and optionally m_Column, before showing the form, then read
' IsImport.
Imports DataDesign.Model
Imports DataDesign.DAL

Public Class FrmLocalImport
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Shared application dataset; only its TableInfo table is read here, to fill the combo box.
    ''' </summary>
    Private MainDs As DataSet = My.Application.MainDS
    Private dvTable As DataView
    Private dvColumn As DataView
    ''' <summary>
    ''' Holds the column rows of the currently chosen source table; ImportRecord finds rows here by
    ''' id, so the ColumnInfo table needs a primary key on that id.
    ''' </summary>
    Private FormDs As New DataSet
    Friend m_Column As ColumnInfoDAL

    ''' <summary>
    ''' Stays False unless at least one column was actually inserted.
    ''' </summary>
    Friend IsImport As Boolean
    Friend TableId As Integer

    Private Sub FrmLocalImport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' A DAL supplied by the caller is kept; otherwise one is built from the server info.
        If m_Column Is Nothing Then
            m_Column = New ColumnInfoDAL(My.Application.ServerDataInfo)
        End If
        Me.dgvColumns.AutoGenerateColumns = False

        dvTable = New DataView(MainDs.Tables("TableInfo"))
        ' Keeps a table from importing its own columns, e.g. TableId 5 gives the filter
        ' "TableId<>5".
        dvTable.RowFilter = "TableId<>" & TableId.ToString
        Me.cmbTable.DisplayMember = "TableName"
        Me.cmbTable.ValueMember = "TableId"
        ' DisplayMember and ValueMember are set before DataSource, so any SelectedIndexChanged
        ' raised by binding already yields a table id and not a row view.
        Me.cmbTable.DataSource = dvTable
    End Sub

    Private Sub LoadColumn(ByVal intTableId As Integer)
        Try
            ' Ids below 1, such as the 0 from an empty selection, are ignored.
            If intTableId < 1 Then
                Return
            End If
            ' On failure the grid keeps showing the previous table's columns.
            If Not Me.m_Column.GetByTableId(Me.FormDs, "ColumnInfo", intTableId, True) Then
                MsgBox("获取表:" & intTableId.ToString & " 的列信息失败!", MsgBoxStyle.Exclamation, "出错了")
                Return
            End If
            dvColumn = New DataView(FormDs.Tables("ColumnInfo"))
            Me.dgvColumns.DataSource = dvColumn
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

    Private Sub ImportRecord()
        If dgvColumns.Rows.Count < 1 Then
            Return
        End If
        Dim intId As Integer = -1
        Dim intNewId As Integer = -1
        Dim strName As String = ""
        Dim objNew As New ColumnInfo
        Dim drRow As DataRow = Nothing
        Dim dg As DataGridViewRow
        Try
            ' Commits a checkbox still being edited so the last click is counted.
            Me.dgvColumns.EndEdit()
            For Each dg In Me.dgvColumns.Rows
                If CBool(dg.Cells("IsSelect").Value) Then
                    intId = Integer.Parse(CStr(dg.Cells("gcColumnId").Value))
                    strName = dg.Cells("gcColumnName").Value.ToString
                    ' Columns whose name already exists in the target table are skipped without
                    ' notice.
                    If Not Me.m_Column.ExistsColumnName(Me.TableId, strName) Then
                        intNewId = Me.m_Column.NewId()
                        ' Aborts the remaining rows; columns inserted earlier in this loop stay
                        ' inserted.
                        If intNewId < 1 Then
                            MsgBox("获取新的表Id失败!", MsgBoxStyle.Exclamation, "出错了")
                            Return
                        End If
                        ' A source row that cannot be found is skipped.
                        drRow = Me.FormDs.Tables("ColumnInfo").Rows.Find(intId)
                        If Not drRow Is Nothing Then
                            With objNew
                                .ColumnId = intNewId
                                .ColumnName = drRow("ColumnName").ToString
                                .ColumnDesc = drRow("ColumnDesc").ToString
                                .DataType = drRow("DataType").ToString
                                .DataLen = CInt(drRow("DataLen"))
                                .DataPLen = CInt(drRow("DataPLen"))
                                .DataDecLen = CInt(drRow("DataDecLen"))
                                ' Only the owning table changes; ForeignTable and ForeignColumn
                                ' are copied as they are.
                                .TableId = Me.TableId
                                .DefaultValue = drRow("DefaultValue").ToString
                                .Note = drRow("Note").ToString
                                .IsKey = CBool(drRow("IsKey"))
                                .IsIndex = CBool(drRow("IsIndex"))
                                .AllowNull = CBool(drRow("AllowNull"))
                                .IsUnIQue = CBool(drRow("IsUnIQue"))
                                .IsIdentity = CBool(drRow("IsIdentity"))
                                .IdStart = CInt(drRow("IdStart"))
                                .StepLen = CInt(drRow("StepLen"))
                                .IsFKey = CBool(drRow("IsFKey"))
                                .ForeignTable = CInt(drRow("ForeignTable"))
                                .ForeignColumn = CInt(drRow("ForeignColumn"))
                                .IsNew = True
                            End With
                            ' A failed insert stops the loop and leaves the form open.
                            If Not Me.m_Column.Insert(objNew) Then
                                MsgBox("导入新的列失败!", MsgBoxStyle.Exclamation, "出错了")
                                Return
                            End If
                            Me.IsImport = True
                        End If
                    End If
                End If
            Next
            ' Shown even when nothing was checked or every checked column was skipped.
            MsgBox("您选定的列导入成功！", MsgBoxStyle.Information, "信息提示")

            Me.Close()
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

    Private Sub SelectClearAll(ByVal blnSelect As Boolean)
        If Me.dgvColumns.Rows.Count < 1 Then
            Return
        End If
        Dim dg As DataGridViewRow
        For Each dg In Me.dgvColumns.Rows
            dg.Cells("IsSelect").Value = blnSelect
        Next
        ' Commits the changed cell values so a following import reads them.
        Me.dgvColumns.EndEdit()
    End Sub

    Private Sub cmbTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbTable.SelectedIndexChanged
        ' CInt turns a missing SelectedValue into 0, which LoadColumn ignores.
        Me.LoadColumn(CInt(cmbTable.SelectedValue))
    End Sub

    Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        Me.SelectClearAll(True)
    End Sub

    Private Sub ToolStripButton2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Me.SelectClearAll(False)
    End Sub

    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImport.Click
        Me.ImportRecord()
    End Sub
End Class
