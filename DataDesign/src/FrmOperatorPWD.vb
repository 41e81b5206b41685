''' <summary>
''' Sets an operator's password from a new password. Callers set m_DAL and OperatorId
''' before showing it. The DAL belongs to the caller, which disposes it after the dialog closes,
''' so this form never disposes it.
''' </summary>
Public Class FrmOperatorPWD

    ''' <summary>
    ''' 数据库操作数据层(由调用者提供并释放)
    ''' </summary>
    Friend m_DAL As DataDesign.DAL.OperatorDAL

    ''' <summary>
    ''' 要设置密码的操作员ID
    ''' </summary>
    Friend OperatorId As Integer

    ''' <summary>
    ''' 保存新密码，成功返回True
    ''' </summary>
    Private Function SaveRecord() As Boolean
        Dim bsuccess As Boolean = False
        Try
            ' The login check trims what is typed before comparing, so the password is stored
            ' trimmed as well; otherwise surrounding spaces would make it unusable.
            If Not m_DAL.UpdatePWD(txtOperatorPWD.Text.Trim, OperatorId) Then
                MsgBox("更新操作员密码失败！", MsgBoxStyle.Exclamation, "出错了")
                Return False
            End If

            bsuccess = True
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
        Return bsuccess
    End Function

#Region "事件处理"

    '保存操作
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If SaveRecord() Then
            MsgBox("密码设置成功.", MsgBoxStyle.Information, "信息提示")
            Me.Close()
        End If
    End Sub

    '取消操作
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region

End Class
