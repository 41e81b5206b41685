' Provides an edit form for one DataType record. On load, it either clears the fields for a new
' record or reads the record with RecordId through the DAL and copies it into the controls. Saving
' checks that a name was entered, builds a DataType from the controls, and calls Insert or Update
' depending on IsNew. IsNew and RecordId must be set before the form loads, and IsChange turns
' True only after a successful save.
Imports DataDesign.DAL

Public Class FrmDataTypeEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Used if assigned before load; otherwise it is built from the application's server data info
    ''' when the form loads.
    ''' </summary>
    Friend m_DAL As DataTypeDAL

    ''' <summary>
    ''' Selects a blank form on load and Insert on save; it is cleared after a record loads or saves
    ''' successfully.
    ''' </summary>
    Friend IsNew As Boolean = False
    ''' <summary>
    ''' Only a successful Insert or Update sets this; nothing in this form resets it to False.
    ''' </summary>
    Friend IsChange As Boolean = False
    ''' <summary>
    ''' Key of the record to load when IsNew is False; it is also copied into the DataType passed to
    ''' Update.
    ''' </summary>
    Friend RecordId As Integer

    '初始化
    Private Sub FrmDataTypeEdit_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' A DAL assigned before loading is kept rather than replaced.
        If m_DAL Is Nothing Then
            m_DAL = New DataTypeDAL(My.Application.ServerDataInfo)
        End If

        If IsNew Then
            NewRecord()
        Else
            LoadRecord(RecordId)
        End If
    End Sub

    '按ID装载记录
    Private Sub LoadRecord(ByVal intId As Integer)
        ' IDs below 1 are rejected before any lookup; for example, an unset RecordId of 0 shows a
        ' warning and closes the form.
        If intId < 1 Then
            MsgBox("您要编辑的记录ID有错误！ID: " & intId.ToString, MsgBoxStyle.Exclamation, "出错了")
            Me.Close()
            Exit Sub
        End If

        Dim o As New DataType
        Try
            ' GetByKey fills o in place; a False result closes the form before any control is
            ' touched.
            If Not m_DAL.GetByKey(o, intId) Then
                MsgBox("记录ID:" & intId & " 数据读取错误!", MsgBoxStyle.Exclamation, "出错了")
                Me.Close()
                Exit Sub
            End If

            With o
                Me.txtTypeName.Text = .TypeName
                Me.txtD_Value.Text = .D_Value
                ' NumericUpDown.Value throws if the stored number lies outside the control's
                ' Minimum–Maximum range; the catch then reports it and leaves the form open with
                ' only some fields filled.
                Me.numD_Len.Value = .D_Len
                Me.numD_DecLen.Value = .D_DecLen
                Me.numD_PLen.Value = .D_PLen
                Me.numMax_Len.Value = .Max_Len
                Me.numMax_DecLen.Value = .Max_DecLen
                Me.numMax_PLen.Value = .Max_Plen
                Me.numMin_Len.Value = .Min_Len
                Me.numMin_DecLen.Value = .Min_DecLen
                Me.numMin_PLen.Value = .Min_Plen
                Me.txtNote.Text = .Note
                Me.chkAllowKey.Checked = .AllowKey
                Me.chkAllowIndex.Checked = .AllowIndex
                Me.chkAllowIdentity.Checked = .AllowIdentity
                Me.chkAllowNull.Checked = .AllowNull
                Me.chkAllowLen.Checked = .AllowLen
                Me.chkAllowDec.Checked = .AllowDec
                Me.chkAllowUnIQue.Checked = .AllowUnIQue

            End With
            IsNew = False

            Me.txtTypeName.Focus()
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub


    '保存记录
    Private Function SaveRecord() As Boolean
        Dim b As Boolean = False

        Try

            ' The name is the only required field; an empty name returns False without calling the
            ' DAL.
            If Me.txtTypeName.Text.Length < 1 Then
                MsgBox("请输入名称.", MsgBoxStyle.Information, "操作提示")
                Me.txtTypeName.Focus()
                Return b
            End If

            Dim o As New DataType
            With o

                ' A new record gets no RecordId here, so Insert receives the object without a key.
                If IsNew Then
                    .IsNew = True
                Else
                    .RecordId = RecordId
                    .IsNew = False
                End If

                .TypeName = Me.txtTypeName.Text
                .D_Value = Me.txtD_Value.Text
                .D_Len = Me.numD_Len.Value
                .D_DecLen = Me.numD_DecLen.Value
                .D_PLen = Me.numD_PLen.Value
                .Max_Len = Me.numMax_Len.Value
                .Max_DecLen = Me.numMax_DecLen.Value
                .Max_Plen = Me.numMax_PLen.Value
                .Min_Len = Me.numMin_Len.Value
                .Min_DecLen = Me.numMin_DecLen.Value
                .Min_Plen = Me.numMin_PLen.Value
                .Note = Me.txtNote.Text
                .AllowKey = Me.chkAllowKey.Checked
                .AllowIndex = Me.chkAllowIndex.Checked
                .AllowIdentity = Me.chkAllowIdentity.Checked
                .AllowNull = Me.chkAllowNull.Checked
                .AllowLen = Me.chkAllowLen.Checked
                .AllowDec = Me.chkAllowDec.Checked
                .AllowUnIQue = Me.chkAllowUnIQue.Checked

            End With

            ' If Insert or Update returns False, a message is shown and the method returns False,
            ' so the form stays open.
            If IsNew = True Then
                If Not m_DAL.Insert(o) Then
                    MsgBox("创建数据记录失败！", MsgBoxStyle.Exclamation, "出错了")
                    Return b
                End If
            Else
                If Not m_DAL.Update(o) Then
                    MsgBox("更新数据记录失败！", MsgBoxStyle.Exclamation, "出错了")
                    Return b
                End If
            End If

            b = True
            IsNew = False

            '表示已改变数据
            IsChange = True


        Catch ex As Exception
            ' Any exception is reported and b stays False, so btnSave_Click does not close the
            ' form.
            My.Application.ShowError(ex)
        End Try

        Return b
    End Function

    '创建新记录
    Private Sub NewRecord()
        ' Only the two text boxes are cleared; numeric and check box controls keep their designer
        ' values.
        Me.IsNew = True
        Me.txtTypeName.Text = ""
        Me.txtNote.Text = ""
        Me.txtTypeName.Focus()
    End Sub

    '保存
    Private Sub btnSave_Click(sender As System.Object, e As System.EventArgs) Handles btnSave.Click
        If SaveRecord() Then
            MsgBox("数据保存成功.", MsgBoxStyle.Information, "信息提示")
            Me.Close()
        End If
    End Sub

    '取消
    Private Sub btnCancel_Click(sender As System.Object, e As System.EventArgs) Handles btnCancel.Click
        ' Closes without saving, so IsChange keeps its current value.
        Me.Close()
    End Sub
End Class
