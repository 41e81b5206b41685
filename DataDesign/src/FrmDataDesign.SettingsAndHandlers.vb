' Backs the main form's settings side and most of its event wiring: data types, data type list
' entries, operators, rights, system parameters, the colour file and database backup. Each delete
' routine reads the id from the grid's current row, asks for confirmation, deletes through a DAL
' object built from My.Application.ServerDataInfo, and only after the DAL reports success removes
' the matching row from the cached DataSet (MainDs or FormDs). New and edit routines open a modal
' dialog with IsNew, IsChange and RecordId set, and reload the cached table only when the dialog
' leaves IsChange True. LoadParameterValue and SaveParameters move values between
' SysParamaterList, the pickers and My.Settings. The remaining handlers forward clicks to routines
' and editor methods elsewhere in the form.
Imports DataDesign.Business
Imports DataDesign.Common
Imports DataDesign.MyFactory
Imports System.Xml

Partial Public Class FrmDataDesign
    Inherits System.Windows.Forms.Form

#Region "数据类型管理和操作员管理"
    ''' <summary>
    ''' With no current cell nothing happens. The id and name come from the DataTypeId and
    ''' DataTypeName cells of the current row, and the name is used only in the confirmation text.
    ''' </summary>
    Private Sub DeleteDataType()
        If dgvDataType.CurrentCell Is Nothing Then Exit Sub
        Dim intDataTypeId As Integer = CInt(dgvDataType.Rows(dgvDataType.CurrentCell.RowIndex).Cells("DataTypeId").Value)
        Dim strDataTypeName As String = dgvDataType.Rows(dgvDataType.CurrentCell.RowIndex).Cells("DataTypeName").Value.ToString
        If MsgBox("您真的要删除这个资料吗？" & vbCrLf & "编号:" & intDataTypeId.ToString & vbCrLf & "名称:" & strDataTypeName, _
                   vbOKCancel + vbQuestion, "请确认") = MsgBoxResult.Ok Then
            Dim DataTypeDAL As New DAL.DataTypeDAL(My.Application.ServerDataInfo)
            Try
                ' Usage is checked before Delete, so a data type still referenced by any data
                ' column is never passed to Delete and stays in both the database and MainDs.
                If DataTypeDAL.ExistsColumnUse(intDataTypeId) Then
                    MsgBox("已经有数据列使用了该数据类型，不能删除．", vbInformation, "信息提示")
                ElseIf DataTypeDAL.Delete(intDataTypeId) Then
                    ' Rows.Find needs the cached DataType table to have a primary key on the id.
                    ' If the row is not cached, the server delete still stands and the grid is
                    ' left as it is.
                    Dim row As DataRow = MainDs.Tables("DataType").Rows.Find(intDataTypeId)
                    If Not (row Is Nothing) Then
                        MainDs.Tables("DataType").Rows.Remove(row)
                        row = Nothing
                    End If
                Else
                    MsgBox("删除操作失败！", vbExclamation, "出错了")
                End If
            Catch ex As Exception
                My.Application.ShowError(ex)
            Finally
                ' Only the local reference is cleared here; this routine never calls Dispose on
                ' this DAL, unlike OperatorPWD.
                DataTypeDAL = Nothing
            End Try
        End If
    End Sub
    ''' <summary>
    ''' IsChange is reset to False before ShowDialog, so only a change made in this dialog triggers
    ''' a reload. The DataTypeList table in FormDs is refreshed first and DataTypeListInit runs
    ''' after it, in that order.
    ''' </summary>
    Private Sub NewDataTypeList()
        Using frmDataTypeList As New FrmDataTypeList
            Try
                With frmDataTypeList
                    .IsNew = True
                    .IsChange = False
                    .ShowDialog()
                    If .IsChange Then
                        My.Application.DataTypeListRefresh("DataTypeList", FormDs, True)
                        My.Application.DataTypeListInit()
                    End If
                End With
            Catch ex As Exception
                My.Application.ShowError(ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Same flow as NewDataTypeList, but the dialog opens on an existing record whose id comes from
    ''' the gl_RecordId cell of the current row.
    ''' </summary>
    Private Sub EditDataTypeList()
        If dgvDataTypeList.CurrentCell Is Nothing Then Exit Sub
        Dim intRecordId As Integer = CInt(dgvDataTypeList.Rows(dgvDataTypeList.CurrentCell.RowIndex).Cells("gl_RecordId").Value)
        Using frmDataTypeList As New FrmDataTypeList
            Try
                With frmDataTypeList
                    .IsNew = False
                    .IsChange = False
                    .RecordId = intRecordId
                    .ShowDialog()
                    If .IsChange Then
                        My.Application.DataTypeListRefresh("DataTypeList", FormDs, True)
                        My.Application.DataTypeListInit()
                    End If
                End With
            Catch ex As Exception
                My.Application.ShowError(ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Unlike DeleteDataType there is no usage check; the entry is deleted as soon as the user
    ''' confirms. gl_TypeName supplies only the text shown in the confirmation.
    ''' </summary>
    Private Sub DeleteDataTypeList()
        If dgvDataTypeList.CurrentCell Is Nothing Then Exit Sub
        Dim intRecordId As Integer = CInt(dgvDataTypeList.Rows(dgvDataTypeList.CurrentCell.RowIndex).Cells("gl_RecordId").Value)
        Dim strAlias As String = dgvDataTypeList.Rows(dgvDataTypeList.CurrentCell.RowIndex).Cells("gl_TypeName").Value.ToString
        If MsgBox("您真的要删除这个记录吗？" & vbCrLf & "编号:" & intRecordId.ToString & vbCrLf & "数据类型:" & strAlias, _
                   vbOKCancel + vbQuestion, "请确认") = MsgBoxResult.Ok Then
            Dim DataTypeListDAL As New DAL.DataTypeListDAL(My.Application.ServerDataInfo)
            Try
                If DataTypeListDAL.Delete(intRecordId) Then
                    Dim row As DataRow = FormDs.Tables("DataTypeList").Rows.Find(intRecordId)
                    If Not (row Is Nothing) Then
                        FormDs.Tables("DataTypeList").Rows.Remove(row)
                        row = Nothing
                        ' DataTypeListInit runs only when the cached row was found and removed. A
                        ' server delete with no cached row leaves the list as it was.
                        My.Application.DataTypeListInit()
                    End If
                Else
                    MsgBox("删除操作失败！", vbExclamation, "出错了")
                End If
            Catch ex As Exception
                My.Application.ShowError(ex)
            Finally
                DataTypeListDAL = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' A new operator is added through FrmOperatorEdit, and OperatorInfo in MainDs is reloaded only
    ''' if the dialog sets IsChange.
    ''' </summary>
    Private Sub NewOperator()
        Using frmOperatorEdit As New FrmOperatorEdit
            Try
                With frmOperatorEdit
                    .IsNew = True
                    .IsChange = False
                    .ShowDialog()
                    If .IsChange Then My.Application.OperatorRefresh("OperatorInfo", MainDs, True)
                End With
            Catch ex As Exception
                My.Application.ShowError(ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' The id comes from the go_OperatorId cell of the current row. A reload follows only when the
    ''' dialog reports a change.
    ''' </summary>
    Private Sub EditOperator()
        If dgvOperator.CurrentCell Is Nothing Then Exit Sub
        Dim intOperatorId As Integer = CInt(dgvOperator.Rows(dgvOperator.CurrentCell.RowIndex).Cells("go_OperatorId").Value)
        Using frmOperatorEdit As New FrmOperatorEdit
            Try
                With frmOperatorEdit
                    .IsNew = False
                    .IsChange = False
                    .RecordId = intOperatorId
                    .ShowDialog()
                    If .IsChange Then My.Application.OperatorRefresh("OperatorInfo", MainDs, True)
                End With
            Catch ex As Exception
                My.Application.ShowError(ex)
            End Try
        End Using
    End Sub
    ''' <summary>
    ''' Follows the same confirm, DAL delete and cache-removal order as DeleteDataType, against
    ''' OperatorInfo in MainDs. There is no usage check before the delete.
    ''' </summary>
    Private Sub DeleteOperator()
        If dgvOperator.CurrentCell Is Nothing Then Exit Sub
        Dim intOperatorId As Integer = CInt(dgvOperator.Rows(dgvOperator.CurrentCell.RowIndex).Cells("go_OperatorId").Value)
        Dim strName As String = dgvOperator.Rows(dgvOperator.CurrentCell.RowIndex).Cells("go_OperatorName").Value.ToString
        If MsgBox("您真的要删除这个记录吗？" & vbCrLf & "编号:" & intOperatorId.ToString & vbCrLf & "名称:" & strName, _
                   vbOKCancel + vbQuestion, "请确认") = MsgBoxResult.Ok Then
            Dim m_DAL As New DAL.OperatorDAL(My.Application.ServerDataInfo)
            Try
                If m_DAL.Delete(intOperatorId) Then
                    Dim row As DataRow = MainDs.Tables("OperatorInfo").Rows.Find(intOperatorId)
                    If Not (row Is Nothing) Then
                        MainDs.Tables("OperatorInfo").Rows.Remove(row)
                        row = Nothing
                    End If
                Else
                    MsgBox("删除操作失败！", vbExclamation, "出错了")
                End If
            Catch ex As Exception
                My.Application.ShowError(ex)
            Finally
                m_DAL = Nothing
            End Try
        End If
    End Sub

    ''' <summary>
    ''' OperatorRight is searched for tokens of the form "|Rn". Holding "|R0" skips every
    ''' restriction. Otherwise each missing token from R1 to R5 disables or removes one area, and
    ''' the operator tab is removed in every case. Example: rights "|R1|R3" keep tsTable and
    ''' tpBuild, disable tsTableType and cmsTableType, and remove tpTemplet, tpSetting and
    ''' tpOperator.
    ''' </summary>
    Private Sub SetRight()
        If Not My.Application.CurrentOperator.OperatorRight.Contains("|R0") Then
            If Not My.Application.CurrentOperator.OperatorRight.Contains("|R1") Then
                tsTable.Enabled = False
            End If
            If Not My.Application.CurrentOperator.OperatorRight.Contains("|R2") Then
                tsTableType.Enabled = False
                cmsTableType.Enabled = False
            End If
            If Not My.Application.CurrentOperator.OperatorRight.Contains("|R3") Then
                ' Tab pages are removed rather than hidden, so a page taken out here stays gone
                ' for the life of the form unless something adds it back.
                tcMain.TabPages.Remove(tpBuild)
            End If
            If Not My.Application.CurrentOperator.OperatorRight.Contains("|R4") Then
                tcMain.TabPages.Remove(tpTemplet)
            End If
            If Not My.Application.CurrentOperator.OperatorRight.Contains("|R5") Then
                tcMain.TabPages.Remove(tpSetting)
            End If
            ' This runs for every operator without "|R0", whatever other tokens they hold, so only
            ' R0 holders can manage operators.
            tcSetting.TabPages.Remove(tpOperator)
        End If
    End Sub
    ''' <summary>
    ''' The DAL is created here and handed to the dialog through m_DAL. The dialog uses it only
    ''' while it is shown, because this method disposes it in Finally after ShowDialog returns or
    ''' throws. The operator id is always the logged-in operator's, so this changes only their own
    ''' password.
    ''' </summary>
    Private Sub OperatorPWD()
        Using frmOperatorPWD As New FrmOperatorPWD
            Dim m_DAL As New DAL.OperatorDAL(My.Application.ServerDataInfo)
            Try
                With frmOperatorPWD
                    .m_DAL = m_DAL
                    .OperatorId = My.Application.CurrentOperator.OperatorId
                    .ShowDialog()
                End With
            Catch ex As Exception
                My.Application.ShowError(ex)
            Finally
                If Not m_DAL Is Nothing Then
                    m_DAL.Dispose()
                    m_DAL = Nothing
                End If
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' When blnClear is True, SysParamaters in My.Application.MainDS is refreshed before anything
    ''' is read. A key missing from SysParamaterList leaves its picker unchanged.
    ''' </summary>
    Private Sub LoadParameterValue(ByVal blnClear As Boolean)
        If blnClear Then My.Application.ParametersRefresh("SysParamaters", My.Application.MainDS, True)
        If My.Application.SysParamaterList.ContainsKey("CurrentLangue") Then
            ' The stored value is text; the pickers hold Integer RecordIds, and Mono matches
            ' SelectedValue with Equals, so it is turned into an Integer first ("" gives 0).
            cmbCurrentLangue.SelectedValue = CInt(Val(My.Application.SysParamaterList.Item("CurrentLangue")))
            ' The toolbar picker is a ToolStripComboBox, so its inner ComboBox receives the same
            ' language id. This keeps both language pickers showing the same value after loading.
            cmbDL_Langue.ComboBox.SelectedValue = CInt(Val(My.Application.SysParamaterList.Item("CurrentLangue")))
        End If
        If My.Application.SysParamaterList.ContainsKey("CurrentProvider") Then
            ' Provider is converted the same way as language; for example, a stored "2" becomes
            ' the Integer 2 before it is matched against the picker's values.
            cmbCurrentProvider.SelectedValue = CInt(Val(My.Application.SysParamaterList.Item("CurrentProvider")))
        End If
        ' Nothing or an empty value falls back to "vb.xml" (Mono saves a setting never read as
        ' empty). Any other stored value is used as given.
        If String.IsNullOrEmpty(My.Settings.ColorXmlFile) Then
            txtCommandText.ConfigFile = "vb.xml"
            txtTemplet.ConfigFile = "vb.xml"
            txtColorXmlFile.Text = "vb.xml"
        Else
            txtCommandText.ConfigFile = My.Settings.ColorXmlFile
            txtTemplet.ConfigFile = My.Settings.ColorXmlFile
            txtColorXmlFile.Text = My.Settings.ColorXmlFile
        End If
    End Sub
    ''' <summary>
    ''' Language is saved first and provider second, and any failed UpdateValue shows a message and
    ''' exits. A language failure therefore leaves the provider and the colour file unsaved, and
    ''' Finally still runs on that exit.
    ''' </summary>
    Private Sub SaveParameters()
        Dim SysParamaterDAL As New DAL.SysParamaterDAL(My.Application.ServerDataInfo)
        Try
            With SysParamaterDAL
                ' A picker with no selection is stored as "". IIf evaluates both branches, which
                ' is harmless here because neither branch has side effects.
                If Not .UpdateValue(IIf(cmbCurrentLangue.SelectedValue Is Nothing, "", cmbCurrentLangue.SelectedValue), "CurrentLangue") Then
                    MsgBox("保存当前编程语言失败！", vbExclamation, "出错了")
                    Exit Sub
                Else
                    ' The cached value is replaced only if the key already exists, and it receives
                    ' the picker's own value, which is Nothing when the database was given "".
                    ' DataTypeListInit follows so the data type list follows the newly saved
                    ' language.
                    If My.Application.SysParamaterList.ContainsKey("CurrentLangue") Then My.Application.SysParamaterList.Item("CurrentLangue") = cmbCurrentLangue.SelectedValue
                    My.Application.DataTypeListInit()
                End If
                ' Reached only after the language was saved, so a provider failure leaves the
                ' language already updated.
                If Not .UpdateValue(IIf(cmbCurrentProvider.SelectedValue Is Nothing, "", cmbCurrentProvider.SelectedValue), "CurrentProvider") Then
                    MsgBox("保存当前提供程序失败！", vbExclamation, "出错了")
                    Exit Sub
                Else
                    If My.Application.SysParamaterList.ContainsKey("CurrentProvider") Then My.Application.SysParamaterList.Item("CurrentProvider") = cmbCurrentProvider.SelectedValue
                End If
                ' The success message appears before the colour file step, so a later exception
                ' from that step is reported after "saved" has already been shown.
                MsgBox("参数保存成功！", vbInformation, "信息提示")
            End With
            ' The colour file is kept only when the text is non-empty and names a file that
            ' exists. A relative name is checked against the current directory. Both editors
            ' switch to it at once.
            If txtColorXmlFile.Text.Length <> 0 AndAlso IO.File.Exists(txtColorXmlFile.Text) Then
                My.Settings.ColorXmlFile = txtColorXmlFile.Text
                My.Settings.Save()
                txtCommandText.ConfigFile = txtColorXmlFile.Text
                txtTemplet.ConfigFile = txtColorXmlFile.Text
            Else
                ' Any empty or missing path is replaced by "vb.xml" and that value is saved, so
                ' the colour text box is not kept when it names no existing file.
                My.Settings.ColorXmlFile = "vb.xml"
                My.Settings.Save()
                txtCommandText.ConfigFile = "vb.xml"
                txtTemplet.ConfigFile = "vb.xml"
            End If
        Catch ex As Exception
            My.Application.ShowError(ex)
        Finally
            SysParamaterDAL = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Cancelling the save dialog leaves without touching the database. The suggested name is the
    ''' project name, the date as yyyyMMdd, then ".bak".
    ''' </summary>
    Private Sub BackupDatabase()
        Dim FileName As String = ""
        ' The DAL is built before the save dialog opens, so it exists even when the user cancels.
        Dim m_Dal As New DAL.DatabaseDAL(My.Application.ServerDataInfo)
        With sfFile
            .FileName = My.Application.CurrentProject.ProjectName & Now.ToString("yyyyMMdd") & ".bak"
            .Title = "请选择要保存的位置"
            .Filter = "数据备份(*.bak) | *.bak"
        End With
        If sfFile.ShowDialog <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        Else
            FileName = sfFile.FileName
        End If
        Try
            ' The backup is taken of the database named by My.Settings.DatabaseName, not of the
            ' project. A False result gives a failure message, and an exception goes to ShowError.
            If m_Dal.BackupDatabase(My.Settings.DatabaseName, FileName) Then
                MsgBox("数据库：" & My.Settings.DatabaseName & vbCr & "已成功备份到：" & FileName, MsgBoxStyle.Information, "操作成功")
            Else
                MsgBox("数据库：" & My.Settings.DatabaseName & vbCr & "备份失败！", MsgBoxStyle.Information, "操作失败")
            End If
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' The auto-hide timer is enabled only when its checkbox is ticked. HideCmdSelectColumn turns
    ''' the timer off again once the panel is hidden.
    ''' </summary>
    Private Sub ShowCmdSelectColumn()
        plCmdSelectColumn.Visible = True
        plCmdSelectColumn.Focus()
        timeCmdSelectColumn.Enabled = chkAutoHideSelectColumn.Checked
    End Sub
    ''' <summary>
    ''' The empty branches keep the panel open while it, dgvSelectColumns, cmbCurrentTable or any
    ''' direct child control of the panel has focus. Only the panel's own Controls are checked, not
    ''' their children. On an early return the timer stays enabled, so a later call can try again.
    ''' </summary>
    Private Sub HideCmdSelectColumn()
        If plCmdSelectColumn.Focused Then
        ElseIf dgvSelectColumns.Focused Then
        ElseIf cmbCurrentTable.Focused Then
        Else
            Dim cnt As Control
            For Each cnt In plCmdSelectColumn.Controls
                If cnt.Focused Then Exit Sub
            Next
            plCmdSelectColumn.Visible = False
            timeCmdSelectColumn.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same pattern as ShowCmdSelectColumn, for the template panel and its own timer and checkbox.
    ''' </summary>
    Private Sub ShowCmdTemplet()
        plCmdTemplet.Visible = True
        plCmdTemplet.Focus()
        timeCmdTemplet.Enabled = chkAutoHideCmdTemplet.Checked
    End Sub
    ''' <summary>
    ''' Keeps the panel open while it, tvCmdTemplet or any direct child control of the panel has
    ''' focus. Otherwise it hides the panel and stops timeCmdTemplet.
    ''' </summary>
    Private Sub HideCmdTemplet()
        If plCmdTemplet.Focused Then
        ElseIf tvCmdTemplet.Focused Then
        Else
            Dim cnt As Control
            For Each cnt In plCmdTemplet.Controls
                If cnt.Focused Then Exit Sub
            Next
            plCmdTemplet.Visible = False
            timeCmdTemplet.Enabled = False
        End If
    End Sub
#End Region

    ''' <summary>
    ''' The table-type menu and tree double-click only forward to routines defined elsewhere in the
    ''' form. Refresh calls LoadTableType with True.
    ''' </summary>
    Private Sub tsmiTableTypeNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTableTypeNew.Click
        NewTableType()
    End Sub
    Private Sub tsmiTableTypeEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTableTypeEdit.Click
        EditTableType()
    End Sub
    Private Sub tsmiTableTypeDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTableTypeDelete.Click
        DeleteTableType()
    End Sub
    Private Sub tsmiTableTypeRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTableTypeRefresh.Click
        LoadTableType(True)
    End Sub
    Private Sub tvTableType_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvTableType.NodeMouseDoubleClick
        EditTableType()
    End Sub

    Private Sub btnNewTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewTable.Click
        NewTable()
    End Sub
    Private Sub btnEditTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditTable.Click
        EditTable()
    End Sub
    Private Sub btnDeleteTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteTable.Click
        DeleteTable()
    End Sub
    Private Sub btnRefreshTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshTable.Click
        ' Reloads TableInfo in MainDs directly instead of going through a routine of this form.
        My.Application.TableRefresh("TableInfo", MainDs, True)
    End Sub
    Private Sub tvTableType_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvTableType.AfterSelect
        ' Each tree node's Tag holds the row filter for dvTable1. A node whose Tag is Nothing
        ' clears the filter, so every table is shown. Before dvTable1 exists, the selection is
        ' ignored.
        If Not dvTable1 Is Nothing Then dvTable1.RowFilter = CType(e.Node.Tag, String)
    End Sub
    Private Sub dgvTableInfo_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvTableInfo.CellDoubleClick
        EditTable()
    End Sub
    ''' <summary>
    ''' The import dialog's outcome is not checked, so TableInfo is reloaded after every close,
    ''' including a cancel.
    ''' </summary>
    Private Sub btnImports_F_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnImports_F.Click
        Using frmTableList As New FrmGetTableList
            frmTableList.SelectMode = FrmGetTableList.SelectModeEunm.Tables
            frmTableList.ShowDialog()
        End Using
        My.Application.TableRefresh("TableInfo", MainDs, True)
    End Sub

    ''' <summary>
    ''' Each SQL menu item passes a fixed command name to BuildCode_SQL. This handler is wired to
    ''' tsmiCreateTable despite its name and passes "BuildTable".
    ''' </summary>
    Private Sub tsmiBuildTable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCreateTable.Click
        BuildCode_SQL("BuildTable")
    End Sub
    Private Sub tsmiInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiInsert.Click
        BuildCode_SQL("Insert")
    End Sub
    Private Sub tsmiUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiUpdate.Click
        BuildCode_SQL("Update")
    End Sub
    Private Sub tsmiSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiSelect.Click
        BuildCode_SQL("Select")
    End Sub
    Private Sub tsmiDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDelete.Click
        BuildCode_SQL("Delete")
    End Sub
    Private Sub tsmiAllSqlCmd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiAllSqlCmd.Click
        BuildCode_SQL("AllSqlCmd")
    End Sub

    Private Sub btnSaveTemplet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveTemplet.Click
        SaveTemplet()
    End Sub
    Private Sub btnNewTemplet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewTemplet.Click
        NewTemplet()
    End Sub
    Private Sub tvTemplet_NodeMouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeNodeMouseClickEventArgs) Handles tvTemplet.NodeMouseDoubleClick
        ReadTemplet()
    End Sub
    Private Sub btnDeleteTemplet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteTemplet.Click
        DeleteTemplet()
    End Sub

    Private Sub cmbCurrentTable_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCurrentTable.SelectedIndexChanged
        ' LoadCurrentTable runs only while IsInit is True, so index changes raised before that do
        ' not load a table.
        If IsInit Then LoadCurrentTable()
    End Sub
    Private Sub btnCmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtCommandText.SelectAll()
    End Sub
    Private Sub btnCmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtCommandText.Copy()
    End Sub
    Private Sub btnCmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        txtCommandText.Clear()
    End Sub
    ''' <summary>
    ''' Undo, like the other command-text actions, is forwarded directly to the txtCommandText
    ''' editor.
    ''' </summary>
    Private Sub btnCmdUnDo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmdUndo.Click
        txtCommandText.Undo()
    End Sub

    ''' <summary>
    ''' The template context menu forwards each action to the matching method of the txtTemplet
    ''' editor.
    ''' </summary>
    Private Sub tsmiTempletSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTempletSelectAll.Click
        txtTemplet.SelectAll()
    End Sub
    Private Sub tsmiTempletCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTempletCopy.Click
        txtTemplet.Copy()
    End Sub
    Private Sub tsmiTempletCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTempletCut.Click
        txtTemplet.Cut()
    End Sub
    Private Sub tsmiTempletPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTempletPaste.Click
        txtTemplet.Paste()
    End Sub
    Private Sub tsmiTempletUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTempletUndo.Click
        txtTemplet.Undo()
    End Sub
    Private Sub tsmiTempletClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiTempletClear.Click
        txtTemplet.Clear()
    End Sub

    ''' <summary>
    ''' The command context menu forwards each action to txtCommandText, mirroring the template menu
    ''' above.
    ''' </summary>
    Private Sub tsmiCmdSelectAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCmdSelectAll.Click
        txtCommandText.SelectAll()
    End Sub
    ''' <summary>
    ''' These three carry the Handles clauses for btnCmdCopy, btnCmdSelectAll and btnCmdClear.
    ''' </summary>
    Private Sub btnCmdCopy_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmdCopy.Click
        txtCommandText.Copy()
    End Sub
    Private Sub btnCmdSelectAll_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmdSelectAll.Click
        txtCommandText.SelectAll()
    End Sub
    Private Sub btnCmdClear_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmdClear.Click
        txtCommandText.Clear()
    End Sub
    Private Sub tsmiCmdCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCmdCut.Click
        txtCommandText.Cut()
    End Sub
    Private Sub tsmiCmdPaste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCmdPaste.Click
        txtCommandText.Paste()
    End Sub
    Private Sub tsmiCmdUndo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCmdUndo.Click
        txtCommandText.Undo()
    End Sub
    Private Sub tsmiCmdClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCmdClear.Click
        txtCommandText.Clear()
    End Sub
    Private Sub tsmiCmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCmdCopy.Click
        txtCommandText.Copy()
    End Sub

    ''' <summary>
    ''' Each placeholder menu item passes its own Tag to InsertStringTemplet, so the inserted text
    ''' is whatever that Tag holds. Changing a Tag changes what the item inserts without touching
    ''' this code.
    ''' </summary>
    Private Sub TableName表名ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TableName表名ToolStripMenuItem.Click
        InsertStringTemplet(TableName表名ToolStripMenuItem.Tag)
    End Sub
    Private Sub TableDesc表描述ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TableDesc表描述ToolStripMenuItem.Click
        InsertStringTemplet(TableDesc表描述ToolStripMenuItem.Tag)
    End Sub
    Private Sub ColumnName列名ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnName列名ToolStripMenuItem.Click
        InsertStringTemplet(ColumnName列名ToolStripMenuItem.Tag)
    End Sub
    Private Sub ColumnDesc列描述ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnDesc列描述ToolStripMenuItem.Click
        InsertStringTemplet(ColumnDesc列描述ToolStripMenuItem.Tag)
    End Sub
    Private Sub DataType数据类型ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataType数据类型ToolStripMenuItem.Click
        InsertStringTemplet(DataType数据类型ToolStripMenuItem.Tag)
    End Sub
    Private Sub DataLen数据长度ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataLen数据长度ToolStripMenuItem.Click
        InsertStringTemplet(DataLen数据长度ToolStripMenuItem.Tag)
    End Sub
    Private Sub DataPLen数据精度ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataPLen数据精度ToolStripMenuItem.Click
        InsertStringTemplet(DataPLen数据精度ToolStripMenuItem.Tag)
    End Sub
    Private Sub DataDecLen小数长度ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataDecLen小数长度ToolStripMenuItem.Click
        InsertStringTemplet(DataDecLen小数长度ToolStripMenuItem.Tag)
    End Sub
    Private Sub DefaultValue默认值ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DefaultValue默认值ToolStripMenuItem.Click
        InsertStringTemplet(DefaultValue默认值ToolStripMenuItem.Tag)
    End Sub
    Private Sub ColumnNote列备注ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnNote列备注ToolStripMenuItem.Click
        InsertStringTemplet(ColumnNote列备注ToolStripMenuItem.Tag)
    End Sub
    Private Sub KeyColumns键列ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyColumns键列ToolStripMenuItem.Click
        InsertStringTemplet(KeyColumns键列ToolStripMenuItem.Tag)
    End Sub
    Private Sub IndexColumns索引列ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexColumns索引列ToolStripMenuItem.Click
        InsertStringTemplet(IndexColumns索引列ToolStripMenuItem.Tag)
    End Sub
    Private Sub IdentityColumn标识列ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IdentityColumn标识列ToolStripMenuItem.Click
        InsertStringTemplet(IdentityColumn标识列ToolStripMenuItem.Tag)
    End Sub
    ''' <summary>
    ''' The start and end items are separate clicks, and each inserts only its own Tag, so placing
    ''' both ends of the pair is left to the user.
    ''' </summary>
    Private Sub EachColumn开始ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachColumn开始ToolStripMenuItem.Click
        InsertStringTemplet(EachColumn开始ToolStripMenuItem.Tag)
    End Sub
    Private Sub EachColumn结束ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachColumn结束ToolStripMenuItem.Click
        InsertStringTemplet(EachColumn结束ToolStripMenuItem.Tag)
    End Sub
    Private Sub EachColumnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachColumnToolStripMenuItem.Click
        InsertStringTemplet(EachColumnToolStripMenuItem.Tag)
    End Sub
    ''' <summary>
    ''' Like the EachColumn pair, the key-column start and end items each insert one Tag per click.
    ''' </summary>
    Private Sub EachKeyColumn开始ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachKeyColumn开始ToolStripMenuItem.Click
        InsertStringTemplet(EachKeyColumn开始ToolStripMenuItem.Tag)
    End Sub
    Private Sub EachKeyColumn结束ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachKeyColumn结束ToolStripMenuItem.Click
        InsertStringTemplet(EachKeyColumn结束ToolStripMenuItem.Tag)
    End Sub

End Class
