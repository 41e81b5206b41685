' Wraps ADO.NET SqlClient calls around one shared SqlConnection held in Connection. Most methods
' open that connection if it is not already open, build a SqlCommand on it, attach parameters
' through AssignParameters, and run it. Failures are rethrown as a new Exception with the same
' message and the original as InnerException. The List(Of String) and Hashtable overloads of
' ExecuteSqlTran instead open a private connection from ConnectionString, run every statement in
' one transaction and dispose it. Readers close the shared connection when the reader is closed,
' and FillDataset and ExecuteScript close it when they finish, while ExecuteNonQuery and
' ExecuteScalar leave it open for the next call.
Imports System.Text
Imports System.Data.SqlClient
Imports System.Data
Imports System.IO

Public Class SqlData


#Region " Properties "

    ''' <summary>
    ''' GET CONNECTIONSTRING OF CURRENT OBJECT
    ''' </summary>
    ''' <value>STRING</value>
    ''' <returns>CONNECTIONSTRING</returns>
    Public ReadOnly Property ConnectionString() As String
        Get
            ' The ExecuteSqlTran overloads that build their own connection depend on this string.
            ' Once opened, a connection without Persist Security Info forgets its password, so the
            ' string given to the constructor is kept.
            If _ConnectionString IsNot Nothing Then Return _ConnectionString
            ' Reached only when the object was built from a SqlConnection, since then
            ' _ConnectionString is Nothing; with no connection either, an empty string comes back.
            If Not Connection Is Nothing Then
                Return Me.Connection.ConnectionString
            End If
            Return ""
        End Get
    End Property

    ''' <summary>
    ''' Shared by ExecuteNonQuery, ExecuteScalar, both readers, FillDataset, ExecuteScript,
    ''' TestConnect and the SqlCommandInfo overload of ExecuteSqlTran. Replacing it through the
    ''' setter leaves _ConnectionString untouched, so ConnectionString keeps returning the
    ''' constructor string.
    ''' </summary>
    Private _Connection As SqlConnection

    Public Property Connection() As SqlConnection
        Get
            Return Me._Connection
        End Get
        Set(ByVal value As SqlConnection)
            _Connection = value
        End Set
    End Property

    ''' <summary>
    ''' When True, FillDataset empties an existing table of the requested name before filling it, so
    ''' the new rows replace the old ones instead of being added to them.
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

#End Region

