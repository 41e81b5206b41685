' Wraps five provider helpers (SqlData, OleDbData, OracleData, OdbcData, SQLiteData) behind one
' class. Only the helper that matches DataProvider is built; DataProvider is fixed at construction
' and has no setter. Some overloads take a provider-specific transaction or parameter array, and
' the static type of that argument picks which helper they call directly. Overloads that take only
' SQL text, a command type, a file name or a statement list switch on DataProvider instead. The
' constructor must run first, because every later call, the Connection and ConnectionString
' properties and the ClearBeforeFill setter all reach into the one helper it created.
Imports System.Data.Common
Imports System.Data.SQLite
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Data.Odbc
Imports System.Data.OracleClient

''' <summary>
''' 数据访问基础类
''' </summary>
Public Class PellaDor

    ''' <summary>
    ''' Reports the database kind given to the three-argument constructor, or SQLServer2000 when the
    ''' one-argument constructor was used. It has no As clause, so callers receive the DataTypeEnum
    ''' value typed as Object. Nothing in this class branches on it; routing uses DataProvider
    ''' alone.
    ''' </summary>
    Public ReadOnly Property DatabaseType
        Get
            Return _DatabaseType
        End Get
    End Property

    ''' <summary>
    ''' The provider chosen at construction, or SqlClient for the one-argument constructor. Every
    ''' Select Case in this class switches on it. There is no setter, so the helper picked at
    ''' construction stays the only one reachable through the generic overloads.
    ''' </summary>
    Public ReadOnly Property DataProvider As DataProvider
        Get
            Return _DataProvider
        End Get
    End Property

    ''' <summary>
    ''' Default kept when the one-argument constructor runs; only the three-argument constructor
    ''' overwrites it.
    ''' </summary>
    Private _DatabaseType As DataTypeEnum = RenviRen.Common.DataTypeEnum.SQLServer2000

    ''' <summary>
    ''' This default matches the one-argument constructor, which builds only SqlProvider. That way
    ''' the generic overloads, which switch on this value, land on the one helper that exists.
    ''' </summary>
    Private _DataProvider As DataProvider = RenviRen.Common.DataProvider.SqlClient

    ''' <summary>
    ''' Local copy of the flag last pushed to the helper. The getter returns this copy and never
    ''' asks the helper.
    ''' </summary>
    Private _ClearBeforeFill As Boolean = False

    Public Property ClearBeforeFill As Boolean
        Get
            Return _ClearBeforeFill
        End Get
        Set(value As Boolean)
            ' Stored here first so the getter reports the new value; the helper keeps its own
            ' copy, which the Select below updates.
            _ClearBeforeFill = value
            ' Only the helper that matches DataProvider is updated, because the other four are
            ' Nothing and assigning through them would throw. The underscored names are the
            ' backing fields of the private auto-properties declared below, so writing them has
            ' the same effect as writing the properties.
            Select Case Me.DataProvider
                Case RenviRen.Common.DataProvider.SqlClient
                    Me._SqlProvider.ClearBeforeFill = value
                Case RenviRen.Common.DataProvider.SQLite
                    Me._SQLiteProvider.ClearBeforeFill = value
                Case RenviRen.Common.DataProvider.OleDB
                    Me._OleDbProvider.ClearBeforeFill = value
                Case RenviRen.Common.DataProvider.ODBC
                    Me._OdbcProvider.ClearBeforeFill = value
                Case RenviRen.Common.DataProvider.Oracle
                    Me._OracleProvider.ClearBeforeFill = value
            End Select
        End Set
    End Property

    Private _ConnectionString As String = ""

    ''' <summary>
    ''' Taken from the active helper's live connection object, not from the string stored by the
    ''' constructor. It therefore shows whatever that connection object currently holds, and it is
    ''' an empty string when the helper exposes no connection.
    ''' </summary>
    Public ReadOnly Property ConnectionString As String
        Get
            If Connection IsNot Nothing Then
                Return Connection.ConnectionString
            Else
                Return ""
            End If
        End Get
    End Property

    ''' <summary>
    ''' Exactly one of these five helper properties is assigned, by the constructor and according to
    ''' DataProvider. Nothing else in this class assigns them, so the other four stay Nothing for
    ''' the life of the instance.
    ''' </summary>
    Private Property SqlProvider As SqlData

    Private Property OleDbProvider As OleDbData

    Private Property OracleProvider As OracleData

    Private Property OdbcProvider As OdbcData

    Private Property SQLiteProvider As SQLiteData

    ''' <summary>
    ''' Returns the active helper's connection typed as the common DbConnection base. It is Nothing
    ''' when that helper has no connection, so callers that need provider-specific members must cast
    ''' it back.
    ''' </summary>
    Public ReadOnly Property Connection As DbConnection
        Get
            Dim dbc As DbConnection = Nothing
            Select Case Me.DataProvider
                Case RenviRen.Common.DataProvider.ODBC
                    If Me.OdbcProvider.Connection IsNot Nothing Then
                        dbc = Me.OdbcProvider.Connection
                    End If
                Case RenviRen.Common.DataProvider.OleDB
                    If Me.OleDbProvider.Connection IsNot Nothing Then
                        dbc = Me.OleDbProvider.Connection
                    End If
                Case RenviRen.Common.DataProvider.Oracle
                    If Me.OracleProvider.Connection IsNot Nothing Then
                        dbc = Me.OracleProvider.Connection
                    End If
                Case RenviRen.Common.DataProvider.SqlClient
                    If Me.SqlProvider.Connection IsNot Nothing Then
                        dbc = Me.SqlProvider.Connection
                    End If
                Case RenviRen.Common.DataProvider.SQLite
                    ' This branch reads the SQLite backing field directly rather than the
                    ' property; the result is the same as in the other branches.
                    If Me._SQLiteProvider.Connection IsNot Nothing Then
                        dbc = Me._SQLiteProvider.Connection
                    End If
            End Select
            ' dbc starts as Nothing, so a DataProvider value outside the five cases, or a helper
            ' without a connection, yields Nothing here.
            Return dbc
        End Get
    End Property


    ''' <summary>
    ''' 数据库操作
    ''' </summary>
    ''' <param name="strConnectionString">连接字符串</param>
    Public Sub New(ByVal strConnectionString As String)
        ' This form keeps the SqlClient and SQLServer2000 defaults and builds only SqlProvider. On
        ' such an instance only the SQL Server typed overloads and the generic overloads can reach
        ' a live helper.
        _ConnectionString = strConnectionString
        Me.SqlProvider = New SqlData(strConnectionString)
    End Sub

    ''' <summary>
    ''' 数据库操作
    ''' </summary>
    ''' <param name="strConnectionString">连接字符串</param>
    ''' <param name="intDataType">数据库类型</param>
    ''' <param name="intDataProvider">数据库驱动</param>
    Public Sub New(ByVal strConnectionString As String, ByVal intDataType As DataTypeEnum, ByVal intDataProvider As DataProvider)
        _ConnectionString = strConnectionString
        _DatabaseType = intDataType
        ' Assign the provider before the Select, because the Select reads it through the
        ' DataProvider property rather than through the argument.
        _DataProvider = intDataProvider
        ' Builds exactly one helper, with the same connection string, for the chosen provider. An
        ' enum value outside the five cases matches no branch and leaves every helper Nothing, so
        ' later calls would have nothing to reach.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Me.SqlProvider = New SqlData(strConnectionString)
            Case RenviRen.Common.DataProvider.OleDB
                Me.OleDbProvider = New OleDbData(strConnectionString)
            Case RenviRen.Common.DataProvider.SQLite
                Me.SQLiteProvider = New SQLiteData(strConnectionString)
            Case RenviRen.Common.DataProvider.Oracle
                Me.OracleProvider = New OracleData(strConnectionString)
            Case RenviRen.Common.DataProvider.ODBC
                Me.OdbcProvider = New OdbcData(strConnectionString)
        End Select
    End Sub

#Region "方法"

    ''' <summary>
    ''' 执行SQL语句返回影响的行数
    ''' </summary>
    ''' <param name="cmd">SQL语句</param>
    ''' <param name="cmdType">命令类型</param>
    ''' <param name="tran">事务</param>
    ''' <param name="parameters">参数组</param>
    ''' <returns>影响的记录数</returns>
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As SqlClient.SqlTransaction, ByVal parameters() As SqlClient.SqlParameter) As Integer
        ' Calls the SQL Server helper without checking DataProvider, so the instance must have
        ' been built with SqlClient. The overload itself is chosen at compile time from the static
        ' types of tran and parameters.
        Return Me.SqlProvider.ExecuteNonQuery(cmd, cmdType, tran, parameters)
    End Function
    ''' <summary>
    ''' The three-argument variants pass Nothing for parameters. A literal Nothing for tran converts
    ''' to all five transaction types, so such a call is ambiguous and does not compile; pass a
    ''' typed variable or use the two-argument overload.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As SqlClient.SqlTransaction) As Integer
        Return Me.SqlProvider.ExecuteNonQuery(cmd, cmdType, tran, Nothing)
    End Function
    ''' <summary>
    ''' Same direct delegation for OLE DB; it needs an instance built with DataProvider.OleDB,
    ''' otherwise OleDbProvider is Nothing.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As OleDb.OleDbTransaction, ByVal parameters() As OleDb.OleDbParameter) As Integer
        Return Me.OleDbProvider.ExecuteNonQuery(cmd, cmdType, tran, parameters)
    End Function
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As OleDb.OleDbTransaction) As Integer
        Return Me.OleDbProvider.ExecuteNonQuery(cmd, cmdType, tran, Nothing)
    End Function
    ''' <summary>
    ''' SQLite variant. As with the others, the helper is reached only when the constructor was
    ''' given DataProvider.SQLite.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As SQLite.SQLiteTransaction, ByVal parameters() As SQLite.SQLiteParameter) As Integer
        Return Me.SQLiteProvider.ExecuteNonQuery(cmd, cmdType, tran, parameters)
    End Function
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As SQLite.SQLiteTransaction) As Integer
        Return Me.SQLiteProvider.ExecuteNonQuery(cmd, cmdType, tran, Nothing)
    End Function
    ''' <summary>
    ''' The transaction type is reached through the System.Data.OracleClient import, while the
    ''' parameter type carries its namespace prefix; both select the Oracle helper.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As OracleTransaction, ByVal parameters() As OracleClient.OracleParameter) As Integer
        Return Me.OracleProvider.ExecuteNonQuery(cmd, cmdType, tran, parameters)
    End Function
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As OracleTransaction) As Integer
        Return Me.OracleProvider.ExecuteNonQuery(cmd, cmdType, tran, Nothing)
    End Function
    ''' <summary>
    ''' ODBC variant, which relies on OdbcProvider having been built by the three-argument
    ''' constructor.
    ''' </summary>
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As Odbc.OdbcTransaction, ByVal parameters() As Odbc.OdbcParameter) As Integer
        Return Me.OdbcProvider.ExecuteNonQuery(cmd, cmdType, tran, parameters)
    End Function
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As Odbc.OdbcTransaction) As Integer
        Return Me.OdbcProvider.ExecuteNonQuery(cmd, cmdType, tran, Nothing)
    End Function

    ''' <summary>
    ''' 执行SQL语句返回影响的行数
    ''' </summary>
    ''' <param name="cmd">SQL语句</param>
    ''' <param name="cmdType">命令类型</param>
    ''' <returns>影响的记录数</returns>
    Public Function ExecuteNonQuery(ByVal cmd As String, ByVal cmdType As CommandType) As Integer
        ' Provider-neutral form that passes no transaction and no parameters to the helper. If
        ' DataProvider matches none of the cases, the function reaches End Function without a
        ' Return and yields 0 as the row count.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Return Me.SqlProvider.ExecuteNonQuery(cmd, cmdType, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.OleDB
                Return Me.OleDbProvider.ExecuteNonQuery(cmd, cmdType, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.ODBC
                Return Me.OdbcProvider.ExecuteNonQuery(cmd, cmdType, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.SQLite
                Return Me.SQLiteProvider.ExecuteNonQuery(cmd, cmdType, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.Oracle
                Return Me.OracleProvider.ExecuteNonQuery(cmd, cmdType, Nothing, Nothing)
        End Select
    End Function

    ''' <summary>
    ''' 执行SQL语句返回影响的行数
    ''' </summary>
    ''' <param name="cmd">SQL语句</param>
    ''' <returns>影响的记录数</returns>
    Public Function ExecuteNonQuery(ByVal cmd As String) As Integer
        ' Shorthand for the two-argument form with CommandType.Text. For example,
        ' ExecuteNonQuery("DELETE FROM A") reaches the active helper as (that text, Text, Nothing,
        ' Nothing).
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Return Me.SqlProvider.ExecuteNonQuery(cmd, CommandType.Text, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.OleDB
                Return Me.OleDbProvider.ExecuteNonQuery(cmd, CommandType.Text, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.ODBC
                Return Me.OdbcProvider.ExecuteNonQuery(cmd, CommandType.Text, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.SQLite
                Return Me.SQLiteProvider.ExecuteNonQuery(cmd, CommandType.Text, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.Oracle
                Return Me.OracleProvider.ExecuteNonQuery(cmd, CommandType.Text, Nothing, Nothing)
        End Select
    End Function
    ''' <summary>
    ''' 执行多条SQL语句，实现数据库事务。
    ''' </summary>
    ''' <param name="SQLStringList">多条SQL语句</param>
    Public Function ExecuteSqlTran(ByVal SQLStringList As List(Of String)) As Boolean
        ' The whole list goes to the helper in a single call. The Boolean returned is whatever the
        ' helper reports, and False also comes back when DataProvider matches no case.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Return Me.SqlProvider.ExecuteSqlTran(SQLStringList)
            Case RenviRen.Common.DataProvider.OleDB
                Return Me.OleDbProvider.ExecuteSqlTran(SQLStringList)
            Case RenviRen.Common.DataProvider.ODBC
                Return Me.OdbcProvider.ExecuteSqlTran(SQLStringList)
            Case RenviRen.Common.DataProvider.SQLite
                Return Me.SQLiteProvider.ExecuteSqlTran(SQLStringList)
            Case RenviRen.Common.DataProvider.Oracle
                Return Me.OracleProvider.ExecuteSqlTran(SQLStringList)
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' 执行多条SQL语句，实现数据库事务。
    ''' </summary>
    ''' <param name="SQLStringList">SQL语句的哈希表（key为sql语句，value是该语句的SqlParameter[]）</param>
    Public Function ExecuteSqlTran(ByVal SQLStringList As Hashtable) As Boolean
        ' The Hashtable is passed on unchanged. Hashtable keys are unique, so one SQL text can
        ' carry only one parameter set per call. Adding the same statement twice with different
        ' parameters raises an error when it is added, not here.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Return Me.SqlProvider.ExecuteSqlTran(SQLStringList)
            Case RenviRen.Common.DataProvider.OleDB
                Return Me.OleDbProvider.ExecuteSqlTran(SQLStringList)
            Case RenviRen.Common.DataProvider.ODBC
                Return Me.OdbcProvider.ExecuteSqlTran(SQLStringList)
            Case RenviRen.Common.DataProvider.SQLite
                Return Me.SQLiteProvider.ExecuteSqlTran(SQLStringList)
            Case RenviRen.Common.DataProvider.Oracle
                Return Me.OracleProvider.ExecuteSqlTran(SQLStringList)
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' 执行多条SQL语句，实现数据库事务。
    ''' </summary>
    ''' <param name="SQLStringList">SQL命令信息列表</param>
    Public Function ExecuteSqlTran(ByVal SQLStringList As List(Of SqlCommandInfo)) As Boolean
        ' The same List(Of SqlCommandInfo) type is handed to every helper, including the helpers
        ' that are not SQL Server. How each helper reads the items is decided inside it.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Return Me.SqlProvider.ExecuteSqlTran(SQLStringList)
            Case RenviRen.Common.DataProvider.OleDB
                Return Me.OleDbProvider.ExecuteSqlTran(SQLStringList)
            Case RenviRen.Common.DataProvider.ODBC
                Return Me.OdbcProvider.ExecuteSqlTran(SQLStringList)
            Case RenviRen.Common.DataProvider.SQLite
                Return Me.SQLiteProvider.ExecuteSqlTran(SQLStringList)
            Case RenviRen.Common.DataProvider.Oracle
                Return Me.OracleProvider.ExecuteSqlTran(SQLStringList)
            Case Else
                Return False
        End Select
    End Function

    ''' <summary>
    ''' 执行SQL语句返回第一行第一列的值
    ''' </summary>
    ''' <param name="cmd">SQL语句</param>
    ''' <param name="cmdType">命令类型</param>
    ''' <param name="tran">事务</param>
    ''' <param name="parameters">参数组</param>
    ''' <returns>第一行第一列的值</returns>
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As SqlClient.SqlTransaction, ByVal parameters() As SqlClient.SqlParameter) As Object
        ' Like the ExecuteNonQuery family, this overload and the typed ones after it bypass
        ' DataProvider. They need the helper matching their parameter types to have been created.
        Return Me.SqlProvider.ExecuteScalar(cmd, cmdType, tran, parameters)
    End Function
    ''' <summary>
    ''' A literal Nothing for tran is ambiguous across the five overloads that take three arguments;
    ''' use a typed variable or the two-argument form.
    ''' </summary>
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As SqlClient.SqlTransaction) As Object
        Return Me.SqlProvider.ExecuteScalar(cmd, cmdType, tran, Nothing)
    End Function
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As OleDb.OleDbTransaction, ByVal parameters() As OleDb.OleDbParameter) As Object
        Return Me.OleDbProvider.ExecuteScalar(cmd, cmdType, tran, parameters)
    End Function
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As OleDb.OleDbTransaction) As Object
        Return Me.OleDbProvider.ExecuteScalar(cmd, cmdType, tran, Nothing)
    End Function
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As SQLite.SQLiteTransaction, ByVal parameters() As SQLite.SQLiteParameter) As Object
        Return Me.SQLiteProvider.ExecuteScalar(cmd, cmdType, tran, parameters)
    End Function
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As SQLite.SQLiteTransaction) As Object
        Return Me.SQLiteProvider.ExecuteScalar(cmd, cmdType, tran, Nothing)
    End Function
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As OracleTransaction, ByVal parameters() As OracleClient.OracleParameter) As Object
        Return Me.OracleProvider.ExecuteScalar(cmd, cmdType, tran, parameters)
    End Function
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As OracleTransaction) As Object
        Return Me.OracleProvider.ExecuteScalar(cmd, cmdType, tran, Nothing)
    End Function
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As Odbc.OdbcTransaction, ByVal parameters() As Odbc.OdbcParameter) As Object
        Return Me.OdbcProvider.ExecuteScalar(cmd, cmdType, tran, parameters)
    End Function
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType, ByVal tran As Odbc.OdbcTransaction) As Object
        Return Me.OdbcProvider.ExecuteScalar(cmd, cmdType, tran, Nothing)
    End Function

    ''' <summary>
    ''' 执行SQL语句返回第一行第一列的值
    ''' </summary>
    ''' <param name="cmd">SQL语句</param>
    ''' <param name="cmdType">命令类型</param>
    ''' <returns>第一行第一列的值</returns>
    Public Function ExecuteScalar(ByVal cmd As String, ByVal cmdType As CommandType) As Object
        ' Passes no transaction and no parameters. When no case matches, control falls out of the
        ' Select and reaches the explicit Return Nothing.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Return Me.SqlProvider.ExecuteScalar(cmd, cmdType, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.OleDB
                Return Me.OleDbProvider.ExecuteScalar(cmd, cmdType, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.ODBC
                Return Me.OdbcProvider.ExecuteScalar(cmd, cmdType, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.SQLite
                Return Me.SQLiteProvider.ExecuteScalar(cmd, cmdType, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.Oracle
                Return Me.OracleProvider.ExecuteScalar(cmd, cmdType, Nothing, Nothing)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' 执行SQL语句返回第一行第一列的值
    ''' </summary>
    ''' <param name="cmd">SQL语句</param>
    ''' <returns>第一行第一列的值</returns>
    Public Function ExecuteScalar(ByVal cmd As String) As Object
        ' CommandType.Text shorthand of the form above. Its result is the helper's scalar, or
        ' Nothing when DataProvider matches no case.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Return Me.SqlProvider.ExecuteScalar(cmd, CommandType.Text, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.OleDB
                Return Me.OleDbProvider.ExecuteScalar(cmd, CommandType.Text, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.ODBC
                Return Me.OdbcProvider.ExecuteScalar(cmd, CommandType.Text, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.SQLite
                Return Me.SQLiteProvider.ExecuteScalar(cmd, CommandType.Text, Nothing, Nothing)
            Case RenviRen.Common.DataProvider.Oracle
                Return Me.OracleProvider.ExecuteScalar(cmd, CommandType.Text, Nothing, Nothing)
        End Select
        Return Nothing
    End Function


    ''' <summary>
    ''' 执行SQL语句返回数据读取器（IDataReader）
    ''' </summary>
    ''' <param name="cmd">SQL语句</param>
    ''' <param name="cmdType">命令类型</param>
    ''' <param name="parameters">参数组</param>
    Public Function ExecuteIDateReader(ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As SqlClient.SqlParameter) As IDataReader
        ' Returns the reader through the IDataReader interface so callers can stay independent of
        ' the provider. The static type of the parameter array alone picks the helper.
        Return Me.SqlProvider.ExecuteIDateReader(cmd, cmdType, parameters)
    End Function
    Public Function ExecuteIDateReader(ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As OleDb.OleDbParameter) As IDataReader
        Return Me.OleDbProvider.ExecuteIDateReader(cmd, cmdType, parameters)
    End Function
    Public Function ExecuteIDateReader(ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As SQLite.SQLiteParameter) As IDataReader
        Return Me.SQLiteProvider.ExecuteIDateReader(cmd, cmdType, parameters)
    End Function
    Public Function ExecuteIDateReader(ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As OracleClient.OracleParameter) As IDataReader
        Return Me.OracleProvider.ExecuteIDateReader(cmd, cmdType, parameters)
    End Function
    Public Function ExecuteIDateReader(ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As Odbc.OdbcParameter) As IDataReader
        Return Me.OdbcProvider.ExecuteIDateReader(cmd, cmdType, parameters)
    End Function
    ''' <summary>
    ''' Use this two-argument form for calls without parameters. A literal Nothing as the third
    ''' argument matches all five array overloads, which is ambiguous and does not compile.
    ''' </summary>
    Public Function ExecuteIDateReader(ByVal cmd As String, ByVal cmdType As CommandType) As IDataReader
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Return Me.SqlProvider.ExecuteIDateReader(cmd, cmdType, Nothing)
            Case RenviRen.Common.DataProvider.OleDB
                Return Me.OleDbProvider.ExecuteIDateReader(cmd, cmdType, Nothing)
            Case RenviRen.Common.DataProvider.ODBC
                Return Me.OdbcProvider.ExecuteIDateReader(cmd, cmdType, Nothing)
            Case RenviRen.Common.DataProvider.SQLite
                Return Me.SQLiteProvider.ExecuteIDateReader(cmd, cmdType, Nothing)
            Case RenviRen.Common.DataProvider.Oracle
                Return Me.OracleProvider.ExecuteIDateReader(cmd, cmdType, Nothing)
        End Select
        ' Nothing when DataProvider matches no case, so callers should test the result before
        ' calling Read on it.
        Return Nothing
    End Function

    ''' <summary>
    ''' 执行SQL语句返回数据读取器（IDataReader）
    ''' </summary>
    ''' <param name="cmd">SQL语句</param>
    Public Function ExecuteIDateReader(ByVal cmd As String) As IDataReader

        ' Same routing as the form above, with CommandType.Text fixed.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Return Me.SqlProvider.ExecuteIDateReader(cmd, CommandType.Text, Nothing)
            Case RenviRen.Common.DataProvider.OleDB
                Return Me.OleDbProvider.ExecuteIDateReader(cmd, CommandType.Text, Nothing)
            Case RenviRen.Common.DataProvider.ODBC
                Return Me.OdbcProvider.ExecuteIDateReader(cmd, CommandType.Text, Nothing)
            Case RenviRen.Common.DataProvider.SQLite
                Return Me.SQLiteProvider.ExecuteIDateReader(cmd, CommandType.Text, Nothing)
            Case RenviRen.Common.DataProvider.Oracle
                Return Me.OracleProvider.ExecuteIDateReader(cmd, CommandType.Text, Nothing)
        End Select
        ' Reached only when no case matched; callers then get Nothing instead of a reader.
        Return Nothing
    End Function

    ''' <summary>
    ''' 执行SQL语句返回数据读取器（DataReader）
    ''' </summary>
    ''' <param name="cmd">SQL语句</param>
    ''' <param name="cmdType">命令类型</param>
    ''' <param name="parameters">参数组</param>
    ''' <returns>返回数据读取器</returns>
    Public Function ExecuteReader(ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As SqlClient.SqlParameter) As SqlClient.SqlDataReader
        ' Unlike ExecuteIDateReader, these return the provider's concrete reader type. No overload
        ' of this name routes by DataProvider, so callers must know the provider to pick the
        ' return type.
        Return Me.SqlProvider.ExecuteReader(cmd, cmdType, parameters)
    End Function
    Public Function ExecuteReader(ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As OleDb.OleDbParameter) As OleDb.OleDbDataReader
        Return Me.OleDbProvider.ExecuteReader(cmd, cmdType, parameters)
    End Function
    Public Function ExecuteReader(ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As SQLite.SQLiteParameter) As SQLite.SQLiteDataReader
        Return Me.SQLiteProvider.ExecuteReader(cmd, cmdType, parameters)
    End Function
    Public Function ExecuteReader(ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As OracleClient.OracleParameter) As OracleClient.OracleDataReader
        Return Me.OracleProvider.ExecuteReader(cmd, cmdType, parameters)
    End Function
    Public Function ExecuteReader(ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As Odbc.OdbcParameter) As Odbc.OdbcDataReader
        Return Me.OdbcProvider.ExecuteReader(cmd, cmdType, parameters)
    End Function

    ''' <summary>
    ''' 填充数据集
    ''' </summary>
    ''' <param name="res">数据集</param>
    ''' <param name="srcTable">虚拟表名称</param>
    ''' <param name="cmd">SQL语句</param>
    ''' <param name="cmdType">命令类型</param>
    ''' <param name="parameters">参数组合</param>
    Public Sub FillDataset(ByVal res As DataSet, ByVal srcTable As String, ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As SqlClient.SqlParameter)
        ' res is filled in place by the helper under the table name srcTable, and nothing is
        ' returned. As with the other typed overloads, the parameter array type decides the helper
        ' without consulting DataProvider.
        Me.SqlProvider.FillDataset(res, srcTable, cmd, cmdType, parameters)
    End Sub
    Public Sub FillDataset(ByVal res As DataSet, ByVal srcTable As String, ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As OleDb.OleDbParameter)
        Me.OleDbProvider.FillDataset(res, srcTable, cmd, cmdType, parameters)
    End Sub
    Public Sub FillDataset(ByVal res As DataSet, ByVal srcTable As String, ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As SQLite.SQLiteParameter)
        Me.SQLiteProvider.FillDataset(res, srcTable, cmd, cmdType, parameters)
    End Sub
    Public Sub FillDataset(ByVal res As DataSet, ByVal srcTable As String, ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As OracleClient.OracleParameter)
        Me.OracleProvider.FillDataset(res, srcTable, cmd, cmdType, parameters)
    End Sub
    Public Sub FillDataset(ByVal res As DataSet, ByVal srcTable As String, ByVal cmd As String, ByVal cmdType As CommandType, ByVal parameters() As Odbc.OdbcParameter)
        Me.OdbcProvider.FillDataset(res, srcTable, cmd, cmdType, parameters)
    End Sub

    ''' <summary>
    ''' 填充数据集
    ''' </summary>
    ''' <param name="res">数据集</param>
    ''' <param name="srcTable">虚拟表名称</param>
    ''' <param name="cmd">SQL语句</param>
    ''' <param name="cmdType">命令类型</param>
    Public Sub FillDataset(ByVal res As DataSet, ByVal srcTable As String, ByVal cmd As String, ByVal cmdType As CommandType)
        ' Dispatches on DataProvider with no parameters. An unmatched provider leaves res
        ' untouched and raises no error.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Me.SqlProvider.FillDataset(res, srcTable, cmd, cmdType, Nothing)
            Case RenviRen.Common.DataProvider.OleDB
                Me.OleDbProvider.FillDataset(res, srcTable, cmd, cmdType, Nothing)
            Case RenviRen.Common.DataProvider.ODBC
                Me.OdbcProvider.FillDataset(res, srcTable, cmd, cmdType, Nothing)
            Case RenviRen.Common.DataProvider.SQLite
                Me.SQLiteProvider.FillDataset(res, srcTable, cmd, cmdType, Nothing)
            Case RenviRen.Common.DataProvider.Oracle
                Me.OracleProvider.FillDataset(res, srcTable, cmd, cmdType, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' 填充数据集
    ''' </summary>
    ''' <param name="res">数据集</param>
    ''' <param name="srcTable">虚拟表名称</param>
    ''' <param name="cmd">SQL语句</param>
    Public Sub FillDataset(ByVal res As DataSet, ByVal srcTable As String, ByVal cmd As String)
        ' CommandType.Text shorthand of the form above; the same DataSet instance is passed
        ' through.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Me.SqlProvider.FillDataset(res, srcTable, cmd, CommandType.Text, Nothing)
            Case RenviRen.Common.DataProvider.OleDB
                Me.OleDbProvider.FillDataset(res, srcTable, cmd, CommandType.Text, Nothing)
            Case RenviRen.Common.DataProvider.ODBC
                Me.OdbcProvider.FillDataset(res, srcTable, cmd, CommandType.Text, Nothing)
            Case RenviRen.Common.DataProvider.SQLite
                Me.SQLiteProvider.FillDataset(res, srcTable, cmd, CommandType.Text, Nothing)
            Case RenviRen.Common.DataProvider.Oracle
                Me.OracleProvider.FillDataset(res, srcTable, cmd, CommandType.Text, Nothing)
        End Select
    End Sub

    '数据库执行脚本
    Public Sub ExecuteScript(ByVal filename As String, ByVal parameters() As SqlClient.SqlParameter)
        ' filename is handed to the helper exactly as given; this class opens no file itself.
        Me.SqlProvider.ExecuteScript(filename, parameters)
    End Sub
    Public Sub ExecuteScript(ByVal filename As String, ByVal parameters() As OleDb.OleDbParameter)
        Me.OleDbProvider.ExecuteScript(filename, parameters)
    End Sub
    Public Sub ExecuteScript(ByVal filename As String, ByVal parameters() As SQLite.SQLiteParameter)
        Me.SQLiteProvider.ExecuteScript(filename, parameters)
    End Sub
    Public Sub ExecuteScript(ByVal filename As String, ByVal parameters() As OracleClient.OracleParameter)
        Me.OracleProvider.ExecuteScript(filename, parameters)
    End Sub
    Public Sub ExecuteScript(ByVal filename As String, ByVal parameters() As Odbc.OdbcParameter)
        Me.OdbcProvider.ExecuteScript(filename, parameters)
    End Sub
    ''' <summary>
    ''' Runs a script without parameters, routed by DataProvider. An unmatched provider makes the
    ''' call do nothing.
    ''' </summary>
    Public Sub ExecuteScript(ByVal filename As String)
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Me.SqlProvider.ExecuteScript(filename, Nothing)
            Case RenviRen.Common.DataProvider.OleDB
                Me.OleDbProvider.ExecuteScript(filename, Nothing)
            Case RenviRen.Common.DataProvider.ODBC
                Me.OdbcProvider.ExecuteScript(filename, Nothing)
            Case RenviRen.Common.DataProvider.SQLite
                Me.SQLiteProvider.ExecuteScript(filename, Nothing)
            Case RenviRen.Common.DataProvider.Oracle
                Me.OracleProvider.ExecuteScript(filename, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' 判断记录是否已经存在
    ''' </summary>
    ''' <param name="strSql">SQL语句</param>
    ''' <param name="SqlParameter">参数组</param>
    Public Function Exists(ByVal strSql As String, ByVal SqlParameter() As SqlClient.SqlParameter) As Boolean
        ' Typed by its parameter array like the other overloads. The helper decides how the query
        ' result becomes True or False.
        Return Me.SqlProvider.Exists(strSql, SqlParameter)
    End Function
    Public Function Exists(ByVal strSql As String, ByVal OleDbParameter() As OleDb.OleDbParameter) As Boolean
        Return Me.OleDbProvider.Exists(strSql, OleDbParameter)
    End Function
    Public Function Exists(ByVal strSql As String, ByVal SQLiteParameter() As SQLite.SQLiteParameter) As Boolean
        Return Me.SQLiteProvider.Exists(strSql, SQLiteParameter)
    End Function
    Public Function Exists(ByVal strSql As String, ByVal OracleParameter() As OracleClient.OracleParameter) As Boolean
        Return Me.OracleProvider.Exists(strSql, OracleParameter)
    End Function
    Public Function Exists(ByVal strSql As String, ByVal OdbcParameter() As Odbc.OdbcParameter) As Boolean
        Return Me.OdbcProvider.Exists(strSql, OdbcParameter)
    End Function

    ''' <summary>
    ''' 判断记录是否已经存在
    ''' </summary>
    ''' <param name="strSql">SQL语句</param>
    Public Function Exists(ByVal strSql As String) As Boolean
        ' Calls each helper's one-argument Exists rather than passing Nothing for parameters. The
        ' result is False when no case matches.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Return Me.SqlProvider.Exists(strSql)
            Case RenviRen.Common.DataProvider.OleDB
                Return Me.OleDbProvider.Exists(strSql)
            Case RenviRen.Common.DataProvider.ODBC
                Return Me.OdbcProvider.Exists(strSql)
            Case RenviRen.Common.DataProvider.SQLite
                Return Me.SQLiteProvider.Exists(strSql)
            Case RenviRen.Common.DataProvider.Oracle
                Return Me.OracleProvider.Exists(strSql)
        End Select
        Return False
    End Function

    ''' <summary>
    ''' 获取最大值
    ''' </summary>
    ''' <param name="FieldName">字段名称</param>
    ''' <param name="TableName">表名称</param>
    Public Function GetMaxID(ByVal FieldName As String, ByVal TableName As String) As Integer
        ' FieldName and TableName go to the helper unchanged. Return Nothing in an Integer
        ' function yields 0, so an unmatched provider reports a maximum of 0.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Return Me.SqlProvider.GetMaxID(FieldName, TableName)
            Case RenviRen.Common.DataProvider.OleDB
                Return Me.OleDbProvider.GetMaxID(FieldName, TableName)
            Case RenviRen.Common.DataProvider.ODBC
                Return Me.OdbcProvider.GetMaxID(FieldName, TableName)
            Case RenviRen.Common.DataProvider.SQLite
                Return Me.SQLiteProvider.GetMaxID(FieldName, TableName)
            Case RenviRen.Common.DataProvider.Oracle
                Return Me.OracleProvider.GetMaxID(FieldName, TableName)
        End Select
        Return Nothing
    End Function

    ''' <summary>
    ''' 查询是否已经连接到服务器
    ''' </summary>
    Public Function TestConnect() As Boolean
        ' Returns the active helper's TestConnect result, or False when DataProvider matches no
        ' case. The check therefore never touches a helper other than the one built by the
        ' constructor.
        Select Case Me.DataProvider
            Case RenviRen.Common.DataProvider.SqlClient
                Return Me.SqlProvider.TestConnect
            Case RenviRen.Common.DataProvider.OleDB
                Return Me.OleDbProvider.TestConnect
            Case RenviRen.Common.DataProvider.ODBC
                Return Me.OdbcProvider.TestConnect
            Case RenviRen.Common.DataProvider.SQLite
                Return Me.SQLiteProvider.TestConnect
            Case RenviRen.Common.DataProvider.Oracle
                Return Me.OracleProvider.TestConnect
        End Select
        Return False
    End Function

#End Region

End Class
