' Routes toolbar and menu clicks on this form to other FrmDataDesign methods. The code-snippet
' menu items pass the text in their own Tag to InsertStringTemplet. The colour-file button shows
' the shared ofdFile dialog and copies the chosen path into txtColorXmlFile. The remaining buttons
' each call one template, settings, update or table-type routine.
Imports System.Data.Common
Imports System.IO
Imports System.Data.SqlClient
Imports DataDAL

Partial Public Class FrmDataDesign
    Inherits System.Windows.Forms.Form

    Private Sub ExistsIndex结束ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExistsIndex结束ToolStripMenuItem.Click
        ' The inserted text comes from the item's Tag rather than a literal, so every snippet
        ' handler below has the same one-line shape and differs only in which item it reads.
        InsertStringTemplet(CStr(ExistsIndex结束ToolStripMenuItem.Tag))
    End Sub

    Private Sub ExistsIndexExistsIndexToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExistsIndexExistsIndexToolStripMenuItem.Click
        InsertStringTemplet(CStr(ExistsIndexExistsIndexToolStripMenuItem.Tag))
    End Sub

    Private Sub ExistsEachIdentityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExistsEachIdentityToolStripMenuItem.Click
        InsertStringTemplet(CStr(ExistsEachIdentityToolStripMenuItem.Tag))
    End Sub

    Private Sub ExistsEachIdentityToolStripMenuItem1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExistsEachIdentityToolStripMenuItem1.Click
        InsertStringTemplet(CStr(ExistsEachIdentityToolStripMenuItem1.Tag))
    End Sub

    Private Sub ExistsEachIdentityExistsEachIdentityToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExistsEachIdentityExistsEachIdentityToolStripMenuItem.Click
        InsertStringTemplet(CStr(ExistsEachIdentityExistsEachIdentityToolStripMenuItem.Tag))
    End Sub

    Private Sub btnColorXmlFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColorXmlFile.Click
        Try
            With ofdFile
                .Title = "请选择语法着色文件"
                .Multiselect = False
                ' Clearing FileName keeps the previous selection from pre-filling the dialog when
                ' it is opened again.
                .FileName = ""
                .Filter = "XML文件(*.xml)|*.xml|全部文件(*.*)|*.*"
                ' The path is taken only when the user confirms and the file still exists, so
                ' Cancel or a vanished file leaves the text box as it was.
                If .ShowDialog() = DialogResult.OK AndAlso File.Exists(.FileName) Then
                    txtColorXmlFile.Text = .FileName
                End If
            End With
        Catch ex As Exception
            ' Any dialog error is shown to the user and goes no further, so the form stays open.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "出错了")
        End Try
    End Sub

    Private Sub tsmiNewCodeTemplet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsmiNewCodeTemplet.Click
        NewTemplet()
    End Sub

    Private Sub btnSettingRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettingRefresh.Click
        ' A click always triggers a reload and passes True to it.
        LoadParameterValue(True)
    End Sub

    Private Sub btnUpdate_Click(sender As System.Object, e As System.EventArgs) Handles btnUpdate.Click
        My.Application.UpdateSoft()
    End Sub

    Private Sub btnNewTableType_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewTableType.Click
        NewTableType()
    End Sub

    Private Sub btnEditTableType_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEditTableType.Click
        EditTableType()
    End Sub

    Private Sub btnDeleteTableType_Click_1(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteTableType.Click
        DeleteTableType()
    End Sub
End Class
