Imports System.Runtime.InteropServices.StructLayoutAttribute
Imports System.Runtime.InteropServices.LayoutKind
Imports System.Runtime.InteropServices.DllImportAttribute
Imports System.Runtime.InteropServices.CallingConvention

''' <summary>
''' 函数执行结果信息
''' </summary>
Public Structure FunctionResultCMD
    ''' <summary>
    ''' 执行是否成功
    ''' </summary>
    Dim IsSuccess As Boolean
    ''' <summary>
    ''' 影响行数
    ''' </summary>
    Dim RowCount As Integer
    ''' <summary>
    ''' 执行的返回值
    ''' </summary>
    Dim ResultValue As Object
    ''' <summary>
    ''' 错误信息
    ''' </summary>
    Dim ErrorMessage As String
    ''' <summary>
    ''' 附加信息
    ''' </summary>
    Dim Tag As Object
End Structure
