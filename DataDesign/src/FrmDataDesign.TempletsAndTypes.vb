' Manages code templates and their categories, the lookup lists for program languages, providers
' and data types, and generating command text from a template for the selected table. LoadTemplet
' rebuilds two trees from the cached "TempletType" and "CodeTemplet" tables in FormDs: tvTemplet
' for editing and tvCmdTemplet for generation. Category nodes are named "Type_" plus TypeId, and
' template nodes are named by RecordId; the other methods read these names and Tag values back to
' find records. CurrentTemplet is shared state: NewTemplet and both ReadTemplet overloads set it,
' and SaveTemplet writes it back. Each edit dialog is given IsNew, IsChange and sometimes
' RecordId, and cached data is reloaded only when the dialog sets IsChange.
Imports System.Data.SqlClient
Imports DataDesign.DB
Imports DataDesign.Model
Imports DataDesign.DAL
Imports Seldador.SyntaxTextBox
Imports DataDesign.Seldador
Imports System.Text
Partial Public Class FrmDataDesign
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' byType selects the output mode: 0 replaces txtCommandText, 1 appends to it, and 2 inserts at
	''' the caret through InsertStringCmd. Any other value loads the template but writes nothing.
	''' </summary>
	Private Sub BuildFromTemplet(ByVal intTempletId As Integer, Optional ByVal byType As Byte = 0)
		If CurrentTable Is Nothing Then
			MsgBox("请选择要生成语句的表。", MsgBoxStyle.Information, "操作提示")
			tcMain.SelectedTab = tpBuild
			cmbCurrentTable.Focus()
			Exit Sub
		End If
		' TableDal is created on first use from the saved connection settings and then kept for
		' later calls.
		If TableDal Is Nothing Then
			TableDal = New DAL.TableDAL(My.Settings.SqlConnectString, My.Settings.DataType, My.Settings.ProvidType)
		End If
		Dim blnTextChange As Boolean = False
		Dim blnVarChange As Boolean = False
		Dim objTableInfo As TableInfo = CurrentTable
		' The same filtered column list is passed as both column arguments of BuildWithTemplet. An
		' empty selection stops the method before any template is read.
		Dim objColumnList As List(Of ColumnInfo) = GetSelectColumns(CurrentTableColumns)
		Dim strCommandText As String = ""
		Dim sbCmd As New Text.StringBuilder
		Dim sbVar As New Text.StringBuilder
		Dim strVar As String = ""
		Try
			If objTableInfo Is Nothing Then
				MsgBox("当前表信息不存在！", MsgBoxStyle.Exclamation, "出错了")
				Exit Sub
			End If
			If objColumnList.Count < 1 Then
				MsgBox("至少选择一个参与生成代码的列．", MsgBoxStyle.Information, "信息提示")
				dgvSelectColumns.Focus()
				Exit Sub
			End If
			' ReadTemplet loads the template into txtTemplet and CurrentTemplet as a side effect.
			' An empty result, from a missing record or an error, ends generation. The text used
			' below is txtTemplet.Text, the plain text of the loaded RTF, not the returned string.
			If ReadTemplet(intTempletId) = "" Then Exit Sub
			Select Case byType
				Case 0 '替换命令文本
					txtCommandText.Text = BuildCommand.BuildWithTemplet(txtTemplet.Text, _
						objTableInfo, _
						objColumnList, _
						objColumnList, _
						My.Application.DataTypeList, _
						My.Application.ProviderTypeList, 0)
				Case 1 '追加到命令文本
					txtCommandText.Text &= BuildCommand.BuildWithTemplet(txtTemplet.Text, _
						objTableInfo, _
						objColumnList, _
						objColumnList, _
						My.Application.DataTypeList, _
						My.Application.ProviderTypeList, 0)
				Case 2 '插入到命令文本当前鼠标位置
					Me.InsertStringCmd(BuildCommand.BuildWithTemplet(txtTemplet.Text, _
						objTableInfo, _
						objColumnList, _
						objColumnList, _
						My.Application.DataTypeList, _
						My.Application.ProviderTypeList, 0))
			End Select
		Catch ex As Exception
			My.Application.ShowError(ex)
		End Try
	End Sub
	''' <summary>
	''' The tree is reloaded from the database only if the dialog reports a change, so a cancelled
	''' dialog costs no query.
	''' </summary>
	Private Sub NewTempletType()
		Using frmEdit As New FrmTempletTypeEdit
			Try
				With frmEdit
					.IsNew = True
					.IsChange = False
					.ShowDialog()
					If .IsChange Then
						LoadTemplet(True)
					End If
				End With
			Catch ex As Exception
				My.Application.ShowError(ex)
			End Try
		End Using
	End Sub
	Private Sub EditTempletType()
		If tvTemplet.SelectedNode Is Nothing Then Exit Sub
		' Only root nodes are categories. The "NotType" node is a synthetic grouping with no
		' database row and no Tag, so it cannot be edited.
		If tvTemplet.SelectedNode.Level <> 0 Then Exit Sub
		If tvTemplet.SelectedNode.Name.Contains("NotType") Then Exit Sub
		Using frmEdit As New FrmTempletTypeEdit
			' The Tag holds the TypeId assigned in LoadTemplet.
			Dim intRecordId As Integer = CInt(tvTemplet.SelectedNode.Tag)
			Try
				With frmEdit
					.IsNew = False
					.IsChange = False
					.RecordId = intRecordId
					.ShowDialog()
					If .IsChange Then
						LoadTemplet(True)
					End If
				End With
			Catch ex As Exception
				My.Application.ShowError(ex)
			End Try
		End Using
	End Sub
	''' <summary>
	''' A category is deleted only when it has no templates. The tree is checked first, then the
	''' database, because the cached tree can be out of date.
	''' </summary>
	Private Sub DeleteTempletType()
		If tvTemplet.SelectedNode Is Nothing Then Exit Sub
		If tvTemplet.SelectedNode.Level <> 0 Then Exit Sub
		If tvTemplet.SelectedNode.Name.Contains("NotType") Then Exit Sub
		Dim intRecordId As Integer = CInt(tvTemplet.SelectedNode.Tag)
		Dim strContent As String = tvTemplet.SelectedNode.Text
		If MsgBox("您真的要删除这个资料吗？" & vbNewLine & "编号:" & intRecordId.ToString & vbNewLine & "名称:" & strContent, _
			MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "请确认") <> MsgBoxResult.Ok Then
			Exit Sub
		End If
		Dim dalTempletType As New DAL.TempletTypeDAL(My.Application.ServerDataInfo)
		Try
			' The user confirms before this check, so a category that still holds templates is
			' refused only after the prompt.
			If tvTemplet.SelectedNode.Nodes.Count > 0 Then
				MsgBox("模板分类:" & tvTemplet.SelectedNode.Text & " 存在模板记录。", MsgBoxStyle.Information, "操作提示")
				Exit Sub
			End If
			' Templates that exist in the database but not in the cached tree are caught here. The
			' tree is then reloaded so they appear.
			If dalTempletType.ExistsTemplet(intRecordId) Then
				MsgBox("模板分类存在模板记录。", MsgBoxStyle.Information, "操作提示")
				LoadTemplet(True)
				Exit Sub
			End If
			If dalTempletType.Delete(intRecordId) = False Then
				MsgBox("删除操作失败！", MsgBoxStyle.Exclamation, "出错了")
				Exit Sub
			Else
				LoadTemplet(True)
			End If
		Catch ex As Exception
			My.Application.ShowError(ex)
		Finally
			dalTempletType = Nothing
		End Try
	End Sub
	''' <summary>
	''' 代码模板的所有分类
	''' </summary>
	''' <remarks></remarks>
	Private Sub LoadTemplet(ByVal blnRefreshData As Boolean)
		' When blnRefreshData is True, both cached tables in FormDs are reloaded before the trees
		' are rebuilt. When it is False, the trees are rebuilt from the rows already cached.
		Dim strTypeNodeName As String = ""
		Dim drType As DataRow, drTempletList As DataRow
		Try
			tvTemplet.Nodes.Clear()
			tvCmdTemplet.Nodes.Clear()
			If blnRefreshData Then
				My.Application.TempletRefresh("CodeTemplet", FormDs, True)
			End If
			If blnRefreshData Then
				My.Application.TempletTypeRefresh("TempletType", FormDs, True)
			End If
			'增加未分类节点
			tvTemplet.Nodes.Add("NotType", "未分类模板", 0, 1)
			' The uncategorised node gets the category menu in tvTemplet, but EditTempletType and
			' DeleteTempletType skip it by name.
			tvTemplet.Nodes("NotType").ContextMenuStrip = Me.cmsTempletType
			tvCmdTemplet.Nodes.Add("NotType", "未分类模板", 0, 1)
			' Each category becomes a root node keyed "Type_" & TypeId; for example, TypeId 3
			' gives "Type_3". Only tvTemplet nodes get context menus.
			For Each drType In FormDs.Tables("TempletType").Rows
				tvTemplet.Nodes.Add("Type_" & drType("TypeId").ToString, drType("TypeName").ToString, 0, 1)
				tvTemplet.Nodes("Type_" & drType("TypeId").ToString).ContextMenuStrip = Me.cmsTempletType
				tvTemplet.Nodes("Type_" & drType("TypeId").ToString).Tag = drType("TypeId")
				tvCmdTemplet.Nodes.Add("Type_" & drType("TypeId").ToString, drType("TypeName").ToString, 0, 1)
				tvCmdTemplet.Nodes("Type_" & drType("TypeId").ToString).Tag = drType("TypeId")
			Next
			' Each template is placed under the node whose key matches its TypeId. If no category
			' has that id, for example TypeId 9 with no "Type_9" node, the template goes under
			' "NotType". The node name is the RecordId as a string, which ReadTemplet and
			' DeleteTemplet convert back with CInt.
			For Each drTempletList In FormDs.Tables("CodeTemplet").Rows
				strTypeNodeName = "Type_" & drTempletList("TypeId").ToString
				With tvTemplet
					If .Nodes.ContainsKey(strTypeNodeName) Then
						.Nodes(strTypeNodeName).Nodes.Add(drTempletList("RecordId").ToString, drTempletList("TempletName").ToString, 2, 1)
						.Nodes(strTypeNodeName).Nodes(drTempletList("RecordId").ToString).ContextMenuStrip = Me.cmsTempletTree
						.Nodes(strTypeNodeName).Nodes(drTempletList("RecordId").ToString).Tag = drTempletList("RecordId")
					Else
						.Nodes("NotType").Nodes.Add(drTempletList("RecordId").ToString, drTempletList("TempletName").ToString, 2, 1)
						.Nodes("NotType").Nodes(drTempletList("RecordId").ToString).ContextMenuStrip = Me.cmsTempletTree
						.Nodes("NotType").Nodes(drTempletList("RecordId").ToString).Tag = drTempletList("RecordId")
					End If
				End With
				With tvCmdTemplet
					If .Nodes.ContainsKey(strTypeNodeName) Then
						' Template nodes in tvCmdTemplet use cmsCmdTemplet, the menu for
						' generating output, not cmsTempletTree.
						.Nodes(strTypeNodeName).Nodes.Add(drTempletList("RecordId").ToString, drTempletList("TempletName").ToString, 2, 1)
						.Nodes(strTypeNodeName).Nodes(drTempletList("RecordId").ToString).ContextMenuStrip = Me.cmsCmdTemplet
						.Nodes(strTypeNodeName).Nodes(drTempletList("RecordId").ToString).Tag = drTempletList("RecordId")
					Else
						.Nodes("NotType").Nodes.Add(drTempletList("RecordId").ToString, drTempletList("TempletName").ToString, 2, 1)
						.Nodes("NotType").Nodes(drTempletList("RecordId").ToString).ContextMenuStrip = Me.cmsCmdTemplet
						.Nodes("NotType").Nodes(drTempletList("RecordId").ToString).Tag = drTempletList("RecordId")
					End If
				End With
			Next
			' Clearing and rebuilding the trees does not keep the editor's state, so the category
			' combo is set again from the template being edited.
			If Not CurrentTemplet Is Nothing Then
				cmbTempletType.SelectedValue = CurrentTemplet.TypeId
			End If
			tvTemplet.ExpandAll()
			tvCmdTemplet.ExpandAll()
		Catch ex As Exception
			My.Application.ShowError(ex)
		End Try
	End Sub
	''' <summary>
	''' IsNew is True, so SaveTemplet will insert this template instead of updating it.
	''' </summary>
	Private Sub NewTemplet()
		CurrentTemplet = New CodeTemplet
		CurrentTemplet.IsNew = True
		CurrentTemplet.TempletName = ""
		CurrentTemplet.TempletFile = ""
		txtTempletName.Text = ""
		txtTemplet.ForeColor = Color.Silver
		txtTemplet.Text = "请在这里输入代码模板的内容,右键菜单可以直接插入模板相关命令..."
		txtTemplet.ForeColor = Color.Black
		' The category is preselected from the tree. A root node supplies its own Tag, and a
		' template node supplies its parent's Tag. The "NotType" node is skipped because it has no
		' Tag.
		If tvTemplet.SelectedNode Is Nothing = False Then
			With tvTemplet.SelectedNode
				If .Level = 0 Then
					If .Name <> "NotType" Then
						cmbTempletType.SelectedValue = .Tag
					End If
				Else
					If .Parent.Name <> "NotType" Then
						cmbTempletType.SelectedValue = .Parent.Tag
					End If
				End If
			End With
		End If
		txtTempletName.Text = "请在里输入模板名称"
		txtTempletName.Focus()
	End Sub
	''' <summary>
	''' 读取要修改的模板内容
	''' </summary>
	''' <remarks></remarks>
	Private Sub ReadTemplet()
		' Only nodes at level 1 or deeper are templates, and their names are RecordIds.
		If tvTemplet.SelectedNode Is Nothing Then Exit Sub
		If tvTemplet.SelectedNode.Level < 1 Then Exit Sub
		Dim intRecordId As Integer = CInt(tvTemplet.SelectedNode.Name)
		Dim dalTemplet As New DAL.CodeTempletDAL(My.Application.ServerDataInfo)
		Try
			CurrentTemplet = dalTemplet.GetById(intRecordId)
			If CurrentTemplet Is Nothing Then
				MsgBox("获取模板数据失败，模板Id:" & intRecordId.ToString, MsgBoxStyle.Exclamation, "出错了")
				Exit Sub
			End If
			' TempletFile stores RTF, so it is loaded through the Rtf property to keep formatting.
			txtTemplet.Rtf = CurrentTemplet.TempletFile
			txtTempletName.Text = CurrentTemplet.TempletName
			cmbTempletType.SelectedValue = CurrentTemplet.TypeId
		Catch ex As Exception
			My.Application.ShowError(ex)
		Finally
			If dalTemplet Is Nothing = False Then
				dalTemplet = Nothing
			End If
		End Try
	End Sub
	''' <summary>
	''' 根据编号读取模板内容
	''' </summary>
	''' <param name="intRecordId"></param>
	''' <remarks></remarks>
	Private Function ReadTemplet(ByVal intRecordId As Integer) As String
		' Returns the stored template content, or an empty string if the record is not found or an
		' error occurs. BuildFromTemplet treats an empty string as a reason to stop.
		Dim strTemplet As String = ""
		Dim dalTemplet As New DAL.CodeTempletDAL(My.Application.ServerDataInfo)
		Try
			CurrentTemplet = dalTemplet.GetById(intRecordId)
			If CurrentTemplet Is Nothing Then
				MsgBox("获取模板数据失败，模板Id:" & intRecordId.ToString, MsgBoxStyle.Exclamation, "出错了")
				' Exit Try leaves strTemplet empty, so the caller sees a failure.
				Exit Try
			End If
			txtTemplet.Rtf = CurrentTemplet.TempletFile
			txtTempletName.Text = CurrentTemplet.TempletName
			cmbTempletType.SelectedValue = CurrentTemplet.TypeId
			strTemplet = CurrentTemplet.TempletFile
		Catch ex As Exception
			My.Application.ShowError(ex)
		Finally
			If dalTemplet Is Nothing = False Then
				dalTemplet = Nothing
			End If
		End Try
		Return strTemplet
	End Function
	''' <summary>
	''' 保存模板到数据库
	''' </summary>
	''' <remarks></remarks>
	Private Sub SaveTemplet()
		' Both checks run before CurrentTemplet is touched. CurrentTemplet must already be set by
		' NewTemplet or ReadTemplet, because its properties are assigned next.
		If txtTemplet.Text.Length < 1 Then
			MsgBox("请输入模板代码内容。", MsgBoxStyle.Information, "操作提示")
			txtTemplet.Focus()
			Exit Sub
		End If
		If txtTempletName.Text.Length < 1 Then
			MsgBox("请输入模板的名称。", MsgBoxStyle.Information, "操作提示")
			txtTempletName.Focus()
			Exit Sub
		End If
		' Rtf is saved rather than Text, so the formatting survives a round trip through
		' ReadTemplet.
		CurrentTemplet.TempletFile = txtTemplet.Rtf
		CurrentTemplet.TempletName = txtTempletName.Text
		CurrentTemplet.TypeId = cmbTempletType.SelectedValue
		Dim dalTemplet As New DAL.CodeTempletDAL(My.Application.ServerDataInfo)
		Try
			If CurrentTemplet.IsNew Then
				If dalTemplet.Insert(CurrentTemplet) = True Then
					MsgBox("数据保存成功.", MsgBoxStyle.Information, "信息提示")
					' Clearing IsNew after a successful insert makes the next save of the same
					' template go through Update.
					CurrentTemplet.IsNew = False
				Else
					MsgBox("数据保存失败.", MsgBoxStyle.Exclamation, "出错了")
				End If
			Else
				If dalTemplet.Update(CurrentTemplet) = True Then
					MsgBox("数据保存成功.", MsgBoxStyle.Information, "信息提示")
				Else
					MsgBox("数据保存失败.", MsgBoxStyle.Exclamation, "出错了")
				End If
			End If
			' The trees are reloaded whether the save succeeded or failed.
			LoadTemplet(True)
		Catch ex As Exception
			My.Application.ShowError(ex)
		Finally
			If dalTemplet Is Nothing = False Then
				dalTemplet = Nothing
			End If
		End Try
	End Sub
	''' <summary>
	''' 删除模板
	''' </summary>
	''' <remarks></remarks>
	Private Sub DeleteTemplet()
		If tvTemplet.SelectedNode Is Nothing Then Exit Sub
		' Root nodes are categories, so deletion is limited to template nodes. The node name is
		' the RecordId.
		If tvTemplet.SelectedNode.Level < 1 Then Exit Sub
		If MsgBox("您真的要删除这个模板吗？" & vbNewLine & "模板Id:" & tvTemplet.SelectedNode.Name & vbNewLine & "模板名称:" & tvTemplet.SelectedNode.Text, _
			MsgBoxStyle.OkCancel, "请确认") <> MsgBoxResult.Ok Then
			Exit Sub
		End If
		Dim dalTemplet As New DAL.CodeTempletDAL(My.Application.ServerDataInfo)
		Try
			If dalTemplet.Delete(CInt(tvTemplet.SelectedNode.Name)) = True Then
				' The editor is reset first so CurrentTemplet no longer refers to the deleted
				' record. The tree is then reloaded without it.
				NewTemplet()
				LoadTemplet(True)
			Else
				MsgBox("代码模板删除失败，模板Id:" & tvTemplet.SelectedNode.Name, MsgBoxStyle.Exclamation, "出错了")
			End If
		Catch ex As Exception
			My.Application.ShowError(ex)
		Finally
			If dalTemplet Is Nothing = False Then
				dalTemplet = Nothing
			End If
		End Try
	End Sub
	''' <summary>
	''' 新增程序语言
	''' </summary>
	''' <remarks></remarks>
	Private Sub NewLangue()
		' Changes are refreshed into the shared "ProgramLangue" table of My.Application.MainDS,
		' not into FormDs.
		Using frmEdit As New FrmLangueEdit
			Try
				With frmEdit
					.IsNew = True
					.IsChange = False
					.ShowDialog()
					If .IsChange Then
						My.Application.LangueRefresh("ProgramLangue", My.Application.MainDS, True)
					End If
				End With
			Catch ex As Exception
				My.Application.ShowError(ex)
			End Try
		End Using
	End Sub
	''' <summary>
	''' 修改程序语言
	''' </summary>
	''' <remarks></remarks>
	Private Sub EditLangue()
		If dgvLangue.CurrentCell Is Nothing Then Exit Sub
		' The record id is read from the "LangueId" cell of the row that holds the current cell.
		Dim intRecordId As Integer = CInt(dgvLangue.Rows(dgvLangue.CurrentCell.RowIndex).Cells("LangueId").Value)
		Using frmEdit As New FrmLangueEdit
			Try
				With frmEdit
					.IsNew = False
					.IsChange = False
					.RecordId = intRecordId
					.ShowDialog()
					If .IsChange Then
						My.Application.LangueRefresh("ProgramLangue", My.Application.MainDS, True)
					End If
				End With
			Catch ex As Exception
				My.Application.ShowError(ex)
			End Try
		End Using
	End Sub
	''' <summary>
	''' 删除程序语言
	''' </summary>
	''' <remarks></remarks>
	Private Sub DeleteLangue()
		If dgvLangue.CurrentCell Is Nothing Then Exit Sub
		' The id and name are read before confirmation, so the prompt can show both.
		Dim intRecordId As Integer = CInt(dgvLangue.Rows(dgvLangue.CurrentCell.RowIndex).Cells("LangueId").Value)
		Dim strContent As String = dgvLangue.Rows(dgvLangue.CurrentCell.RowIndex).Cells("LangueName").Value.ToString
		If MsgBox("您真的要删除这个资料吗？" & vbNewLine & "编号:" & intRecordId.ToString & vbNewLine & "名称:" & strContent, _
			MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "请确认") <> MsgBoxResult.Ok Then
			Exit Sub
		End If
		Dim dalProgramLangue As New DAL.ProgramLangueDAL(My.Application.ServerDataInfo)
		Try
			If dalProgramLangue.Delete(intRecordId) = False Then
				MsgBox("删除操作失败！", MsgBoxStyle.Exclamation, "出错了")
				Exit Sub
			End If
			' After the database delete, the cached row is removed instead of reloading the whole
			' table. Rows.Find works only if the table has a primary key; if no row matches,
			' nothing is removed.
			Dim dr As DataRow = Me.MainDs.Tables("ProgramLangue").Rows.Find(intRecordId)
			If dr Is Nothing = False Then
				Me.MainDs.Tables("ProgramLangue").Rows.Remove(dr)
				dr = Nothing
			End If
		Catch ex As Exception
			My.Application.ShowError(ex)
		Finally
			dalProgramLangue = Nothing
		End Try
	End Sub
	''' <summary>
	''' 新增程序宿主
	''' </summary>
	''' <remarks></remarks>
	Private Sub NewProvider()
		' Same dialog pattern as the language methods, but data is refreshed into the
		' "ProviderInfo" table of MainDs.
		Using frmEdit As New FrmProviderEdit
			Try
				With frmEdit
					.IsNew = True
					.IsChange = False
					.ShowDialog()
					If .IsChange Then
						My.Application.ProviderRefresh("ProviderInfo", Me.MainDs, True)
					End If
				End With
			Catch ex As Exception
				My.Application.ShowError(ex)
			End Try
		End Using
	End Sub
	''' <summary>
	''' 修改程序宿主
	''' </summary>
	''' <remarks></remarks>
	Private Sub EditProvider()
		If dgvProvider.CurrentCell Is Nothing Then Exit Sub
		' The record id comes from the "ProviderId" cell of the current grid row.
		Dim intRecordId As Integer = CInt(dgvProvider.Rows(dgvProvider.CurrentCell.RowIndex).Cells("ProviderId").Value)
		Using frmEdit As New FrmProviderEdit
			Try
				With frmEdit
					.IsNew = False
					.IsChange = False
					.RecordId = intRecordId
					.ShowDialog()
					If .IsChange Then
						My.Application.ProviderRefresh("ProviderInfo", Me.MainDs, True)
					End If
				End With
			Catch ex As Exception
				My.Application.ShowError(ex)
			End Try
		End Using
	End Sub
	''' <summary>
	''' 删除程序宿主
	''' </summary>
	''' <remarks></remarks>
	Private Sub DeleteProvider()
		If dgvProvider.CurrentCell Is Nothing Then Exit Sub
		' The id and the "ProviderName" value are read before confirmation for the prompt.
		Dim intRecordId As Integer = CInt(dgvProvider.Rows(dgvProvider.CurrentCell.RowIndex).Cells("ProviderId").Value)
		Dim strContent As String = dgvProvider.Rows(dgvProvider.CurrentCell.RowIndex).Cells("ProviderName").Value.ToString
		If MsgBox("您真的要删除这个资料吗？" & vbNewLine & "编号:" & intRecordId.ToString & vbNewLine & "名称:" & strContent, _
			MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "请确认") <> MsgBoxResult.Ok Then
			Exit Sub
		End If
		Dim dalProviderInfo As New DAL.ProviderInfoDAL(My.Application.ServerDataInfo)
		Try
			If dalProviderInfo.Delete(intRecordId) = False Then
				MsgBox("删除操作失败！", MsgBoxStyle.Exclamation, "出错了")
				Exit Sub
			End If
			' The cached provider row is removed by primary key so the grid updates without a
			' reload.
			Dim dr As DataRow = Me.MainDs.Tables("ProviderInfo").Rows.Find(intRecordId)
			If dr Is Nothing = False Then
				Me.MainDs.Tables("ProviderInfo").Rows.Remove(dr)
				dr = Nothing
			End If
		Catch ex As Exception
			My.Application.ShowError(ex)
		Finally
			dalProviderInfo = Nothing
		End Try
	End Sub
	''' <summary>
	''' 新增数据类型
	''' </summary>
	''' <remarks></remarks>
	Private Sub NewDataType()
		' The "DataType" table is refreshed into MainDs only when the dialog reports a change.
		Using frmEdit As New FrmDataTypeEdit
			Try
				With frmEdit
					.IsNew = True
					.IsChange = False
					.ShowDialog()
					If .IsChange Then
						My.Application.DataTypeRefresh("DataType", Me.MainDs, True)
					End If
				End With
			Catch ex As Exception
				My.Application.ShowError(ex)
			End Try
		End Using
	End Sub
	''' <summary>
	''' 修改数据类型
	''' </summary>
	''' <remarks></remarks>
	Private Sub EditDataType()
		If dgvDataType.CurrentCell Is Nothing Then Exit Sub
		' The record id comes from the "DataTypeId" cell of the current grid row.
		Dim intRecordId As Integer = CInt(dgvDataType.Rows(dgvDataType.CurrentCell.RowIndex).Cells("DataTypeId").Value)
		Using frmEdit As New FrmDataTypeEdit
			Try
				With frmEdit
					.IsNew = False
					.IsChange = False
					.RecordId = intRecordId
					.ShowDialog()
					If .IsChange Then
						My.Application.DataTypeRefresh("DataType", Me.MainDs, True)
					End If
				End With
			Catch ex As Exception
				My.Application.ShowError(ex)
			End Try
		End Using
	End Sub
End Class
