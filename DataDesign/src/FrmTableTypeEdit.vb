Imports DataDesign.DAL
Imports DataDesign.Model

''' <summary>
''' Edit dialog for one table category. Set IsNew, or RecordId for an existing record, before
''' showing it. IsChange becomes True only after a successful insert or update.
''' </summary>
Public Class FrmTableTypeEdit
    Private m_DAL As TableTypeDAL
    Friend IsNew As Boolean = False
    Friend IsChange As Boolean = False
    Friend RecordId As Integer

    Private Sub FrmTableTypeEdit_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        m_DAL = New TableTypeDAL(My.Application.ServerDataInfo)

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

        Dim objType As New TableType
        Try
            ' A False result from GetByKey is treated as a read failure.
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
        SaveRecord = False

        Dim objType As TableType
        Try
            ' Only an empty name is rejected; a name made only of spaces passes.
            If txtTypeName.Text.Length < 1 Then
                MsgBox("请输入分类名称.", MsgBoxStyle.Information, "操作提示")
                txtTypeName.Focus()
                Exit Function
            End If

            ' On an update the record's own Id is excluded, so keeping its name is not a clash.
            Dim blnTaken As Boolean = If(IsNew, m_DAL.ExistsTypeName(txtTypeName.Text), m_DAL.ExistsTypeName(txtTypeName.Text, RecordId))
            If blnTaken Then
                MsgBox("分类名称:" & txtTypeName.Text & " 已经存在。", MsgBoxStyle.Information, "信息提示")
                txtTypeName.Focus()
                Exit Function
            End If

            objType = New TableType
            With objType
                ' The key is not an identity: a new record takes its Id from IdTable before the
                ' insert; an existing one uses RecordId as the key for the update.
                If IsNew Then
                    .IsNew = True
                    .TypeID = m_DAL.NewId()
                    If .TypeID < 1 Then
                        MsgBox("获取分类Id失败。", MsgBoxStyle.Exclamation, "出错了")
                        Exit Function
                    End If
                Else
                    .TypeID = RecordId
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
                RecordId = objType.TypeID
            Else
                If Not m_DAL.Update(objType) Then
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

        txtTypeName.Text = ""
        txtNote.Text = ""

        txtTypeName.Focus()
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
