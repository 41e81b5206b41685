' Runs SQL against SQLite through one shared SQLiteConnection, returning row counts, scalars,
' readers or filled DataSets, or running batches inside a single transaction that commits only
' after every statement has run. Most methods open the shared Connection only when needed and then
' leave it open. The reader methods instead build a fresh connection from ConnectionString, and
' the returned reader closes that connection. ExecuteScript and TestConnect close the shared
' connection when they finish. Parameter arrays all pass through the private AssignParameters, and
' failures are rethrown as a plain Exception that keeps the original message and carries the
' original as InnerException.
Imports System.Data
Imports System.Data.SQLite
Imports System.IO

Public Class SQLiteData
    ''' <summary>
    ''' 数据库连接
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property ConnectionString As String
        Get
            ' Returns the empty string when no connection is set, so the reader methods, which
            ' build a new connection from this value, then get a connection with no settings.
            If Not Connection Is Nothing Then
                Return Connection.ConnectionString
            End If
            Return ""
        End Get
    End Property
    ''' <summary>
    ''' 数据库连接
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Connection As SQLiteConnection
    ''' <summary>
    ''' 5.2 新增：填充数据集，如果数据集或数据表已存在，则事先清除。
    ''' 默认值为 False。
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ClearBeforeFill As Boolean = False

    ''' <summary>
    ''' 初始化对象
    ''' </summary>
    ''' <param name="strConnectionString">数据库连接字符串</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strConnectionString As String)
        ' The connection is only created here; whichever method needs it opens it later.
        Connection = New SQLiteConnection(strConnectionString)
    End Sub

    Public Sub New(ByVal connSQLiteConnection As SQLiteConnection)
        ' The given connection is used in whatever state it has; the methods open it only when its
        ' state is not Open.
        Connection = connSQLiteConnection
    End Sub

    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    ''   执行非查询的SQL语句
    ''
    ''   返回：
    ''       执行文本命令受影响的行数
    '''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As System.Data.CommandType, Optional ByVal tran As System.Data.SQLite.SQLiteTransaction = Nothing _
                                    , Optional ByVal parameters As SQLiteParameter() = Nothing) As Integer

        Dim tmpTran As SQLiteTransaction = Nothing
        Dim res As SQLiteCommand = Nothing

        '-- 结果
        Dim rCount As Integer = -1

        Try
            ' The shared connection is opened only if it is not already Open and is left open
            ' afterwards, so later calls on this object reuse it.
            If Connection.State <> ConnectionState.Open Then
                Me.Connection.Open()
            End If

            '-- 创建命令
            res = New SQLiteCommand(cmd, Me.Connection)
            '-- 设定类型
            res.CommandType = cmdType
            '-- 赋值参数
            Call AssignParameters(res, parameters)

            ' When tran is Nothing the command runs without an explicit transaction.
            tmpTran = tran
            res.Transaction = tmpTran

            '-- 执行命令
            rCount = res.ExecuteNonQuery()
        Catch ex As Exception
            ' Wrapping keeps the original as InnerException but changes the thrown type to
            ' Exception, so callers cannot catch SQLiteException directly.
            Throw New Exception(ex.Message, ex)
        Finally
            ' Only the command is disposed, on both success and failure; the shared connection
            ' stays open.
            If Not res Is Nothing Then
                res.Dispose()
            End If
        End Try

        '-- 返回值
        Return rCount
    End Function

    ''' <summary>
    ''' 执行多条SQL语句，实现数据库事务。
    ''' </summary>
    ''' <param name="SQLStringList">多条SQL语句</param>
    ''' <remarks></remarks>
    Public Function ExecuteSqlTran(ByVal SQLStringList As List(Of String)) As Boolean
        ' This stays False unless Commit succeeds, and every failure throws instead, so this
        ' overload either returns True or throws.
        Dim blResult As Boolean = False
        '5.3 新增 C. 事务增加检查  如果数据库连接失败，则返回错误情况。
        '实现代码：
        '5.3 新增 B. 全面检测所有 SQL 语句，任意一条失败，则回滚，返回错误情况。
        '5.3 新增 A. 增加数据库事务，保证所有 SQL 语句要么全部成功或者全部失败，不会残留过程数据。
        Dim tran As SQLiteTransaction = Nothing

        Try
            ' One command object is reused for every statement, with only CommandText changed; it
            ' is created before the connection is opened.
            Using cmd As SQLiteCommand = Me.Connection.CreateCommand()
                If Connection.State <> ConnectionState.Open Then
                    Connection.Open()
                End If
                tran = Connection.BeginTransaction()
                cmd.Transaction = tran
                For Each strsql As String In SQLStringList
                    ' Statements whose trimmed length is 0 or 1 are skipped, so "" or ";" is
                    ' ignored while "x;" (length 2) is sent.
                    If strsql.Trim().Length > 1 Then
                        cmd.CommandText = strsql
                        cmd.ExecuteNonQuery()
                    End If
                Next
                ' Commit is reached only after every statement has run; any exception skips it and
                ' goes to the rollback in the Catch.
                tran.Commit()
                blResult = True
            End Using
        Catch ex As Exception
            Try
                ' tran is still Nothing if the failure came before BeginTransaction, for example
                ' when Open failed, so the null-conditional call then skips the rollback. If
                ' Rollback itself throws, that exception is thrown in place of the original one.
                tran?.Rollback()
            Catch ex2 As Exception
                Throw New Exception(ex2.Message, ex2)
            End Try
            Throw New Exception(ex.Message, ex)
        End Try

        Return blResult
    End Function

    ''' <summary>
    ''' 执行多条SQL语句，实现数据库事务。
    ''' </summary>
    ''' <param name="SQLStringList">多条SQL语句</param>
    ''' <remarks></remarks>
    Public Function ExecuteSqlTran(ByVal SQLStringList As Hashtable) As Boolean
        Dim blResult As Boolean = False
        '5.3 新增 C. 事务增加检查  如果数据库连接失败，则返回错误情况。
        '实现代码：
        '5.3 新增 B. 全面检测所有 SQL 语句，任意一条失败，则回滚，返回错误情况。
        '5.3 新增 A. 增加数据库事务，保证所有 SQL 语句要么全部成功或者全部失败，不会残留过程数据。
        Dim tran As SQLiteTransaction = Nothing

        Dim strSQL As String = Nothing
        Dim oraParams() As SQLiteParameter

        Try
            Using cmd As SQLiteCommand = Me.Connection.CreateCommand()
                If Connection.State <> ConnectionState.Open Then
                    Connection.Open()
                End If
                tran = Connection.BeginTransaction()
                cmd.Transaction = tran
                ' Keys are SQL text and values are optional SQLiteParameter arrays. Because keys
                ' are unique, the same SQL text can appear only once. Hashtable enumeration does
                ' not follow insertion order, so the statements may run in any order.
                For Each kv As Object In SQLStringList
                    Dim Entry As DictionaryEntry = kv
                    strSQL = Entry.Key.ToString()
                    If strSQL.Trim().Length > 1 Then
                        cmd.CommandText = strSQL
                        ' Parameters left from the previous statement are removed first, so each
                        ' statement gets only its own.
                        cmd.Parameters.Clear()
                        '由于Hashtable类型中value可以为null，故忽略null的的value
                        If Not Entry.Value Is Nothing Then
                            ' CType throws if a value is not a SQLiteParameter array, and that
                            ' rolls back the whole batch.
                            oraParams = CType(Entry.Value, SQLiteParameter())
                            If oraParams.Length > 0 Then
                                Call AssignParameters(cmd, oraParams)
                            End If
                        End If
                        cmd.ExecuteNonQuery()
                    End If
                Next
                tran.Commit()
                blResult = True
            End Using
        Catch ex As Exception
            Try
                tran?.Rollback()
            Catch ex2 As Exception
                Throw New Exception(ex2.Message, ex2)
            End Try
            Throw New Exception(ex.Message, ex)
        End Try

        Return blResult
    End Function
    ''' <summary>
    ''' Each SqlCommandInfo supplies its own text, timeout, command type, parameters and a minimum
    ''' affected-row count. As soon as one statement changes fewer rows than its ChangeRowCount, the
    ''' batch is rolled back and False is returned.
    ''' </summary>
    Public Function ExecuteSqlTran(ByVal SQLStringList As List(Of SqlCommandInfo)) As Boolean
        Dim blResult As Boolean = False
        Dim RowCount As Integer = 0

        Dim tran As SQLiteTransaction = Nothing

        Dim strSQL As String = Nothing
        Dim oraParams() As SQLiteParameter

        Try
            Using cmd As SQLiteCommand = Me.Connection.CreateCommand()
                If Connection.State <> ConnectionState.Open Then
                    Connection.Open()
                End If
                tran = Connection.BeginTransaction()
                cmd.Transaction = tran
                For Each CmdInfo As SqlCommandInfo In SQLStringList
                    strSQL = CmdInfo.CommandText
                    If strSQL.Trim().Length > 1 Then
                        cmd.CommandText = strSQL
                        cmd.CommandTimeout = CmdInfo.TimeOute
                        cmd.CommandType = CmdInfo.CommnadType
                        cmd.Parameters.Clear()
                        ' Parameters is read without a null check, so each SqlCommandInfo needs a
                        ' non-null array, which may be empty.
                        If CmdInfo.Parameters.Length > 0 Then
                            oraParams = DirectCast(CmdInfo.Parameters, SQLiteParameter())
                            Call AssignParameters(cmd, oraParams)
                        End If
                        RowCount = cmd.ExecuteNonQuery()
                        ' Example: an UPDATE with ChangeRowCount = 1 that matches no row returns
                        ' 0, and 0 < 1 rolls back. A ChangeRowCount of 0 accepts any count of 0 or
                        ' more.
                        If RowCount < CmdInfo.ChangeRowCount Then
                            ' Returning from inside the Using still disposes cmd. This is the only
                            ' path in the method that yields False; every other failure throws.
                            tran.Rollback()
                            Return False
                        End If
                    End If
                Next
                tran.Commit()
                blResult = True
            End Using
        Catch ex As Exception
            Try
                tran?.Rollback()
            Catch ex2 As Exception
                Throw New Exception(ex2.Message, ex2)
            End Try
            Throw New Exception(ex.Message, ex)
        End Try
        Return blResult
    End Function
    '+
    '+   执行查询的SQL语句，返回第一行的第一列值
    '+
    '+ 返回: 
    '+   如果没有返回行，则返回空引用 (Nothing)。已截取的 Char 或 VarChar2 列值。
    '+
    '
    Public Function ExecuteScalar(ByVal cmd As String) As Object
        '-- 使用重载函数
        Return Me.ExecuteScalar(cmd, CommandType.Text)
    End Function

    ''' <summary>
    ''' GetMaxID and both Exists overloads go through this method, so how it reports no row
    ''' (Nothing) versus a NULL value (DBNull) decides their results.
    ''' </summary>
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType _
                                  , Optional ByVal tran As SQLiteTransaction = Nothing _
                                 , Optional ByVal parameters As SQLiteParameter() = Nothing) As Object
        '-- 首先定义一个ADO命令对象
        Dim res As SQLiteCommand = Nothing
        '-- 定义返回值
        Dim rValue As Object = Nothing
        Try
            If Connection.State <> ConnectionState.Open Then
                Me.Connection.Open()
            End If

            res = New SQLiteCommand(cmd, Me.Connection)
            '-- 设定类型
            res.CommandType = cmdType
            '-- 赋值参数
            Call Me.AssignParameters(res, parameters)

            res.Transaction = tran
            '-- 获取返回值
            rValue = res.ExecuteScalar
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If Not res Is Nothing Then
                res.Dispose()
            End If
        End Try

        '-- 返回
        Return rValue
    End Function


    ''' <summary>
    ''' Uses a new connection built from ConnectionString, so the returned reader does not hold the
    ''' shared Connection. CommandBehavior.CloseConnection makes closing the reader close that
    ''' private connection, so callers must close or dispose the reader.
    ''' </summary>
    Public Function ExecuteIDateReader(ByVal cmd As String, ByVal cmdType As CommandType _
                                       , Optional ByVal parameters As SQLiteParameter() = Nothing) As IDataReader

        '-- 首先定义一个ADO命令对象
        Dim res As SQLiteCommand = Nothing
        Dim resReader As SQLiteDataReader = Nothing

        Try
            '-- 创建命令
            res = New SQLiteCommand(cmd, New SQLiteConnection(Me.ConnectionString))
            If res.Connection.State <> ConnectionState.Open Then
                res.Connection.Open()
            End If
            '-- 设定类型
            res.CommandType = cmdType
            '-- 赋值参数
            Call Me.AssignParameters(res, parameters)
            resReader = res.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            ' No reader exists yet on this path to close the private connection, so the connection
            ' and the command are disposed here before rethrowing.
            If Not res Is Nothing Then
                res.Connection.Dispose()
                res.Dispose()
            End If
            Throw New Exception(ex.Message, ex)
        End Try

        '-- 返回
        Return resReader
    End Function

    ''' <summary>
    ''' Works the same way as ExecuteIDateReader, but the result is typed as SQLiteDataReader so
    ''' callers get the SQLite-specific members.
    ''' </summary>
    Public Function ExecuteReader(ByVal cmd As String, ByVal cmdType As CommandType _
                                 , Optional ByVal parameters As SQLiteParameter() = Nothing) As SQLiteDataReader
        '-- 首先定义一个ADO命令对象
        Dim res As SQLiteCommand = Nothing
        Dim rReader As SQLiteDataReader = Nothing

        Try
            '-- 创建命令
            res = New SQLiteCommand(cmd, New SQLiteConnection(Me.ConnectionString))

            If res.Connection.State <> ConnectionState.Open Then
                res.Connection.Open()
            End If
            '-- 设定类型
            res.CommandType = cmdType
            '-- 赋值参数
            Call Me.AssignParameters(res, parameters)
            '-- 获取返回值
            rReader = res.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            If Not res Is Nothing Then
                res.Connection.Dispose()
                res.Dispose()
            End If
            Throw New Exception(ex.Message, ex)
        End Try

        '-- 返回
        Return rReader
    End Function

    ''' <summary>
    ''' 使用DataAdapter.Fill填充数据集.
    ''' </summary>
    ''' <param name="res">数据集</param>
    ''' <param name="srcTable">数据表名称</param>
    ''' <param name="cmd">SQL命令语句</param>
    ''' <param name="cmdType">命令类型</param>
    ''' <param name="parameters">参数</param>
    ''' <remarks></remarks>
    Public Sub FillDataset(ByVal res As DataSet, ByVal srcTable As String, ByVal cmd As String, ByVal cmdType As CommandType _
                                                       , Optional ByVal parameters As SQLiteParameter() = Nothing)
        Dim myCmd As SQLiteCommand = Nothing
        Dim myAdapter As SQLiteDataAdapter = Nothing

        If res Is Nothing Then
            res = New DataSet()
        End If

        Try
            ' Uses the shared Connection without opening it. DbDataAdapter.Fill opens a closed
            ' connection for the fill and closes it again, and it leaves an already open
            ' connection open.
            myCmd = New SQLiteCommand(cmd, Me.Connection)
            '-- 设定类型
            myCmd.CommandType = cmdType
            '-- 赋值参数
            Call AssignParameters(myCmd, parameters)
            '--创建适配器
            myAdapter = New SQLiteDataAdapter(myCmd)
            ' With a table name, rows go into that table, which is created if it is missing.
            ' Without one, Fill uses its default table name.
            If Not srcTable Is Nothing AndAlso srcTable.Length > 0 Then
                ' 2012.05.02 增加：如果指定了表名数据集已包含同名数据表实例，则清空后再填充。
                ' 这是 SQLiteHelper 5.2 新增功能，可选设置，默认类似以前的处理。
                If Me.ClearBeforeFill AndAlso res.Tables.Contains(srcTable) Then
                    res.Tables(srcTable).Clear()
                End If
                myAdapter.Fill(res, srcTable)
            Else
                myAdapter.Fill(res)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If Not myCmd Is Nothing Then
                myCmd.Dispose()
            End If
            If Not myAdapter Is Nothing Then
                myAdapter.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 执行一个脚本文件
    ''' </summary>
    ''' <param name="filename">脚本文件（逐行）</param>
    ''' <param name="parameters"></param>
    ''' <remarks> 已经修改为批量执行的版本。</remarks>
    Public Sub ExecuteScript(ByVal filename As String, Optional ByVal parameters As SQLiteParameter() = Nothing)
        Dim res As FileStream = Nothing
        Dim rd As StreamReader = Nothing
        Dim cmd As SQLiteCommand = Nothing
        Dim tran As SQLiteTransaction = Nothing

        Dim sql As String

        Try
            ' The script is read line by line, and each non-empty line is sent as one complete
            ' statement, so a statement that spans several lines would be split.
            res = New FileStream(filename, FileMode.Open, FileAccess.Read)
            rd = New StreamReader(res)

            cmd = Me.Connection.CreateCommand()
            ' The shared connection is opened only if it is not open already.
            If Me.Connection.State <> ConnectionState.Open Then
                Me.Connection.Open()
            End If
            ' All lines run in one transaction: they commit together at the end or roll back
            ' together in the Catch.
            tran = Me.Connection.BeginTransaction()
            cmd.Transaction = tran
            ' 2012.02.18 改进批量执行方式。修订版：只执行一次，避免重复执行脚本文件。
            While Not rd.EndOfStream
                '-- 读取一行
                sql = rd.ReadLine()
                ' Only Nothing or empty lines are skipped; a line containing only spaces is still
                ' executed.
                If Not String.IsNullOrEmpty(sql) Then
                    '-- 命令赋值
                    cmd.CommandText = sql
                    '-- 命令类型
                    cmd.CommandType = CommandType.Text
                    '-- 赋值参数
                    Call AssignParameters(cmd, parameters)
                    '-- 执行命令
                    cmd.ExecuteNonQuery()
                End If
            End While
            tran.Commit()
        Catch ex As Exception
            '-- 如果失败，则回滚操作           
            If Not tran Is Nothing Then
                tran.Rollback()
            End If

            Throw New Exception(ex.Message, ex)
        Finally
            '-- 最后，记得关闭连接
            If (Not Connection Is Nothing) AndAlso (Connection.State = ConnectionState.Open) Then
                ' This closes the shared Connection even if it was already open before the call,
                ' so the next method on this object reopens it.
                Connection.Close()
            End If

            If Not IsNothing(cmd) Then
                cmd.Dispose()
            End If

            If Not IsNothing(rd) Then
                rd.Close()
            End If

            If Not IsNothing(res) Then
                res.Close()
            End If

            If Not tran Is Nothing Then
                tran.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 获取最大ID，如果表中还没有任何数据则返回1
    ''' </summary>
    ''' <param name="FieldName"></param>
    ''' <param name="TableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMaxID(ByVal FieldName As String, ByVal TableName As String) As Integer
        ' Example: with field values 3 and 7 the query returns 8. On an empty table MAX is NULL,
        ' NULL+1 stays NULL, and the result falls back to 1.
        Dim strSql As String = "select max(" + FieldName + ")+1 from " + TableName
        Dim res As Object = Nothing
        Dim intReturnValue As Integer = 1
        Try
            res = Me.ExecuteScalar(strSql)
            If (res Is Nothing) OrElse IsDBNull(res) Then
                intReturnValue = 1
            Else
                ' Integer.Parse throws for text that is not an integer in Int32 range, and that
                ' exception is rethrown wrapped.
                intReturnValue = Integer.Parse(res.ToString())
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return intReturnValue
    End Function

    ''' <summary>
    ''' 是否存在一个数据值
    ''' </summary>
    ''' <paraM name="strSql"></paraM>
    ''' <returns></returns>
    ''' <remarks>仅用于查询唯一性检查，
    ''' 并不推荐使用，请在需要的时候调用ExecuteScalar，
    ''' 用返回值进行判断</remarks>
    Public Function Exists(ByVal strSql As String) As Boolean
        Dim res As Object = Nothing
        Dim intReturnVal As Boolean = False
        Try
            '-- 零值查询
            res = Me.ExecuteScalar(strSql)
            ' Only a query that returns no rows gives False. Any returned row gives True, even one
            ' whose first value is 0 or NULL.
            If Not (res Is Nothing) Then
                intReturnVal = True
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return intReturnVal
    End Function

    Public Function Exists(ByVal strSql As String, ByVal SQLiteParameter As SQLiteParameter()) As Boolean
        Dim res As Object = Nothing
        Dim intReturnVal As Boolean = False

        Try
            '-- 零值查询
            res = Me.ExecuteScalar(strSql, CommandType.Text, Nothing, SQLiteParameter)
            If Not (res Is Nothing) Then
                intReturnVal = True
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return intReturnVal
    End Function

    ''' <summary>
    ''' 测试链接数据库是否有效
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TestConnect() As Boolean
        Dim rESULT As Boolean = False
        Try
            ' An open shared connection is closed first, so the test always performs a fresh Open.
            If Me.Connection.State = ConnectionState.Open Then
                Me.Connection.Close()
            End If
            Me.Connection.Open()
            rESULT = True
        Catch ex As Exception
            ' Every exception, including one from a bad connection string, is swallowed and
            ' reported as False.
            rESULT = False
        Finally
            ' Whatever its state before the call, the shared connection is closed when this method
            ' returns.
            If Me.Connection.State = ConnectionState.Open Then
                Me.Connection.Close()
            End If
        End Try
        Return rESULT
    End Function

