' Edits one column definition belonging to a table. Load checks TableId, creates the data access
' objects if the caller did not set them, makes sure the shared TableInfo and DataType tables
' exist in the application data set, and binds the combo boxes. It then either clears the form for
' a new column or reads the column named by RecordId. Choosing a data type runs SetDataType, which
' replaces the length ranges, defaults and enabled flags. Choosing a foreign table runs
' LoadFColumn, which fills the foreign column list from the form's own data set. Saving validates
' the input, checks that the name is unique in the chosen table, inserts or updates the row, and
' raises IsChange so the caller can tell that something was written.
Imports DataDesign.Model
Public Class FrmColumnEdit
    '是否新录入
    Friend IsNew As Boolean
    '是否复制
    Friend IsCopy As Boolean
    '是否更改
    Friend IsChange As Boolean
    ''' <summary>
    ''' Column data access object. The caller may set it before the form loads; otherwise Load
    ''' builds one from the server connection info.
    ''' </summary>
    Friend m_Column As DataDesign.DAL.ColumnInfoDAL
    Friend m_DataType As DataDesign.DAL.DataTypeDAL
    ''' <summary>
    ''' Id of the column to read when IsNew is False. LoadRecord rejects values below 1 and closes
    ''' the form.
    ''' </summary>
    Friend RecordId As Integer
    '所属表Id
    Friend TableId As Integer
    '主数据集
    Dim MainDs As DataSet = My.Application.MainDS
    '窗体数据集
    Dim FormDs As New DataSet
    '数据类型数据集
    Dim dvTableType As System.Data.DataView
    ''' <summary>
    ''' True only while LoadRecord fills the controls. SetDataType checks it so that the stored
    ''' identity start and step are not reset to 1 during loading.
    ''' </summary>
    Dim IsLoad As Boolean = False
    ''' <summary>
    ''' dvTable1 lists every table for cmbTable. dvTable2 is a second view, so the row filter it
    ''' carries leaves the first list whole.
    ''' </summary>
    Dim dvTable1 As DataView
    Dim dvTable2 As DataView
    ''' <summary>
    ''' TableId is checked before any binding, so an invalid id closes the form without touching the
    ''' shared data set.
    ''' </summary>
    Private Sub FrmColumnEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        If TableId < 1 Then
            MsgBox("您选定列所属的表Id: " & TableId.ToString & " 不正确！", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
            Me.Close()
            Exit Sub
        End If
        Me.dgvFColumns.AutoGenerateColumns = False
        If m_Column Is Nothing Then
            m_Column = New DataDesign.DAL.ColumnInfoDAL(My.Application.ServerDataInfo)
        End If
        If m_DataType Is Nothing Then
            m_DataType = New DataDesign.DAL.DataTypeDAL(My.Application.ServerDataInfo)
        End If
        If MainDs.Tables.Contains("TableInfo") = False Then
            Call My.Application.TableRefresh("TableInfo", MainDs, True)
        End If
        If MainDs.Tables.Contains("DataType") = False Then
            Call My.Application.DataTypeRefresh("DataType", MainDs, True)
        End If
        dvTable1 = New DataView(MainDs.Tables("TableInfo"))
        dvTable2 = New DataView(MainDs.Tables("TableInfo"))
        Me.cmbTable.DisplayMember = "TableName"
        Me.cmbTable.ValueMember = "TableId"
        Me.cmbTable.DataSource = dvTable1
        Me.cmbTable.SelectedValue = TableId
        ' For TableId 5 the filter is "TableId<>5", so the foreign table list leaves out the table
        ' being edited.
        dvTable2.RowFilter = "TableId<>" & TableId.ToString
        Me.cmbFTableId.DisplayMember = "TableName"
        Me.cmbFTableId.ValueMember = "TableId"
        Me.cmbFTableId.DataSource = dvTable2
        Me.cmbFColumnId.DisplayMember = "ColumnName"
        Me.cmbFColumnId.ValueMember = "ColumnId"
        ' Clears the first item that binding selects automatically. A change of foreign table
        ' while the foreign key box is unchecked makes LoadFColumn return without loading
        ' anything.
        Me.cmbFTableId.SelectedIndex = -1
        '数据类型
        Me.cmbDataType.DisplayMember = "TypeName"
        Me.cmbDataType.ValueMember = "RecordId"
        Me.cmbDataType.DataSource = New DataView(MainDs.Tables("DataType"))
        '设置权限
        Call SetRight()
        If IsNew = True Then
            Call NewRecord()
        Else
            Call LoadRecord(RecordId)
        End If
    End Sub
    ''' <summary>
    ''' Disables only tsSave, and only when the operator's right text contains neither "|R0" nor
    ''' "|R1". Either marker alone leaves it enabled.
    ''' </summary>
    Private Sub SetRight()
        If My.Application.CurrentOperator.OperatorRight.Contains("|R0") = False _
            AndAlso My.Application.CurrentOperator.OperatorRight.Contains("|R1") = False Then
            Me.tsSave.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Reads the row by key into a fresh ColumnInfo. If the id is invalid or the read fails, the
    ''' form shows a message and closes.
    ''' </summary>
    Private Sub LoadRecord(ByVal intRecordId As Integer)
        Dim Record As ColumnInfo
        If intRecordId < 1 Then
            MsgBox("您要读取的记录ID有错误！ID: " & intRecordId.ToString, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
            Me.Close()
            Exit Sub
        End If
        Record = New ColumnInfo
        Try
            If m_Column.GetByKey(Record, intRecordId) = False Then
                MsgBox("记录ID:" & intRecordId & " 数据读取错误!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Me.Close()
                Exit Sub
            End If
            '置与Load处理的标志
            IsLoad = True
            With Record
                Me.lblId.Text = .ColumnId
                Me.txtColumnName.Text = .ColumnName
                Me.txtColumnDesc.Text = .ColumnDesc
                ' Set the data type before the three lengths. SetDataType replaces their ranges
                ' and values with the type's defaults, and the stored lengths must then fall
                ' inside those ranges, or the Value assignment throws. The list's values are
                ' Integers and DataType holds the id as text, which Mono's combo box does not match.
                Me.cmbDataType.SelectedValue = CInt(.DataType)
                Me.numDataLen.Value = .DataLen
                Me.numDataPLen.Value = .DataPLen
                Me.numDataDecLen.Value = .DataDecLen
                ' Order matters below. chkIsFKey is set before cmbFTableId, so the foreign table
                ' change fires LoadFColumn while the box is already checked. That fills
                ' cmbFColumnId before ForeignColumn is selected from it.
                Me.cmbTable.SelectedValue = .TableId
                Me.txtDefaultValue.Text = .DefaultValue
                Me.chkIsFKey.Checked = .IsFKey
                Me.cmbFTableId.SelectedValue = .ForeignTable
                Me.cmbFColumnId.SelectedValue = .ForeignColumn
                ' Set explicitly after the values, so the enabled state follows the stored IsFKey
                ' flag and not whatever SetDataType decided for the type.
                Me.cmbFTableId.Enabled = .IsFKey
                Me.cmbFColumnId.Enabled = .IsFKey
                Me.txtNote.Text = .Note
                Me.chkIsKey.Checked = .IsKey
                Me.chkIsIndex.Checked = .IsIndex
                Me.chkAllowNull.Checked = .AllowNull
                Me.chkIsUnIQue.Checked = .IsUnIQue
                Me.chkIsIdentity.Checked = .IsIdentity
                Me.numIdStart.Value = .IdStart
                Me.numStepLen.Value = .StepLen
                ' Applied after the data type was chosen, so the stored IsIdentity flag, not the
                ' type's AllowIdentity, decides whether the identity fields show.
                Me.lblIdStart.Visible = .IsIdentity
                Me.lblStepLen.Visible = .IsIdentity
                Me.numIdStart.Visible = .IsIdentity
                Me.numStepLen.Visible = .IsIdentity
                ' Copy mode loads an existing column's values but turns the form into a new
                ' record. Blanking the id makes SaveRecord fetch a fresh id and run the new-name
                ' check.
                If IsCopy = True Then
                    IsCopy = False
                    IsNew = True
                    Me.lblId.Text = ""
                Else
                    IsNew = False
                End If
                Me.txtColumnName.Focus()
            End With
            IsLoad = False
        Catch ex As Exception
            Call My.Application.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' Clears the fields for a new column in TableId. The data type and its three lengths are left
    ''' untouched, so they keep the values SetDataType last applied. Both Load and a save with
    ''' chkSaveNew checked use this.
    ''' </summary>
    Private Sub NewRecord()
        Me.lblId.Text = ""
        Me.txtColumnName.Text = ""
        Me.txtColumnDesc.Text = ""
        Me.cmbTable.SelectedValue = TableId
        Me.txtDefaultValue.Text = ""
        Me.chkIsFKey.Checked = False
        Me.cmbFTableId.SelectedIndex = -1
        Me.cmbFColumnId.SelectedIndex = -1
        Me.cmbFTableId.Enabled = False
        Me.cmbFColumnId.Enabled = False
        Me.txtNote.Text = ""
        Me.chkIsKey.Checked = False
        Me.chkIsIndex.Checked = False
        Me.chkAllowNull.Checked = False
        Me.chkIsUnIQue.Checked = False
        Me.chkIsIdentity.Checked = False
        Me.numIdStart.Value = 1
        Me.numStepLen.Value = 1
        Me.lblIdStart.Visible = False
        Me.lblStepLen.Visible = False
        Me.numIdStart.Visible = False
        Me.numStepLen.Visible = False
        IsNew = True
        Me.txtColumnName.Focus()
    End Sub
    ''' <summary>
    ''' Returns True only after the row is written. Every validation, uniqueness or data access
    ''' failure shows a message and returns False, leaving the form as it was. Exceptions are shown
    ''' and also give False.
    ''' </summary>
    Private Function SaveRecord() As Boolean
        Dim Record As ColumnInfo
        SaveRecord = False
        Try
            If CheckData() = False Then
                Exit Function
            End If
            '载入检查存在唯一性
            If IsNew = True Then
                ' A new column is checked by table and name alone.
                If m_Column.ExistsColumnName(CInt(Me.cmbTable.SelectedValue), txtColumnName.Text) = True Then
                    MsgBox("列名:" & txtColumnName.Text & " 在当前表已经存在。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "信息提示")
                    Me.txtColumnName.Focus()
                    Exit Function
                End If
            Else
                ' An existing column also passes its own id from lblId as a third argument.
                If m_Column.ExistsColumnName(CInt(Me.cmbTable.SelectedValue), txtColumnName.Text, CInt(Me.lblId.Text)) = True Then
                    MsgBox("列名:" & txtColumnName.Text & " 在当前表已经存在。", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "信息提示")
                    Me.txtColumnName.Focus()
                    Exit Function
                End If
            End If
            Record = New ColumnInfo
            '将数据添加到记录对象中
            With Record
                If IsNew = True Then
                    ' NewId is fetched only after all checks pass, and an id below 1 stops the
                    ' save before any insert.
                    .ColumnId = m_Column.NewId
                    If .ColumnId < 1 Then
                        MsgBox("获取列Id失败。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                        Exit Function
                    End If
                Else
                    .ColumnId = Integer.Parse(Me.lblId.Text)
                End If

                .ColumnName = Me.txtColumnName.Text
                .ColumnDesc = Me.txtColumnDesc.Text
                ' The selected value is the DataType row's RecordId, which is the same value
                ' LoadRecord selects by.
                .DataType = Me.cmbDataType.SelectedValue
                .DataLen = Convert.ToInt32(Me.numDataLen.Value)
                .DataPLen = Convert.ToInt32(Me.numDataPLen.Value)
                .DataDecLen = Convert.ToInt32(Me.numDataDecLen.Value)
                .TableId = CInt(Me.cmbTable.SelectedValue)
                .DefaultValue = Me.txtDefaultValue.Text
                .IsFKey = Me.chkIsFKey.Checked
                ' With nothing selected, SelectedValue is Nothing and CInt(Nothing) is 0. A column
                ' without a foreign key therefore stores 0 for both the foreign table and the
                ' foreign column.
                .ForeignTable = CInt(Me.cmbFTableId.SelectedValue)
                .ForeignColumn = CInt(Me.cmbFColumnId.SelectedValue)
                .Note = Me.txtNote.Text
                .IsKey = Me.chkIsKey.Checked
                .IsIndex = Me.chkIsIndex.Checked
                .AllowNull = Me.chkAllowNull.Checked
                .IsUnIQue = Me.chkIsUnIQue.Checked
                .IsIdentity = Me.chkIsIdentity.Checked
                .IdStart = Convert.ToInt32(Me.numIdStart.Value)
                .StepLen = Convert.ToInt32(Me.numStepLen.Value)
            End With
            If IsNew = True Then
                If m_Column.Insert(Record) = False Then
                    MsgBox("创建数据记录失败！", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                    Exit Function
                End If
                ' Showing the new id, together with IsNew being set to False below, makes a second
                ' save on the same form update this row instead of inserting another.
                Me.lblId.Text = Record.ColumnId.ToString
            Else
                If m_Column.Update(Record) = False Then
                    MsgBox("创建数据记录失败！", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                    Exit Function
                End If
            End If
            SaveRecord = True
            IsNew = False
            ' Once any save succeeds this stays True for the form's lifetime, whatever later saves
            ' do.
            IsChange = True
        Catch ex As Exception
            Call My.Application.ShowError(ex)
        End Try
    End Function
    Dim dvFCloumn1 As DataView
    Dim dvFCloumn2 As DataView
    ''' <summary>
    ''' Loads the chosen table's columns into the form's ColumnInfo table, and only while the
    ''' foreign key box is checked and the id is 1 or more. The combo and the grid get separate
    ''' views, so moving through one does not move the current row of the other.
    ''' </summary>
    Private Sub LoadFColumn(ByVal intTableId As Integer)
        Try
            If Me.chkIsFKey.Checked = False Then
                Exit Sub
            End If
            If intTableId < 1 Then
                Exit Sub
            End If
            If m_Column.GetByTableId(FormDs, "ColumnInfo", intTableId, True) = False Then
                MsgBox("获取表:" & intTableId.ToString & " 的列信息失败!", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
                Exit Sub
            End If
            dvFCloumn1 = New DataView(FormDs.Tables("ColumnInfo"))
            dvFCloumn2 = New DataView(FormDs.Tables("ColumnInfo"))
            Me.cmbFColumnId.DataSource = dvFCloumn1
            Me.dgvFColumns.DataSource = dvFCloumn2
        Catch ex As Exception
            Call My.Application.ShowError(ex)
        End Try
    End Sub
    ''' <summary>
    ''' 根据选择的数据类型设置相关的控件
    ''' </summary>
    Private Sub SetDataType()
        ' Looks up the selected type with Rows.Find, which needs a primary key on the DataType
        ' table. It returns quietly when there is no selection, no row or no model.
        Dim Value As Object = Me.cmbDataType.SelectedValue
        Dim tmpRow As DataRow = Nothing
        Dim DataType As DataType = Nothing
        If Value Is Nothing Then
            Exit Sub
        End If
        tmpRow = MainDs.Tables("DataType").Rows.Find(Value)
        If tmpRow Is Nothing Then
            Exit Sub
        End If
        DataType = My.Application.GetDataTypeModel(tmpRow)
        If DataType Is Nothing Then
            Exit Sub
        End If
        With DataType
            ' Each length sets its maximum, then its minimum, then its value. The type's default
            ' must lie inside its own range, or the NumericUpDown value assignment throws.
            Me.numDataLen.Maximum = .Max_Len
            Me.numDataLen.Minimum = .Min_Len
            Me.numDataLen.Value = .D_Len
            Me.numDataLen.Enabled = .AllowLen
            Me.numDataPLen.Maximum = .Max_Plen
            Me.numDataPLen.Minimum = .Min_Plen
            Me.numDataPLen.Value = .D_PLen
            ' The precision box is editable only when the type allows a precision above 0. For
            ' example, a type with Max_Plen 0 leaves it disabled.
            Me.numDataPLen.Enabled = IIf(.Max_Plen = 0, False, True)
            Me.numDataDecLen.Maximum = .Max_DecLen
            Me.numDataDecLen.Minimum = .Min_DecLen
            Me.numDataDecLen.Value = .D_DecLen
            Me.numDataDecLen.Enabled = .AllowDec
            Me.chkIsIdentity.Enabled = .AllowIdentity
            ' The identity fields show whenever the type allows identity, even if chkIsIdentity is
            ' unchecked. After that, the checkbox handler shows or hides them on each change.
            Me.lblIdStart.Visible = .AllowIdentity
            Me.lblStepLen.Visible = .AllowIdentity
            Me.numIdStart.Visible = .AllowIdentity
            Me.numStepLen.Visible = .AllowIdentity
            Me.chkIsKey.Enabled = .AllowKey
            Me.chkIsIndex.Enabled = .AllowIndex
            Me.chkIsUnIQue.Enabled = .AllowUnIQue
            Me.chkIsFKey.Enabled = .AllowKey
            ' The foreign key combos need both a key-capable type and a checked foreign key box.
            Me.cmbFTableId.Enabled = .AllowKey AndAlso Me.chkIsFKey.Checked
            Me.cmbFColumnId.Enabled = .AllowKey AndAlso Me.chkIsFKey.Checked
            ' A change of type made by the user resets identity start and step to 1. During
            ' LoadRecord the stored values are kept.
            If IsLoad = False Then
                Me.numIdStart.Value = 1
                Me.numStepLen.Value = 1
            End If
        End With
    End Sub
    ''' <summary>
    ''' Checks only that a name was typed and a data type is selected. Name uniqueness is checked
    ''' afterwards in SaveRecord.
    ''' </summary>
    Private Function CheckData() As Boolean
        CheckData = False
        Try
            '检查数据数据的完整性
            If Me.txtColumnName.Text.Length < 1 Then
                MsgBox("请输入列的名称.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "操作提示")
                Me.txtColumnName.Focus()
                Exit Function
            End If
            If Me.cmbDataType.SelectedValue Is Nothing Then
                MsgBox("请选择列的数据类型.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "操作提示")
                Me.cmbDataType.Focus()
                Exit Function
            End If
            CheckData = True
        Catch ex As Exception
            Call My.Application.ShowError(ex)
        End Try
    End Function
    ''' <summary>
    ''' After a successful save, the form either clears itself for another new column in the same
    ''' table or closes. A failed save leaves it open as it was.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If SaveRecord() = True Then
            MsgBox("数据保存成功.", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "信息提示")
            If chkSaveNew.Checked = True Then
                Call NewRecord()
            Else
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' A key column cannot allow nulls. Checking the key box clears and locks AllowNull. Unchecking
    ''' it unlocks AllowNull but leaves it unchecked.
    ''' </summary>
    Private Sub chkIsKey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIsKey.CheckedChanged
        If Me.chkIsKey.Checked = True Then
            Me.chkAllowNull.Checked = False
            Me.chkAllowNull.Enabled = False
        Else
            Me.chkAllowNull.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Checking the box only enables the combos; columns load once a foreign table is picked.
    ''' Unchecking clears both selections and empties the loaded column rows, so the combo and grid
    ''' views bound to them go empty.
    ''' </summary>
    Private Sub chkIsFKey_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIsFKey.CheckedChanged
        If Me.chkIsFKey.Checked = True Then
            Me.cmbFTableId.Enabled = True
            Me.cmbFColumnId.Enabled = True
        Else
            Me.cmbFTableId.SelectedIndex = -1
            Me.cmbFColumnId.SelectedIndex = -1
            Me.cmbFTableId.Enabled = False
            Me.cmbFColumnId.Enabled = False
            If FormDs.Tables.Contains("ColumnInfo") = True Then
                FormDs.Tables("ColumnInfo").Rows.Clear()
            End If
        End If
    End Sub

    Private Sub cmbFTableId_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbFTableId.SelectedValueChanged
        ' When no table is selected, SelectedValue is Nothing and arrives as 0, which LoadFColumn
        ' rejects as below 1.
        Call LoadFColumn(Me.cmbFTableId.SelectedValue)
    End Sub

    Private Sub chkIsIdentity_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkIsIdentity.CheckedChanged
        If Me.chkIsIdentity.Checked = True Then
            Me.lblIdStart.Visible = True
            Me.lblStepLen.Visible = True
            Me.numIdStart.Visible = True
            Me.numStepLen.Visible = True
        Else
            Me.lblIdStart.Visible = False
            Me.lblStepLen.Visible = False
            Me.numIdStart.Visible = False
            Me.numStepLen.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' Every change of type, including the one made in LoadRecord, reapplies the type's ranges and
    ''' defaults.
    ''' </summary>
    Private Sub cmbDataType_SelectedValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDataType.SelectedValueChanged
        Call SetDataType()
    End Sub
End Class
