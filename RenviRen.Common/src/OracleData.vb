' Wraps one Oracle connection for running SQL text or stored procedures, batches of statements in
' a transaction, scalar checks, data readers and DataSet fills. Most members share the Connection
' property: they open it when it is not already open and leave it open for the next call, while
' ExecuteScript and TestConnect close it when they finish. The two reader methods build a fresh
' connection from ConnectionString instead and hand its lifetime to the returned reader. Parameter
' arrays reach each command through AssignParameters. Most errors are rethrown as a plain
' Exception that wraps the original, though TestConnect reports failure as False.
Imports System.Data.OracleClient

Public Class OracleData
    ''' <summary>
    ''' The shared connection used by every member except the reader methods; only the string
    ''' constructor creates it, and the other constructor stores the caller's object as given.
    ''' </summary>
    Private _Connection As OracleClient.OracleConnection
    ''' <summary>
    ''' Set only by the string constructor and stays Nothing when a connection object is passed in,
    ''' so ConnectionString then falls back to Connection.ConnectionString.
    ''' </summary>
    Private _ConnectionString As String
    ''' <summary>
    ''' When True, FillDataset empties an existing table of the given name before filling it, so
    ''' repeated fills replace its rows instead of adding to them.
    ''' </summary>
    Private _ClearBeforeFill As Boolean = False

    Public ReadOnly Property ConnectionString() As String
        Get
            ' Gives an empty string rather than Nothing when no connection is set. The reader
            ' methods build their connection from this value, so the string given to the
            ' constructor is kept: once opened, a connection forgets its password.
            If _ConnectionString IsNot Nothing Then Return _ConnectionString
            If Connection Is Nothing Then
                Return ""
            Else
                Return Connection.ConnectionString
            End If
        End Get
    End Property

    ''' <summary>
    ''' Setting this swaps the shared connection for later calls but leaves _ConnectionString alone,
    ''' so the reader methods keep using the constructor's string when one was given.
    ''' </summary>
    Public Property Connection() As OracleClient.OracleConnection
        Set(ByVal value As OracleClient.OracleConnection)
            _Connection = value
        End Set
        Get
            Return _Connection
        End Get
    End Property

    Public Property ClearBeforeFill() As Boolean
        Set(ByVal value As Boolean)
            _ClearBeforeFill = value
        End Set
        Get
            Return _ClearBeforeFill
        End Get
    End Property

    Public Sub New(ByVal strConnectionString As String)
        ' The raw string is kept for the reader methods, and the shared connection is created here
        ' but not opened.
        _ConnectionString = strConnectionString
        Connection = New OracleClient.OracleConnection(strConnectionString)
    End Sub

    Public Sub New(ByVal connOracleConnection As OracleClient.OracleConnection)
        ' _ConnectionString stays Nothing on this path.
        _Connection = connOracleConnection
    End Sub

    ''' <summary>
    ''' 执行SQL，返回影响的记录数
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal tran As OracleClient.OracleTransaction = Nothing, Optional ByVal parameters() As OracleClient.OracleParameter = Nothing) As Integer

        Dim cmdOracle As OracleClient.OracleCommand = Nothing
        Dim ret As Integer = -1
        Dim trans As OracleClient.OracleTransaction = Nothing

        Try
            ' Opens the shared connection only if needed and never closes it, so later calls reuse
            ' the open session.
            If Connection.State <> ConnectionState.Open Then
                Connection.Open()
            End If
            cmdOracle = New OracleClient.OracleCommand(cmd, Connection)
            cmdOracle.CommandType = cmdType
            AssignParameters(cmdOracle, parameters)
            ' A transaction passed in must belong to Connection; Nothing runs the command outside
            ' any transaction.
            trans = tran
            cmdOracle.Transaction = trans
            ret = cmdOracle.ExecuteNonQuery()
        Catch ex As Exception
            ' Only the message is copied, so callers see a plain Exception and must read
            ' InnerException for the OracleException itself.
            Throw New Exception(ex.Message, ex)
        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 执行一批SQL脚本，可以回退
    ''' </summary>
    ''' <param name="SQLStringList"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExecuteSqlTran(ByVal SQLStringList As List(Of String)) As Boolean
        ' All statements run on one reused command inside one transaction on the shared
        ' connection: either all of them commit and True is returned, or the first failure rolls
        ' back and is rethrown, so this overload never returns False.
        Dim blnRetrun As Boolean = False
        Dim trans As OracleClient.OracleTransaction = Nothing

        Try

            Using cmd As OracleClient.OracleCommand = Connection.CreateCommand()
                If Connection.State <> ConnectionState.Open Then
                    Connection.Open()
                End If
                trans = Connection.BeginTransaction()
                cmd.Transaction = trans

                For Each strSQL As String In SQLStringList
                    ' Skips blank entries and any that trim to a single character: "  ;  " trims
                    ' to ";" of length 1 and is not run.
                    If strSQL.Trim().Length > 1 Then
                        cmd.CommandText = strSQL
                        cmd.ExecuteNonQuery()
                    End If
                Next

                trans.Commit()
                blnRetrun = True
            End Using

        Catch ex As Exception
            ' If the rollback itself fails, that error is thrown in place of the original one.
            Try
                If trans IsNot Nothing Then
                    trans.Rollback()
                End If
            Catch ex2 As Exception
                Throw New Exception(ex2.Message, ex2)
            End Try

            Throw New Exception(ex.Message, ex)
        End Try

        Return blnRetrun
    End Function

    ''' <summary>
    ''' 执行一批SQL脚本，可以回退
    ''' </summary>
    ''' <param name="SQLStringList">需要执行的SQL语句</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExecuteSqlTran(ByVal SQLStringList As Hashtable) As Boolean
        ' Each key is a SQL statement and each value is Nothing or an OracleParameter array for
        ' it; statements run in the Hashtable's enumeration order, not the order they were added.
        Dim blnRetrun As Boolean = False
        Dim trans As OracleClient.OracleTransaction = Nothing
        Dim strSQL As String = Nothing

        Try

            Using cmd As OracleClient.OracleCommand = Connection.CreateCommand()

                If Connection.State <> ConnectionState.Open Then
                    Connection.Open()
                End If
                trans = Connection.BeginTransaction()
                cmd.Transaction = trans

                Dim keyvalue As DictionaryEntry
                For Each myDEl As DictionaryEntry In SQLStringList
                    keyvalue = myDEl
                    strSQL = keyvalue.Key.ToString
                    If strSQL.Trim().Length > 1 Then
                        cmd.CommandText = strSQL
                        ' The one command object is reused for every entry, so the previous
                        ' statement's parameters must be removed first.
                        cmd.Parameters.Clear()

                        If (keyvalue.Value IsNot Nothing) Then
                            ' A value that is not an OracleParameter array makes CType throw,
                            ' which rolls back the whole batch.
                            Dim cmdParms() As OracleClient.OracleParameter = CType(keyvalue.Value, OracleClient.OracleParameter())
                            If cmdParms.Length > 0 Then
                                AssignParameters(cmd, cmdParms)
                            End If
                        End If

                        cmd.ExecuteNonQuery()
                    End If
                Next

                trans.Commit()
                blnRetrun = True
            End Using
        Catch ex As Exception
            Try
                If trans IsNot Nothing Then
                    trans.Rollback()
                End If
            Catch ex2 As Exception
                Throw New Exception(ex2.Message, ex2)
            End Try
            Throw New Exception(ex.Message, ex)
        End Try

        Return blnRetrun
    End Function

    Public Function ExecuteSqlTran(ByVal SQLStringList As List(Of SqlCommandInfo)) As Boolean
        ' Each SqlCommandInfo supplies its statement text, timeout, command type, parameters and a
        ' ChangeRowCount threshold that the affected row count must reach.
        Dim blnRetrun As Boolean = False
        Dim trans As OracleClient.OracleTransaction = Nothing
        Dim strSQL As String = Nothing
        Dim intRowsAffected As Integer = 0

        Try
            Using cmd As OracleClient.OracleCommand = Connection.CreateCommand()

                If Connection.State <> ConnectionState.Open Then
                    Connection.Open()
                End If
                trans = Connection.BeginTransaction()
                cmd.Transaction = trans

                For Each cmdInfo As SqlCommandInfo In SQLStringList
                    strSQL = cmdInfo.CommandText
                    If strSQL.Trim().Length > 1 Then
                        cmd.CommandText = strSQL
                        cmd.CommandTimeout = cmdInfo.TimeOute
                        cmd.CommandType = cmdInfo.CommnadType
                        cmd.Parameters.Clear()

                        ' Parameters must not be Nothing, since its Length is read for every
                        ' entry.
                        If cmdInfo.Parameters.Length > 0 Then
                            Dim cmdParms() As OracleClient.OracleParameter = CType(cmdInfo.Parameters, OracleClient.OracleParameter())
                            AssignParameters(cmd, cmdParms)
                        End If

                        intRowsAffected = cmd.ExecuteNonQuery()

                        ' Worked example: an UPDATE with ChangeRowCount 1 that matches no rows
                        ' gives 0 < 1, so the batch is rolled back and the method returns False
                        ' without throwing.
                        If intRowsAffected < cmdInfo.ChangeRowCount Then
                            trans.Rollback()
                            ' Exit Try leaves the Using block, which disposes the command, skips
                            ' Commit and reaches Return with blnRetrun still False.
                            Exit Try
                        End If

                    End If
                Next

                trans.Commit()
                blnRetrun = True
            End Using
        Catch ex As Exception
            Try
                If trans IsNot Nothing Then
                    trans.Rollback()
                End If
            Catch ex2 As Exception
                Throw New Exception(ex2.Message, ex2)
            End Try
            Throw New Exception(ex.Message, ex)
        End Try

        Return blnRetrun
    End Function

    ''' <summary>
    ''' 返回结果集合的第一行第一列的结果
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function ExecuteScalar(ByVal cmd As String) As Object
        ' Plain SQL text with no transaction and no parameters.
        Return ExecuteScalar(cmd, CommandType.Text, Nothing, Nothing)
    End Function

    ''' <summary>
    ''' 返回结果集合的第一行第一列的结果
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Overloads Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal tran As OracleClient.OracleTransaction = Nothing, Optional ByVal parameters() As OracleClient.OracleParameter = Nothing) As Object
        Dim cmdOracle As OracleClient.OracleCommand = Nothing
        Dim result As Object = Nothing

        Try
            If Connection.State <> ConnectionState.Open Then
                Connection.Open()
            End If

            cmdOracle = New OracleClient.OracleCommand(cmd, Connection)
            cmdOracle.CommandType = cmdType
            AssignParameters(cmdOracle, parameters)

            cmdOracle.Transaction = tran
            ' The first column of the first row, Nothing when there are no rows and DBNull when
            ' that cell is null; GetMaxID and Exists both depend on this difference.
            result = cmdOracle.ExecuteScalar()
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return result
    End Function

    Public Function ExecuteIDateReader(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal parameters() As OracleClient.OracleParameter = Nothing) As IDataReader
        Dim cmdOrale As OracleClient.OracleCommand = Nothing
        Dim Reader As OracleClient.OracleDataReader = Nothing

        Try
            ' A new connection is built from ConnectionString rather than using the shared one, so
            ' an open reader never keeps the shared Connection busy and each reader has its own
            ' session.
            cmdOrale = New OracleClient.OracleCommand(cmd, New OracleClient.OracleConnection(ConnectionString))

            If cmdOrale.Connection.State <> ConnectionState.Open Then
                cmdOrale.Connection.Open()
            End If

            cmdOrale.CommandType = cmdType
            AssignParameters(cmdOrale, parameters)
            ' CloseConnection ties the new connection to the reader: the caller must close or
            ' dispose the reader, and that closes the connection.
            Reader = cmdOrale.ExecuteReader(CommandBehavior.CloseConnection)

        Catch ex As Exception
            ' On failure no reader exists to close the connection, so it is disposed here before
            ' rethrowing.
            If cmdOrale IsNot Nothing AndAlso cmdOrale.Connection IsNot Nothing Then
                cmdOrale.Connection.Dispose()
            End If
            Throw New Exception(ex.Message, ex)
        End Try

        Return Reader
    End Function

    Public Function ExecuteReader(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal parameters() As OracleClient.OracleParameter = Nothing) As OracleClient.OracleDataReader
        Dim cmdOrale As OracleClient.OracleCommand = Nothing
        Dim Reader As OracleClient.OracleDataReader = Nothing

        Try
            ' Same steps as ExecuteIDateReader, returning the concrete OracleDataReader type.
            cmdOrale = New OracleClient.OracleCommand(cmd, New OracleClient.OracleConnection(ConnectionString))

            If cmdOrale.Connection.State <> ConnectionState.Open Then
                cmdOrale.Connection.Open()
            End If

            cmdOrale.CommandType = cmdType
            AssignParameters(cmdOrale, parameters)
            Reader = cmdOrale.ExecuteReader(CommandBehavior.CloseConnection)

        Catch ex As Exception
            If cmdOrale IsNot Nothing AndAlso cmdOrale.Connection IsNot Nothing Then
                cmdOrale.Connection.Dispose()
            End If
            Throw New Exception(ex.Message, ex)
        End Try

        Return Reader
    End Function

    Public Sub FillDataset(ByVal res As DataSet, ByVal srcTable As String, ByVal cmd As String, ByVal cmdType As CommandType,
                           Optional ByVal parameters() As OracleClient.OracleParameter = Nothing)
        Dim cmdOracle As OracleClient.OracleCommand = Nothing
        Dim adapOracle As OracleClient.OracleDataAdapter = Nothing
        ' Because res is passed ByVal, a DataSet created here is filled and then lost to the
        ' caller.
        If res Is Nothing Then res = New DataSet

        Try
            cmdOracle = New OracleClient.OracleCommand(cmd, Connection)
            cmdOracle.CommandType = cmdType
            AssignParameters(cmdOracle, parameters)
            ' The adapter opens the shared connection itself if it is closed and closes it again
            ' after filling; an already open connection is left open.
            adapOracle = New OracleClient.OracleDataAdapter(cmdOracle)

            ' With a table name the rows go into that table, which is created if absent; with
            ' Nothing or "" the adapter picks its default table name.
            If Not (srcTable Is Nothing) AndAlso srcTable.Length > 0 Then
                If ClearBeforeFill Then
                    If res.Tables.Contains(srcTable) Then
                        ' Clear removes rows only and keeps the table's columns.
                        res.Tables(srcTable).Clear()
                    End If
                End If
                adapOracle.Fill(res, srcTable)
            Else
                adapOracle.Fill(res)
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If Not (cmdOracle Is Nothing) Then
                cmdOracle.Dispose()
            End If
            If Not (adapOracle Is Nothing) Then
                adapOracle.Dispose()
            End If
        End Try
    End Sub

    Public Sub ExecuteScript(ByVal filename As String, Optional ByVal parameters() As OracleClient.OracleParameter = Nothing)
        Dim cmdOracle As OracleClient.OracleCommand = Nothing
        Dim rdSmFile As System.IO.FileStream = Nothing
        Dim rdReader As System.IO.StreamReader = Nothing
        Dim trans As OracleClient.OracleTransaction = Nothing
        Try
            ' The script is read line by line and each non-empty line runs as its own statement,
            ' so no statement may span lines.
            rdSmFile = New System.IO.FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
            rdReader = New System.IO.StreamReader(rdSmFile)
            cmdOracle = Connection.CreateCommand
            ' Opens the shared Connection unless an earlier call left it open.
            If Connection.State <> ConnectionState.Open Then
                Connection.Open()
            End If
            trans = Connection.BeginTransaction
            cmdOracle.Transaction = trans
            While Not rdReader.EndOfStream
                Dim cmd As String = rdReader.ReadLine()
                If Not String.IsNullOrEmpty(cmd) Then
                    cmdOracle.CommandText = cmd
                    cmdOracle.CommandType = CommandType.Text
                    cmdOracle.Parameters.Clear()
                    ' After Clear the same parameter objects are added again for every line.
                    Me.AssignParameters(cmdOracle, parameters)
                    cmdOracle.ExecuteNonQuery()
                End If
            End While
            ' Commits only after every line has succeeded; any failure rolls back all earlier
            ' lines.
            trans.Commit()
        Catch ex As Exception
            If Not trans Is Nothing Then
                trans.Rollback()
            End If
            Throw New Exception(ex.Message, ex)
        Finally
            ' Closes the shared Connection whether or not the script succeeded, unlike most other
            ' members; later calls open it again.
            If Not Connection Is Nothing AndAlso Connection.State = ConnectionState.Open Then
                Connection.Close()
            End If
            If Not IsNothing(cmdOracle) Then
                cmdOracle.Dispose()
            End If
            If Not IsNothing(rdReader) Then
                rdReader.Close()
            End If
            If Not IsNothing(rdSmFile) Then
                rdSmFile.Close()
            End If
            If Not trans Is Nothing Then
                trans.Dispose()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 获取最大的ID
    ''' </summary>
    ''' <param name="FieldName"></param>
    ''' <param name="TableName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetMaxID(ByVal FieldName As String, ByVal TableName As String) As Integer
        Dim strSql As String = Nothing
        Dim objRes As Object = Nothing
        Dim intMaxID As Integer = 1

        ' Worked example: FieldName "ID" and TableName "T" give "select max(ID)+1 from T"; if T
        ' holds IDs 3 and 7 the result is 8, and an empty table gives NULL, which becomes 1 below.
        ' Both names are pasted into the SQL text exactly as given.
        strSql = "select max(" & FieldName & ")+1 from " & TableName
        Try
            objRes = ExecuteScalar(strSql)
            If objRes Is Nothing OrElse IsDBNull(objRes) Then
                intMaxID = 1
            Else
                ' A value beyond the Integer range or with a fractional part makes Parse throw,
                ' and the Catch below wraps that error.
                intMaxID = Integer.Parse(objRes.ToString)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return intMaxID
    End Function

    ''' <summary>
    ''' 是否存在检查
    ''' </summary>
    ''' <param name="strSql">检查的sql语句</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Exists(ByVal strSql As String) As Boolean
        Dim objRes As Object = Nothing
        Dim blnRes As Boolean = False

        Try
            objRes = ExecuteScalar(strSql)
            ' True whenever the query yields a first cell, even one holding DBNull or 0; only a
            ' query that returns no rows gives False, so the check rests on whether any row is
            ' returned, not on the cell's value.
            If objRes IsNot Nothing Then
                blnRes = True
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return blnRes
    End Function

    ''' <summary>
    ''' 是否存在检查
    ''' </summary>
    ''' <param name="strSql">检查的sql语句</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Exists(ByVal strSql As String, ByVal OracleParameter() As OracleClient.OracleParameter) As Boolean
        Dim objRes As Object = Nothing
        Dim blnRes As Boolean = False

        Try
            ' The same check, with bound parameters and no transaction.
            objRes = ExecuteScalar(strSql, CommandType.Text, Nothing, OracleParameter)
            If objRes IsNot Nothing Then
                blnRes = True
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return blnRes
    End Function

    ''' <summary>
    ''' 测试数据库是否可以连接上
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TestConnect() As Boolean
        Dim blnRes As Boolean = False

        Try
            ' Closes first so that the Open below performs a real fresh login rather than
            ' reporting an already open connection.
            If Connection.State = ConnectionState.Open Then
                Connection.Close()
            End If
            Connection.Open()
            blnRes = True
        Catch ex As Exception
            ' A failure to open is reported as False instead of an exception.
            blnRes = False
        Finally
            ' Leaves the connection closed either way, so the next member that needs it opens it
            ' again.
            If Connection.State = ConnectionState.Open Then
                Connection.Close()
            End If
        End Try

        Return blnRes
    End Function

    ''' <summary>
    ''' 为需要处理的命令赋值
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <param name="cmdParameters"></param>
    ''' <remarks></remarks>
    Private Sub AssignParameters(ByVal cmd As OracleClient.OracleCommand, ByVal cmdParameters() As OracleClient.OracleParameter)
        ' Nothing means no parameters; otherwise each object is added as is, in array order.
        If cmdParameters Is Nothing Then
            Return
        End If

        For Each sp As OracleClient.OracleParameter In cmdParameters
            cmd.Parameters.Add(sp)
        Next
    End Sub

    ''' <summary>
    ''' 为需要处理的命令参数赋值
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <param name="parameterValues"></param>
    ''' <remarks></remarks>
    Private Sub AssignParameters(ByVal cmd As OracleClient.OracleCommand, ByVal parameterValues() As Object)
        If (cmd.Parameters.Count - 1) <> parameterValues.Length Then
            Throw New ApplicationException("存储过程或SQL命令的参数不匹配。")
        End If

        ' i starts at 0 by default and advances only when an input-style parameter takes a value.
        Dim i As Integer
        Dim param As OracleClient.OracleParameter
        ' Values are taken in collection order while Output and ReturnValue parameters are
        ' skipped: for parameters In, Out and InOut with values (a, b), In gets a and InOut gets
        ' b.
        For Each param In cmd.Parameters
            '存储过程参数可为InputOutput，Input，Output，ReturnValue
            '仅将输入参数类型的OraclephParameters的值设定为输入值
            If (param.Direction <> ParameterDirection.Output) AndAlso (param.Direction <> ParameterDirection.ReturnValue) Then
                param.Value = parameterValues(i)
                i = i + 1
            End If
        Next
    End Sub
End Class
