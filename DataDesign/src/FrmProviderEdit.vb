Imports DataDesign.DAL

''' <summary>
''' Edit dialog for one data provider. Set IsNew, or RecordId for an existing record, before
''' showing it. IsChange becomes True only after a successful insert or update.
''' </summary>
Public Class FrmProviderEdit
    Private m_DAL As ProviderInfoDAL
    Friend IsNew As Boolean = False
    Friend IsChange As Boolean = False
    Friend RecordId As Integer

    Private Sub FrmProviderEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_DAL = New ProviderInfoDAL(My.Application.ServerDataInfo)

        ' IsNew and RecordId are read here at load time, so they must be set before the form is
        ' shown.
        If IsNew Then
            NewRecord()
        Else
            LoadRecord(RecordId)
        End If
    End Sub

    Private Sub LoadRecord(intId As Integer)
        If intId < 1 Then
            MsgBox("您要编辑的记录ID有错误！ID: " & intId.ToString, MsgBoxStyle.Exclamation, "出错了")
            Me.Close()
            Exit Sub
        End If

        Dim objRecord As New ProviderInfo
        Try
            ' A False result from GetByKey is treated as a read failure.
            If Not m_DAL.GetByKey(objRecord, intId) Then
                MsgBox("记录ID:" & intId & " 数据读取错误!", MsgBoxStyle.Exclamation, "出错了")
                Me.Close()
                Exit Sub
            End If

            With objRecord
                txtProviderName.Text = .ProviderName
                txtNote.Text = .Note
            End With
            IsNew = False

            txtProviderName.Focus()
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

    Private Function SaveRecord() As Boolean
        SaveRecord = False

        Dim objRecord As ProviderInfo
        Try
            ' Only an empty name is rejected; a name made only of spaces passes.
            If txtProviderName.Text.Length < 1 Then
                MsgBox("请输入提供程序名称.", MsgBoxStyle.Information, "操作提示")
                txtProviderName.Focus()
                Exit Function
            End If

            objRecord = New ProviderInfo
            With objRecord
                ' A new record leaves RecordId at 0 (the key is an identity); an existing one uses
                ' RecordId as the key for the update.
                If IsNew Then
                    .IsNew = True
                Else
                    .RecordId = RecordId
                    .IsNew = False
                End If

                .ProviderName = txtProviderName.Text
                .Note = txtNote.Text
            End With

            If IsNew Then
                If Not m_DAL.Insert(objRecord) Then
                    MsgBox("创建数据记录失败！", MsgBoxStyle.Exclamation, "出错了")
                    Exit Function
                End If
            Else
                If Not m_DAL.Update(objRecord) Then
                    MsgBox("更新数据记录失败！", MsgBoxStyle.Exclamation, "出错了")
                    Exit Function
                End If
            End If

            ' These are reached only after the data store call succeeds. A failed insert or update
            ' leaves IsNew and IsChange unchanged.
            SaveRecord = True
            IsNew = False
            IsChange = True
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Function

    Private Sub NewRecord()
        IsNew = True

        txtProviderName.Text = ""
        txtNote.Text = ""

        txtProviderName.Focus()
    End Sub

    Private Sub btnSave_Click(sender As Object, e As EventArgs) Handles btnSave.Click
        ' The dialog closes only on a successful save; otherwise it stays open with the user's
        ' input.
        If Not SaveRecord() Then Exit Sub
        MsgBox("数据保存成功.", MsgBoxStyle.Information, "信息提示")
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