#Region " Constructors "

    Private _ConnectionString As String

    ''' <summary>
    ''' The connection is created here but not opened; the first method that needs it opens it.
    ''' </summary>
    Sub New(ByVal strConnectionString As String)
        _ConnectionString = strConnectionString
        Me.Connection = New SqlConnection(strConnectionString)
    End Sub

    ''' <summary>
    ''' _ConnectionString stays Nothing, so ConnectionString falls back to this connection's own
    ''' string.
    ''' </summary>
    Sub New(ByVal connSqlConnection As SqlConnection)
        Me._Connection = connSqlConnection
    End Sub
#End Region

#Region " Function "

#Region " Execute Non Query "

    ''' <summary>
    ''' EXECUTE AN SQL COMMAND (INSERTS, DELETES AND UPDATES) AND RETURN THE NUMBER OF CHANGED ROWS
    ''' </summary>
    ''' <param name="cmd">COMMAND STRING</param>
    ''' <param name="cmdType">THE TYPE OF THE COMMAND</param>
    ''' <param name="tran">(OPTIONAL) TRANSACTION OBJECT</param>
    ''' <param name="parameters">(OPTIONAL) COMMAND PARAMETERS</param>
    ''' <returns>NUMBER OF CHANGED ROWS</returns>
    Public Function ExecuteNonQuery(ByVal cmd As String _
                                    , ByVal cmdType As CommandType _
                                    , Optional ByVal tran As SqlTransaction = Nothing _
                                    , Optional ByVal parameters() As SqlParameter = Nothing) As Integer

        ' Stays -1 only when SqlCommand.ExecuteNonQuery itself reports -1, as it does when no row
        ' count is produced, for example under SET NOCOUNT ON.
        Dim res As Integer = -1
        Dim oTran As SqlTransaction = Nothing
        Try
            ' The connection is left open after the call. A tran passed in must belong to this
            ' same connection, or SqlCommand refuses to execute.
            If Me.Connection.State <> ConnectionState.Open Then Me.Connection.Open()
            Using cn As SqlCommand = New SqlCommand(cmd, Me.Connection)
                cn.CommandType = cmdType
                AssignParameters(cn, parameters)
                oTran = tran
                cn.Transaction = oTran
                res = cn.ExecuteNonQuery
            End Using
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return res
    End Function
    ''' <summary>
    ''' 执行多条SQL语句，实现数据库事务。
    ''' </summary>
    ''' <param name="SQLStringList">多条SQL语句</param>		
    Public Function ExecuteSqlTran(ByVal SQLStringList As List(Of String)) As Boolean

        ' Becomes True only after Commit. Every failure path throws, so callers never actually
        ' receive False.
        Dim res As Boolean = False
        Dim tran As SqlTransaction = Nothing
        Dim conn As SqlConnection = Nothing
        Try
            ' This is a fresh connection for this call only, so it runs apart from any transaction
            ' or reader that is active on the shared Connection.
            conn = New SqlConnection(Me.ConnectionString)
            Using cmd As New SqlCommand("", conn)
                If cmd.Connection.State <> ConnectionState.Open Then cmd.Connection.Open()
                tran = cmd.Connection.BeginTransaction
                cmd.Transaction = tran
                For Each strSql As String In SQLStringList
                    ' Statements of length 0 or 1 after trimming are skipped. For example, " ; "
                    ' trims to ";" with length 1 and is never sent.
                    If strSql.Trim.Length > 1 Then
                        cmd.CommandText = strSql
                        cmd.ExecuteNonQuery()
                    End If
                Next
                tran.Commit()
                res = True
                cmd.Connection.Close()
                ' ClearPool drops the pooled physical connections for this connection's string, so
                ' later opens with the same string build new ones.
                SqlClient.SqlConnection.ClearPool(cmd.Connection)
                cmd.Connection.Dispose()
            End Using
        Catch ex As Exception
            Try
                ' tran is still Nothing when Open or BeginTransaction failed, and then there is
                ' nothing to roll back.
                If tran Is Nothing = False Then
                    tran.Rollback()
                End If
            Catch ee As Exception
                ' If Rollback itself fails, its error replaces the original one from the
                ' statements.
                Throw New Exception(ee.Message, ee)
            End Try
            Throw New Exception(ex.Message, ex)
        Finally
            ' Covers the case where an exception skipped the explicit Dispose inside the Using. A
            ' second Dispose of a SqlConnection has no further effect.
            If Not conn Is Nothing Then conn.Dispose()
        End Try
        Return res
    End Function

    ''' <summary>
    ''' 执行多条SQL语句，实现数据库事务。
    ''' </summary>
    ''' <param name="SQLStringList">SQL语句的哈希表（key为sql语句，value是该语句的SqlParameter[]）</param>
    Public Function ExecuteSqlTran(ByVal SQLStringList As Hashtable) As Boolean

        ' Each key is the SQL text and each value is a SqlParameter array or Nothing. Statements
        ' run in the Hashtable's enumeration order, which is not tied to the order they were
        ' added, and each SQL text can appear only once as a key.
        Dim res As Boolean = False
        Dim tran As SqlTransaction = Nothing
        Dim cmdParms() As SqlParameter
        Dim cmdText As String = Nothing
        Dim q As DictionaryEntry
        Dim conn As SqlConnection = Nothing

        Try
            conn = New SqlConnection(Me.ConnectionString)
            Using cmd As New SqlCommand("", conn)
                If cmd.Connection.State <> ConnectionState.Open Then cmd.Connection.Open()
                tran = cmd.Connection.BeginTransaction
                cmd.Transaction = tran
                For Each q In SQLStringList
                    cmdText = q.Key.ToString
                    If cmdText.Trim.Length > 1 Then
                        cmd.CommandText = cmdText
                        ' Removes the previous statement's parameters. A SqlParameter can belong
                        ' to only one collection at a time, and stale names would otherwise clash.
                        cmd.Parameters.Clear()
                        If Not (q.Value Is Nothing) Then
                            ' A value that is not a SqlParameter array throws an
                            ' InvalidCastException here, which rolls back the whole batch.
                            cmdParms = CType(q.Value, SqlParameter())
                            If cmdParms.Length > 0 Then
                                AssignParameters(cmd, cmdParms)
                            End If
                        End If
                        cmd.ExecuteNonQuery()
                    End If
                Next
                tran.Commit()
                res = True
                cmd.Connection.Close()
                SqlClient.SqlConnection.ClearPool(cmd.Connection)
                cmd.Connection.Dispose()
            End Using
        Catch ex As Exception
            Try
                If tran Is Nothing = False Then
                    tran.Rollback()
                End If
            Catch ee As Exception
                Throw New Exception(ee.Message, ee)
            End Try
            Throw New Exception(ex.Message, ex)
        Finally
            If Not conn Is Nothing Then conn.Dispose()
        End Try
        Return res
    End Function

    ''' <summary>
    ''' 执行多条SQL语句，实现数据库事务。
    ''' </summary>
    Public Function ExecuteSqlTran(ByVal SQLStringList As List(Of SqlCommandInfo)) As Boolean

        ' Unlike the other two overloads, this one runs on the shared Connection, because
        ' CreateCommand binds the command to it.
        Dim res As Boolean = False
        Dim tran As SqlTransaction = Nothing
        Dim cmdParms() As SqlParameter
        Dim cmdText As String = Nothing
        Dim changeRowCount As Integer = 0
        Try
            Using cmd As SqlCommand = Me.Connection.CreateCommand()
                If cmd.Connection.State <> ConnectionState.Open Then cmd.Connection.Open()
                tran = cmd.Connection.BeginTransaction
                cmd.Transaction = tran
                For Each item As SqlCommandInfo In SQLStringList
                    cmdText = item.CommandText
                    If cmdText.Trim.Length > 1 Then
                        cmd.CommandText = cmdText
                        ' Each item carries its own timeout, command type and parameters, which
                        ' are reapplied to the one reused command before every execution.
                        cmd.CommandTimeout = item.TimeOute
                        cmd.CommandType = item.CommnadType
                        cmd.Parameters.Clear()
                        ' item.Parameters must be an array, possibly empty; its elements are
                        ' attached after the previous item's parameters are cleared.
                        If item.Parameters.Length > 0 Then
                            cmdParms = CType(item.Parameters, SqlParameter())
                            AssignParameters(cmd, cmdParms)
                        End If
                        changeRowCount = cmd.ExecuteNonQuery()
                        ' ChangeRowCount is a per-item minimum. For example, with ChangeRowCount
                        ' 1, an UPDATE that touches 0 rows rolls back everything and returns
                        ' False, which is res's initial value.
                        If changeRowCount < item.ChangeRowCount Then
                            tran.Rollback()
                            Exit Function
                        End If
                    End If
                Next
                tran.Commit()
                res = True
                cmd.Connection.Close()
                ' On success only the close and pool clear happen; the shared connection object is
                ' kept for later calls rather than disposed.
                SqlClient.SqlConnection.ClearPool(cmd.Connection)
            End Using
        Catch ex As Exception
            Try
                If tran Is Nothing = False Then
                    tran.Rollback()
                End If
            Catch ee As Exception
                Throw New Exception(ee.Message, ee)
            End Try
            Throw New Exception(ex.Message, ex)
        End Try
        Return res
    End Function
