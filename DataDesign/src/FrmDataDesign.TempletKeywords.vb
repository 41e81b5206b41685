' Event handlers for the data-design form, each forwarding a click, hover, timer tick or selection
' to a helper routine of the same partial class. Every template-keyword menu item passes its own
' Tag string to InsertStringTemplet, so the inserted text is set in the designer, not here. Build
' commands take a template id from cmbTemplet or from a second-level node of tvCmdTemplet and call
' BuildFromTemplet with mode 0, 1 or 2. Selecting a tree node copies its id into the combo, which
' keeps both sources in step. The rest toggle the two command panels and their auto-hide timers,
' wrap the language, provider, data type, type list and operator maintenance routines, and import
' or export template and code text through the shared ofdFile dialog.
Imports System.IO
Imports Microsoft.VisualBasic
Imports System.Data.SqlClient

Partial Public Class FrmDataDesign
  Inherits System.Windows.Forms.Form

#Region "数据模型"

  ''' <summary>
  ''' 插入键列代码列表的开始代码
  ''' </summary>
  Private Sub EachKeyColumnEachKeyColumnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachKeyColumnEachKeyColumnToolStripMenuItem.Click
    ' The inserted text is whatever this menu item's Tag holds; CType to String gives Nothing when
    ' the Tag was never set, and InsertStringTemplet alone decides what that inserts, so changing
    ' the keyword means editing the Tag, not this handler.
    InsertStringTemplet(CType(EachKeyColumnEachKeyColumnToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入索引开始代码
  ''' </summary>
  Private Sub EachIndexColumn开始ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachIndexColumn开始ToolStripMenuItem.Click
    ' Same Tag-driven pattern as the handlers above and below: only the menu item differs, so each
    ' keyword lives entirely in its item's Tag.
    InsertStringTemplet(CType(EachIndexColumn开始ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入索引结束代码
  ''' </summary>
  Private Sub EachIndexColumn结束ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachIndexColumn结束ToolStripMenuItem.Click
    InsertStringTemplet(CType(EachIndexColumn结束ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入索引列代码列表的开始代码
  ''' </summary>
  Private Sub EachIndexColumnEachIndexColumnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachIndexColumnEachIndexColumnToolStripMenuItem.Click
    InsertStringTemplet(CType(EachIndexColumnEachIndexColumnToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入标识开始代码
  ''' </summary>
  Private Sub EachIdentityColumn开始ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachIdentityColumn开始ToolStripMenuItem.Click
    InsertStringTemplet(CType(EachIdentityColumn开始ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入标识结束代码
  ''' </summary>
  Private Sub EachIdentityColumn结束ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachIdentityColumn结束ToolStripMenuItem.Click
    ' The start and end markers come from separate menu items, so this handler inserts just the
    ' one marker it owns; nothing here adds the matching partner.
    InsertStringTemplet(CType(EachIdentityColumn结束ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入标识列代码列表的开始代码
  ''' </summary>
  Private Sub EachIdentityColumnEachIdentityColumnToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachIdentityColumnEachIdentityColumnToolStripMenuItem.Click
    InsertStringTemplet(CType(EachIdentityColumnEachIdentityColumnToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入非键列代码开始代码
  ''' </summary>
  Private Sub EachColumnNotKey开始ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachColumnNotKey开始ToolStripMenuItem.Click
    InsertStringTemplet(CType(EachColumnNotKey开始ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入非键列代码结束代码
  ''' </summary>
  Private Sub EachColumnNotKey结束ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachColumnNotKey结束ToolStripMenuItem.Click
    InsertStringTemplet(CType(EachColumnNotKey结束ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入非键列代码列表的开始代码
  ''' </summary>
  Private Sub EachColumnNotKeyEachColumnNotKeyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachColumnNotKeyEachColumnNotKeyToolStripMenuItem.Click
    InsertStringTemplet(CType(EachColumnNotKeyEachColumnNotKeyToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入非索引列代码开始代码
  ''' </summary>
  Private Sub EachColumnNotIndex开始ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachColumnNotIndex开始ToolStripMenuItem.Click
    InsertStringTemplet(CType(EachColumnNotIndex开始ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入非索引列代码结束代码
  ''' </summary>
  Private Sub EachColumnNotIndex结束ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachColumnNotIndex结束ToolStripMenuItem.Click
    InsertStringTemplet(CType(EachColumnNotIndex结束ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入非索引列代码列表的开始代码
  ''' </summary>
  Private Sub EachColumnNotIndexEachColumnNotIndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachColumnNotIndexEachColumnNotIndexToolStripMenuItem.Click
    InsertStringTemplet(CType(EachColumnNotIndexEachColumnNotIndexToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入非标识列代码开始代码
  ''' </summary>
  Private Sub EachColumnNotIndentity开始ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachColumnNotIndentity开始ToolStripMenuItem.Click
    InsertStringTemplet(CType(EachColumnNotIndentity开始ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入非标识列代码结束代码
  ''' </summary>
  Private Sub EachColumnNotIndentity结束ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachColumnNotIndentity结束ToolStripMenuItem.Click
    InsertStringTemplet(CType(EachColumnNotIndentity结束ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入非标识列代码列表的开始代码
  ''' </summary>
  Private Sub EachColumnNotIndentityEachColumnNotIndentityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachColumnNotIndentityEachColumnNotIndentityToolStripMenuItem.Click
    InsertStringTemplet(CType(EachColumnNotIndentityEachColumnNotIndentityToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入列数
  ''' </summary>
  Private Sub ColumnCount列数ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ColumnCount列数ToolStripMenuItem.Click
    ' The count items follow the same Tag pattern; nothing is computed here, the Tag text is
    ' inserted as is.
    InsertStringTemplet(CType(ColumnCount列数ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入索引列数
  ''' </summary>
  Private Sub IndexColumnCount索引列数ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IndexColumnCount索引列数ToolStripMenuItem.Click
    InsertStringTemplet(CType(IndexColumnCount索引列数ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入主键列数
  ''' </summary>
  Private Sub KeyColumnCount主键列数ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KeyColumnCount主键列数ToolStripMenuItem.Click
    InsertStringTemplet(CType(KeyColumnCount主键列数ToolStripMenuItem.Tag, String))
  End Sub
  ''' <summary>
  ''' 插入标识列数
  ''' </summary>
  Private Sub IdentityColumnCount标识列数ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles IdentityColumnCount标识列数ToolStripMenuItem.Click
    InsertStringTemplet(CType(IdentityColumnCount标识列数ToolStripMenuItem.Tag, String))
  End Sub

  Private Sub Space增加空格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Space增加空格ToolStripMenuItem.Click
    ' Despite the item name, this handler performs no cursor move or editing of its own; it only
    ' hands the Tag string to InsertStringTemplet.
    InsertStringTemplet(CType(Space增加空格ToolStripMenuItem.Tag, String))
  End Sub

  Private Sub BackSpace退格ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BackSpace退格ToolStripMenuItem.Click
    ' No text is removed by this handler itself; like every keyword item it only passes its Tag
    ' string to InsertStringTemplet.
    InsertStringTemplet(CType(BackSpace退格ToolStripMenuItem.Tag, String))
  End Sub

  Private Sub Enter回车ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Enter回车ToolStripMenuItem.Click
    InsertStringTemplet(CType(Enter回车ToolStripMenuItem.Tag, String))
  End Sub

  ''' <summary>
  ''' The second argument is a build mode: 0 is the value the 生成 tree menu passes, 1 matches 追加生成
  ''' and 2 matches 插入生成, so the 0/1/2 buttons and menu items fed by cmbTemplet mirror those three
  ''' tree commands.
  ''' </summary>
  Private Sub btnBuildFromTemplet0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuildFromTemplet0.Click
    ' The guard is needed because CType(Nothing, Int32) quietly yields 0, so without it an empty
    ' selection would build from template id 0 instead of warning the user.
    If cmbTemplet.ComboBox.SelectedValue Is Nothing Then
      MsgBox("请选择选用模板。", MsgBoxStyle.Information, "操作提示")
      Exit Sub
    End If
    ' The combo's value member must hold something convertible to Int32, since the value is cast
    ' straight to the template id BuildFromTemplet expects.
    BuildFromTemplet(CType(cmbTemplet.ComboBox.SelectedValue, Int32), 0)
  End Sub

  Private Sub btnBuildFromTemplet1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuildFromTemplet1.Click
    If cmbTemplet.ComboBox.SelectedValue Is Nothing Then
      MsgBox("请选择选用模板。", MsgBoxStyle.Information, "操作提示")
      Exit Sub
    End If
    BuildFromTemplet(CType(cmbTemplet.ComboBox.SelectedValue, Int32), 1)
  End Sub

  Private Sub btnBuildFromTemplet2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuildFromTemplet2.Click
    If cmbTemplet.ComboBox.SelectedValue Is Nothing Then
      MsgBox("请选择选用模板。", MsgBoxStyle.Information, "操作提示")
      Exit Sub
    End If
    BuildFromTemplet(CType(cmbTemplet.ComboBox.SelectedValue, Int32), 2)
  End Sub

  Private Sub tsmiBuildFromTemplet0_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiBuildFromTemplet0.Click
    ' The tsmi menu items repeat the button logic exactly; keep the guard and mode numbers in step
    ' if either side changes.
    If cmbTemplet.ComboBox.SelectedValue Is Nothing Then
      MsgBox("请选择选用模板。", MsgBoxStyle.Information, "操作提示")
      Exit Sub
    End If
    BuildFromTemplet(CType(cmbTemplet.ComboBox.SelectedValue, Int32), 0)
  End Sub

  Private Sub tsmiBuildFromTemplet1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiBuildFromTemplet1.Click
    If cmbTemplet.ComboBox.SelectedValue Is Nothing Then
      MsgBox("请选择选用模板。", MsgBoxStyle.Information, "操作提示")
      Exit Sub
    End If
    BuildFromTemplet(CType(cmbTemplet.ComboBox.SelectedValue, Int32), 1)
  End Sub

  Private Sub tsmiBuildFromTemplet2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiBuildFromTemplet2.Click
    If cmbTemplet.ComboBox.SelectedValue Is Nothing Then
      MsgBox("请选择选用模板。", MsgBoxStyle.Information, "操作提示")
      Exit Sub
    End If
    BuildFromTemplet(CType(cmbTemplet.ComboBox.SelectedValue, Int32), 2)
  End Sub

  Private Sub btnCmdSelectColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCmdSelectColumn.Click
    ' The select-column panel opens on a click as well as on hover (next handler), so both routes
    ' end in the same ShowCmdSelectColumn call.
    ShowCmdSelectColumn()
  End Sub

  Private Sub btnCmdSelectColumn_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles btnCmdSelectColumn.MouseEnter
    ShowCmdSelectColumn()
  End Sub

  Private Sub timeCmdSelectColumn_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timeCmdSelectColumn.Tick
    ' While timeCmdSelectColumn is enabled, every tick calls HideCmdSelectColumn;
    ' chkAutoHideSelectColumn and btnHideSelectColumn are what turn the timer on and off.
    HideCmdSelectColumn()
  End Sub

  Private Sub ToolStripButton1_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles ToolStripButton1.MouseEnter
    ' The template panel uses the same open-on-hover-or-click and hide-on-tick scheme as the
    ' select-column panel, with its own timer.
    ShowCmdTemplet()
  End Sub

  Private Sub ToolStripButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButton1.Click
    ShowCmdTemplet()
  End Sub

  Private Sub timeCmdTemplet_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles timeCmdTemplet.Tick
    HideCmdTemplet()
  End Sub

  Private Sub btnBuildFromTemplet3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuildFromTemplet3.Click
    ' Level is the zero-based depth of the node, so level 0 (root) nodes are rejected and only
    ' nodes one or more levels down, whose Tag is cast to a template id, reach BuildFromTemplet;
    ' with no node selected the handler also just returns.
    If tvCmdTemplet.SelectedNode IsNot Nothing Then
      If tvCmdTemplet.SelectedNode.Level < 1 Then
        Exit Sub
      End If
    Else
      Exit Sub
    End If
    ' A node whose Tag is Nothing becomes id 0 here, because CType(Nothing, Int32) yields 0 rather
    ' than throwing.
    BuildFromTemplet(CType(tvCmdTemplet.SelectedNode.Tag, Int32), 0)
  End Sub

  Private Sub btnBuildFromTemplet4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuildFromTemplet4.Click
    If tvCmdTemplet.SelectedNode IsNot Nothing Then
      If tvCmdTemplet.SelectedNode.Level < 1 Then
        Exit Sub
      End If
    Else
      Exit Sub
    End If
    BuildFromTemplet(CType(tvCmdTemplet.SelectedNode.Tag, Int32), 1)
  End Sub

  Private Sub btnBuildFromTemplet5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBuildFromTemplet5.Click
    If tvCmdTemplet.SelectedNode IsNot Nothing Then
      If tvCmdTemplet.SelectedNode.Level < 1 Then
        Exit Sub
      End If
    Else
      Exit Sub
    End If
    BuildFromTemplet(CType(tvCmdTemplet.SelectedNode.Tag, Int32), 2)
  End Sub

  Private Sub 生成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 生成ToolStripMenuItem.Click
    ' The tree context menu items repeat the guard of the btnBuildFromTemplet3 to 5 buttons with
    ' the same modes 0, 1 and 2.
    If tvCmdTemplet.SelectedNode IsNot Nothing Then
      If tvCmdTemplet.SelectedNode.Level < 1 Then
        Exit Sub
      End If
    Else
      Exit Sub
    End If
    BuildFromTemplet(CType(tvCmdTemplet.SelectedNode.Tag, Int32), 0)
  End Sub

  Private Sub 追加生成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 追加生成ToolStripMenuItem.Click
    If tvCmdTemplet.SelectedNode IsNot Nothing Then
      If tvCmdTemplet.SelectedNode.Level < 1 Then
        Exit Sub
      End If
    Else
      Exit Sub
    End If
    BuildFromTemplet(CType(tvCmdTemplet.SelectedNode.Tag, Int32), 1)
  End Sub

  Private Sub 插入生成ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles 插入生成ToolStripMenuItem.Click
    If tvCmdTemplet.SelectedNode IsNot Nothing Then
      If tvCmdTemplet.SelectedNode.Level < 1 Then
        Exit Sub
      End If
    Else
      Exit Sub
    End If
    BuildFromTemplet(CType(tvCmdTemplet.SelectedNode.Tag, Int32), 2)
  End Sub

  Private Sub btnHideCmdTemplet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHideCmdTemplet.Click
    ' Turning the timer off as well as hiding the panel stops a later tick from calling
    ' HideCmdTemplet on a panel already hidden; the timer stays off until chkAutoHideCmdTemplet or
    ' other code enables it again.
    plCmdTemplet.Visible = False
    timeCmdTemplet.Enabled = False
  End Sub

  Private Sub chkAutoHideCmdTemplet_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAutoHideCmdTemplet.CheckedChanged
    ' The check box drives the timer directly, so unchecking it cancels any pending auto-hide at
    ' once and checking it restarts the countdown.
    timeCmdTemplet.Enabled = chkAutoHideCmdTemplet.Checked
  End Sub

  Private Sub chkAutoHideSelectColumn_CheckedChanged(ByVal sender As Object, ByVal e As EventArgs) Handles chkAutoHideSelectColumn.CheckedChanged
    timeCmdSelectColumn.Enabled = chkAutoHideSelectColumn.Checked
  End Sub

  Private Sub btnHideSelectColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHideSelectColumn.Click
    ' Mirrors btnHideCmdTemplet for the select-column panel and its own timer.
    plCmdSelectColumn.Visible = False
    timeCmdSelectColumn.Enabled = False
  End Sub

  Private Sub btnBuildFromTemplet6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuildFromTemplet6.Click
    ' Third set of build commands on cmbTemplet, with the same guard and the same 0, 1, 2 modes as
    ' the earlier buttons.
    If cmbTemplet.ComboBox.SelectedValue Is Nothing Then
      MsgBox("请选择选用模板。", MsgBoxStyle.Information, "操作提示")
      Exit Sub
    End If
    BuildFromTemplet(CType(cmbTemplet.ComboBox.SelectedValue, Int32), 0)
  End Sub

  Private Sub btnBuildFromTemplet7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuildFromTemplet7.Click
    If cmbTemplet.ComboBox.SelectedValue Is Nothing Then
      MsgBox("请选择选用模板。", MsgBoxStyle.Information, "操作提示")
      Exit Sub
    End If
    BuildFromTemplet(CType(cmbTemplet.ComboBox.SelectedValue, Int32), 1)
  End Sub

  Private Sub btnBuildFromTemplet8_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBuildFromTemplet8.Click
    If cmbTemplet.ComboBox.SelectedValue Is Nothing Then
      MsgBox("请选择选用模板。", MsgBoxStyle.Information, "操作提示")
      Exit Sub
    End If
    BuildFromTemplet(CType(cmbTemplet.ComboBox.SelectedValue, Int32), 2)
  End Sub

  Private Sub tsmiNewTempletType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNewTempletType.Click
    ' Template-type maintenance is delegated wholesale; the refresh item below reloads templates
    ' through LoadTemplet(True).
    NewTempletType()
  End Sub

  Private Sub tsmiEditTempletType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiEditTempletType.Click
    EditTempletType()
  End Sub

  Private Sub tsmiDeleteTempletType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiDeleteTempletType.Click
    DeleteTempletType()
  End Sub

  Private Sub tsmiRefreshTempletType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiRefreshTempletType.Click
    LoadTemplet(True)
  End Sub

  Private Sub ToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem1.Click
    ' These unnamed menu items map, in order, to creating, reading and deleting a single template.
    NewTemplet()
  End Sub

  Private Sub ToolStripMenuItem2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem2.Click
    ReadTemplet()
  End Sub

  Private Sub ToolStripMenuItem3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem3.Click
    DeleteTemplet()
  End Sub

  Private Sub tvCmdTemplet_AfterSelect(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvCmdTemplet.AfterSelect
    ' Copying the node's Tag into cmbTemplet.SelectedValue keeps the combo pointing at the
    ' template chosen in the tree, so the combo-based build commands then use the same id; root
    ' nodes and an empty selection leave the combo untouched.
    If tvCmdTemplet.SelectedNode IsNot Nothing Then
      If tvCmdTemplet.SelectedNode.Level < 1 Then
        Exit Sub
      End If
      cmbTemplet.ComboBox.SelectedValue = tvCmdTemplet.SelectedNode.Tag
    Else
      Exit Sub
    End If
  End Sub

  Private Sub tsmiCmdSelectAndCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiCmdSelectAndCopy.Click
    ' Copy only copies the current selection, so SelectAll must run first for the whole generated
    ' text to reach the clipboard; the text is left fully selected afterwards.
    txtCommandText.SelectAll()
    txtCommandText.Copy()
  End Sub
#End Region

#Region "设计向导"

#Region "语言"

  Private Sub btnNewLangue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewLangue.Click
    NewLangue()
  End Sub

  Private Sub btnEditLangue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditLangue.Click
    EditLangue()
  End Sub

  Private Sub btnDeleteLangue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteLangue.Click
    DeleteLangue()
  End Sub

  Private Sub btnRefreshLangue_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshLangue.Click
    ' Reloads the ProgramLangue table into My.Application.MainDS; the True argument is passed
    ' through unchanged to LangueRefresh.
    My.Application.LangueRefresh("ProgramLangue", My.Application.MainDS, True)
  End Sub

  Private Sub dgvLangue_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvLangue.CellDoubleClick
    ' A double-click anywhere in the grid opens the same editor as the Edit button, so both routes
    ' depend on EditLangue reading the current row itself.
    EditLangue()
  End Sub

#End Region

#Region "提供者"

  Private Sub btnNewProvider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewProvider.Click
    NewProvider()
  End Sub

  Private Sub btnEditProvider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditProvider.Click
    EditProvider()
  End Sub

  Private Sub btnDeleteProvider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteProvider.Click
    DeleteProvider()
  End Sub

  Private Sub btnRefreshProvider_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshProvider.Click
    ' Provider data is reloaded into the form's MainDs under the ProviderInfo table name.
    My.Application.ProviderRefresh("ProviderInfo", MainDs, True)
  End Sub

  Private Sub dgvProvider_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvProvider.CellDoubleClick
    EditProvider()
  End Sub

#End Region

#Region "数据类型"

  Private Sub btnNewDataType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewDataType.Click
    NewDataType()
  End Sub

  Private Sub btnEditDataType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditDataType.Click
    EditDataType()
  End Sub

  Private Sub btnDeleteDataType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteDataType.Click
    DeleteDataType()
  End Sub

  Private Sub btnRefreshDataType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshDataType.Click
    ' Reloads the DataType table into MainDs; double-clicking a grid cell below reuses
    ' EditDataType.
    My.Application.DataTypeRefresh("DataType", MainDs, True)
  End Sub

  Private Sub dgvDataType_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDataType.CellDoubleClick
    EditDataType()
  End Sub

#End Region

#Region "数据类型列表"

  Private Sub btnNewTypeList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewTypeList.Click
    NewDataTypeList()
  End Sub

  Private Sub btnEditTypeList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditTypeList.Click
    EditDataTypeList()
  End Sub

  Private Sub btnDeleteTypeList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteTypeList.Click
    DeleteDataTypeList()
  End Sub

  Private Sub btnRefreshTypeList_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshTypeList.Click
    ' The type list lives in FormDs, not MainDs, and DataTypeListInit is called only after the
    ' DataTypeList table there has been reloaded.
    My.Application.DataTypeListRefresh("DataTypeList", FormDs, True)
    My.Application.DataTypeListInit()
  End Sub

  Private Sub cmbDL_Langue_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbDL_Langue.SelectedIndexChanged
    ' All three conditions must hold before filtering: an index of -1 or a Nothing value clears
    ' the filter instead, and the whole handler does nothing while dvDataTypeList has not been
    ' created yet.
    If cmbDL_Langue.ComboBox.SelectedIndex >= 0 AndAlso cmbDL_Langue.ComboBox.SelectedValue IsNot Nothing AndAlso dvDataTypeList IsNot Nothing Then
      ' The value is placed inside single quotes as a DataView filter expression; for example a
      ' selected value of 2 gives the filter LangueId='2', showing only that language's rows.
      dvDataTypeList.RowFilter = "LangueId='" & cmbDL_Langue.ComboBox.SelectedValue.ToString & "'"
    ElseIf dvDataTypeList IsNot Nothing Then
      ' An empty RowFilter removes the filter, so every language's rows are shown again.
      dvDataTypeList.RowFilter = ""
    End If
  End Sub

  Private Sub dgvDataTypeList_CellDoubleClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles dgvDataTypeList.CellDoubleClick
    EditDataTypeList()
  End Sub

  Private Sub lblBBS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblBBS.Click
    Try
      ' Process.Start hands the address to the shell's default handler; any failure to launch is
      ' caught and ignored, so the click simply does nothing.
      System.Diagnostics.Process.Start("http://www.vendor.example/club/index.asp?boardid=29")
    Catch ex As Exception

    End Try
  End Sub

#End Region

#Region "表类型列表"

  Private Sub btnNewTableType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    NewTableType()
  End Sub

  Private Sub btnEditTableType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    EditTableType()
  End Sub

  Private Sub btnDeleteTableType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
    DeleteTableType()
  End Sub

  Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
    Try
      ' Same launch-and-ignore-errors pattern as the other link labels on this form.
      System.Diagnostics.Process.Start("http://www.vendor.example")
    Catch ex As Exception
    End Try
  End Sub
#End Region

#Region "操作员"

  Private Sub btnNewOperator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewOperator.Click
    NewOperator()
  End Sub

  Private Sub btnEditOperator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditOperator.Click
    EditOperator()
  End Sub

  Private Sub btnDeleteOperator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteOperator.Click
    DeleteOperator()
  End Sub

  Private Sub btnRefreshOperator_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefreshOperator.Click
    ' Operator data is reloaded into MainDs under the OperatorInfo table name, like the provider
    ' and data type refreshes.
    My.Application.OperatorRefresh("OperatorInfo", MainDs, True)
  End Sub

  Private Sub dgvOperator_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvOperator.CellDoubleClick
    EditOperator()
  End Sub

  Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
    Try
      System.Diagnostics.Process.Start("http://www.vendor.example")
    Catch ex As Exception
    End Try
  End Sub
#End Region

#End Region

#Region "辅助工具"

  Private Sub Label11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label11.Click
    Try
      ' The URI is passed to the shell as is; if no handler is registered the exception is
      ' swallowed and nothing visible happens.
      System.Diagnostics.Process.Start("tencent://message/?uin=10000&Site=im.qq.com&Menu=yes")
    Catch ex As Exception
    End Try
  End Sub

#Region "代码模板单元"

  Private Sub txtTemplet_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTemplet.Enter
    ' The comparison is an exact match against the hint text, so this literal and the one in
    ' txtTemplet_Click must stay identical to the text the box starts with, or the hint will no
    ' longer be cleared.
    If txtTemplet.Text = "请在这里输入代码模板的内容,右键菜单可以直接插入模板相关命令..." Then
      txtTemplet.Text = ""
    End If
  End Sub

  Private Sub txtTemplet_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTemplet.Click
    ' Click repeats the Enter check so the hint is also removed when focus arrives by mouse; once
    ' the text differs from the hint, neither handler changes it.
    If txtTemplet.Text = "请在这里输入代码模板的内容,右键菜单可以直接插入模板相关命令..." Then
      txtTemplet.Text = ""
    End If
  End Sub

#End Region

#End Region

#Region "支持本软件"

  Private Sub LinkLabel2_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
    Try
      ' The mailto URI opens the default mail client through the shell; errors are ignored like
      ' the other links.
      System.Diagnostics.Process.Start("mailto:support@vendor.example")
    Catch ex As Exception

    End Try
  End Sub

#End Region

#Region "设置"

  Private Sub btnTempletImports_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTempletImports.Click
    Try
      ' ofdFile is shared with both save handlers, which set CheckFileExists to False and never
      ' restore it, so the File.Exists test below is what guarantees that the chosen file is
      ' really there.
      With ofdFile
        .Title = "请选择要导入的模板文件"
        .Multiselect = False
        ' Clearing FileName stops a name left over from an earlier save or import from being
        ' offered again.
        .FileName = ""
        .Filter = "RTF格式文件(*.rtf)|*.rtf|全部文件(*.*)|*.*"
        If .ShowDialog() = DialogResult.OK AndAlso System.IO.File.Exists(.FileName) Then
          ' LoadFile with a path reads the file as RTF; a file picked through the all-files filter
          ' that is not valid RTF raises an exception, which the Catch reports in a message box.
          txtTemplet.LoadFile(.FileName)
        End If
      End With
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "出错了")
    End Try

  End Sub

  Private Sub btnTempletSaveTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTempletSaveTo.Click
    ' Declared outside the Try so the Finally block can dispose the stream on every exit,
    ' including the early Exit Sub paths and any exception.
    Dim file As FileStream = Nothing
    Try
      ' Only a completely empty box is rejected; whitespace-only content passes and is saved.
      If txtTemplet.Text.Length < 1 Then
        MsgBox("请输入模板的内容。", MsgBoxStyle.Information, "操作提示")
        txtTemplet.Focus()
        Exit Sub
      End If
      With ofdFile
        .Title = "请选择或输入模板文件保存位置"
        .Multiselect = False
        ' CheckFileExists is turned off so the user can type a name that does not exist yet; this
        ' setting persists on the shared dialog.
        .CheckFileExists = False
        ' The suggested name is the trimmed template name plus .rtf, so a template named List is
        ' offered as List.rtf and an empty name gives just .rtf.
        .FileName = txtTempletName.Text.Trim & ".rtf"
        .Filter = "RTF格式文件(*.rtf)|*.rtf|全部文件(*.*)|*.*"
        If .ShowDialog() = DialogResult.OK Then
          If Not System.IO.File.Exists(.FileName) Then
            '打开文件
            file = System.IO.File.Create(.FileName)
          Else
            ' Declining the overwrite leaves the existing file as it is; the Exit Sub still runs
            ' the Finally block, where file is still Nothing.
            If MsgBox("文件:" & .SafeFileName & " 已存在，是否覆盖？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "请选择") <> MsgBoxResult.Yes Then
              Exit Sub
            Else
              ' The old file is deleted first and a fresh one created, so the new stream starts
              ' empty and no tail of the longer old content can remain.
              System.IO.File.Delete(.FileName)
              file = System.IO.File.Create(.FileName)
            End If
          End If
          ' RichText keeps the template's formatting, matching the RTF format that the import
          ' handler reads back with LoadFile.
          txtTemplet.SaveFile(file, RichTextBoxStreamType.RichText)
          file.Close()
          MsgBox("已经成功导出到文件:" & .SafeFileName, MsgBoxStyle.Information, "信息提示")
        End If
      End With
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "出错了")
    Finally
      If file IsNot Nothing Then
        ' Dispose after the explicit Close is harmless; it matters on the exception path, where
        ' Close was never reached and the stream would otherwise stay open.
        file.Dispose()
        file = Nothing
      End If
    End Try
  End Sub

  Private Sub btnCodeSaveTo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCodeSaveTo.Click
    ' Same create-or-overwrite flow as the template export, but it writes the generated code from
    ' txtCommandText as plain text.
    Dim file As FileStream = Nothing
    Try
      If txtCommandText.Text.Length < 1 Then
        MsgBox("请输入代码的内容。", MsgBoxStyle.Information, "操作提示")
        txtCommandText.Focus()
        Exit Sub
      End If
      With ofdFile
        .Title = "请选择或输入代码文件保存位置"
        .Multiselect = False
        .CheckFileExists = False
        ' The default name is the current table's text plus .txt, so a table shown as Orders is
        ' offered as Orders.txt.
        .FileName = cmbCurrentTable.Text & ".txt"
        ' Only the all-files filter is offered, so the user may choose any extension; the content
        ' is written as plain text regardless.
        .Filter = "全部文件(*.*)|*.*"
        If .ShowDialog() = DialogResult.OK Then
          If Not System.IO.File.Exists(.FileName) Then
            '打开文件
            file = System.IO.File.Create(.FileName)
          Else
            If MsgBox("文件:" & .SafeFileName & " 已存在，是否覆盖？", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "请选择") <> MsgBoxResult.Yes Then
              Exit Sub
            Else
              System.IO.File.Delete(.FileName)
              file = System.IO.File.Create(.FileName)
            End If
          End If
          ' PlainText drops all formatting, so the file holds only the generated characters.
          txtCommandText.SaveFile(file, RichTextBoxStreamType.PlainText)
          file.Close()
          MsgBox("已经成功保存到文件:" & .SafeFileName, MsgBoxStyle.Information, "信息提示")
        End If
      End With
    Catch ex As Exception
      MsgBox(ex.Message, MsgBoxStyle.Exclamation, "出错了")
    Finally
      If file IsNot Nothing Then
        file.Dispose()
        file = Nothing
      End If
    End Try
  End Sub

  Private Sub btnC_OperatorPWD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnC_OperatorPWD.Click
    ' Password change, database backup and parameter saving are each delegated entirely to their
    ' own routine.
    OperatorPWD()
  End Sub

  Private Sub btnBackupDatabase_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBackupDatabase.Click
    BackupDatabase()
  End Sub

  Private Sub btnSettingSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettingSave.Click
    SaveParameters()
  End Sub
#End Region

  Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem4.Click
    ' These unnamed items follow the keyword pattern: whatever their Tag holds is inserted through
    ' InsertStringTemplet.
    InsertStringTemplet(CType(ToolStripMenuItem4.Tag, String))
  End Sub

  Private Sub ToolStripMenuItem5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolStripMenuItem5.Click
    InsertStringTemplet(CType(ToolStripMenuItem5.Tag, String))
  End Sub

  Private Sub EachIndex循环索引ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EachIndex循环索引ToolStripMenuItem.Click
    ' Like the other keyword items, the inserted loop keyword is read from the Tag, not built
    ' here.
    InsertStringTemplet(CType(EachIndex循环索引ToolStripMenuItem.Tag, String))
  End Sub

  Private Sub ExistsKey开始ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExistsKey开始ToolStripMenuItem.Click
    ' The ExistsKey start, end and body items each insert only their own Tag text; pairing them is
    ' left to the template author.
    InsertStringTemplet(CType(ExistsKey开始ToolStripMenuItem.Tag, String))
  End Sub

  Private Sub ExistsKey结束ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExistsKey结束ToolStripMenuItem.Click
    InsertStringTemplet(CType(ExistsKey结束ToolStripMenuItem.Tag, String))
  End Sub

  Private Sub ExistsKeyExistsKeyToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExistsKeyExistsKeyToolStripMenuItem.Click
    InsertStringTemplet(CType(ExistsKeyExistsKeyToolStripMenuItem.Tag, String))
  End Sub

  Private Sub ExistsIndex开始ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExistsIndex开始ToolStripMenuItem.Click
    ' The ExistsIndex start item follows the same Tag-driven insertion as the ExistsKey items
    ' above.
    InsertStringTemplet(CType(ExistsIndex开始ToolStripMenuItem.Tag, String))
  End Sub
End Class
