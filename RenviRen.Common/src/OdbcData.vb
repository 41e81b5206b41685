''' <summary>
''' Wraps one ODBC connection and runs commands, scalar queries, readers, DataSet fills,
''' multi-statement transactions and batched script files against it. The non-reader methods share
''' the Connection field, open it on demand and mostly leave it open for the next call, while
''' ExecuteScript and TestConnect close it when done. The two reader methods instead build a fresh
''' connection from ConnectionString and let the returned reader close it through
''' CommandBehavior.CloseConnection. Each ExecuteSqlTran overload begins a transaction on the shared
''' connection, runs its statements through one reused command, commits, and on an exception rolls
''' back and rethrows. Caller parameters are attached through AssignParameters, and errors are
''' rewrapped in a plain Exception that keeps the original as InnerException.
''' </summary>
Public Class OdbcData
    ''' <summary>
    ''' Because the non-reader methods open this only when it is closed and do not close it
    ''' afterwards, its open state carries over from one call to the next.
    ''' </summary>
    Private _Connection As Odbc.OdbcConnection
    ''' <summary>
    ''' Set only by the string constructor; it stays Nothing when an existing connection is passed
    ''' in, and ConnectionString then falls back to that connection's own string.
    ''' </summary>
    Private _ConnectionString As String

    Public ReadOnly Property ConnectionString() As String
        Get
            ' Once opened, a connection forgets its password, so the reader methods build theirs
            ' from the string given to the constructor.
            If _ConnectionString IsNot Nothing Then Return _ConnectionString
            If Connection IsNot Nothing Then
                Return Connection.ConnectionString
            End If
            Return ""
        End Get
    End Property

    Public Property Connection() As Odbc.OdbcConnection
        Get
            Return _Connection
        End Get
        Set(ByVal value As Odbc.OdbcConnection)
            _Connection = value
        End Set
    End Property

    ''' <summary>
    ''' DataSet是否使用Clear()来清除旧数据，以免字段随着SQL语句的变化而重复，缺省是False，不清除，以免影响SQL的连接
    ''' </summary>
    Private _ClearBeforeFill As Boolean = False
    Public Property ClearBeforeFill() As Boolean
        Get
            Return _ClearBeforeFill
        End Get
        Set(ByVal value As Boolean)
            _ClearBeforeFill = value
        End Set
    End Property

    ''' <summary>
    ''' 构造Odbc数据库访问类
    ''' </summary>
    ''' <param name="strConnectionString">数据库连接字符串</param><remarks></remarks>
    Public Sub New(ByVal strConnectionString As String)
        _ConnectionString = strConnectionString
        ' The connection is created closed; the first method that needs it opens it.
        Connection = New Odbc.OdbcConnection(strConnectionString)
    End Sub

    ''' <summary>
    ''' 构造Odbc数据库访问类
    ''' </summary>
    ''' <param name="connOdbcConnection">数据库连接</param><remarks></remarks>
    Public Sub New(ByVal connOdbcConnection As Odbc.OdbcConnection)
        ' No string is kept here, so the reader methods build their connections from whatever
        ' string the supplied connection reports.
        _Connection = connOdbcConnection
    End Sub

    ''' <summary>
    ''' 执行无返回值的SQL语句，并返回影响的行数
    ''' </summary>
    ''' <param name="cmd">SQL语句、存储过程或表名</param>
    ''' <param name="cmdType">语句类型，SQL语句、存储过程或表名，缺省SQL语句：CommandType.Text</param>
    ''' <param name="tran">数据库事务</param>
    ''' <param name="parameters">参数数组，缺省无参数</param>
    ''' <returns>影响的行数</returns>
    ''' <remarks></remarks>
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal tran As Odbc.OdbcTransaction = Nothing, Optional ByVal parameters() As Odbc.OdbcParameter = Nothing) As Integer
        Dim odbcTran As Odbc.OdbcTransaction = Nothing
        Dim odbcCmd As Odbc.OdbcCommand = Nothing
        Dim rowCount As Integer = -1
        Try
            ' The shared connection is opened only if it is not already open, and it stays open
            ' afterwards so later calls and a caller's transaction can keep using it.
            If Connection.State <> ConnectionState.Open Then
                Connection.Open()
            End If
            odbcCmd = New Odbc.OdbcCommand(cmd, Connection)
            odbcCmd.CommandType = cmdType
            AssignParameters(odbcCmd, parameters)
            odbcTran = tran

            ' When tran is Nothing the command runs without a transaction.
            odbcCmd.Transaction = odbcTran
            ' The provider's count is returned as is; for statements that change no rows, such as
            ' DDL, ADO.NET reports -1.
            rowCount = odbcCmd.ExecuteNonQuery()
        Catch ex As Exception
            ' Rewrapping keeps the message and the original exception as InnerException, but
            ' callers can then catch only the general Exception type.
            Throw New Exception(ex.Message, ex)
        Finally
            ' Only the command is disposed; the connection is left open.
            If odbcCmd IsNot Nothing Then odbcCmd.Dispose()
        End Try
        Return rowCount
    End Function

    ''' <summary>
    ''' 数据库事务处理
    ''' </summary>
    ''' <param name="SQLStringList">SQL语句列表</param>
    ''' <returns>事务结果</returns>
    ''' <remarks></remarks>
    Public Function ExecuteSqlTran(ByVal SQLStringList As List(Of String)) As Boolean
        Dim res As Boolean = False
        Dim strSQL As String
        Dim tx As Odbc.OdbcTransaction = Nothing

        Try
            ' One command object is reused for every statement, so each statement runs under the
            ' transaction assigned below.
            Using cmd As Odbc.OdbcCommand = Connection.CreateCommand
                If Connection.State <> ConnectionState.Open Then
                    Connection.Open()
                End If

                ' Beginning a transaction needs an open connection, which is why the state check
                ' comes first.
                tx = Connection.BeginTransaction
                cmd.Transaction = tx

                Using em As IEnumerator(Of String) = SQLStringList.GetEnumerator
                    Do While em.MoveNext
                        strSQL = em.Current
                        ' Entries whose trimmed text is one character or shorter, such as "" or
                        ' ";", are skipped. A Nothing entry throws on Trim, which triggers the
                        ' rollback below.
                        If strSQL.Trim.Length > 1 Then
                            cmd.CommandText = strSQL
                            cmd.ExecuteNonQuery()
                        End If
                    Loop
                End Using
                ' Commit is reached only after every statement succeeded, so res is True only on
                ' this path; any failure rethrows below.
                tx.Commit()
                res = True
            End Using
        Catch ex As Exception
            ' If Rollback itself throws, that error is thrown in place of the original one.
            Try
                If tx IsNot Nothing Then
                    tx.Rollback()
                End If
            Catch exp As Exception
                Throw New Exception(exp.Message, exp)
            End Try
            Throw New Exception(ex.Message, ex)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' 数据库事务处理
    ''' </summary>
    ''' <param name="SQLStringList">SQL语句列表，键为SQL语句，值为参数数组</param>
    ''' <returns>事务结果</returns>
    ''' <remarks></remarks>
    Public Function ExecuteSqlTran(ByVal SQLStringList As Hashtable) As Boolean
        Dim res As Boolean = False
        Dim parameters() As Odbc.OdbcParameter
        Dim strSQL As String = Nothing
        Dim tx As Odbc.OdbcTransaction = Nothing
        Dim de As DictionaryEntry
        Try
            Using cmd As Odbc.OdbcCommand = Connection.CreateCommand
                If Connection.State <> ConnectionState.Open Then
                    Connection.Open()
                End If

                tx = Connection.BeginTransaction
                cmd.Transaction = tx

                ' A Hashtable enumerates in its internal bucket order, not insertion order, so the
                ' statements may run in a different order than they were added.
                Dim myEnumerator As IDictionaryEnumerator = SQLStringList.GetEnumerator()
                While myEnumerator.MoveNext()
                    de = CType(myEnumerator.Current, DictionaryEntry)
                    ' Each key is SQL text; because keys are unique, the same statement can appear
                    ' only once per call.
                    strSQL = de.Key.ToString()
                    If strSQL.Trim.Length > 1 Then
                        cmd.CommandText = strSQL
                        ' The command is reused, so without this the previous statement's
                        ' parameters would stay attached.
                        cmd.Parameters.Clear()
                        If de.Value IsNot Nothing Then
                            ' Each value must be an OdbcParameter array or Nothing; any other type
                            ' fails the cast, which rolls the whole transaction back.
                            parameters = CType(de.Value, Odbc.OdbcParameter())
                            If parameters.Length > 0 Then
                                AssignParameters(cmd, parameters)
                            End If
                        End If
                        cmd.ExecuteNonQuery()
                    End If
                End While

                tx.Commit()
                res = True
            End Using
        Catch ex As Exception
            Try
                If tx IsNot Nothing Then
                    tx.Rollback()
                End If
            Catch exp As Exception
                Throw New Exception(exp.Message, exp)
            End Try
            Throw New Exception(ex.Message, ex)
        End Try
        Return res
    End Function

    ' <summary>
    ' 数据库事务处理
    ' </summary>
    ' <param name="SQLStringList">SQL语句列表，键为SQL命令信息类，值为参数数组</param>
    ' <returns>事务结果</returns>
    ' <remarks></remarks>
    Public Function ExecuteSqlTran(ByVal SQLStringList As List(Of SqlCommandInfo)) As Boolean
        Dim res As Boolean = False
        Dim rowCount As Integer = 0
        Dim parameters() As Odbc.OdbcParameter
        Dim strSQL As String = Nothing
        Dim tx As Odbc.OdbcTransaction = Nothing

        Try
            ' Same flow as the other overloads, but each entry also carries its own timeout,
            ' command type and expected row count.
            Using cmd As Odbc.OdbcCommand = Connection.CreateCommand
                If Connection.State <> ConnectionState.Open Then
                    Connection.Open()
                End If

                tx = Connection.BeginTransaction
                cmd.Transaction = tx
                Using em As IEnumerator(Of SqlCommandInfo) = SQLStringList.GetEnumerator
                    Do While em.MoveNext
                        Dim sci As SqlCommandInfo = em.Current
                        strSQL = sci.CommandText
                        If strSQL.Trim.Length > 1 Then
                            cmd.CommandText = strSQL
                            ' Timeout and command type are set for each entry because all entries
                            ' share one command object.
                            cmd.CommandTimeout = sci.TimeOute
                            cmd.CommandType = sci.CommnadType

                            cmd.Parameters.Clear()
                            ' Parameters is read without a Nothing check, so each entry must carry
                            ' an array, possibly empty.
                            If sci.Parameters.Length > 0 Then
                                parameters = CType(sci.Parameters, Odbc.OdbcParameter())
                                AssignParameters(cmd, parameters)
                            End If
                            rowCount = cmd.ExecuteNonQuery()
                            ' ChangeRowCount is the minimum number of rows the statement must
                            ' affect. For example, an entry expecting 1 whose update hits 0 rows
                            ' rolls back all earlier work and returns False without throwing.
                            If rowCount < sci.ChangeRowCount Then
                                tx.Rollback()
                                ' Returning here still leaves both Using blocks, so the enumerator
                                ' and command are disposed.
                                Return False
                            End If
                        End If
                    Loop
                End Using
                tx.Commit()
                res = True
            End Using
        Catch ex As Exception
            Try
                If tx IsNot Nothing Then
                    tx.Rollback()
                End If
            Catch exp As Exception
                Throw New Exception(exp.Message, exp)
            End Try
            Throw New Exception(ex.Message, ex)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' 执行有单个返回值的SQL语句，并返回此值
    ''' </summary>
    ''' <param name="cmd">SQL语句</param>
    ''' <returns>返回值</returns>
    ''' <remarks></remarks>
    Public Function ExecuteScalar(ByVal cmd As String) As Object
        ' Shorthand for plain SQL text with no transaction and no parameters.
        Return ExecuteScalar(cmd, CommandType.Text, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' 执行有单个返回值的SQL语句，并返回此值
    ''' </summary>
    ''' <param name="cmd">SQL语句、存储过程或表名</param>
    ''' <param name="cmdType">指示SQL语句、存储过程或表名</param>
    ''' <param name="tran">数据库事务</param>
    ''' <param name="parameters">参数，缺省Nothing</param>
    ''' <returns>返回值</returns>
    ''' <remarks></remarks>
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal tran As Odbc.OdbcTransaction = Nothing, Optional ByVal parameters() As Odbc.OdbcParameter = Nothing) As Object
        Dim odbcCmd As Odbc.OdbcCommand = Nothing
        Dim val As Object = Nothing
        Try
            If Connection.State <> ConnectionState.Open Then
                Connection.Open()
            End If
            odbcCmd = New Odbc.OdbcCommand(cmd, Connection)
            odbcCmd.CommandType = cmdType
            AssignParameters(odbcCmd, parameters)
            odbcCmd.Transaction = tran
            ' ExecuteScalar yields the first column of the first row, Nothing when there are no
            ' rows and DBNull when that value is NULL.
            val = odbcCmd.ExecuteScalar()
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If odbcCmd IsNot Nothing Then odbcCmd.Dispose()
        End Try
        Return val
    End Function

    ''' <summary>
    ''' 执行IDataReader，返回IDataReader
    ''' </summary>
    ''' <param name="cmd">SQL语句、存储过程或表名</param>
    ''' <param name="cmdType">SQL指令类型，SQL语句、存储过程或表名</param>
    ''' <param name="parameters">参数，缺省Nothing</param>
    ''' <returns>IDataReader接口</returns>
    ''' <remarks></remarks>
    Public Function ExecuteIDateReader(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal parameters() As Odbc.OdbcParameter = Nothing) As IDataReader
        Dim odbcCmd As Odbc.OdbcCommand = Nothing
        Dim dr As Odbc.OdbcDataReader = Nothing
        Try
            ' A separate connection keeps the open reader from tying up the shared Connection, so
            ' other calls can still use Connection while the reader is open.
            odbcCmd = New Odbc.OdbcCommand(cmd, New Odbc.OdbcConnection(ConnectionString))
            If odbcCmd.Connection.State <> ConnectionState.Open Then
                odbcCmd.Connection.Open()
            End If
            odbcCmd.CommandType = cmdType
            AssignParameters(odbcCmd, parameters)
            ' CloseConnection makes closing the reader also close this private connection, so the
            ' caller must close or dispose the reader to release it.
            dr = odbcCmd.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            ' On failure no reader reaches the caller, so the private connection is released here
            ' instead.
            If odbcCmd IsNot Nothing Then odbcCmd.Connection.Dispose()
            Throw New Exception(ex.Message, ex)
        End Try
        Return dr
    End Function

    ''' <summary>
    ''' 执行Reader，使用后要即时关闭
    ''' </summary>
    ''' <param name="cmd">SQL语句、存储过程或表名</param>
    ''' <param name="cmdType">SQL指令类型，SQL语句、存储过程或表名</param>
    ''' <param name="parameters">参数，缺省Nothing</param>
    ''' <returns>OdbcDataReader</returns>
    ''' <remarks></remarks>
    Public Function ExecuteReader(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal parameters() As Odbc.OdbcParameter = Nothing) As Odbc.OdbcDataReader
        Dim odbcCmd As Odbc.OdbcCommand = Nothing
        Dim dr As Odbc.OdbcDataReader = Nothing
        Try
            odbcCmd = New Odbc.OdbcCommand(cmd, New Odbc.OdbcConnection(ConnectionString))
            If odbcCmd.Connection.State <> ConnectionState.Open Then
                odbcCmd.Connection.Open()
            End If
            odbcCmd.CommandType = cmdType
            AssignParameters(odbcCmd, parameters)
            ' Behaves like ExecuteIDateReader and differs only in returning the provider-specific
            ' reader type.
            dr = odbcCmd.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            If odbcCmd IsNot Nothing Then odbcCmd.Connection.Dispose()
            Throw New Exception(ex.Message, ex)
        End Try
        Return dr
    End Function

    ''' <summary>
    ''' 增加或刷新数据集内容
    ''' </summary>
    ''' <param name="res">DataSet，会刷新内容，不会删除原有的内容</param>
    ''' <param name="srcTable">数据表名，带表名更容易更新相关数据；如果为Nothing则把所有信息读取到res第一个表中</param>
    ''' <param name="cmd">SQL语句，存储过程或表名，更新数据建议和DataSet中TableName相同</param>
    ''' <param name="cmdType">指示SQL语句，存储过程或表名</param>
    ''' <param name="parameters">参数，缺省Nothing</param>
    ''' <remarks></remarks>
    Public Sub FillDataset(ByVal res As data.DataSet, ByVal srcTable As String, ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal parameters() As Odbc.OdbcParameter = Nothing)
        Dim sqlcmd As Odbc.OdbcCommand = Nothing
        Dim adapter As Odbc.OdbcDataAdapter = Nothing
        If res Is Nothing Then res = New DataSet
        Try
            ' The shared connection is not opened here; a DataAdapter opens a closed connection
            ' for the fill and closes it again, but leaves an already open one open.
            sqlcmd = New Odbc.OdbcCommand(cmd, Connection)
            sqlcmd.CommandType = cmdType
            AssignParameters(sqlcmd, parameters)
            adapter = New Odbc.OdbcDataAdapter(sqlcmd)
            If srcTable IsNot Nothing AndAlso srcTable.Length > 0 Then
                ' With ClearBeforeFill the named table's rows are emptied first, so a repeated
                ' fill replaces them. Otherwise Fill adds rows, or updates matching ones when the
                ' table has a primary key.
                If ClearBeforeFill AndAlso res.Tables.Contains(srcTable) Then res.Tables(srcTable).Clear()
                adapter.Fill(res, srcTable)
            Else
                ' Without a table name Fill uses the adapter's default table name, Table, for the
                ' first result set.
                adapter.Fill(res)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If sqlcmd IsNot Nothing Then
                sqlcmd.Dispose()
            End If
            If adapter IsNot Nothing Then
                adapter.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 执行适用于本数据库的脚本
    ''' </summary>
    ''' <param name="filename">文件名</param>
    ''' <param name="parameters">参数，缺省Nothing</param>
    ''' <remarks></remarks>
    Public Sub ExecuteScript(ByVal filename As String, Optional ByVal parameters() As Odbc.OdbcParameter = Nothing)
        Dim odbcCmd As Odbc.OdbcCommand = Nothing
        Dim fs As IO.FileStream = Nothing
        Dim sr As IO.StreamReader = Nothing
        Dim tx As Odbc.OdbcTransaction = Nothing
        Try
            fs = New IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
            sr = New IO.StreamReader(fs)
            odbcCmd = Connection.CreateCommand
            ' The shared connection is opened here unless an earlier call left it open.
            If Connection.State <> ConnectionState.Open Then
                Connection.Open()
            End If
            tx = Connection.BeginTransaction
            odbcCmd.Transaction = tx
            ' Each pass of the outer loop builds and runs one batch. The inner loop gathers lines
            ' until one that reads GO, in any case and ignoring surrounding spaces, or until the
            ' file ends. For example, "create table t(a int)", "go", "insert into t values(1)"
            ' gives two batches, and the GO line itself is never sent.
            Do While Not sr.EndOfStream
                Dim cmdText As New Text.StringBuilder
                Do While Not sr.EndOfStream
                    Dim line As String = sr.ReadLine
                    If Not String.IsNullOrEmpty(line) Then
                        If line.ToUpper.Trim = "GO" Then
                            Exit Do
                        End If
                    End If
                    ' Empty lines are kept as blank lines in the batch.
                    cmdText.AppendLine(line)
                Loop
                odbcCmd.CommandText = cmdText.ToString
                odbcCmd.CommandType = CommandType.Text
                ' Clearing before re-adding lets the same parameter array be attached to every
                ' batch on the single command.
                odbcCmd.Parameters.Clear()
                AssignParameters(odbcCmd, parameters)
                odbcCmd.ExecuteNonQuery()
            Loop
            ' All batches commit together; a failure in any batch rolls back every earlier batch.
            tx.Commit()
        Catch ex As Exception
            If tx IsNot Nothing Then
                tx.Rollback()
            End If
            Throw New Exception(ex.Message, ex)
        Finally
            ' Unlike the other non-reader methods, this closes the shared connection, even if it
            ' was already open before the call.
            If Connection IsNot Nothing AndAlso Connection.State = ConnectionState.Open Then Connection.Close()
            If Not IsNothing(odbcCmd) Then
                odbcCmd.Dispose()
            End If
            If Not IsNothing(sr) Then
                sr.Close()
            End If
            If Not IsNothing(fs) Then
                fs.Close()
            End If
            ' The transaction is disposed only after it has been committed or rolled back.
            If tx IsNot Nothing Then tx.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' 获取某个表最大ID+1
    ''' </summary>
    ''' <param name="FieldName">ID的字段名</param>
    ''' <param name="TableName">表名</param>
    ''' <returns>ID最大值+1</returns>
    ''' <remarks></remarks>
    Public Function GetMaxID(ByVal FieldName As String, ByVal TableName As String) As Integer
        ' The field and table names are inserted into the text as given, so they must be valid
        ' identifiers for the database.
        Dim strSql As String = "select max(" & FieldName & ")+1 from " & TableName
        Dim obj As Object = Nothing
        Dim result As Integer = 1
        Try
            obj = ExecuteScalar(strSql)
            ' An empty table makes MAX return NULL, which arrives as DBNull and gives 1.
            ' Otherwise, for example, a highest ID of 41 yields 42.
            If obj Is Nothing OrElse IsDBNull(obj) Then
                result = 1
            Else
                ' Parsing the text form accepts integer results; a value that is not an integer or
                ' is out of range throws, and the error is rewrapped below.
                result = Integer.Parse(obj.ToString)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' 检查是否存在SQL语句符合查询条件的记录
    ''' </summary>
    ''' <param name="strSql">SQL语句</param>
    ''' <returns>是否存在满足条件的记录</returns>
    ''' <remarks></remarks>
    Public Function Exists(ByVal strSql As String) As Boolean
        Dim obj As Object = Nothing
        Dim result As Boolean = False
        Try
            obj = ExecuteScalar(strSql)
            ' Only a query that returns no rows yields Nothing and so False; any first value,
            ' whatever it is, gives True.
            If obj IsNot Nothing Then
                result = True
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' 检查是否存在SQL语句符合查询条件的记录
    ''' </summary>
    ''' <param name="strSql">SQL语句</param>
    ''' <param name="OdbcParameter">参数数组</param>
    ''' <returns>是否存在满足条件的记录</returns>
    ''' <remarks></remarks>
    Public Function Exists(ByVal strSql As String, ByVal OdbcParameter() As Odbc.OdbcParameter) As Boolean
        Dim obj As Object = Nothing
        Dim result As Boolean = False
        Try
            ' Parameters are bound to the text command, and it runs without a transaction.
            obj = ExecuteScalar(strSql, CommandType.Text, Nothing, OdbcParameter)
            If obj IsNot Nothing Then
                result = True
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return result
    End Function

    ''' <summary>
    ''' 测试连接是否有效
    ''' </summary>
    ''' <returns>是否有效</returns>
    ''' <remarks></remarks>
    Public Function TestConnect() As Boolean
        Dim result As Boolean = False
        Try
            ' An already open connection is closed first, so the test performs a real open with
            ' the current connection string.
            If Connection.State = ConnectionState.Open Then
                Connection.Close()
            End If
            Connection.Open()
            result = True
        Catch ex As Exception
            ' Any failure to open is reported as False rather than thrown.
            result = False
        Finally
            ' The connection is always left closed afterwards, including when it was open before
            ' the call.
            If Connection.State = ConnectionState.Open Then
                Connection.Close()
            End If
        End Try
        Return result
    End Function

