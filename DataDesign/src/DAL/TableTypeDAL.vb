Imports System
Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.SQLite
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Data.OracleClient
Imports System.Data.Odbc
Imports RenviRen.Common
Imports DataDesign.Model


Namespace DAL
''' <summary>
''' Reads and writes rows of the TableType table (TypeID, TypeName, Note) for several ADO.NET
''' providers through one PellaDor helper. Each constructor stores the data type, the provider and
''' the connection string, then builds the PellaDor that every data method uses; NewId instead
''' passes the stored connection string to IDClass. Each data method follows the same path: pick SQL
''' text with positional "?" markers or named "@" markers by provider, build a parameter array of
''' that provider's own class in a Select Case, then hand both to PellaDor. Insert, Update and
''' Delete report success as more than zero rows affected, lookups return Nothing or False when no
''' row matches, and any failure is rethrown as a plain Exception that wraps the original.
''' </summary>
Public Class TableTypeDAL

    ''' <summary>
    ''' Defaults to SqlClient, but both constructors overwrite it. Every Select Case below branches
    ''' on this value, so it decides which parameter classes reach PellaDor.
    ''' </summary>
    Private _ProviderType As DataProvider = DataProvider.SqlClient
    Public ReadOnly Property ProviderType() As RenviRen.Common.DataProvider
        Get
            Return Me._ProviderType
        End Get
    End Property

    ''' <summary>
    ''' Defaults to SQL Server 2000 and is replaced by each constructor. It is passed on to IDClass
    ''' in NewId and to PellaDor at construction.
    ''' </summary>
    Private _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000
    Public ReadOnly Property DataType() As RenviRen.Common.DataTypeEnum
        Get
            Return Me._DataType
        End Get
    End Property

    ''' <summary>
    ''' Read only by NewId. IDClass is built from this raw string rather than from the PellaDor
    ''' instance.
    ''' </summary>
    Private _ConnectionString As String
    ''' <summary>
    ''' Every Insert, Update, Delete, lookup, existence check and Fill runs through this helper. It
    ''' is writable, but ProviderType is not. A replacement built for another provider would still
    ''' be given parameter arrays chosen by this object's ProviderType.
    ''' </summary>
    Private _YtData As PellaDor
    Public Property YtData() As PellaDor
        Get
            Return Me._YtData
        End Get
        Set(ByVal value As PellaDor)
            Me._YtData = value
        End Set
    End Property

    ''' <summary>构造函数
    ''' 
    ''' </summary>
    ''' <param name="strConnectionString"></param>
    ''' <param name="emDataType"></param>
    ''' <param name="emDataProvider"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal strConnectionString As String, ByVal emDataType As DataTypeEnum, ByVal emDataProvider As DataProvider)
        ' The same three values go into the fields and into the new PellaDor. This keeps the SQL
        ' marker style chosen from ProviderType in step with the connection the helper opens.
        Me._DataType = emDataType
        Me._ProviderType = emDataProvider
        _ConnectionString = strConnectionString
        Me.YtData = New PellaDor(strConnectionString, emDataType, emDataProvider)
    End Sub

    ''' <summary>简单构函数
    ''' 
    ''' </summary>
    ''' <param name="struServerDataInfo"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal struServerDataInfo As ServerDataInfo)
        ' Takes the same values from a ServerDataInfo and does the same work as the three-argument
        ' constructor.
        Me._DataType = struServerDataInfo.DataType
        Me._ProviderType = struServerDataInfo.ProviderType
        _ConnectionString = struServerDataInfo.ConnectString
        ' The PellaDor is built from the structure's fields, not from the private fields just set,
        ' and both sets of values are identical.
        Me.YtData = New PellaDor(struServerDataInfo.ConnectString, struServerDataInfo.DataType, struServerDataInfo.ProviderType)
    End Sub

    ''' <summary>生产一个当前表的NEWID
    ''' 
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function NewId() As Integer
        ' This -1 is overwritten by the result of GetMaxID. If that call throws, the method
        ' rethrows instead of returning, so -1 does not signal failure here.
        Dim intResult As Integer = -1
        Dim IDClass As RenviRen.Common.IDClass = Nothing

        ' The literal arguments go to IDClass as they are. The connection string, data type and
        ' provider come from the constructor, so this works only after construction.
        IDClass = New RenviRen.Common.IDClass("TableTypeId", 5, _ConnectionString, Me.DataType, Me.ProviderType)
        Try
            intResult = IDClass.GetMaxID()
        Catch ex As Exception
            ' The new Exception keeps the same message and carries the original as InnerException,
            ' so callers must look there for the provider-specific exception type.
            Throw New Exception(ex.Message, ex)
        Finally
            ' Only the local reference is dropped here; nothing is disposed explicitly.
            IDClass = Nothing
        End Try
        Return intResult
    End Function

    ''' <summary>添加 TableType 
    '''  
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Insert(model As TableType) As Boolean
        ' The SQL text is built once, before the Select Case, so every provider branch sends the
        ' same string.
        Dim sb As New StringBuilder()
        Dim intRowsAffected As Integer = 0

        Try
            With sb
                ' OleDb and ODBC get "?" markers, which bind by position, so for them the order of
                ' the parameter array decides which value fills which marker. The other providers
                ' bind "@" names. In Insert the array order TypeID, TypeName, Note matches the
                ' column order, so both styles line up.
                If (Me.ProviderType = DataProvider.OleDb OrElse Me.ProviderType = DataProvider.ODBC) Then
                    .Append("INSERT INTO TableType (TypeID, TypeName, Note) ")
                    .Append("VALUES (?, ?, ?)")
                Else
                    .Append("INSERT INTO TableType (TypeID, TypeName, Note) ")
                    .Append("VALUES (@TypeID, @TypeName, @Note) ")
                End If

                ' When ProviderType matches none of these cases, no statement runs,
                ' intRowsAffected stays 0, and the method returns False without touching the
                ' database.
                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        ' An upper bound of 2 makes three slots, one for each column.
                        Dim parameters As SqlParameter() = New SqlParameter(2) {}
                        ' The sizes 4, 30 and 60 repeat in each provider branch. To change a
                        ' column length, edit every branch and the matching parameters in Update.
                        parameters(0) = New SqlParameter("@TypeID", SqlDbType.Int, 4)
                        parameters(1) = New SqlParameter("@TypeName", SqlDbType.VarChar, 30)
                        parameters(2) = New SqlParameter("@Note", SqlDbType.VarChar, 60)

                        parameters(0).Value = model.TypeID
                        parameters(1).Value = model.TypeName
                        parameters(2).Value = model.Note
                        ' The third argument is passed as Nothing. The return value is the
                        ' affected-row count that decides the Boolean result.
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                    ' The "@" names given here are not used to bind, because the OleDb text holds
                    ' "?" markers; only the array position counts.
                    Case DataProvider.OleDb
                        Dim parameters As OleDbParameter() = New OleDbParameter(2) {}
                        parameters(0) = New OleDbParameter("@TypeID", OleDbType.Integer, 4)
                        parameters(1) = New OleDbParameter("@TypeName", OleDbType.VarChar, 30)
                        parameters(2) = New OleDbParameter("@Note", OleDbType.VarChar, 60)

                        parameters(0).Value = model.TypeID
                        parameters(1).Value = model.TypeName
                        parameters(2).Value = model.Note
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                    Case DataProvider.SQLite
                        Dim parameters As SQLiteParameter() = New SQLiteParameter(2) {}
                        parameters(0) = New SQLiteParameter("@TypeID", DbType.Int32, 4)
                        parameters(1) = New SQLiteParameter("@TypeName", DbType.String, 30)
                        parameters(2) = New SQLiteParameter("@Note", DbType.String, 60)

                        parameters(0).Value = model.TypeID
                        parameters(1).Value = model.TypeName
                        parameters(2).Value = model.Note
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                    ' Oracle receives the "@" named text like SqlClient and SQLite, and the
                    ' parameter names are written with the same "@" prefix.
                    Case DataProvider.Oracle

                        Dim parameters As OracleParameter() = New OracleParameter(2) {}
                        parameters(0) = New OracleParameter("@TypeID", OracleType.Int32, 4)
                        parameters(1) = New OracleParameter("@TypeName", OracleType.VarChar, 30)
                        parameters(2) = New OracleParameter("@Note", OracleType.VarChar, 60)

                        parameters(0).Value = model.TypeID
                        parameters(1).Value = model.TypeName
                        parameters(2).Value = model.Note
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                    ' ODBC receives the "?" text, so as with OleDb only the array order binds.
                    Case DataProvider.Odbc

                        Dim parameters As OdbcParameter() = New OdbcParameter(2) {}
                        parameters(0) = New OdbcParameter("@TypeID", OdbcType.Int, 4)
                        parameters(1) = New OdbcParameter("@TypeName", OdbcType.VarChar, 30)
                        parameters(2) = New OdbcParameter("@Note", OdbcType.VarChar, 60)

                        parameters(0).Value = model.TypeID
                        parameters(1).Value = model.TypeName
                        parameters(2).Value = model.Note
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                End Select

            End With
        Catch ex As Exception
            ' Any provider or conversion error ends up here and is rethrown wrapped, so the
            ' Boolean result never signals an error.
            Throw New Exception(ex.Message, ex)
        End Try

        ' IIf returns an Object that is converted to Boolean. A count of 1 gives True and 0 gives
        ' False.
        Return IIf(intRowsAffected > 0, True, False)
    End Function

    ''' <summary>修改 TableType 
    '''  
    ''' </summary>
    ''' <param name="model"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Update(model As TableType) As Boolean
        Dim sb As New StringBuilder()
        Dim intRowsAffected As Integer = 0

        Try
            With sb
                ' The positional text lists TypeName, Note and then TypeID in the WHERE clause.
                ' Any change to this order must be copied into the OleDb and ODBC arrays below.
                If (Me.ProviderType = DataProvider.OleDb OrElse Me.ProviderType = DataProvider.ODBC) Then
                    .Append("UPDATE TableType SET TypeName=?, Note=? WHERE TypeID=? ")
                Else
                    .Append("UPDATE TableType SET TypeName=@TypeName, Note=@Note WHERE TypeID=@TypeID ")
                End If

                ' In the named branches the array order TypeID, TypeName, Note does not matter,
                ' because each value binds by its "@" name.
                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim parameters As SqlParameter() = New SqlParameter(2) {}
                        parameters(0) = New SqlParameter("@TypeID", SqlDbType.Int, 4)
                        parameters(1) = New SqlParameter("@TypeName", SqlDbType.VarChar, 30)
                        parameters(2) = New SqlParameter("@Note", SqlDbType.VarChar, 60)

                        parameters(0).Value = model.TypeID
                        parameters(1).Value = model.TypeName
                        parameters(2).Value = model.Note
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                    ' The OleDb array is ordered TypeName, Note, TypeID to match the three "?"
                    ' markers. For example, with TypeID 3 the value 3 must sit in slot 2 to fill
                    ' "WHERE TypeID=?".
                    Case DataProvider.OleDb
                        Dim parameters As OleDbParameter() = New OleDbParameter(2) {}
                        parameters(0) = New OleDbParameter("@TypeName", OleDbType.VarChar, 30)
                        parameters(1) = New OleDbParameter("@Note", OleDbType.VarChar, 60)
                        parameters(2) = New OleDbParameter("@TypeID", OleDbType.Integer, 4)

                        parameters(0).Value = model.TypeName
                        parameters(1).Value = model.Note
                        parameters(2).Value = model.TypeID
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                    Case DataProvider.SQLite
                        Dim parameters As SQLiteParameter() = New SQLiteParameter(2) {}
                        parameters(0) = New SQLiteParameter("@TypeID", DbType.Int32, 4)
                        parameters(1) = New SQLiteParameter("@TypeName", DbType.String, 30)
                        parameters(2) = New SQLiteParameter("@Note", DbType.String, 60)

                        parameters(0).Value = model.TypeID
                        parameters(1).Value = model.TypeName
                        parameters(2).Value = model.Note
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                    Case DataProvider.Oracle

                        Dim parameters As OracleParameter() = New OracleParameter(2) {}
                        parameters(0) = New OracleParameter("@TypeID", OracleType.Int32, 4)
                        parameters(1) = New OracleParameter("@TypeName", OracleType.VarChar, 30)
                        parameters(2) = New OracleParameter("@Note", OracleType.VarChar, 60)

                        parameters(0).Value = model.TypeID
                        parameters(1).Value = model.TypeName
                        parameters(2).Value = model.Note
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                    ' ODBC uses the same positional order as OleDb for the same reason.
                    Case DataProvider.Odbc

                        Dim parameters As OdbcParameter() = New OdbcParameter(2) {}
                        parameters(0) = New OdbcParameter("@TypeName", OdbcType.VarChar, 30)
                        parameters(1) = New OdbcParameter("@Note", OdbcType.VarChar, 60)
                        parameters(2) = New OdbcParameter("@TypeID", OdbcType.Int, 4)

                        parameters(0).Value = model.TypeName
                        parameters(1).Value = model.Note
                        parameters(2).Value = model.TypeID
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                End Select

            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        ' When no row has the given TypeID, the UPDATE affects 0 rows and the result is False; no
        ' error is raised.
        Return IIf(intRowsAffected > 0, True, False)

    End Function

    ''' <summary>删除 TableType 
    '''  
    ''' </summary>
    ''' <param name="intTypeID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Delete(intTypeID As Integer) As Boolean
        ' Deletes by key only. A single parameter means positional and named binding cannot
        ' disagree.
        Dim sb As New StringBuilder()
        Dim intRowsAffected As Integer = 0

        Try
            With sb
                If (Me.ProviderType = DataProvider.OleDb OrElse Me.ProviderType = DataProvider.ODBC) Then
                    .Append("DELETE FROM TableType WHERE TypeID=? ")
                Else
                    .Append("DELETE FROM TableType WHERE TypeID=@TypeID ")
                End If

                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        ' An upper bound of 0 creates an array with exactly one slot.
                        Dim parameters As SqlParameter() = New SqlParameter(0) {}
                        parameters(0) = New SqlParameter("@TypeID", SqlDbType.Int, 4)

                        parameters(0).Value = intTypeID
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                    Case DataProvider.OleDb
                        Dim parameters As OleDbParameter() = New OleDbParameter(0) {}
                        parameters(0) = New OleDbParameter("@TypeID", OleDbType.Integer, 4)

                        parameters(0).Value = intTypeID
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                    Case DataProvider.SQLite
                        Dim parameters As SQLiteParameter() = New SQLiteParameter(0) {}
                        parameters(0) = New SQLiteParameter("@TypeID", DbType.Int32, 4)

                        parameters(0).Value = intTypeID
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                    Case DataProvider.Oracle

                        Dim parameters As OracleParameter() = New OracleParameter(0) {}
                        parameters(0) = New OracleParameter("@TypeID", OracleType.Int32, 4)

                        parameters(0).Value = intTypeID
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                    Case DataProvider.Odbc

                        Dim parameters As OdbcParameter() = New OdbcParameter(0) {}
                        parameters(0) = New OdbcParameter("@TypeID", OdbcType.Int, 4)

                        parameters(0).Value = intTypeID
                        intRowsAffected = YtData.ExecuteNonQuery(sb.ToString(), CommandType.Text, Nothing, parameters)

                End Select

            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        ' Returns False when no row has the given TypeID.
        Return IIf(intRowsAffected > 0, True, False)

    End Function

    ''' <summary>读取一个 TableType   使用已经创建或者初始化过的对象model
    ''' 
    ''' </summary>
    ''' <param name="model"></param>
    ''' <param name="intTypeID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetByKey(ByRef model As TableType, intTypeID As Integer) As Boolean
        ' Fills a model the caller passes in, or creates one, and reports through the return value
        ' whether a row was found.
        Dim sb As New StringBuilder()
        ' Despite its name, this holds "row found", not a row count.
        Dim rowsAffected As Boolean = False
        ' The reader is declared outside the Try so that the Finally block can dispose it when an
        ' exception is thrown.
        Dim dr As IDataReader = Nothing

        Try
            With sb
                If (Me.ProviderType = DataProvider.OleDb OrElse Me.ProviderType = DataProvider.ODBC) Then
                    .Append("SELECT TypeID, TypeName, Note FROM TableType ")
                    .Append("WHERE TableType.TypeID=? ")
                Else
                    .Append("SELECT TypeID, TypeName, Note FROM TableType ")
                    .Append("WHERE TableType.TypeID=@TypeID ")
                End If

                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim parameters As SqlParameter() = New SqlParameter(0) {}
                        parameters(0) = New SqlParameter("@TypeID", SqlDbType.Int, 4)

                        parameters(0).Value = intTypeID
                        ' The reader returned by ExecuteIDateReader stays open until it is
                        ' disposed below.
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                    Case DataProvider.OleDb
                        Dim parameters As OleDbParameter() = New OleDbParameter(0) {}
                        parameters(0) = New OleDbParameter("@TypeID", OleDbType.Integer, 4)

                        parameters(0).Value = intTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                    Case DataProvider.SQLite
                        Dim parameters As SQLiteParameter() = New SQLiteParameter(0) {}
                        parameters(0) = New SQLiteParameter("@TypeID", DbType.Int32, 4)

                        parameters(0).Value = intTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                    Case DataProvider.Oracle

                        Dim parameters As OracleParameter() = New OracleParameter(0) {}
                        parameters(0) = New OracleParameter("@TypeID", OracleType.Int32, 4)

                        parameters(0).Value = intTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                    Case DataProvider.Odbc

                        Dim parameters As OdbcParameter() = New OdbcParameter(0) {}
                        parameters(0) = New OdbcParameter("@TypeID", OdbcType.Int, 4)

                        parameters(0).Value = intTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                End Select

                ' Only the first row is read. A Nothing reader, or one with no rows, leaves the
                ' model untouched and the result False.
                If dr IsNot Nothing AndAlso dr.Read Then
                    ' A caller's existing object is filled in place. When the caller passes
                    ' Nothing, a new TableType is created and handed back through the ByRef
                    ' parameter.
                    If model Is Nothing Then model = New TableType()

                    With model
                        ' CInt throws on a database null, while ToString turns a null TypeName or
                        ' Note into an empty string, because DBNull.Value.ToString returns "".
                        .TypeID = CInt(dr("TypeID"))
                        .TypeName = dr("TypeName").ToString()
                        .Note = dr("Note").ToString()
                    End With
                    rowsAffected = True
                End If
                ' Disposing here releases the reader on the normal path. Setting it to Nothing
                ' stops the Finally block from disposing it a second time.
                If dr IsNot Nothing Then dr.Dispose() : dr = Nothing

            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            ' Runs on the exception path too, so an open reader is still released when reading or
            ' conversion fails.
            If dr IsNot Nothing Then dr.Dispose() : dr = Nothing
        End Try

        Return rowsAffected
    End Function

    ''' <summary>读取一个 TableType 
    '''  
    ''' </summary>
    ''' <param name="intTypeID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function [GetByKey](intTypeID As Integer) As TableType
        ' Unlike the ByRef overload, this returns a fresh object, or Nothing when no row matches.
        Dim sb As New StringBuilder()
        Dim model As TableType = Nothing
        Dim dr As IDataReader = Nothing

        Try
            With sb
                If (Me.ProviderType = DataProvider.OleDb OrElse Me.ProviderType = DataProvider.ODBC) Then
                    .Append("SELECT TypeID, TypeName, Note FROM TableType ")
                    .Append("WHERE TableType.TypeID=? ")
                Else
                    .Append("SELECT TypeID, TypeName, Note FROM TableType ")
                    .Append("WHERE TableType.TypeID=@TypeID ")
                End If

                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim parameters As SqlParameter() = New SqlParameter(0) {}
                        parameters(0) = New SqlParameter("@TypeID", SqlDbType.Int, 4)

                        parameters(0).Value = intTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                    Case DataProvider.OleDb
                        Dim parameters As OleDbParameter() = New OleDbParameter(0) {}
                        parameters(0) = New OleDbParameter("@TypeID", OleDbType.Integer, 4)

                        parameters(0).Value = intTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                    Case DataProvider.SQLite
                        Dim parameters As SQLiteParameter() = New SQLiteParameter(0) {}
                        parameters(0) = New SQLiteParameter("@TypeID", DbType.Int32, 4)

                        parameters(0).Value = intTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                    Case DataProvider.Oracle

                        Dim parameters As OracleParameter() = New OracleParameter(0) {}
                        parameters(0) = New OracleParameter("@TypeID", OracleType.Int32, 4)

                        parameters(0).Value = intTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                    Case DataProvider.Odbc

                        Dim parameters As OdbcParameter() = New OdbcParameter(0) {}
                        parameters(0) = New OdbcParameter("@TypeID", OdbcType.Int, 4)

                        parameters(0).Value = intTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                End Select

                ' When the reader is Nothing or has no rows, model stays Nothing and the caller
                ' receives Nothing.
                If dr IsNot Nothing AndAlso dr.Read Then
                    model = New TableType()

                    With model
                        .TypeID = CInt(dr("TypeID"))
                        .TypeName = dr("TypeName").ToString()
                        .Note = dr("Note").ToString()
                    End With
                End If
                ' The early dispose and the Finally guard work together exactly as in the ByRef
                ' overload.
                If dr IsNot Nothing Then dr.Dispose() : dr = Nothing

            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose() : dr = Nothing
        End Try

        Return model
    End Function

    ''' <summary>读取一个 TableType 
    '''  
    ''' </summary>
    ''' <param name="strTypeID"></param>
    ''' <param name="Ds"></param>
    ''' <param name="strTypeName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function [GetByKey](strTypeID As String, Ds As DataSet, strTypeName As String) As TableType
        ' Looks up by key like the integer overload, but takes the key as a string.
        Dim sb As New StringBuilder()
        Dim model As TableType = Nothing
        ' The reader is declared outside the Try so that the Finally block can release it.
        Dim dr As IDataReader = Nothing

        Try
            With sb
                If (Me.ProviderType = DataProvider.OleDb OrElse Me.ProviderType = DataProvider.ODBC) Then
                    .Append("SELECT TypeID, TypeName, Note FROM TableType ")
                    .Append("WHERE TableType.TypeID=? ")
                Else
                    .Append("SELECT TypeID, TypeName, Note FROM TableType ")
                    .Append("WHERE TableType.TypeID=@TypeID ")
                End If

                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim parameters As SqlParameter() = New SqlParameter(0) {}
                        parameters(0) = New SqlParameter("@TypeID", SqlDbType.Int, 4)

                        ' The string is bound as the value of an integer-typed parameter, so it
                        ' must hold text the provider can convert, such as "12". Other text fails
                        ' at execution and comes out as the wrapped exception.
                        parameters(0).Value = strTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                    Case DataProvider.OleDb
                        Dim parameters As OleDbParameter() = New OleDbParameter(0) {}
                        parameters(0) = New OleDbParameter("@TypeID", OleDbType.Integer, 4)

                        parameters(0).Value = strTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                    Case DataProvider.SQLite
                        Dim parameters As SQLiteParameter() = New SQLiteParameter(0) {}
                        parameters(0) = New SQLiteParameter("@TypeID", DbType.Int32, 4)

                        parameters(0).Value = strTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                    Case DataProvider.Oracle

                        Dim parameters As OracleParameter() = New OracleParameter(0) {}
                        parameters(0) = New OracleParameter("@TypeID", OracleType.Int32, 4)

                        parameters(0).Value = strTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                    Case DataProvider.Odbc

                        Dim parameters As OdbcParameter() = New OdbcParameter(0) {}
                        parameters(0) = New OdbcParameter("@TypeID", OdbcType.Int, 4)

                        parameters(0).Value = strTypeID
                        dr = YtData.ExecuteIDateReader(sb.ToString(), CommandType.Text, parameters)

                End Select

                ' Only the first matching row is mapped; Nothing is returned when none matches.
                If dr IsNot Nothing AndAlso dr.Read Then
                    model = New TableType()

                    With model
                        .TypeID = CInt(dr("TypeID"))
                        .TypeName = dr("TypeName").ToString()
                        .Note = dr("Note").ToString()
                    End With
                End If
                ' The early release plus the Nothing guard keep the Finally block from disposing
                ' twice.
                If dr IsNot Nothing Then dr.Dispose() : dr = Nothing

            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If dr IsNot Nothing Then dr.Dispose() : dr = Nothing
        End Try

        Return model
    End Function


    ''' <summary>判断是否存在
    '''  
    ''' </summary>
    ''' <param name="intTypeID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExistsTypeID(intTypeID As Integer) As Boolean
        ' Answers whether a row with this TypeID exists, without reading its columns.
        Dim sb As New StringBuilder()
        Dim rowsAffected As Boolean = False

        Try
            With sb
                ' Only the OleDb and ODBC text adds TOP 1. The other providers select every
                ' matching TypeId and leave the yes/no decision to YtData.Exists.
                If (Me.ProviderType = DataProvider.OleDb OrElse Me.ProviderType = DataProvider.ODBC) Then
                    .Append("SELECT TOP 1 TypeId FROM TableType WHERE TypeID=? ")
                Else
                    .Append("SELECT TypeId FROM TableType WHERE TypeID=@TypeID ")
                End If

                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim parameters As SqlParameter() = New SqlParameter(0) {}
                        parameters(0) = New SqlParameter("@TypeID", SqlDbType.Int, 4)

                        parameters(0).Value = intTypeID
                        ' Exists is given only the text and the parameters, with no CommandType
                        ' argument as in the other calls.
                        rowsAffected = YtData.Exists(sb.ToString(), parameters)

                    Case DataProvider.OleDb
                        Dim parameters As OleDbParameter() = New OleDbParameter(0) {}
                        parameters(0) = New OleDbParameter("@TypeID", OleDbType.Integer, 4)

                        parameters(0).Value = intTypeID
                        rowsAffected = YtData.Exists(sb.ToString(), parameters)

                    Case DataProvider.SQLite
                        Dim parameters As SQLiteParameter() = New SQLiteParameter(0) {}
                        parameters(0) = New SQLiteParameter("@TypeID", DbType.Int32, 4)

                        parameters(0).Value = intTypeID
                        rowsAffected = YtData.Exists(sb.ToString(), parameters)

                    Case DataProvider.Oracle

                        Dim parameters As OracleParameter() = New OracleParameter(0) {}
                        parameters(0) = New OracleParameter("@TypeID", OracleType.Int32, 4)

                        parameters(0).Value = intTypeID
                        rowsAffected = YtData.Exists(sb.ToString(), parameters)

                    Case DataProvider.Odbc

                        Dim parameters As OdbcParameter() = New OdbcParameter(0) {}
                        parameters(0) = New OdbcParameter("@TypeID", OdbcType.Int, 4)

                        parameters(0).Value = intTypeID
                        rowsAffected = YtData.Exists(sb.ToString(), parameters)

                End Select

            End With
        Catch ex As Exception
            ' A database error is rethrown rather than reported as False, so False always means
            ' the query ran and found nothing.
            Throw New Exception(ex.Message, ex)
        End Try

        Return rowsAffected
    End Function

    ''' <summary>检查是否已经存在TypeName
    '''  
    ''' </summary>
    ''' <param name="strTypeName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExistsTypeName(strTypeName As String) As Boolean
        ' Checks for any row with this exact TypeName, whatever its TypeID. This suits a check
        ' before Insert.
        Dim sb As New StringBuilder()
        Dim rowsAffected As Boolean = False

        Try
            With sb
                If (Me.ProviderType = DataProvider.OleDb OrElse Me.ProviderType = DataProvider.ODBC) Then
                    .Append("SELECT TOP 1 TypeId FROM TableType WHERE TypeName=? ")
                Else
                    .Append("SELECT TypeId FROM TableType WHERE TypeName=@TypeName ")
                End If

                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim parameters As SqlParameter() = New SqlParameter(0) {}
                        ' Declares TypeName with size 60, whereas Insert and Update declare it
                        ' with 30.
                        parameters(0) = New SqlParameter("@TypeName", SqlDbType.VarChar, 60)

                        parameters(0).Value = strTypeName
                        rowsAffected = YtData.Exists(sb.ToString(), parameters)

                    Case DataProvider.OleDb
                        Dim parameters As OleDbParameter() = New OleDbParameter(0) {}
                        parameters(0) = New OleDbParameter("@TypeName", OleDbType.VarChar, 60)

                        parameters(0).Value = strTypeName
                        rowsAffected = YtData.Exists(sb.ToString(), parameters)

                    Case DataProvider.SQLite
                        Dim parameters As SQLiteParameter() = New SQLiteParameter(0) {}
                        parameters(0) = New SQLiteParameter("@TypeName", DbType.String, 60)

                        parameters(0).Value = strTypeName
                        rowsAffected = YtData.Exists(sb.ToString(), parameters)

                    Case DataProvider.Oracle

                        Dim parameters As OracleParameter() = New OracleParameter(0) {}
                        parameters(0) = New OracleParameter("@TypeName", OracleType.VarChar, 60)

                        parameters(0).Value = strTypeName
                        rowsAffected = YtData.Exists(sb.ToString(), parameters)

                    Case DataProvider.Odbc

                        Dim parameters As OdbcParameter() = New OdbcParameter(0) {}
                        parameters(0) = New OdbcParameter("@TypeName", OdbcType.VarChar, 60)

                        parameters(0).Value = strTypeName
                        ' Each branch differs only in the parameter class; the SQL text and the
                        ' Exists call are the same.
                        rowsAffected = YtData.Exists(sb.ToString(), parameters)

                End Select

            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return rowsAffected
    End Function

    ''' <summary>检查是否已经存在TypeName
    '''  
    ''' </summary>
    ''' <param name="strTypeName"></param>
    ''' <param name="intTypeID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function ExistsTypeName(strTypeName As String, intTypeID As Integer) As Boolean
        ' Checks for a clash during a rename: it counts rows with the name but skips the row whose
        ' TypeID is given. With rows (1,"A") and (2,"B"), ExistsTypeName("A", 1) counts 0 and
        ' returns False, while ExistsTypeName("A", 2) counts 1 and returns True.
        Dim sb As New StringBuilder()
        Dim rowsAffected As Boolean = False

        Try
            With sb
                If (Me.ProviderType = DataProvider.OleDb OrElse Me.ProviderType = DataProvider.ODBC) Then
                    ' The positional text puts TypeName before TypeID, and every array below uses
                    ' that same order, so "?" binding lines up.
                    .Append("SELECT COUNT(1) FROM TableType WHERE TypeName=? AND TypeID<>? ")
                Else
                    .Append("SELECT COUNT(1) FROM TableType WHERE TypeName=@TypeName AND TypeID<>@TypeID ")
                End If

                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        ' An upper bound of 1 gives two slots, name then id.
                        Dim parameters As SqlParameter() = New SqlParameter(1) {}
                        parameters(0) = New SqlParameter("@TypeName", SqlDbType.VarChar, 60)
                        parameters(1) = New SqlParameter("@TypeID", SqlDbType.Int, 4)

                        parameters(0).Value = strTypeName
                        parameters(1).Value = intTypeID
                        ' COUNT always yields one row, so the scalar is a number. CInt turns it
                        ' into an Integer, and any count above zero means a clash.
                        rowsAffected = CInt(YtData.ExecuteScalar(sb.ToString(), CommandType.Text, Nothing, parameters)) > 0

                    Case DataProvider.OleDb
                        Dim parameters As OleDbParameter() = New OleDbParameter(1) {}
                        parameters(0) = New OleDbParameter("@TypeName", OleDbType.VarChar, 60)
                        parameters(1) = New OleDbParameter("@TypeID", OleDbType.Integer, 4)

                        parameters(0).Value = strTypeName
                        parameters(1).Value = intTypeID
                        rowsAffected = CInt(YtData.ExecuteScalar(sb.ToString(), CommandType.Text, Nothing, parameters)) > 0

                    Case DataProvider.SQLite
                        Dim parameters As SQLiteParameter() = New SQLiteParameter(1) {}
                        parameters(0) = New SQLiteParameter("@TypeName", DbType.String, 60)
                        parameters(1) = New SQLiteParameter("@TypeID", DbType.Int32, 4)

                        parameters(0).Value = strTypeName
                        parameters(1).Value = intTypeID
                        rowsAffected = CInt(YtData.ExecuteScalar(sb.ToString(), CommandType.Text, Nothing, parameters)) > 0

                    Case DataProvider.Oracle

                        Dim parameters As OracleParameter() = New OracleParameter(1) {}
                        parameters(0) = New OracleParameter("@TypeName", OracleType.VarChar, 60)
                        parameters(1) = New OracleParameter("@TypeID", OracleType.Int32, 4)

                        parameters(0).Value = strTypeName
                        parameters(1).Value = intTypeID
                        rowsAffected = CInt(YtData.ExecuteScalar(sb.ToString(), CommandType.Text, Nothing, parameters)) > 0

                    Case DataProvider.Odbc

                        Dim parameters As OdbcParameter() = New OdbcParameter(1) {}
                        parameters(0) = New OdbcParameter("@TypeName", OdbcType.VarChar, 60)
                        parameters(1) = New OdbcParameter("@TypeID", OdbcType.Int, 4)

                        parameters(0).Value = strTypeName
                        parameters(1).Value = intTypeID
                        rowsAffected = CInt(YtData.ExecuteScalar(sb.ToString(), CommandType.Text, Nothing, parameters)) > 0

                End Select

            End With
        Catch ex As Exception
            ' Errors, including a failed CInt on the scalar, are rethrown wrapped rather than
            ' returned as False.
            Throw New Exception(ex.Message, ex)
        End Try

        Return rowsAffected
    End Function


    ''' <summary>载入 TableType
    ''' 
    ''' </summary>
    ''' <param name="Ds"></param>
    ''' <param name="strTableName"></param>
    ''' <remarks></remarks>
    Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, Optional ByVal blnClearBuffer As Boolean = False)
        ' Loads every row of TableType into the given DataSet table, with no parameters, so the
        ' same text serves every provider.
        Dim sb As New StringBuilder()

        Try
            With sb
                .Append("SELECT TypeID, TypeName, Note FROM TableType ")

                ' ClearBeforeFill is set on the shared PellaDor and stays set after this call.
                ' Later FillDataset calls through the same helper inherit it until it is set
                ' again.
                YtData.ClearBeforeFill = blnClearBuffer
                ' PellaDor decides whether the table is created or appended to. When
                ' blnClearBuffer is False, existing rows in Ds may stay beside the new ones.
                YtData.FillDataset(Ds, strTableName, sb.ToString())

                '指定主键
                If Ds.Tables.Contains(strTableName) Then
                    ' TypeID becomes the primary key, so callers can use Rows.Find on the filled
                    ' table. The key is set only if the table exists in Ds after the fill.
                    Dim PK_Columns(0) As DataColumn
                    PK_Columns(0) = Ds.Tables(strTableName).Columns("TypeID")
                    Ds.Tables(strTableName).PrimaryKey = PK_Columns
                End If
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>载入 TableType
    ''' 
    ''' </summary>
    ''' <param name="Ds"></param>
    ''' <param name="strTableName"></param>
    ''' <param name="strWhere"></param>
    ''' <remarks></remarks>
    Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, ByVal strWhere As String, Optional ByVal blnClearBuffer As Boolean = False)
        ' Loads rows that match a caller-supplied condition into the given table.
        Dim sb As New StringBuilder()

        Try
            With sb
                .Append("SELECT TypeID, TypeName, Note FROM TableType ")
                ' strWhere is appended to the text as it stands, not bound as a parameter. It must
                ' therefore be a condition valid in the provider's SQL, for example "TypeID > 5",
                ' giving "SELECT TypeID, TypeName, Note FROM TableType WHERE TypeID > 5". When it
                ' is Nothing or empty, every row is loaded.
                If strWhere IsNot Nothing AndAlso strWhere.Length > 0 Then
                    .Append("WHERE ")
                    .Append(strWhere)
                End If

                ' This sets the same persistent flag on the shared helper as the other Fill
                ' overload.
                YtData.ClearBeforeFill = blnClearBuffer
                YtData.FillDataset(Ds, strTableName, sb.ToString())

                '指定主键
                If Ds.Tables.Contains(strTableName) Then
                    ' Sets the same TypeID primary key as the unfiltered Fill, again only when the
                    ' table is present.
                    Dim PK_Columns(0) As DataColumn
                    PK_Columns(0) = Ds.Tables(strTableName).Columns("TypeID")
                    Ds.Tables(strTableName).PrimaryKey = PK_Columns
                End If
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

End Class
End Namespace
