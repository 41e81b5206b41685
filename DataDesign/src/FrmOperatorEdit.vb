' Edits one operator record in a dialog. On load, the form either clears the fields for a new
' operator or fills them from the record with key RecordId. The permissions tree and the stored
' permission string are converted back and forth by LoadRight and GetRightString. Saving checks
' the name, builds a model, and then either inserts it under a freshly generated key or updates it
' under RecordId. The outcome is left in the Friend flags IsOK and IsChange, and the DAL instance
' is shared with the password dialog.
Imports System.Windows.Forms

''' <summary>
''' 单表记录编辑表单,请根据表单函数要求自行生成
''' </summary>
Public Class FrmOperatorEdit

    ''' <summary>
    ''' 数据库操作数据层
    ''' </summary>
    Friend m_DAL As DataDesign.DAL.OperatorDAL

    ''' <summary>
    ''' 是否新记录
    ''' </summary>
    Friend IsNew As Boolean = False

    ''' <summary>
    ''' 是否更新记录
    ''' </summary>
    Friend IsChange As Boolean = False

    ''' <summary>
    ''' 是OK
    ''' </summary>
    Friend IsOK As Boolean = False

    ''' <summary>
    ''' 记录ID
    ''' </summary>
    Friend RecordId As Integer

    ''' <summary>
    ''' 表单加载时
    ''' </summary>
    Private Sub FrmOperatorEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The opener may assign m_DAL before showing the form; only when it hasn't is one built
        ' from the application's server data info.
        If m_DAL Is Nothing Then m_DAL = New DataDesign.DAL.OperatorDAL(My.Application.ServerDataInfo)

        ' IsNew and RecordId must be set before the form is shown, because Load reads them only
        ' this once.
        If IsNew Then
            NewRecord()
        Else
            LoadRecord(RecordId)
        End If

    End Sub


    ''' <summary>
    ''' 装载数据到编辑界面
    ''' </summary>
    Private Sub LoadRecord(ByVal intId As Integer)
        ' Only negative IDs are rejected here; zero and other IDs go on to GetByKey.
        If intId < 0 Then
            MsgBox("您要编辑的记录ID有错误！ID: " & intId.ToString, MsgBoxStyle.Exclamation, "出错了")
            Me.Close()
            Exit Sub
        End If
        Dim m_model As New DataDesign.Model.OperatorInfo()
        Try
            '从数据库通过DAL数据层和ID编号取得model记录
            If Not m_DAL.GetByKey(m_model, intId) Then
                MsgBox("记录ID:" & intId & " 数据读取错误!", MsgBoxStyle.Exclamation, "出错了")
                Me.Close()
                Exit Sub
            End If

            '装载数据到编辑界面
            With m_model
                txtOperatorName.Text = .OperatorName
                ' For an existing record the password is hidden and changed only through
                ' btnOperatorPWD, so SaveRecord leaves OperatorPWD unset on update.
                lblOperatorPWD.Visible = False
                txtOperatorPWD.Visible = False
                btnOperatorPWD.Visible = True
                LoadRight(.OperatorRight)

            End With

            IsNew = False
            txtOperatorName.Focus()

        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try

    End Sub

    ''' <summary>
    ''' 装入操作权限
    ''' </summary>
    Private Sub LoadRight(ByVal strRight As String)
        Dim node As TreeNode
        For Each node In tvRight.Nodes("RightRoot").Nodes
            ' Matching is a substring test, so "|A1|B" checks nodes named "A1" and "B", and also a
            ' node named "A", because "|A" occurs inside "|A1". Only direct children of RightRoot
            ' are visited.
            node.Checked = strRight.Contains("|" & node.Name)
        Next
        tvRight.Nodes("RightRoot").ExpandAll()

    End Sub

    ''' <summary>
    ''' 取得操作权限串
    ''' </summary>
    Private Function GetRightString() As String
        ' Builds the leading-separator format that LoadRight reads: checked nodes "A" and "C" give
        ' "|A|C", and no checked nodes give an empty string.
        Dim strRight As String = ""
        Dim node As TreeNode
        For Each node In tvRight.Nodes("RightRoot").Nodes
            If node.Checked Then
                strRight = strRight + "|" + node.Name
            End If
        Next

        Return strRight
    End Function


    ''' <summary>
    ''' 保存记录，如果返回为True则成功，
    ''' 在新增记录的时候可能务必设置Model的全部数据，包括主键值
    ''' </summary>
    Private Function SaveRecord() As Boolean
        Dim bsuccess As Boolean = False
        Try
            '检查记录数据合法性
            If txtOperatorName.Text.Length < 1 Then
                MsgBox("请输入名称.", MsgBoxStyle.Information, "操作提示")
                txtOperatorName.Focus()
                Return False
            End If

            Dim m_model As New DataDesign.Model.OperatorInfo()

            '界面数据装载到Model
            With m_model
                '设置主键和标记
                If IsNew Then
                    .IsNew = True
                    ' Only new records get a generated key and take a password from the text box.
                    .OperatorId = New RenviRen.Common.IDClass("OperatorId", 5, My.Settings.SqlConnectString, My.Settings.DataType, My.Settings.ProvidType).GetMaxID()
                    .OperatorPWD = txtOperatorPWD.Text
                Else
                    .OperatorId = RecordId
                    .IsNew = False
                End If

                .OperatorName = txtOperatorName.Text
                .OperatorRight = GetRightString()

            End With

            '保存记录到数据库
            If IsNew Then
                ' A False result from Insert or Update shows a message and returns False;
                ' exceptions are shown instead and bsuccess stays False.
                If m_DAL.Insert(m_model) Then
                Else
                    MsgBox("创建数据记录失败！", MsgBoxStyle.Exclamation, "出错了")
                    Return False
                End If
            Else
                If m_DAL.Update(m_model) Then
                Else
                    MsgBox("更新数据记录失败！", MsgBoxStyle.Exclamation, "出错了")
                    Return False
                End If
            End If

            bsuccess = True

            IsNew = False
            ' IsChange records that the database was written, separately from IsOK.
            IsChange = True

        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
        Return bsuccess

    End Function

    ''' <summary>
    ''' 新建一个记录
    ''' </summary>
    Private Sub NewRecord()
        IsNew = True

        '界面初始化

        txtOperatorName.Text = ""
        lblOperatorPWD.Visible = True
        txtOperatorPWD.Visible = True
        txtOperatorPWD.Text = ""
        btnOperatorPWD.Visible = False
        tvRight.Nodes("RightRoot").ExpandAll()

        txtOperatorName.Focus()
    End Sub

    ''' <summary>
    ''' 操作员修改密码
    ''' </summary>
    Private Sub OperatorPWD()
        Dim form As New FrmOperatorPWD()
        With form
            .m_DAL = Me.m_DAL
            ' The button is visible only for loaded records, so RecordId here names an existing
            ' operator. A dialog shown with ShowDialog is not disposed on close, hence the
            ' explicit Dispose.
            .OperatorId = Me.RecordId
            .ShowDialog()
            .Dispose()
        End With

    End Sub
#Region "事件处理"


    '保存操作
    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click

        ' IsOK is set and the form closed only after a successful save; on failure the form stays
        ' open for correction.
        If SaveRecord() Then
            IsOK = True
            Me.Close()
        End If

    End Sub

    '取消操作
    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        IsOK = False
        Me.Close()
    End Sub

    Private Sub btnOperatorPWD_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOperatorPWD.Click
        OperatorPWD()
    End Sub


    ''' <summary>
    ''' 操作权限的根节点选择状态反映到子节点
    ''' </summary>
    Private Sub tvRight_AfterCheck(ByVal sender As System.Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvRight.AfterCheck
        ' Setting a child's Checked raises AfterCheck again for that child, but it cascades no
        ' further unless that child's name also contains "RightRoot".
        If e.Node.Name.Contains("RightRoot") Then
            Dim node As TreeNode
            For Each node In e.Node.Nodes
                node.Checked = e.Node.Checked

            Next
        End If
    End Sub
#End Region

End Class
