' Provides a form for creating or editing one record that maps a programming language and a data
' type to a language-specific type name, plus a provider and its provider-specific type name. On
' load it binds three combo boxes to views over the shared application DataSet. It then either
' prepares blank input or fetches the record by RecordId through the DAL. Saving validates the
' input, builds a DataTypeList, rejects a duplicate language/data-type pair, and then inserts or
' updates depending on IsNew. The caller sets IsNew or RecordId, and may set m_DAL, before the
' form loads; IsChange becomes True after any successful save.
Imports DataDesign.DAL

Public Class FrmDataTypeList
    ''' <summary>
    ''' Load creates this DAL only when it is still Nothing, so a caller can assign its own instance
    ''' before showing the form.
    ''' </summary>
    Friend m_DAL As DAL.DataTypeListDAL
    Friend IsNew As Boolean = False
    Friend IsChange As Boolean = False
    ''' <summary>
    ''' When IsNew is False, this must be set to 1 or more before Load, or LoadRecord closes the
    ''' form.
    ''' </summary>
    Friend RecordId As Integer

    Private dvLangue As DataView
    Private dvProvider As DataView
    Private dvDataType As DataView
    ''' <summary>
    ''' Captured when the form is constructed; the three views below read rows from this shared
    ''' DataSet rather than from copies.
    ''' </summary>
    Private MainDS As DataSet = My.Application.MainDS

    Private Sub FrmDataTypeList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_DAL Is Nothing Then
            m_DAL = New DataTypeListDAL(My.Application.ServerDataInfo)
        End If
        dvLangue = New DataView(MainDS.Tables("ProgramLangue"))
        dvProvider = New DataView(MainDS.Tables("ProviderInfo"))
        dvDataType = New DataView(MainDS.Tables("DataType"))

        ' Each combo's ValueMember is RecordId, so SelectedValue holds the row's key and can be
        ' assigned from record ids or from settings.
        cmbLangue.DisplayMember = "LangueName"
        cmbLangue.ValueMember = "RecordId"
        cmbLangue.DataSource = dvLangue
        cmbProvider.DisplayMember = "ProviderName"
        cmbProvider.ValueMember = "RecordId"
        cmbProvider.DataSource = dvProvider
        cmbDataType.DisplayMember = "TypeName"
        cmbDataType.ValueMember = "RecordId"
        cmbDataType.DataSource = dvDataType

        If IsNew Then
            '新建数据...
            NewRecord()
        Else
            LoadRecord(Me.RecordId)
        End If
    End Sub

    Private Sub LoadRecord(ByVal intId As Integer)
        ' Rejects ids below 1, including the default 0 left when a caller never set RecordId.
        If intId < 1 Then
            MsgBox("您要编辑的记录ID有错误！ID: " & intId.ToString, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "出错了")
            Me.Close()
            Exit Sub
        End If
        Dim Info As New DataTypeList
        Try
            If m_DAL.GetByKey(Info, intId) = False Then
                MsgBox("记录ID:" & intId & " 数据读取错误!", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "出错了")
                Me.Close()
                Exit Sub
            End If
            With Info
                Me.RecordId = .RecordId
                cmbLangue.SelectedValue = .LangueId
                cmbProvider.SelectedValue = .ProviderId
                cmbDataType.SelectedValue = .DataTypeId
                txtLangueType.Text = .LangueType
                txtProviderType.Text = .ProviderType
            End With
            IsNew = False
            cmbLangue.Focus()
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

    Private Function SaveRecord() As Boolean
        SaveRecord = False
        Try
            ' SelectedValue is Nothing when the list is empty or nothing is selected.
            If cmbLangue.SelectedValue Is Nothing OrElse cmbLangue.SelectedValue.ToString.Length < 1 Then
                MsgBox("请选择编程语言.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "操作提示")
                cmbLangue.Focus()
                Exit Function
            End If
            If cmbDataType.SelectedValue Is Nothing OrElse cmbDataType.SelectedValue.ToString.Length < 1 Then
                MsgBox("请选择数据类型.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "操作提示")
                cmbDataType.Focus()
                Exit Function
            End If
            If txtLangueType.Text.Length < 1 Then
                MsgBox("请输入编程语言对应的数据类型.", MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, "操作提示")
                txtLangueType.Focus()
                Exit Function
            End If

            Dim Info As New DataTypeList
            With Info
                If Me.IsNew Then
                    .IsNew = True
                Else
                    .RecordId = Me.RecordId
                    .IsNew = False
                End If
                .LangueId = CType(cmbLangue.SelectedValue, Int32)
                .LangueType = txtLangueType.Text
                ' The provider is not validated, and CType of a Nothing SelectedValue to Int32
                ' yields 0.
                .ProviderId = CType(cmbProvider.SelectedValue, Int32)
                .ProviderType = txtProviderType.Text
                .DataTypeId = CType(cmbDataType.SelectedValue, Int32)
            End With

            If Me.IsNew = True Then
                ' A new record is refused when the same LangueId and DataTypeId pair is already
                ' stored; the update branch also passes RecordId to its check.
                If m_DAL.ExistsRecord(Info.LangueId, Info.DataTypeId) Then
                    MsgBox("系统已经存在相同的转换记录。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "信息提示")
                    Exit Function
                End If
                If m_DAL.Insert(Info) = False Then
                    MsgBox("创建数据记录失败！", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "出错了")
                    Exit Function
                End If
            Else
                If m_DAL.ExistsRecord(Info.RecordId, Info.LangueId, Info.DataTypeId) Then
                    MsgBox("系统已经存在相同的转换记录。", MsgBoxStyle.OkOnly Or MsgBoxStyle.Information, "信息提示")
                    Exit Function
                End If
                If m_DAL.Update(Info) = False Then
                    MsgBox("更新数据记录失败！", MsgBoxStyle.Exclamation Or MsgBoxStyle.OkOnly, "出错了")
                    Exit Function
                End If
            End If
            SaveRecord = True
            ' Leaves create mode after success; choosing Save-and-New calls NewRecord, which sets
            ' IsNew back to True.
            Me.IsNew = False
            Me.IsChange = True
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Function

    Private Sub NewRecord()
        Me.IsNew = True
        ' A stored LangueId of 0 or less selects the first row, for example index 0; a stored
        ' LangueId of 3 selects the row whose RecordId is 3.
        If My.Settings.LangueId <= 0 AndAlso cmbLangue.Items.Count > 0 Then
            cmbLangue.SelectedIndex = 0
        Else
            cmbLangue.SelectedValue = My.Settings.LangueId
        End If
        If My.Settings.ProviderId <= 0 AndAlso cmbProvider.Items.Count > 0 Then
            cmbProvider.SelectedIndex = 0
        Else
            cmbProvider.SelectedValue = My.Settings.ProviderId
        End If
        ' Only the text boxes are cleared, so cmbDataType keeps its previous selection.
        txtLangueType.Text = ""
        txtProviderType.Text = ""
        cmbDataType.Focus()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If SaveRecord() = True Then
            ' With Save-and-New checked, the form stays open and resets for the next entry instead
            ' of closing.
            If chkSaveAndNew.Checked Then
                NewRecord()
            Else
                Me.Close()
            End If
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Closes without saving; IsChange keeps any True value set by earlier saves in this
        ' session.
        Me.Close()
    End Sub
End Class