#Region "内部方法"

    '
    '+   装载参数
    '+
    '+
    '
    Private Sub AssignParameters(ByVal cmd As SQLiteCommand, ByVal cmdParameters As SQLiteParameter())
        '-- 检查参数是否为空值
        If cmdParameters Is Nothing Then Return

        '-- 为命令对象添加参数
        For Each param As SQLiteParameter In cmdParameters
            ' The caller's own parameter objects are added, not copies, so values set on them
            ' after this call are still seen by the command.
            cmd.Parameters.Add(param)
        Next
    End Sub
    ''' <summary>
    ''' 为命令中已有的输入参数依次赋值。
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <param name="parameterValues"></param>
    ''' <remarks></remarks>
    Private Sub AssignParameters(ByVal cmd As SQLiteCommand, ByVal parameterValues As Object())
        If cmd.Parameters.Count - 1 <> parameterValues.Length Then
            ' 2011-07-20 修改  注释前置判断
            '-- 参数个数不符！
            Throw New ApplicationException("存储过程或SQL命令的参数不匹配。")
        End If

        Dim i As Int32
        Dim cmdParams As SQLiteParameter
        For Each cmdParams In cmd.Parameters
            ' Output and ReturnValue parameters are skipped and do not use up a value, so
            ' parameterValues maps in order onto the remaining parameters only. For example, with
            ' parameters In, Out, In, the values (a, b) go to the first and the third.
            If (cmdParams.Direction <> ParameterDirection.Output AndAlso cmdParams.Direction <> ParameterDirection.ReturnValue) Then
                cmdParams.Value = parameterValues(i)
                i += 1
            End If
        Next
    End Sub

#End Region
End Class
