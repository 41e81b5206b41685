Imports DataDesign.DAL

''' <summary>
''' Creates a design project: restores a template backup under a new database name into a data
''' folder, then sets the project's name and the administrator's (operator 1) password. frmLogin
''' lists the projects again after it closes, whether or not one was created.
''' </summary>
Public Class FrmNewProject

    ''' <summary>
    ''' 创建设计方案，如果返回为True则成功
    ''' </summary>
    Private Function SaveRecord() As Boolean
        Dim bsuccess As Boolean = False
        Try
            '检查输入数据合法性
            If txtDatabaseName.Text.Trim.Length < 1 Then
                MsgBox("请输入数据库名称.", MsgBoxStyle.Information, "操作提示")
                txtDatabaseName.Focus()
                Return False
            End If
            If txtProjectName.Text.Trim.Length < 1 Then
                MsgBox("请输入方案名称.", MsgBoxStyle.Information, "操作提示")
                txtProjectName.Focus()
                Return False
            End If
            If txtBackupFile.Text.Trim.Length < 1 Then
                MsgBox("请选择模板备份文件.", MsgBoxStyle.Information, "操作提示")
                btnBackupFile.Focus()
                Return False
            End If
            If txtDataPath.Text.Trim.Length < 1 Then
                MsgBox("请输入数据文件目录.", MsgBoxStyle.Information, "操作提示")
                txtDataPath.Focus()
                Return False
            End If

            Dim m_DAL As New DatabaseDAL(My.Application.ServerDataInfo)
            ' The restore runs WITH REPLACE, so an existing database of that name must be refused
            ' here or it would be overwritten.
            If m_DAL.CheckDatabaseName(txtDatabaseName.Text) Then
                MsgBox("数据库:" & txtDatabaseName.Text.Trim & " 已经存在。", MsgBoxStyle.Information, "信息提示")
                txtDatabaseName.Focus()
                Return False
            End If

            ' BuildDatabase shows its own message on a False result. The password is trimmed
            ' because the login check trims what is typed.
            If Not m_DAL.BuildDatabase(txtBackupFile.Text.Trim, txtDatabaseName.Text.Trim, txtDataPath.Text, txtProjectName.Text.Trim, txtOperatorPWD.Text.Trim) Then
                Return False
            End If

            bsuccess = True
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
        Return bsuccess
    End Function

#Region "事件处理"

    '选择模板备份文件
    Private Sub btnBackupFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBackupFile.Click
        If ofdFile.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtBackupFile.Text = ofdFile.FileName
        End If
    End Sub

    '创建操作
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If SaveRecord() Then
            MsgBox("设计方案创建成功.", MsgBoxStyle.Information, "信息提示")
            Me.Close()
        End If
    End Sub

    '取消操作
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region

End Class