#Region "parameter process"
    ''' <summary>
    ''' 准备执行一个命令
    ''' </summary>
    ''' <param name="cmd">SQL命令</param>
    ''' <param name="cmdParameters">SqlParameters to be included in the command</param>
    ''' <remarks></remarks>
    Private Sub AssignParameters(ByVal cmd As Odbc.OdbcCommand, ByVal cmdParameters() As Odbc.OdbcParameter)
        ' Nothing means no parameters. Each OdbcParameter object is added as is, and ADO.NET
        ' throws if that object already belongs to another command's collection.
        If cmdParameters Is Nothing Then Return
        For Each parameter As Odbc.OdbcParameter In cmdParameters
            cmd.Parameters.Add(parameter)
        Next
    End Sub

    ''' <summary>
    ''' 将参数值分配给存储过程参数
    ''' </summary>
    ''' <param name="cmd">命令名</param>
    ''' <param name="parameterValues">分配给存储过程的参数数组C</param>
    ''' <remarks></remarks>
    Private Sub AssignParameters(ByVal cmd As Odbc.OdbcCommand, ByVal parameterValues() As Object)
        ' Throws unless the command already holds exactly one more parameter than there are
        ' values.
        If (cmd.Parameters.Count - 1) <> parameterValues.Length Then
            Throw New ApplicationException("存储过程或SQL命令的参数不匹配。")
        End If
        Dim i As Integer
        ' Values are assigned in collection order, and Output and ReturnValue parameters are
        ' skipped without using up a value; i starts at 0 by default.
        For Each obj As Object In cmd.Parameters
            Dim p As Odbc.OdbcParameter = CType(obj, Odbc.OdbcParameter)
            If p.Direction <> ParameterDirection.Output AndAlso _
               p.Direction <> ParameterDirection.ReturnValue Then
                p.Value = parameterValues(i)
                i += 1
            End If
        Next
    End Sub
#End Region

End Class
