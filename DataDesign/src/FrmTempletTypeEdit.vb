' Edits a single template-type record in a form. On load, it either clears the inputs for a new
' record or fetches the existing record by RecordId through TempletTypeDAL and shows its name and
' note. Saving builds a TempletType from the text boxes and calls Insert or Update, chosen by
' IsNew. IsChange then tells the caller that data was written. The caller must set IsNew or
' RecordId, and may supply m_DAL, before the form loads, because Load reads them only once.
Imports DataDesign.DAL

Public Class FrmTempletTypeEdit
    ''' <summary>
    ''' Created on load from the application's server data info only when the caller has not already
    ''' assigned one.
    ''' </summary>
    Friend m_DAL As TempletTypeDAL
    Friend IsNew As Boolean = False
    ''' <summary>
    ''' Becomes True after any successful save and is never reset here, so it stays False when the
    ''' user cancels.
    ''' </summary>
    Friend IsChange As Boolean = False
    ''' <summary>
    ''' Must be at least 1 when IsNew is False, otherwise LoadRecord rejects it and closes the form.
    ''' </summary>
    Friend RecordId As Integer

    Private Sub FrmTempletTypeEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If m_DAL Is Nothing Then
            m_DAL = New TempletTypeDAL(My.Application.ServerDataInfo)
        End If

        If IsNew Then
            NewRecord()
        Else
            LoadRecord(RecordId)
        End If
    End Sub

    Private Sub LoadRecord(intId As Integer)
        ' Zero and negative ids, such as the default 0 of an unset RecordId, count as invalid.
        If intId < 1 Then
            MsgBox("您要编辑的记录ID有错误！ID: " & intId.ToString, MsgBoxStyle.Exclamation, "出错了")
            Me.Close()
            Exit Sub
        End If

        Dim objType As New TempletType
        Try
            If Not m_DAL.GetByKey(objType, intId) Then
                MsgBox("记录ID:" & intId & " 数据读取错误!", MsgBoxStyle.Exclamation, "出错了")
                Me.Close()
                Exit Sub
            End If

            With objType
                txtTypeName.Text = .TypeName
                txtNote.Text = .Note
            End With
            IsNew = False

            txtTypeName.Focus()
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

    Private Function SaveRecord() As Boolean
        ' The result stays False on every early exit: an empty name, a failed insert or update, or
        ' an exception reported through ShowError.
        SaveRecord = False

        Dim objType As TempletType
        Try
            ' Only an empty name is rejected; a name made of spaces passes.
            If txtTypeName.Text.Length < 1 Then
                MsgBox("请输入分类名称.", MsgBoxStyle.Information, "操作提示")
                txtTypeName.Focus()
                Exit Function
            End If

            objType = New TempletType
            With objType
                If IsNew Then
                    .IsNew = True
                Else
                    ' TypeId is set only for updates, so an insert sends the default 0.
                    .TypeId = RecordId
                    .IsNew = False
                End If

                .TypeName = txtTypeName.Text
                .Note = txtNote.Text
            End With

            If IsNew Then
                If Not m_DAL.Insert(objType) Then
                    MsgBox("创建数据记录失败！", MsgBoxStyle.Exclamation, "出错了")
                    Exit Function
                End If
            Else
                If Not m_DAL.Update(objType) Then
                    MsgBox("更新数据记录失败！", MsgBoxStyle.Exclamation, "出错了")
                    Exit Function
                End If
            End If

            SaveRecord = True
            IsNew = False
            IsChange = True
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Function

    Private Sub NewRecord()
        IsNew = True

        txtTypeName.Text = ""
        txtNote.Text = ""

        txtTypeName.Focus()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' The form closes only after a successful save; on failure it stays open so the input can
        ' be corrected.
        If Not SaveRecord() Then Exit Sub
        MsgBox("数据保存成功.", MsgBoxStyle.Information, "信息提示")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
