' Application-wide state and startup for a WinForms program: after a modal login, it loads system
' parameters and then the data-type lookups into one shared DataSet and several SortedLists that
' other code reads through My.Application. Startup order matters because DataTypeListInit reads
' the "CurrentLangue" parameter that ParametersRefresh has just placed in SysParamaterList. Each
' Refresh method builds a DAL from ServerDataInfo, fills a named table and reports any failure in
' a message box instead of throwing. Callers therefore cannot detect a failed load except by
' inspecting the resulting table.
Imports RenviRen.Common
Imports DataDesign.DAL
Imports DataDesign.Model
Imports System.IO
Namespace My

Partial Class MyApplication

    ''' <summary>
    ''' Shared DataSet whose tables are addressed by name, such as "SysParamaters" and
    ''' "DataTypeList", and filled by the Refresh methods below.
    ''' </summary>
    Friend MainDS As New DataSet
    ''' <summary>
    ''' Passed into the constructor of every DAL this class creates, so it must be set before any
    ''' Refresh method runs.
    ''' </summary>
    Friend ServerDataInfo As ServerDataInfo
    ''' <summary>
    ''' 服务器信息
    ''' </summary>
    ''' <remarks></remarks>
    Friend ServerInfo As New ServerInfo
    ''' <summary>
    ''' 数据类型
    ''' </summary>
    ''' <remarks></remarks>
    Friend SqlDataType As New SortedList
    ''' <summary>
    ''' 数据类型名称
    ''' </summary>
    ''' <remarks></remarks>
    Friend DataTypeList As New SortedList
    ''' <summary>
    ''' 数据库类型
    ''' </summary>
    ''' <remarks></remarks>
    Friend ProviderTypeList As New SortedList
    ''' <summary>
    ''' 系统参数
    ''' </summary>
    ''' <remarks></remarks>
    Friend SysParamaterList As New SortedList

    ''' <summary>
    ''' 当前操作员
    ''' </summary>
    ''' <remarks></remarks>
    Friend CurrentOperator As New DataDesign.Model.OperatorInfo

    ''' <summary>
    ''' 待处理项目
    ''' </summary>
    ''' <remarks></remarks>
    Friend CurrentProject As New DataDesign.Model.ProjectInfo

    ''' <summary>
    ''' 软件初始化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Me_Startup(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupEventArgs) Handles Me.Startup
        '登录
        Dim Flg As New frmLogin
        ' The login dialog is modal, so nothing below runs until it closes.
        Flg.ShowDialog()
        ' A false FormResult cancels startup, and Environment.Exit(-1) ends the process at once,
        ' so the loading steps after this never run.
        If Not Flg.FormResult Then
            e.Cancel = True
            Environment.Exit(-1)
        End If
        '加载程序设置
        Me.ParametersRefresh("SysParamaters", Me.MainDS)
        '加载数据类型
        Me.DataTypeListInit()
    End Sub

    ''' <summary>
    ''' 软件初始化
    ''' </summary>
    ''' <remarks></remarks>
    Private Function SystemInit() As Boolean
        Dim Flg As Boolean = False

    End Function

    ''' <summary>
    ''' 更新软件
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub UpdateSoft()
        ' Full path to an updater expected beside the running executable.
        Dim strfile As String
        If MsgBox("星河数据库设计管理工具将会在软件更新时关闭，您确定要运行更新程序吗？", MsgBoxStyle.OkCancel + MsgBoxStyle.Question, "请确认") = MsgBoxResult.Cancel Then Exit Sub
        strfile = My.Application.Info.DirectoryPath & "\SoftUpdate.exe"
        If Not file.Exists(strfile) Then
            MsgBox("未找到软件更新程序。", MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
            Exit Sub
        End If
        ' The updater is launched before this process is killed; Kill ends the process without the
        ' normal shutdown events or any save of unsaved work.
        Process.Start(strfile)
        Process.GetCurrentProcess.Kill()
    End Sub

    ''' <summary>
    ''' Rebuilds DataTypeList (DataTypeId to LangueType) and ProviderTypeList (DataTypeId to
    ''' ProviderType) from the "DataTypeList" table for the current language.
    ''' </summary>
    Friend Sub DataTypeListInit()
        Dim intId, intLangue, intProvider As Object
        Try
            ' Rows are cleared first, so a failed refresh leaves an empty table rather than stale
            ' rows.
            If MainDS.Tables.Contains("DataTypeList") Then MainDS.Tables("DataTypeList").Rows.Clear()
            ' Without a "CurrentLangue" parameter, language id 0 is passed; the value is converted
            ' with CInt, so a non-numeric setting throws and is reported by ShowError.
            If My.Application.SysParamaterList.ContainsKey("CurrentLangue") Then
                Me.DataTypeListRefresh("DataTypeList", Me.MainDS, CInt(My.Application.SysParamaterList("CurrentLangue")))
            Else
                Me.DataTypeListRefresh("DataTypeList", Me.MainDS, 0)
            End If
            ' Both lists are emptied before refilling, so repeated calls do not accumulate
            ' entries.
            If Me.DataTypeList IsNot Nothing Then Me.DataTypeList.Clear()
            If Me.ProviderTypeList IsNot Nothing Then Me.ProviderTypeList.Clear()
            ' If the table was never created, Tables returns Nothing, and the resulting exception
            ' is caught and shown by ShowError.
            For Each row As DataRow In MainDS.Tables("DataTypeList").Rows
                With row
                    intId = .Item("DataTypeId")
                    intLangue = .Item("LangueType")
                    intProvider = .Item("ProviderType")
                End With
                ' Only the first row for each DataTypeId is kept. For example, if two rows both
                ' have id 5, the first row's LangueType and ProviderType win and the second row is
                ' ignored.
                If Not Me.DataTypeList.ContainsKey(intId) Then Me.DataTypeList.Add(intId, intLangue)
                If Not Me.ProviderTypeList.ContainsKey(intId) Then Me.ProviderTypeList.Add(intId, intProvider)
            Next
        Catch ex As Exception
            My.Application.ShowError(ex)
        End Try
    End Sub

    ''' <summary>
    ''' Maps a data-type row onto a DataType model. It returns Nothing for a Nothing row, and also
    ''' when any conversion fails, for example a DBNull in a column passed to CStr or CInt, or a
    ''' missing column.
    ''' </summary>
    Friend Function GetDataTypeModel(ByVal rowDataType As DataRow) As DataType
        Dim data As DataType = Nothing
        Try
            If Not rowDataType Is Nothing Then
                data = New DataType
                With data
                    .RecordId = CInt(rowDataType("RecordId"))
                    .TypeName = CStr(rowDataType("TypeName"))
                    .AllowKey = CBool(rowDataType("AllowKey"))
                    .AllowIndex = CBool(rowDataType("AllowIndex"))
                    .AllowIdentity = CBool(rowDataType("AllowIdentity"))
                    .AllowNull = CBool(rowDataType("AllowNull"))
                    .AllowUnIQue = CBool(rowDataType("AllowUnIQue"))
                    .D_Len = CInt(rowDataType("D_Len"))
                    .D_DecLen = CInt(rowDataType("D_DecLen"))
                    .D_PLen = CInt(rowDataType("D_PLen"))
                    .D_Value = CStr(rowDataType("D_Value"))
                    .AllowLen = CBool(rowDataType("AllowLen"))
                    .AllowDec = CBool(rowDataType("AllowDec"))
                    .Max_Len = CInt(rowDataType("Max_Len"))
                    .Max_DecLen = CInt(rowDataType("Max_DecLen"))
                    .Max_Plen = CInt(rowDataType("Max_Plen"))
                    .Min_Len = CInt(rowDataType("Min_Len"))
                    .Min_DecLen = CInt(rowDataType("Min_DecLen"))
                    .Min_Plen = CInt(rowDataType("Min_Plen"))
                    .Note = CStr(rowDataType("Note"))
                End With
            End If
        Catch ex As Exception
            ' Conversion errors are swallowed, so callers must check for Nothing rather than catch
            ' an exception.
            data = Nothing
        End Try
        Return data
    End Function

#Region "数据读取"
    ''' <summary>
    ''' 刷新数据
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub TableTypeRefresh(ByVal strTableName As String, ByVal Ds As DataSet, Optional ByVal blnClear As Boolean = True)
        ' Every Refresh method follows this pattern: it creates a fresh DAL per call, passes
        ' blnClear straight to Fill and reduces any exception to a message box.
        Dim dal As New TableTypeDAL(My.Application.ServerDataInfo)
        Try
            dal.Fill(Ds, strTableName, blnClear)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
        Finally
            dal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 刷新数据
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub TableRefresh(ByVal strTableName As String, ByVal Ds As DataSet, Optional ByVal blnClear As Boolean = True)
        Dim dal As New TableDAL(My.Application.ServerDataInfo)
        Try
            dal.Fill(Ds, strTableName, blnClear)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
        Finally
            dal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 刷新数据
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub TempletRefresh(ByVal strTableName As String, ByVal Ds As DataSet, Optional ByVal blnClear As Boolean = True)
        Dim dal As New CodeTempletDAL(My.Application.ServerDataInfo)
        Try
            dal.Fill(Ds, strTableName, blnClear)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
        Finally
            dal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 刷新数据
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub TempletTypeRefresh(ByVal strTableName As String, ByVal Ds As DataSet, Optional ByVal blnClear As Boolean = True)
        Dim dal As New TempletTypeDAL(My.Application.ServerDataInfo)
        Try
            dal.Fill(Ds, strTableName, blnClear)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
        Finally
            dal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 刷新数据
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub LangueRefresh(ByVal strTableName As String, ByVal Ds As DataSet, Optional ByVal blnClear As Boolean = True)
        Dim dal As New ProgramLangueDAL(My.Application.ServerDataInfo)
        Try
            dal.Fill(Ds, strTableName, blnClear)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
        Finally
            dal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 刷新数据
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ProviderRefresh(ByVal strTableName As String, ByVal Ds As DataSet, Optional ByVal blnClear As Boolean = True)
        Dim dal As New ProviderInfoDAL(My.Application.ServerDataInfo)
        Try
            dal.Fill(Ds, strTableName, blnClear)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
        Finally
            dal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 刷新数据
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub DataTypeRefresh(ByVal strTableName As String, ByVal Ds As DataSet, Optional ByVal blnClear As Boolean = True)
        Dim dal As New DataTypeDAL(My.Application.ServerDataInfo)
        Try
            dal.Fill(Ds, strTableName, blnClear)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
        Finally
            dal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 刷新数据
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub DataTypeListRefresh(ByVal strTableName As String, ByVal Ds As DataSet, ByVal intLangueId As Integer, Optional ByVal blnClear As Boolean = True)
        ' This overload passes the language id through to the DAL's Fill; DataTypeListInit uses
        ' it.
        Dim dal As New DataTypeListDAL(My.Application.ServerDataInfo)
        Try
            dal.Fill(Ds, strTableName, intLangueId, blnClear)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
        Finally
            dal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 刷新数据
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub DataTypeListRefresh(ByVal strTableName As String, ByVal Ds As DataSet, Optional ByVal blnClear As Boolean = True)
        ' The overload without a language id calls Fill without one.
        Dim dal As New DataTypeListDAL(My.Application.ServerDataInfo)
        Try
            dal.Fill(Ds, strTableName, blnClear)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
        Finally
            dal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 刷新数据
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub OperatorRefresh(ByVal strTableName As String, ByVal Ds As DataSet, Optional ByVal blnClear As Boolean = True)
        Dim dal As New OperatorDAL(My.Application.ServerDataInfo)
        Try
            dal.Fill(Ds, strTableName, blnClear)
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
        Finally
            dal = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' 刷新数据
    ''' </summary>
    ''' <remarks></remarks>
    Friend Sub ParametersRefresh(ByVal strTableName As String, ByVal Ds As DataSet, Optional ByVal blnClear As Boolean = True)
        ' Besides filling the table, this rebuilds SysParamaterList as ParamaterName to
        ' ParamaterValue; Me_Startup relies on it running before DataTypeListInit.
        Dim dal As New SysParamaterDAL(My.Application.ServerDataInfo)
        Try
            With dal
                .Fill(Ds, strTableName, blnClear)
                '设置系统参数
                My.Application.SysParamaterList.Clear()
                ' Rows are read from MainDS's table of this name, whichever DataSet was passed as
                ' Ds.
                For Each row As DataRow In MainDS.Tables(strTableName).Rows
                    ' SortedList.Add throws on a repeated ParamaterName; the exception is caught
                    ' below and leaves the list holding only the entries added before it.
                    My.Application.SysParamaterList.Add(row("ParamaterName"), row("ParamaterValue"))
                Next
            End With
        Catch ex As Exception
            My.Application.ShowError(ex)
        Finally
            If Not dal Is Nothing Then dal = Nothing
        End Try
    End Sub
#End Region

    ''' <summary>
    ''' Builds one message from the top exception's message and stack trace, followed by the stack
    ''' trace of each nested InnerException. Messages of inner exceptions are not included.
    ''' </summary>
    Friend Sub ShowError(ByVal Ex As Exception)
        Dim strmsg, onestack As String
        Dim InnerEx As Exception
        onestack = Ex.Message & vbCr & Ex.StackTrace & vbCr
        InnerEx = Ex
        ' Walks the InnerException chain until it ends. For an exception with one inner exception,
        ' the text is the outer message, the outer stack and then the inner stack, each followed
        ' by vbCr.
        Do
            InnerEx = InnerEx.InnerException
            If InnerEx Is Nothing Then Exit Do
            onestack = onestack & InnerEx.StackTrace & vbCr
        Loop
        strmsg = onestack
        MsgBox(strmsg, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "出错了")
    End Sub

End Class

End Namespace
