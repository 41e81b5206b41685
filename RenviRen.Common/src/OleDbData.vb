' Wraps an OLE DB connection with helpers that run commands, read single values, open readers,
' fill DataSets, run GO-separated script files and execute lists of statements inside one
' transaction. ExecuteNonQuery, ExecuteScalar, FillDataset, ExecuteScript and TestConnect work on
' the shared Connection. The ExecuteSqlTran overloads and both reader methods instead open a fresh
' connection built from ConnectionString, so they do not depend on the shared connection's state.
' Caller-supplied OleDbParameter arrays are attached through AssignParameters. Most failures are
' rethrown as a plain Exception carrying the original as InnerException, so callers must look at
' InnerException for the provider's error type.
#Region "Usings"

Imports System
Imports System.Text
Imports System.Data
Imports System.Data.OleDb
Imports System.IO
Imports System.Collections

#End Region

''' <summary>
''' Holds one shared connection plus its connection string; the string is copied whenever a
''' non-Nothing connection is assigned, so later helpers can build independent connections from it.
''' </summary>
Public Class OleDbData

#Region "Constructor"

    ''' <summary>
    ''' Assigning through the Connection property also records the string that ConnectionString
    ''' reports.
    ''' </summary>
    Sub New(ByVal strConnectionString As String)
        Me.Connection = New OleDbConnection(strConnectionString)
    End Sub

    ''' <summary>
    ''' Nothing is accepted here, leaving ConnectionString empty until a connection is assigned.
    ''' </summary>
    Sub New(ByVal connOleDbConnection As OleDbConnection)
        Me._Connection = connOleDbConnection
        If Not connOleDbConnection Is Nothing Then Me._ConnectionString = connOleDbConnection.ConnectionString
    End Sub
#End Region

#Region "Property"

    ''' <summary>
    ''' Returns the string remembered at the last non-Nothing assignment, but only while a
    ''' connection is set; with Connection set to Nothing it yields an empty string, and the
    ''' fresh-connection helpers then fail when they Open a connection built from it.
    ''' </summary>
    Public ReadOnly Property ConnectionString() As String
        Get
            If Not Me.Connection Is Nothing Then
                Return _ConnectionString
            End If
            Return ""
        End Get
    End Property

    Private _Connection As OleDbConnection
    Private _ConnectionString As String = ""
    ''' <summary>
    ''' Setting Nothing keeps the old _ConnectionString, which the ConnectionString property hides
    ''' rather than clears.
    ''' </summary>
    Public Property Connection() As OleDbConnection
        Get
            Return _Connection
        End Get
        Set(ByVal value As OleDbConnection)
            _Connection = value
            If Not value Is Nothing Then _ConnectionString = value.ConnectionString
        End Set
    End Property

    ''' <summary>
    ''' Only FillDataset reads this, and only when a table name is given.
    ''' </summary>
    Private _ClearBeforeFill As Boolean = False
    Property ClearBeforeFill() As Boolean
        Get
            Return _ClearBeforeFill
        End Get
        Set(ByVal value As Boolean)
            _ClearBeforeFill = value
        End Set
    End Property
#End Region

#Region "通用执行方法 ExecuteNonQuery"
    ''' <summary>
    ''' 执行非查询SQL,返回受影响的行数
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal tran As OleDbTransaction = Nothing, Optional ByVal parameters As OleDbParameter() = Nothing) As Integer

        Dim cmdOleDbCommand As OleDbCommand = Nothing
        Dim transaction As OleDbTransaction = Nothing
        Dim res As Integer = -1
        Try
            ' The shared connection is opened on demand and left open afterwards; it stays open
            ' until a caller, ExecuteScript or TestConnect closes it.
            If Me.Connection.State <> ConnectionState.Open Then
                Me.Connection.Open()
            End If
            cmdOleDbCommand = New OleDbCommand(cmd, Me.Connection)
            cmdOleDbCommand.CommandType = cmdType

            'assign parameters
            Me.AssignParameters(cmdOleDbCommand, parameters)
            'execute query
            transaction = tran
            ' A transaction passed in must have been begun on the shared Connection; Nothing runs
            ' the command outside any transaction.
            cmdOleDbCommand.Transaction = transaction
            res = cmdOleDbCommand.ExecuteNonQuery()

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return res
    End Function

    '执行多条SQL语句，实现数据库事务
    Public Function ExecuteSqlTran(ByVal SQLStringList As List(Of String)) As Boolean
        Dim res As Boolean = False
        Dim tran As OleDbTransaction = Nothing
        Dim conn As OleDbConnection = Nothing
        Try
            ' Builds a separate connection from ConnectionString, so this transaction is
            ' independent of the shared Connection and its state.
            conn = New OleDbConnection(Me.ConnectionString)
            Using cmd As New OleDbCommand("", conn)
                If cmd.Connection.State <> ConnectionState.Open Then
                    cmd.Connection.Open()
                End If
                tran = cmd.Connection.BeginTransaction
                cmd.Transaction = tran
                For Each strSql As String In SQLStringList
                    ' Statements that trim to zero or one character are skipped; for example " ; "
                    ' trims to ";" and is never sent.
                    If strSql.Trim.Length > 1 Then
                        cmd.CommandText = strSql
                        cmd.ExecuteNonQuery()
                    End If
                Next
                ' Commit happens only after every statement has run; any exception jumps to the
                ' Catch, which rolls back.
                tran.Commit()
                res = True
                cmd.Connection.Close()
                cmd.Connection.Dispose()

            End Using

        Catch ex As Exception
            ' If Rollback itself fails, that failure is thrown in place of the original error.
            Try
                If Not tran Is Nothing Then
                    tran.Rollback()
                End If
            Catch ex1 As Exception
                Throw New Exception(ex1.Message, ex1)
            End Try
            Throw New Exception(ex.Message, ex)
        Finally
            ' Disposing here covers the exception path too; the explicit Close and Dispose above
            ' only run on success.
            If Not conn Is Nothing Then conn.Dispose()
        End Try
        Return res
    End Function


    '执行多条SQL语句，实现数据库事务
    Public Function ExecuteSqlTran(ByVal SQLStringList As Hashtable) As Boolean
        Dim res As Boolean = False
        Dim tran As OleDbTransaction = Nothing
        Dim sql As String = Nothing
        Dim prms As OleDbParameter()
        Dim de As DictionaryEntry
        Dim conn As OleDbConnection = Nothing
        Try
            conn = New OleDbConnection(Me.ConnectionString)
            Using cmd As New OleDbCommand("", conn)
                '打开连接
                If cmd.Connection.State <> ConnectionState.Open Then
                    cmd.Connection.Open()
                End If
                ' 启动数据库事务
                tran = cmd.Connection.BeginTransaction
                cmd.Transaction = tran
                '遍历脚本
                For Each de In SQLStringList
                    ' The key is the SQL text and the value its OleDbParameter array; statements
                    ' run in Hashtable enumeration order, not the order they were added, and the
                    ' same text cannot appear twice.
                    sql = de.Key.ToString()
                    If sql.Trim.Length > 1 Then
                        cmd.CommandText = sql
                        ' The command is reused for every entry, so the previous statement's
                        ' parameters are removed before the next set is added.
                        cmd.Parameters.Clear()
                        If Not de.Value Is Nothing Then
                            ' The value is converted implicitly to OleDbParameter(); a value of
                            ' another type throws, which rolls the whole batch back.
                            prms = de.Value

                            If prms.Length > 0 Then
                                Me.AssignParameters(cmd, prms)
                            End If
                        End If
                        cmd.ExecuteNonQuery()
                    End If

                Next
                tran.Commit()
                res = True
                cmd.Connection.Close()
                cmd.Connection.Dispose()
            End Using

        Catch ex As Exception
            Try
                If Not tran Is Nothing Then tran.Rollback()
            Catch ex1 As Exception
                Throw New Exception(ex1.Message, ex1)
            End Try
            Throw New Exception(ex.Message, ex)
        Finally
            If Not conn Is Nothing Then conn.Dispose()
        End Try
        Return res
    End Function

    '执行多条SQL语句，实现数据库事务
    Public Function ExecuteSqlTran(ByVal SQLStringList As List(Of SqlCommandInfo)) As Boolean
        Dim res As Boolean = False
        Dim tran As OleDbTransaction = Nothing
        Dim sql As String = Nothing
        Dim prms As OleDbParameter()
        Dim rowcount As Integer = 0
        Dim conn As OleDbConnection = Nothing
        Try
            conn = New OleDbConnection(Me.ConnectionString)
            Using cmd As New OleDbCommand("", conn)
                '打开连接
                If cmd.Connection.State <> ConnectionState.Open Then
                    cmd.Connection.Open()
                End If
                ' 启动数据库事务
                tran = cmd.Connection.BeginTransaction
                cmd.Transaction = tran
                '遍历脚本
                For Each sci As SqlCommandInfo In SQLStringList
                    sql = sci.CommandText
                    If sql.Trim.Length > 1 Then
                        cmd.CommandText = sql
                        ' Each SqlCommandInfo supplies its own timeout, command type and
                        ' parameters, so these are reset on the reused command for every entry.
                        cmd.CommandTimeout = sci.TimeOute
                        cmd.CommandType = sci.CommnadType
                        cmd.Parameters.Clear()
                        If sci.Parameters.Length > 0 Then
                            prms = sci.Parameters

                            Me.AssignParameters(cmd, prms)
                        End If
                        rowcount = cmd.ExecuteNonQuery()
                        ' ChangeRowCount acts as a minimum: if a statement affects fewer rows,
                        ' everything is rolled back and the function returns False without
                        ' throwing. For example, with ChangeRowCount 1 an UPDATE that matches 0
                        ' rows undoes all earlier statements.
                        If rowcount < sci.ChangeRowCount Then
                            tran.Rollback()
                            ' Leaving here still runs the Using disposal and the Finally block, so
                            ' the connection is released, and the result is still False.
                            Exit Function
                        End If
                    End If

                Next
                tran.Commit()
                res = True
                cmd.Connection.Close()
                cmd.Connection.Dispose()
            End Using

        Catch ex As Exception
            Try
                If Not tran Is Nothing Then tran.Rollback()
            Catch ex1 As Exception
                Throw New Exception(ex1.Message, ex1)
            End Try
            Throw New Exception(ex.Message, ex)
        Finally
            If Not conn Is Nothing Then conn.Dispose()
        End Try
        Return res
    End Function

#End Region

#Region "通用查询方法 ExecuteScalar"
    ''' <summary>
    ''' Shorthand for a plain-text query on the shared connection with no transaction or parameters.
    ''' </summary>
    Function ExecuteScalar(ByVal cmd As String) As Object

        Return ExecuteScalar(cmd, CommandType.Text, Nothing)
    End Function
    ''' <summary>
    ''' 执行查询方法，只获取第一行第一列数据
    ''' </summary>
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal tran As OleDbTransaction = Nothing, Optional ByVal parameters As OleDbParameter() = Nothing) As Object

        Dim cmdOleDbCommand As OleDbCommand = Nothing
        Dim res As Object = Nothing

        Try

            If Me.Connection.State <> ConnectionState.Open Then
                Me.Connection.Open()
            End If


            cmdOleDbCommand = New OleDbCommand(cmd, Me.Connection)
            cmdOleDbCommand.CommandType = cmdType

            'assign the parames
            Me.AssignParameters(cmdOleDbCommand, parameters)
            cmdOleDbCommand.Transaction = tran
            'execute query and return
            res = cmdOleDbCommand.ExecuteScalar()

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        ' Nothing here means the query returned no rows; a null first cell comes back as
        ' DBNull.Value, a distinction GetMaxID and Exists depend on.
        Return res
    End Function
#End Region

#Region "通用执行返回记录集"
    ''' <summary>
    ''' 通用执行返回记录集方法
    ''' </summary>
    Public Function ExecuteIDateReader(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal parameters As OleDbParameter() = Nothing) As IDataReader
        Dim cmdOleDbCommand As OleDbCommand = Nothing
        Dim res As OleDbDataReader = Nothing
        Try
            ' A private connection is used because the reader keeps it busy until closed;
            ' CommandBehavior.CloseConnection ties the connection to the reader, so the caller
            ' must close or dispose the returned reader.
            cmdOleDbCommand = New OleDbCommand(cmd, New OleDbConnection(Me.ConnectionString))
            If cmdOleDbCommand.Connection.State <> ConnectionState.Open Then
                cmdOleDbCommand.Connection.Open()
            End If
            cmdOleDbCommand.CommandType = cmdType
            Me.AssignParameters(cmdOleDbCommand, parameters)
            res = cmdOleDbCommand.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            ' On failure no reader exists to close the private connection, so it is disposed here.
            If Not cmdOleDbCommand Is Nothing Then cmdOleDbCommand.Connection.Dispose()
            Throw New Exception(ex.Message, ex)
        End Try

        Return res
    End Function

    ''' <summary>
    ''' Same as ExecuteIDateReader but typed as OleDbDataReader; the caller likewise owns the reader
    ''' and, through it, the connection.
    ''' </summary>
    Public Function ExecuteReader(ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal parameters As OleDbParameter() = Nothing) As OleDbDataReader
        Dim cmdOleDbCommand As OleDbCommand = Nothing
        Dim res As OleDbDataReader = Nothing
        Try
            cmdOleDbCommand = New OleDbCommand(cmd, New OleDbConnection(Me.ConnectionString))
            If cmdOleDbCommand.Connection.State <> ConnectionState.Open Then
                cmdOleDbCommand.Connection.Open()
            End If
            cmdOleDbCommand.CommandType = cmdType
            Me.AssignParameters(cmdOleDbCommand, parameters)
            res = cmdOleDbCommand.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            If Not cmdOleDbCommand Is Nothing Then cmdOleDbCommand.Connection.Dispose()
            Throw New Exception(ex.Message, ex)
        End Try

        Return res
    End Function

    ''' <summary>
    ''' 填充dataset
    ''' </summary>
    Public Sub FillDataset(ByVal res As DataSet, ByVal srcTable As String, ByVal cmd As String, ByVal cmdType As CommandType, Optional ByVal parameters As OleDbParameter() = Nothing)
        Dim command As OleDbCommand = Nothing
        Dim adapter As OleDbDataAdapter = Nothing
        If res Is Nothing Then
            res = New DataSet
        End If
        Try
            ' Uses the shared connection; OleDbDataAdapter.Fill opens a closed connection itself
            ' and closes it again, but leaves an already open one open.
            command = New OleDbCommand(cmd, Me.Connection)

            command.CommandType = cmdType
            ' assign parameters
            Me.AssignParameters(command, parameters)
            ' fill dataset
            adapter = New OleDbDataAdapter(command)
            If (Not srcTable Is Nothing) AndAlso (srcTable.Length > 0) Then
                ' With ClearBeforeFill, existing rows of the named table are removed first;
                ' without it Fill adds to the table's current rows, merging by primary key where
                ' one is defined.
                If Me.ClearBeforeFill AndAlso res.Tables.Contains(srcTable) Then
                    res.Tables(srcTable).Clear()
                End If
                adapter.Fill(res, srcTable)
            Else
                ' Without a table name Fill creates or fills tables named Table, Table1 and so on,
                ' and ClearBeforeFill has no effect.
                adapter.Fill(res)
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            ' Disposing the command and adapter does not close the shared connection.
            If Not command Is Nothing Then
                command.Dispose()
            End If
            If Not adapter Is Nothing Then
                adapter.Dispose()
            End If
        End Try
    End Sub
#End Region

#Region "脚本执行"
    Public Sub ExecuteScript(ByVal filename As String, Optional ByVal parameters As OleDbParameter() = Nothing)
        Dim fs As FileStream = Nothing
        Dim sr As StreamReader = Nothing
        Dim cmd As OleDbCommand = Nothing
        Dim tran As OleDbTransaction = Nothing
        Try
            fs = New FileStream(filename, FileMode.Open, FileAccess.Read)
            sr = New System.IO.StreamReader(fs)
            cmd = Me.Connection.CreateCommand
            ' The shared connection is opened here if it is not already open. The Finally block
            ' leaves it closed.
            If Me.Connection.State <> ConnectionState.Open Then
                Me.Connection.Open()
            End If
            tran = Me.Connection.BeginTransaction
            cmd.Transaction = tran
            ' Each outer pass builds one batch; the inner loop stops at a line whose trimmed,
            ' upper-cased text is GO, which is not included, or at end of file. For example, lines
            ' "A", "go", "B" give the batches "A" and "B", each ending with a line break.
            Do While (Not sr.EndOfStream)
                Dim strSql As New System.Text.StringBuilder
                Do While (Not sr.EndOfStream)

                    Dim str As String = sr.ReadLine() ' 读取一行
                    If Not String.IsNullOrEmpty(str) Then
                        If str.ToUpper().Trim() = "GO" Then
                            Exit Do   ' 当读到GO时跳出循环
                        End If
                    End If
                    strSql.AppendLine(str)
                Loop
                cmd.CommandText = strSql.ToString
                cmd.CommandType = CommandType.Text
                ' The same parameter array is re-added for every batch, so every batch is bound to
                ' the same values.
                cmd.Parameters.Clear()
                Me.AssignParameters(cmd, parameters)
                cmd.ExecuteNonQuery()
            Loop
            tran.Commit()
        Catch ex As Exception
            If tran IsNot Nothing Then
                ' Rolling back before the Finally closes the connection undoes every batch already
                ' run in this script.
                tran.Rollback()
            End If
            Throw New Exception(ex.Message, ex)
        Finally
            ' This also closes a connection the caller had opened before the call, not only one
            ' opened here.
            If Me.Connection IsNot Nothing AndAlso Me.Connection.State = ConnectionState.Open Then
                Me.Connection.Close()
            End If

            If Not IsNothing(cmd) Then

                cmd.Dispose()
            End If

            If Not IsNothing(sr) Then
                sr.Close()
            End If

            If Not IsNothing(fs) Then
                fs.Close()
            End If
            ' By this point the transaction has been committed or rolled back, so disposing it
            ' only releases it.
            If tran Is Nothing = False Then
                tran.Dispose()
            End If

        End Try

    End Sub
#End Region

#Region "其他公共方法"
    Public Function GetMaxID(ByVal FieldName As String, ByVal TableName As String) As Integer
        ' The field and table names are concatenated into the SQL text as given. Example: if the
        ' highest value is 41 the query yields 42; on an empty table MAX is NULL, NULL+1 stays
        ' NULL, and the method returns 1.
        Dim strsql As String = "select max(" & FieldName & ")+1 from " & TableName
        Dim obj As Object = Nothing
        Dim res As Integer = 1


        Try
            obj = Me.ExecuteScalar(strsql)
            If obj Is Nothing OrElse IsDBNull(obj) Then
                res = 1
            Else
                res = Integer.Parse(obj.ToString())
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return res
    End Function

    ''' <summary>
    ''' True whenever the query returns a row at all, whatever its first cell holds: a count query
    ''' returning 0 or a null cell still gives True, and only a result with no rows gives False.
    ''' </summary>
    Public Function Exists(ByVal strSql As String) As Boolean
        Dim obj As Object = Nothing
        Dim res As Boolean = False

        Try
            obj = Me.ExecuteScalar(strSql)

            If Not obj Is Nothing Then
                res = True
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return res
    End Function
    ''' <summary>
    ''' Same rule as the other Exists, but binds the given parameters on the shared connection
    ''' without a transaction.
    ''' </summary>
    Public Function Exists(ByVal strSql As String, ByVal OleDbParameter() As OleDbParameter) As Boolean
        Dim obj As Object = Nothing
        Dim res As Boolean = False

        Try
            obj = Me.ExecuteScalar(strSql, CommandType.Text, Nothing, OleDbParameter)

            If Not obj Is Nothing Then
                res = True
            End If

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return res
    End Function


    Public Function TestConnect() As Boolean
        Dim res As Boolean = False
        Try
            ' An already open shared connection is closed first, so Open really exercises the
            ' connection string; the Finally block leaves it closed even if it was open before the
            ' call.
            If Me.Connection.State = ConnectionState.Open Then
                Me.Connection.Close()
            End If
            Me.Connection.Open()
            res = True
        Catch ex As Exception
            ' Any error from Open is reported as False rather than thrown.
            res = False
        Finally
            If Me.Connection.State = ConnectionState.Open Then
                Me.Connection.Close()
            End If
        End Try

        Return res
    End Function
#End Region

#Region "Private Utility"
    ''' <summary>
    ''' Adds the caller's parameter objects themselves; OLE DB binds them by position, so their
    ''' order must match the placeholders in the SQL.
    ''' </summary>
    Private Sub AssignParameters(ByVal cmd As OleDbCommand, ByVal cmdParameters As OleDbParameter())
        If cmdParameters Is Nothing Then
            Exit Sub
        End If
        For Each param As OleDbParameter In cmdParameters
            cmd.Parameters.Add(param)
        Next

    End Sub
    ''' <summary>
    ''' Fills values into the command's existing parameters in collection order, skipping Output and
    ''' ReturnValue ones; it throws unless the collection holds exactly one more parameter than
    ''' there are values.
    ''' </summary>
    Private Sub AssignParameters(ByVal cmd As OleDbCommand, ByVal parameterValues As Object())
        Dim i As Integer
        Dim param As OleDbParameter
        Dim cmdParams As IEnumerator

        If (cmd.Parameters.Count - 1) <> parameterValues.Length Then
            Throw New ApplicationException("存储过程或SQL命令的参数不匹配。")
        End If
        Try
            cmdParams = cmd.Parameters.GetEnumerator
            While cmdParams.MoveNext
                param = CType(cmdParams.Current, OleDbParameter)
                If Not ((param.Direction = ParameterDirection.Output) OrElse (param.Direction = ParameterDirection.ReturnValue)) Then
                    param.Value = parameterValues(i) : i += 1
                End If
            End While
        Finally
            If TypeOf cmdParams Is IDisposable Then
                CType(cmdParams, IDisposable).Dispose()
            End If
        End Try
    End Sub
#End Region

End Class
