''' <summary>
''' 事务中的一条SQL命令：命令文本、类型、超时、参数及最少影响行数
''' </summary>
Public Class SqlCommandInfo
    Public Property CommandText As String
    ''' <summary>
    ''' CommnadType defaults to Text, so only other command kinds need to set it.
    ''' </summary>
    Public Property CommnadType As CommandType = CommandType.Text
    Public Property TimeOute As Integer
    ''' <summary>各数据提供程序自己的参数数组，未设置时为空数组</summary>
    Public Property Parameters As Object() = New Object() {}
    Public Property ChangeRowCount As Integer
End Class