#End Region

#Region " Execute Scalar "
    ''' <summary>
    ''' EXECUTE AN SQL COMMAND AND RETURN THE VALUE OF THE FIRST CELL IN THE RESULT TABLE
    ''' </summary>
    ''' <param name="cmd">COMMAND STRING</param>
    ''' <returns>THE VALUE OF THE FIRST CELL IN THE RESULT TABLE</returns>
    Public Function ExecuteScalar(ByVal cmd As String) As Object
        ' Shorthand for plain text with no transaction and no parameters, so it runs on the shared
        ' connection as is.
        ExecuteScalar = ExecuteScalar(cmd, CommandType.Text, Nothing, Nothing)
    End Function
    ''' <summary>
    ''' EXECUTE AN SQL COMMAND AND RETURN THE VALUE OF THE FIRST CELL IN THE RESULT TABLE
    ''' </summary>
    ''' <param name="cmd">COMMAND STRING</param>
    ''' <param name="cmdType">THE TYPE OF COMMAND</param>
    ''' <param name="tran">(OPTIONAL) TRANSACTION OBJECT.</param>
    ''' <param name="parameters">(OPTIONAL) COMMAND PARAMETERS.</param>
    ''' <returns>THE VALUE OF THE FIRST CELL IN THE RESULT TABLE</returns>
    Public Function ExecuteScalar(ByVal cmd As String _
                                    , ByVal cmdType As CommandType _
                                    , Optional ByVal tran As SqlTransaction = Nothing _
                                    , Optional ByVal parameters() As SqlParameter = Nothing) As Object
        Dim res As Object = Nothing
        Try
            ' Left open afterwards, as in ExecuteNonQuery.
            If Me.Connection.State <> ConnectionState.Open Then Me.Connection.Open()
            Using cmd1 As New SqlCommand(cmd, Me.Connection)
                cmd1.CommandType = cmdType
                AssignParameters(cmd1, parameters)
                cmd1.Transaction = tran
                ' Returns the first column of the first row. The result is Nothing when no row
                ' comes back and DBNull.Value when that cell is NULL.
                res = cmd1.ExecuteScalar()
            End Using
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return res
    End Function

#End Region

#Region " Execute Reader "

    ''' <summary>
    ''' EXECUTE SQL COMMAND AND RETURN IDATAREADER OBJECT
    ''' </summary>
    ''' <param name="cmd">COMMAND STRING</param>
    ''' <param name="cmdType">THE TYPE OF COMMAND</param>
    ''' <param name="parameters">(OPTIONAL) COMMAND PARAMETERS</param>
    ''' <returns>IDATAREADER OBJECT</returns>
    Public Function ExecuteIDateReader(ByVal cmd As String _
                              , ByVal cmdType As CommandType _
                              , Optional ByVal parameters() As SqlParameter = Nothing) As IDataReader

        ' The command is not disposed here, because the returned reader still runs on it.
        Dim cmd1 As SqlCommand = Nothing
        Dim rdr As SqlDataReader = Nothing
        Try
            cmd1 = New SqlCommand(cmd, Me.Connection)
            If cmd1.Connection.State <> ConnectionState.Open Then cmd1.Connection.Open()
            cmd1.CommandType = cmdType
            AssignParameters(cmd1, parameters)
            ' With CloseConnection, closing the reader closes the shared Connection, so the caller
            ' must close it. While it is open, the connection is busy and other commands on this
            ' object cannot run on it unless MARS is enabled.
            rdr = cmd1.ExecuteReader(CommandBehavior.CloseConnection)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return rdr
    End Function

    ''' <summary>
    ''' EXECUTE SQL COMMAND AND RETURN SQLDATAREADER OBJECT.
    ''' </summary>
    ''' <param name="cmd">COMMAND STRING</param>
    ''' <param name="cmdType">THE TYPE OF COMMAND</param>
    ''' <param name="parameters">(OPTIONAL) COMMNAD PARAMETERS</param>
    ''' <returns>SQLDATAREADER OBJECT</returns>
    Public Function ExecuteReader(ByVal cmd As String _
                            , ByVal cmdType As CommandType _
                            , Optional ByVal parameters() As SqlParameter = Nothing) As SqlDataReader

        ' Follows the same steps as ExecuteIDateReader; only the declared return type differs.
        Dim cmd1 As SqlCommand = Nothing
        Dim rdr As SqlDataReader = Nothing
        Try
            cmd1 = New SqlCommand(cmd, Me.Connection)
            If cmd1.Connection.State <> ConnectionState.Open Then cmd1.Connection.Open()
            cmd1.CommandType = cmdType
            AssignParameters(cmd1, parameters)
            rdr = cmd1.ExecuteReader(CommandBehavior.CloseConnection)

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return rdr
    End Function

#End Region

#Region " Fill "
    ''' <summary>
    ''' EXECUTE SQL COMMAND AND GET THE RESULT TABLE IN A DATASET OBJECT.
    ''' </summary>
    ''' <param name="res">RESULT DATASET OBJECT</param>
    ''' <param name="srcTable">TABLE NAME OF RESULT TABLE IN DATASET OBJECT</param>
    ''' <param name="cmd">COMMAND STRING</param>
    ''' <param name="cmdType">THE TYPE OF COMMAND</param>
    ''' <param name="parameters">(OPTIONAL) COMMAND PARAMETERS</param>
    Public Sub FillDataset(ByVal res As DataSet _
                           , ByVal srcTable As String _
                           , ByVal cmd As String _
                           , ByVal cmdType As CommandType _
                           , Optional ByVal parameters() As SqlParameter = Nothing)
        Dim adp As SqlDataAdapter = Nothing
        If res Is Nothing Then res = New DataSet()
        Try
            ' No explicit Open is needed: SqlDataAdapter.Fill opens a closed connection itself and
            ' closes it again, but leaves an already open one open.
            Using cmd1 As SqlCommand = New SqlCommand(cmd, Me.Connection)
                cmd1.CommandType = cmdType
                AssignParameters(cmd1, parameters)
                adp = New SqlDataAdapter(cmd1)
                ' With a name, results land in that table; without one, the adapter uses its
                ' default names "Table", "Table1" and so on.
                If (Not srcTable Is Nothing) AndAlso srcTable.Length > 0 Then
                    If ClearBeforeFill AndAlso res.Tables.Contains(srcTable) Then
                        res.Tables(srcTable).Clear()
                    End If
                    adp.Fill(res, srcTable)
                Else
                    adp.Fill(res)
                End If
            End Using
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If Not adp Is Nothing Then adp.Dispose()
            ' Closes the shared connection even when an earlier call had left it open.
            If Me.Connection.State = ConnectionState.Open Then Me.Connection.Close()
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' 将SQL文件格式化为一个个SQL命令再执行
    ''' </summary>
    ''' <param name="filename">SQL文件路径</param>
    ''' <param name="parameters">参数</param>
    Public Sub ExecuteScript(ByVal filename As String, Optional ByVal parameters() As SqlParameter = Nothing)
        ' Runs the whole file as one transaction on the shared Connection, splitting it into
        ' batches at lines that hold only GO.
        Dim fs As FileStream = Nothing
        Dim textReader As StreamReader = Nothing
        Dim cmd As SqlCommand = Nothing
        Dim tran As SqlTransaction = Nothing
        Try
            fs = New FileStream(filename, IO.FileMode.Open, IO.FileAccess.Read)
            textReader = New StreamReader(fs)
            cmd = Me.Connection.CreateCommand()
            ' Opened here unless an earlier call left the shared Connection open.
            If Me.Connection.State <> ConnectionState.Open Then Me.Connection.Open()
            tran = Me.Connection.BeginTransaction()
            cmd.Transaction = tran
            ' The outer loop builds one batch per pass. The inner loop collects lines until a GO
            ' line or the end of the file.
            Do While Not textReader.EndOfStream
                Dim strSQL As New StringBuilder
                Do While Not textReader.EndOfStream
                    Dim line As String = textReader.ReadLine
                    If Not String.IsNullOrEmpty(line) Then
                        ' The match ignores case and surrounding spaces, so "  go " ends a batch,
                        ' while "GO 5" does not match and stays in the SQL text. The GO line
                        ' itself is never appended.
                        If line.ToUpper.Trim = "GO" Then
                            Exit Do
                        End If
                    End If
                    ' Blank lines are kept, so line breaks inside the batch are preserved as in
                    ' the file.
                    strSQL.AppendLine(line)
                Loop
                cmd.CommandText = strSQL.ToString
                cmd.CommandType = CommandType.Text
                ' Clears and re-adds the same parameter objects for each batch, because a
                ' SqlParameter cannot sit in the collection twice.
                cmd.Parameters.Clear()
                AssignParameters(cmd, parameters)
                cmd.ExecuteNonQuery()
            Loop
            tran.Commit()
        Catch ex As Exception
            ' Rolls back every batch already run, then rethrows wrapped.
            If Not tran Is Nothing Then
                tran.Rollback()
            End If
            Throw New Exception(ex.Message, ex)
        Finally
            ' The shared connection is always closed at the end, whether it was opened here or
            ' earlier.
            If Not Me.Connection Is Nothing Then
                If Me.Connection.State = ConnectionState.Open Then
                    Me.Connection.Close()
                End If
            End If
            If Not IsNothing(cmd) Then cmd.Dispose()
            If Not IsNothing(textReader) Then textReader.Close()
            If Not IsNothing(fs) Then fs.Close()
            If Not tran Is Nothing Then tran.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' 返回表的主键ID号
    ''' </summary>
    ''' <param name="FieldName">主键的字段名</param>
    ''' <param name="TableName">表名</param>
    ''' <returns>整数</returns>
    Public Function GetMaxID(ByVal FieldName As String, ByVal TableName As String) As Integer
        ' Builds the next number after the current maximum. For example, a maximum of 41 gives 42,
        ' and an empty table gives NULL, which becomes 1.
        Dim strSql As String = "select max(" & FieldName & ")+1 from " & TableName
        Dim obj As Object = Nothing
        Dim res As Integer = 1
        Try
            obj = ExecuteScalar(strSql)
            If obj Is Nothing OrElse obj Is DBNull.Value Then
                res = 1
                Return res
            End If
            ' Goes through ToString, so a non-integer maximum such as 41.5 makes Parse throw. That
            ' error is wrapped below.
            res = Integer.Parse(obj.ToString)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' 判断是否存在某表的某个字段的某个记录
    ''' </summary>
    ''' <param name="strSql">SQL语句</param>
    ''' <returns>存在没有</returns>
    Public Function Exists(ByVal strSql As String) As Boolean
        Dim obj As Object = Nothing, res As Boolean = False
        Try
            obj = ExecuteScalar(strSql, CommandType.Text)
            ' Any returned row counts as existing, even when its first cell is NULL or 0. Only an
            ' empty result gives False, so a query returning count(*) always gives True.
            If obj Is Nothing = False Then
                res = True
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return res
    End Function
    ''' <summary>
    ''' 判断是否存在某表的某个字段的某个记录
    ''' </summary>
    ''' <param name="strSql">SQL语句</param>
    ''' <returns>存在没有</returns>
    Public Function Exists(ByVal strSql As String, ByVal SqlParameter() As SqlParameter) As Boolean
        Dim obj As Object = Nothing, res As Boolean = False
        Try
            obj = ExecuteScalar(strSql, CommandType.Text, Nothing, SqlParameter)
            If obj Is Nothing = False Then
                res = True
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return res
    End Function

    ''' <summary>
    ''' 测试连接
    ''' </summary>
    Public Function TestConnect() As Boolean
        Dim res As Boolean = False
        Try
            ' Closes first so that Open really reaches the server instead of reusing an already
            ' open state.
            If Me.Connection.State = ConnectionState.Open Then Me.Connection.Close()
            Me.Connection.Open()
            res = True
            ' The Return still passes through Finally, so the connection is closed on both
            ' outcomes, and any error just yields False.
            Return res
        Catch ex As Exception
            res = False
        Finally
            If Me.Connection.State = ConnectionState.Open Then Me.Connection.Close()
        End Try
        Return res
    End Function

    ''' <summary>
    ''' ASSIGN PARAMETERS TO AN SQLCOMMAND OBJECT.
    ''' </summary>
    ''' <param name="cmd">SQLCOMMAND OBJECT</param>
    ''' <param name="cmdParameters">SQLPARAMETER ARRAY</param>
    Private Sub AssignParameters(ByVal cmd As SqlCommand, ByVal cmdParameters() As SqlParameter)

        ' Nothing means no parameters. The same objects are added, not copies, so one array cannot
        ' be attached to two live commands at once.
        If cmdParameters Is Nothing Then Exit Sub
        For Each parm As SqlParameter In cmdParameters
            cmd.Parameters.Add(parm)
        Next
    End Sub

    ''' <summary>
    ''' ASSIGN PARAMETERS TO AN SQLCOMMAND OBJECT.
    ''' </summary>
    ''' <param name="cmd">SQLCOMMAND OBJECT</param>
    ''' <param name="parameterValues">PARAMETERS VALUE ARRAY</param>
    Private Sub AssignParameters(ByVal cmd As SqlCommand, ByVal parameterValues() As Object)

        ' Requires exactly one value fewer than the command's parameters. For example, 3
        ' parameters need 2 values, and any other count throws ApplicationException.
        If cmd.Parameters.Count - 1 <> parameterValues.GetLength(0) Then _
               Throw New ApplicationException _
               ("存储过程或SQL命令的参数不匹配。")
        Dim i As Integer
        Dim parm As SqlParameter
        ' Values are handed out in collection order starting at index 0, and only to parameters
        ' whose direction is neither Output nor ReturnValue.
        For Each parm In cmd.Parameters
            If (parm.Direction <> ParameterDirection.Output) AndAlso _
                 (parm.Direction <> ParameterDirection.ReturnValue) Then
                parm.Value = parameterValues(i)
                i += 1
            End If
        Next
    End Sub

#End Region

End Class
