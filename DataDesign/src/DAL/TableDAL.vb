' Reads and writes rows of the TableInfo table, and the ColumnInfo rows that belong to one table,
' for five provider kinds: SqlClient, OLE DB, SQLite, Oracle and ODBC. Each constructor stores the
' provider and database kind and builds one PellaDor from the same connection settings, and every
' data method goes through it. Each method picks a placeholder style (? for OLE DB and ODBC, @
' names otherwise), builds that provider's parameter array, and passes SQL plus parameters to
' PellaDor. NewId does not use PellaDor; it works from the stored connection string through
' IDClass. Every failure is rethrown as a plain Exception with the original as its InnerException.
Imports RenviRen.Common
Imports System.Text
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Data.OracleClient
Imports DataDesign.Model

Namespace DAL
''' <summary>
''' Data access for TableInfo and its column list. An instance is bound to one provider and database
''' for its whole life, because the provider is fixed by the constructor and has no setter.
''' </summary>
Public Class TableDAL
    ''' <summary>
    ''' Selects both the SQL placeholder style and the parameter class in every method. A value
    ''' outside the five handled providers reaches each method's empty Case Else, so nothing runs.
    ''' </summary>
    Private _ProviderType As DataProvider = Nothing
    ''' <summary>
    ''' Both constructors overwrite this initial value, so it only matters if another constructor is
    ''' added that leaves it unset.
    ''' </summary>
    Private _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000
    ''' <summary>
    ''' Only NewId reads this; all other queries use the connection held inside _YtData.
    ''' </summary>
    Private _ConnectionString As String
    ''' <summary>
    ''' The executor shared by every method except NewId. Fill and GetColumns also set its
    ''' ClearBeforeFill flag, and that flag stays on this object after the call returns.
    ''' </summary>
    Private _YtData As PellaDor = Nothing

    Public ReadOnly Property ProviderType() As DataProvider
        Get
            Return Me._ProviderType
        End Get
    End Property

    Public ReadOnly Property DataType() As DataTypeEnum
        Get
            Return Me._DataType
        End Get
    End Property

    ''' <summary>
    ''' The setter allows the executor to be swapped after construction. ProviderType does not
    ''' change with it, so a replacement must talk to the same kind of provider, or it will receive
    ''' parameter arrays built for another provider.
    ''' </summary>
    Public Property YtData() As PellaDor
        Get
            Return Me._YtData
        End Get
        Set(ByVal value As PellaDor)
            Me._YtData = value
        End Set
    End Property

    ''' <summary>
    ''' Keeps the connection string for NewId and builds the executor from the same three values, so
    ''' both paths point at the same database.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String, _
                    ByVal emDataType As DataTypeEnum, _
                    ByVal emDataProvider As DataProvider)
        Me._DataType = emDataType
        Me._ProviderType = emDataProvider
        _ConnectionString = strConnectionString
        ' Assigned through the property, which has no side effects beyond storing the field.
        Me.YtData = New PellaDor(strConnectionString, emDataType, emDataProvider)
    End Sub

    ''' <summary>
    ''' Same setup as the other constructor, with the three values taken from a single
    ''' ServerDataInfo.
    ''' </summary>
    Public Sub New(ByVal struServerDataInfo As ServerDataInfo)
        Me._DataType = struServerDataInfo.DataType
        Me._ProviderType = struServerDataInfo.ProviderType
        _ConnectionString = struServerDataInfo.ConnectString
        Me.YtData = New PellaDor(struServerDataInfo.ConnectString, _
                                    struServerDataInfo.DataType, _
                                    struServerDataInfo.ProviderType)
    End Sub

    ''' <summary>
    ''' Returns the next table id from IDClass's GetMaxID. The -1 start value is not returned on
    ''' failure, because any exception is rethrown and the Return is never reached.
    ''' </summary>
    Public Function NewId() As Integer
        Dim id As Integer = -1
        ' The id comes from the database this instance was created with.
        Dim objId As New IDClass("TableId", 5, _ConnectionString, Me.DataType, Me.ProviderType)
        ' The call is wrapped only to rethrow. Setting the local to Nothing in Finally just drops
        ' this method's reference to it.
        Try
            id = objId.GetMaxID()
        Catch ex As Exception
            ' The rethrow keeps the message but changes the type to Exception. A caller that wants
            ' the provider's own exception has to look at InnerException.
            Throw New Exception(ex.Message, ex)
        Finally
            objId = Nothing
        End Try
        Return id
    End Function

    ''' <summary>
    ''' Inserts one TableInfo row with all five columns taken from the model. TableID is not
    ''' generated here; a caller would usually get it from NewId first. Returns True when at least
    ''' one row was affected and False when none was, including when the provider matches no branch.
    ''' </summary>
    Public Function Insert(ByVal model As TableInfo) As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim irows As Integer = 0
        Try
            With strSql
                ' OLE DB and ODBC get positional ? marks and the other providers get @ names. Each
                ' branch below must use the placeholder style chosen here, or the parameters will
                ' not bind.
                If Me.ProviderType = DataProvider.OLEDB OrElse Me.ProviderType = DataProvider.ODBC Then
                    .Append("INSERT INTO TableInfo (TableID, " & _
                              "TableName, TableDesc, TypeID, Note) ")
                    .Append("VALUES (?, ?, ?, ?, ?)")
                Else
                    .Append("INSERT INTO TableInfo (TableID, " & _
                              "TableName, TableDesc, TypeID, Note) ")
                    .Append("VALUES (@TableID, @TableName, @TableDesc, @TypeID, @Note) ")
                End If

                ' The five branches differ only in parameter class and type enum. A new column has
                ' to be added to the SQL text and to all five arrays, keeping the same position in
                ' each.
                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        ' In VB, New SqlParameter(4) {} gives upper bound 4, so five slots (0 to
                        ' 4), one per column in the INSERT.
                        Dim parameters As SqlParameter() = New SqlParameter(4) {}
                        ' The declared sizes (4 for integers, 60, 100 and 200 for the text
                        ' columns) are repeated in every branch and in Update. Keep them identical
                        ' across all branches when a column width changes.
                        parameters(0) = New SqlParameter("@TableID", SqlDbType.Int, 4)
                        parameters(1) = New SqlParameter("@TableName", SqlDbType.VarChar, 60)
                        parameters(2) = New SqlParameter("@TableDesc", SqlDbType.VarChar, 100)
                        parameters(3) = New SqlParameter("@TypeID", SqlDbType.Int, 4)
                        parameters(4) = New SqlParameter("@Note", SqlDbType.VarChar, 200)

                        parameters(0).Value = model.TableID
                        parameters(1).Value = model.TableName
                        parameters(2).Value = model.TableDesc
                        parameters(3).Value = model.TypeID
                        parameters(4).Value = model.Note

                        ' The transaction argument is a typed Nothing, so the statement runs
                        ' without a caller-supplied transaction. The cast picks the executor
                        ' overload that takes this provider's parameter type.
                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, SqlTransaction), parameters)
                    Case DataProvider.OLEDB
                        Dim parameters As OleDbParameter() = New OleDbParameter(4) {}
                        ' For the positional providers this array follows the INSERT column list
                        ' (TableID, TableName, TableDesc, TypeID, Note), which is also the order
                        ' of the ? marks. That is why the same order is correct here and in the
                        ' named branches.
                        parameters(0) = New OleDbParameter("@TableID", OleDbType.Integer, 4)
                        parameters(1) = New OleDbParameter("@TableName", OleDbType.VarChar, 60)
                        parameters(2) = New OleDbParameter("@TableDesc", OleDbType.VarChar, 100)
                        parameters(3) = New OleDbParameter("@TypeID", OleDbType.Integer, 4)
                        parameters(4) = New OleDbParameter("@Note", OleDbType.VarChar, 200)

                        parameters(0).Value = model.TableID
                        parameters(1).Value = model.TableName
                        parameters(2).Value = model.TableDesc
                        parameters(3).Value = model.TypeID
                        parameters(4).Value = model.Note

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, OleDbTransaction), parameters)
                    Case DataProvider.SQLITE
                        Dim parameters As SQLite.SQLiteParameter() = New SQLite.SQLiteParameter(4) {}
                        parameters(0) = New SQLite.SQLiteParameter("@TableID", DbType.Int32, 4)
                        parameters(1) = New SQLite.SQLiteParameter("@TableName", DbType.String, 60)
                        parameters(2) = New SQLite.SQLiteParameter("@TableDesc", DbType.String, 100)
                        parameters(3) = New SQLite.SQLiteParameter("@TypeID", DbType.Int32, 4)
                        parameters(4) = New SQLite.SQLiteParameter("@Note", DbType.String, 200)

                        parameters(0).Value = model.TableID
                        parameters(1).Value = model.TableName
                        parameters(2).Value = model.TableDesc
                        parameters(3).Value = model.TypeID
                        parameters(4).Value = model.Note

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, SQLite.SQLiteTransaction), parameters)
                    Case DataProvider.ORACLE
                        Dim parameters As OracleParameter() = New OracleParameter(4) {}
                        parameters(0) = New OracleParameter("@TableID", OracleType.Int32, 4)
                        parameters(1) = New OracleParameter("@TableName", OracleType.VarChar, 60)
                        parameters(2) = New OracleParameter("@TableDesc", OracleType.VarChar, 100)
                        parameters(3) = New OracleParameter("@TypeID", OracleType.Int32, 4)
                        parameters(4) = New OracleParameter("@Note", OracleType.VarChar, 200)

                        parameters(0).Value = model.TableID
                        parameters(1).Value = model.TableName
                        parameters(2).Value = model.TableDesc
                        parameters(3).Value = model.TypeID
                        parameters(4).Value = model.Note

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, OracleTransaction), parameters)
                    Case DataProvider.ODBC
                        Dim parameters As OdbcParameter() = New OdbcParameter(4) {}
                        parameters(0) = New OdbcParameter("@TableID", OdbcType.Int, 4)
                        parameters(1) = New OdbcParameter("@TableName", OdbcType.VarChar, 60)
                        parameters(2) = New OdbcParameter("@TableDesc", OdbcType.VarChar, 100)
                        parameters(3) = New OdbcParameter("@TypeID", OdbcType.Int, 4)
                        parameters(4) = New OdbcParameter("@Note", OdbcType.VarChar, 200)

                        parameters(0).Value = model.TableID
                        parameters(1).Value = model.TableName
                        parameters(2).Value = model.TableDesc
                        parameters(3).Value = model.TypeID
                        parameters(4).Value = model.Note

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, OdbcTransaction), parameters)
                    ' No statement is built for an unknown provider, so irows stays 0 and the
                    ' method returns False without raising an error.
                    Case Else
                End Select
            End With

        Catch ex As Exception
            ' Exceptions from parameter building or execution are rethrown with the original kept
            ' as InnerException.
            Throw New Exception(ex.Message, ex)
        End Try
        ' IIf evaluates both arguments and returns Object, so CType turns it back into Boolean.
        ' For example, one inserted row gives irows = 1 and True; zero rows gives False.
        Return CType(IIf(irows > 0, True, False), Boolean)
    End Function

    ''' <summary>
    ''' Overwrites TableName, TableDesc, TypeID and Note for the row whose TableID matches the
    ''' model. Returns False when no row has that id, because the UPDATE then affects zero rows.
    ''' </summary>
    Public Function Update(ByVal model As TableInfo) As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim irows As Integer = 0
        Try
            With strSql
                If Me.ProviderType = DataProvider.OLEDB OrElse Me.ProviderType = DataProvider.ODBC Then
                    .Append("UPDATE TableInfo SET " & _
                              "TableName=?, " & _
                              "TableDesc=?, " & _
                              "TypeID=?, " & _
                              "Note=?" & _
                              " WHERE TableID=? ")
                Else
                    ' With @ names the order of the SET and WHERE clauses does not need to match
                    ' the array order below.
                    .Append("UPDATE TableInfo SET " & _
                              "TableName=@TableName, " & _
                              "TableDesc=@TableDesc, " & _
                              "TypeID=@TypeID, " & _
                              "Note=@Note" & _
                              " WHERE TableID=@TableID ")
                End If

                Select Case Me.ProviderType
                    ' SqlClient binds by name, so TableID can sit first in the array even though
                    ' the WHERE clause uses it last.
                    Case DataProvider.SqlClient
                        Dim parameters As SqlParameter() = New SqlParameter(4) {}
                        parameters(0) = New SqlParameter("@TableID", SqlDbType.Int, 4)
                        parameters(1) = New SqlParameter("@TableName", SqlDbType.VarChar, 60)
                        parameters(2) = New SqlParameter("@TableDesc", SqlDbType.VarChar, 100)
                        parameters(3) = New SqlParameter("@TypeID", SqlDbType.Int, 4)
                        parameters(4) = New SqlParameter("@Note", SqlDbType.VarChar, 200)

                        parameters(0).Value = model.TableID
                        parameters(1).Value = model.TableName
                        parameters(2).Value = model.TableDesc
                        parameters(3).Value = model.TypeID
                        parameters(4).Value = model.Note

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, SqlTransaction), parameters)
                    Case DataProvider.OLEDB
                        ' OLE DB binds parameters by position, not by name. This array therefore
                        ' follows the order of the ? marks in the statement: the four SET values
                        ' first, then TableID last for the WHERE clause. ODBC binds by position too
                        ' and lists them the same way; the other providers bind by their @ names,
                        ' which is why their arrays can list TableID first. If the column order in
                        ' the ? statement changes, reorder both arrays to match, or values land in
                        ' the wrong columns with no error.
                        Dim parameters As OleDbParameter() = New OleDbParameter(4) {}
                        parameters(0) = New OleDbParameter("@TableName", OleDbType.VarChar, 60)
                        parameters(1) = New OleDbParameter("@TableDesc", OleDbType.VarChar, 100)
                        parameters(2) = New OleDbParameter("@TypeID", OleDbType.Integer, 4)
                        parameters(3) = New OleDbParameter("@Note", OleDbType.VarChar, 200)
                        parameters(4) = New OleDbParameter("@TableID", OleDbType.Integer, 4)

                        parameters(0).Value = model.TableName
                        parameters(1).Value = model.TableDesc
                        parameters(2).Value = model.TypeID
                        parameters(3).Value = model.Note
                        parameters(4).Value = model.TableID

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, OleDbTransaction), parameters)
                    Case DataProvider.SQLITE
                        Dim parameters As SQLite.SQLiteParameter() = New SQLite.SQLiteParameter(4) {}
                        parameters(0) = New SQLite.SQLiteParameter("@TableID", DbType.Int32, 4)
                        parameters(1) = New SQLite.SQLiteParameter("@TableName", DbType.String, 60)
                        parameters(2) = New SQLite.SQLiteParameter("@TableDesc", DbType.String, 100)
                        parameters(3) = New SQLite.SQLiteParameter("@TypeID", DbType.Int32, 4)
                        parameters(4) = New SQLite.SQLiteParameter("@Note", DbType.String, 200)

                        parameters(0).Value = model.TableID
                        parameters(1).Value = model.TableName
                        parameters(2).Value = model.TableDesc
                        parameters(3).Value = model.TypeID
                        parameters(4).Value = model.Note

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, SQLite.SQLiteTransaction), parameters)
                    ' Oracle parameters keep the same @ names as the other named providers and
                    ' bind to the @ placeholders in the statement built above.
                    Case DataProvider.ORACLE
                        Dim parameters As OracleParameter() = New OracleParameter(4) {}
                        parameters(0) = New OracleParameter("@TableID", OracleType.Int32, 4)
                        parameters(1) = New OracleParameter("@TableName", OracleType.VarChar, 60)
                        parameters(2) = New OracleParameter("@TableDesc", OracleType.VarChar, 100)
                        parameters(3) = New OracleParameter("@TypeID", OracleType.Int32, 4)
                        parameters(4) = New OracleParameter("@Note", OracleType.VarChar, 200)

                        parameters(0).Value = model.TableID
                        parameters(1).Value = model.TableName
                        parameters(2).Value = model.TableDesc
                        parameters(3).Value = model.TypeID
                        parameters(4).Value = model.Note

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, OracleTransaction), parameters)
                    Case DataProvider.ODBC
                        Dim parameters As OdbcParameter() = New OdbcParameter(4) {}
                        parameters(0) = New OdbcParameter("@TableName", OdbcType.VarChar, 60)
                        parameters(1) = New OdbcParameter("@TableDesc", OdbcType.VarChar, 100)
                        parameters(2) = New OdbcParameter("@TypeID", OdbcType.Int, 4)
                        parameters(3) = New OdbcParameter("@Note", OdbcType.VarChar, 200)
                        parameters(4) = New OdbcParameter("@TableID", OdbcType.Int, 4)

                        parameters(0).Value = model.TableName
                        parameters(1).Value = model.TableDesc
                        parameters(2).Value = model.TypeID
                        parameters(3).Value = model.Note
                        parameters(4).Value = model.TableID

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, OdbcTransaction), parameters)
                    Case Else
                End Select
            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        ' As with Insert, True means at least one row changed and False covers both "no such
        ' TableID" and an unhandled provider.
        Return CType(IIf(irows > 0, True, False), Boolean)
    End Function

    ''' <summary>
    ''' Deletes the TableInfo row with the given id using a single parameter. Only TableInfo is
    ''' touched; ColumnInfo rows that point at that id are left as they are by this method.
    ''' </summary>
    Public Function Delete(ByVal intTableID As Integer) As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim irows As Integer = 0
        Try
            With strSql
                ' With only one placeholder, positional and named binding give the same result;
                ' the split is kept to match the rest of the class.
                If Me.ProviderType = DataProvider.OLEDB OrElse Me.ProviderType = DataProvider.ODBC Then
                    .Append("DELETE FROM TableInfo WHERE TableID=? ")
                Else
                    .Append("DELETE FROM TableInfo WHERE TableID=@TableID ")
                End If

                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim parameters As SqlParameter() = New SqlParameter(0) {}
                        parameters(0) = New SqlParameter("@TableID", SqlDbType.Int, 4)

                        parameters(0).Value = intTableID

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, SqlTransaction), parameters)
                    Case DataProvider.OLEDB
                        Dim parameters As OleDbParameter() = New OleDbParameter(0) {}
                        parameters(0) = New OleDbParameter("@TableID", OleDbType.Integer, 4)

                        parameters(0).Value = intTableID

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, OleDbTransaction), parameters)
                    Case DataProvider.SQLITE
                        Dim parameters As SQLite.SQLiteParameter() = New SQLite.SQLiteParameter(0) {}
                        parameters(0) = New SQLite.SQLiteParameter("@TableID", DbType.Int32, 4)

                        parameters(0).Value = intTableID

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, SQLite.SQLiteTransaction), parameters)
                    Case DataProvider.ORACLE
                        Dim parameters As OracleParameter() = New OracleParameter(0) {}
                        parameters(0) = New OracleParameter("@TableID", OracleType.Int32, 4)

                        parameters(0).Value = intTableID

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, OracleTransaction), parameters)
                    Case DataProvider.ODBC
                        Dim parameters As OdbcParameter() = New OdbcParameter(0) {}
                        parameters(0) = New OdbcParameter("@TableID", OdbcType.Int, 4)

                        parameters(0).Value = intTableID

                        irows = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, OdbcTransaction), parameters)
                    Case Else
                End Select
            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        ' Returns False when no row had that id, for example when it was already deleted.
        Return CType(IIf(irows > 0, True, False), Boolean)
    End Function

    ''' <summary>
    ''' Fills the caller's model from the row with the given id and returns True when a row was
    ''' found. ByRef lets the method create a TableInfo when the caller passes Nothing and hand it
    ''' back. When no row matches, the model is left as it was and the result is False.
    ''' </summary>
    Public Function GetByKey(ByRef model As TableInfo, ByVal intTableID As Integer) As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim blnResult As Boolean = False
        Dim IDR As IDataReader = Nothing
        Try
            With strSql
                If Me.ProviderType = DataProvider.OLEDB OrElse Me.ProviderType = DataProvider.ODBC Then
                    .Append("SELECT " & _
                                "TableInfo.TableID, TableInfo.TableName, TableInfo.TableDesc, " & _
                                "TableInfo.TypeID, TableInfo.Note, TableType.TypeName " & _
                                "FROM TableInfo ")
                    ' LEFT JOIN keeps the TableInfo row even when no TableType row matches its
                    ' TypeID. In that case TypeName comes back as DBNull.
                    .Append("LEFT JOIN TableType ON TableInfo.TypeID=TableType.TypeID ")
                    .Append("WHERE TableInfo.TableID=? ")
                Else
                    .Append("SELECT " & _
                                "TableInfo.TableID, TableInfo.TableName, TableInfo.TableDesc, " & _
                                "TableInfo.TypeID, TableInfo.Note, TableType.TypeName " & _
                                "FROM TableInfo ")
                    .Append("LEFT JOIN TableType ON TableInfo.TypeID=TableType.TypeID ")
                    .Append("WHERE TableInfo.TableID=@TableID ")
                End If

                ' Readers come from ExecuteIDateReader for every provider. Only the parameter
                ' class differs between branches.
                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim parameters As SqlParameter() = New SqlParameter(0) {}
                        parameters(0) = New SqlParameter("@TableID", SqlDbType.Int, 4)

                        parameters(0).Value = intTableID

                        IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                    Case DataProvider.OLEDB
                        Dim parameters As OleDbParameter() = New OleDbParameter(0) {}
                        parameters(0) = New OleDbParameter("@TableID", OleDbType.Integer, 4)

                        parameters(0).Value = intTableID

                        IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                    Case DataProvider.SQLITE
                        Dim parameters As SQLite.SQLiteParameter() = New SQLite.SQLiteParameter(0) {}
                        parameters(0) = New SQLite.SQLiteParameter("@TableID", DbType.Int32, 4)

                        parameters(0).Value = intTableID

                        IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                    Case DataProvider.ORACLE
                        Dim parameters As OracleParameter() = New OracleParameter(0) {}
                        parameters(0) = New OracleParameter("@TableID", OracleType.Int32, 4)

                        parameters(0).Value = intTableID

                        IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                    Case DataProvider.ODBC
                        Dim parameters As OdbcParameter() = New OdbcParameter(0) {}
                        parameters(0) = New OdbcParameter("@TableID", OdbcType.Int, 4)

                        parameters(0).Value = intTableID

                        IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                    Case Else
                End Select

                ' The Nothing check covers the unhandled-provider branch, which never assigns IDR.
                ' Only the first row returned is read.
                If Not IDR Is Nothing AndAlso IDR.Read Then
                    ' An existing model is reused and its fields are overwritten. A Nothing model
                    ' is replaced by a new TableInfo, which reaches the caller through ByRef.
                    If model Is Nothing Then
                        model = New TableInfo
                    End If
                    With model
                        .TableID = CInt(IDR("TableID"))
                        ' Text columns go through ToString, so a DBNull value (for example
                        ' TypeName from an unmatched LEFT JOIN) becomes an empty string. The
                        ' integer columns use CInt, which needs a real value.
                        .TableName = IDR("TableName").ToString
                        .TableDesc = IDR("TableDesc").ToString
                        .TypeID = CInt(IDR("TypeID"))
                        .TypeName = IDR("TypeName").ToString
                        .Note = IDR("Note").ToString
                    End With
                    ' Set only after every field has been copied, so an exception part way through
                    ' the copy leaves the result False.
                    blnResult = True
                End If
                ' Disposing here closes the reader before leaving the With block. Setting IDR to
                ' Nothing makes the Finally block do nothing on the success path.
                If Not IDR Is Nothing Then
                    IDR.Dispose()
                    IDR = Nothing
                End If
            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            ' Covers the exception path, where the reader may still be open when control leaves
            ' through the Catch.
            If Not IDR Is Nothing Then
                IDR.Dispose()
                IDR = Nothing
            End If
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Same query and mapping as the ByRef overload, but it always builds a new TableInfo. It
    ''' returns Nothing when no row matches, so callers test the result for Nothing instead of a
    ''' Boolean.
    ''' </summary>
    Public Function GetByKey(ByVal intTableID As Integer) As Model.TableInfo
        Dim strSql As New System.Text.StringBuilder
        Dim model As TableInfo = Nothing
        Dim IDR As IDataReader = Nothing
        Try
            With strSql
                If Me.ProviderType = DataProvider.OLEDB OrElse Me.ProviderType = DataProvider.ODBC Then
                    .Append("SELECT " & _
                                "TableInfo.TableID, TableInfo.TableName, TableInfo.TableDesc, " & _
                                "TableInfo.TypeID, TableInfo.Note, TableType.TypeName " & _
                                "FROM TableInfo ")
                    .Append("LEFT JOIN TableType ON TableInfo.TypeID=TableType.TypeID ")
                    .Append("WHERE TableInfo.TableID=? ")
                Else
                    .Append("SELECT " & _
                                "TableInfo.TableID, TableInfo.TableName, TableInfo.TableDesc, " & _
                                "TableInfo.TypeID, TableInfo.Note, TableType.TypeName " & _
                                "FROM TableInfo ")
                    .Append("LEFT JOIN TableType ON TableInfo.TypeID=TableType.TypeID ")
                    .Append("WHERE TableInfo.TableID=@TableID ")
                End If

                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim parameters As SqlParameter() = New SqlParameter(0) {}
                        parameters(0) = New SqlParameter("@TableID", SqlDbType.Int, 4)

                        parameters(0).Value = intTableID

                        IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                    Case DataProvider.OLEDB
                        Dim parameters As OleDbParameter() = New OleDbParameter(0) {}
                        parameters(0) = New OleDbParameter("@TableID", OleDbType.Integer, 4)

                        parameters(0).Value = intTableID

                        IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                    Case DataProvider.SQLITE
                        Dim parameters As SQLite.SQLiteParameter() = New SQLite.SQLiteParameter(0) {}
                        parameters(0) = New SQLite.SQLiteParameter("@TableID", DbType.Int32, 4)

                        parameters(0).Value = intTableID

                        IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                    Case DataProvider.ORACLE
                        Dim parameters As OracleParameter() = New OracleParameter(0) {}
                        parameters(0) = New OracleParameter("@TableID", OracleType.Int32, 4)

                        parameters(0).Value = intTableID

                        IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                    Case DataProvider.ODBC
                        Dim parameters As OdbcParameter() = New OdbcParameter(0) {}
                        parameters(0) = New OdbcParameter("@TableID", OdbcType.Int, 4)

                        parameters(0).Value = intTableID

                        IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                    Case Else
                End Select

                ' model is created only when a row is read. Without a row, or for an unhandled
                ' provider, it stays Nothing.
                If Not IDR Is Nothing AndAlso IDR.Read Then
                    model = New TableInfo
                    With model
                        .TableID = CInt(IDR("TableID"))
                        .TableName = IDR("TableName").ToString
                        .TableDesc = IDR("TableDesc").ToString
                        .TypeID = CInt(IDR("TypeID"))
                        .TypeName = IDR("TypeName").ToString
                        .Note = IDR("Note").ToString
                    End With
                End If
                If Not IDR Is Nothing Then
                    IDR.Dispose()
                    IDR = Nothing
                End If
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If Not IDR Is Nothing Then
                IDR.Dispose()
                IDR = Nothing
            End If
        End Try
        ' Nothing here means "not found"; errors are thrown instead of returned.
        Return model
    End Function

    ''' <summary>
    ''' Asks PellaDor's Exists with a COUNT(1) query for the id and returns its answer unchanged.
    ''' For an unhandled provider it returns False without querying.
    ''' </summary>
    Public Function ExistsTableID(ByVal intTableId As Integer) As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim blnResult As Boolean = False
        Try
            With strSql
                If Me.ProviderType = DataProvider.OLEDB OrElse Me.ProviderType = DataProvider.ODBC Then
                    .Append("SELECT COUNT(1) FROM TableInfo WHERE TableID=? ")
                Else
                    .Append("SELECT COUNT(1) FROM TableInfo WHERE TableID=@TableID ")
                End If

                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim parameters As SqlParameter() = New SqlParameter(0) {}
                        parameters(0) = New SqlParameter("@TableID", SqlDbType.Int, 4)

                        parameters(0).Value = intTableId
                        ' Exists takes only the SQL and parameters, with no command type or
                        ' transaction, unlike the ExecuteNonQuery calls above.
                        blnResult = YtData.Exists(strSql.ToString, parameters)
                    Case DataProvider.OLEDB
                        Dim parameters As OleDbParameter() = New OleDbParameter(0) {}
                        parameters(0) = New OleDbParameter("@TableID", OleDbType.Integer, 4)

                        parameters(0).Value = intTableId
                        blnResult = YtData.Exists(strSql.ToString, parameters)
                    Case DataProvider.SQLITE
                        Dim parameters As SQLite.SQLiteParameter() = New SQLite.SQLiteParameter(0) {}
                        parameters(0) = New SQLite.SQLiteParameter("@TableID", DbType.Int32, 4)

                        parameters(0).Value = intTableId
                        blnResult = YtData.Exists(strSql.ToString, parameters)
                    Case DataProvider.ORACLE
                        Dim parameters As OracleParameter() = New OracleParameter(0) {}
                        parameters(0) = New OracleParameter("@TableID", OracleType.Int32, 4)

                        parameters(0).Value = intTableId
                        blnResult = YtData.Exists(strSql.ToString, parameters)
                    Case DataProvider.ODBC
                        Dim parameters As OdbcParameter() = New OdbcParameter(0) {}
                        parameters(0) = New OdbcParameter("@TableID", OdbcType.Int, 4)

                        parameters(0).Value = intTableId
                        blnResult = YtData.Exists(strSql.ToString, parameters)
                    Case Else
                End Select
            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Checks whether any TableInfo row already uses the given name, for example before inserting a
    ''' new table.
    ''' </summary>
    Public Function ExistsTableName(ByVal strTableName As String) As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim blnResult As Boolean = False
        Try
            With strSql
                If Me.ProviderType = DataProvider.OLEDB OrElse Me.ProviderType = DataProvider.ODBC Then
                    ' Only the OLE DB and ODBC text limits the result to one row with TOP 1. The
                    ' named-parameter text returns every matching TableId, and the answer comes
                    ' from Exists in both cases.
                    .Append("SELECT TOP 1 TableId FROM TableInfo WHERE TableName=? ")
                Else
                    .Append("SELECT TableId FROM TableInfo WHERE TableName=@TableName ")
                End If

                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        ' A single name parameter with the same width (60) as TableName in Insert
                        ' and Update.
                        Dim parameter As SqlParameter() = New SqlParameter(0) {}
                        parameter(0) = New SqlParameter("@TableName", SqlDbType.VarChar, 60)
                        parameter(0).Value = strTableName

                        blnResult = YtData.Exists(strSql.ToString, parameter)
                    Case DataProvider.OLEDB
                        Dim parameter As OleDbParameter() = New OleDbParameter(0) {}
                        parameter(0) = New OleDbParameter("@TableName", OleDbType.VarChar, 60)
                        parameter(0).Value = strTableName

                        blnResult = YtData.Exists(strSql.ToString, parameter)
                    Case DataProvider.SQLITE
                        Dim parameter As SQLite.SQLiteParameter() = New SQLite.SQLiteParameter(0) {}
                        parameter(0) = New SQLite.SQLiteParameter("@TableName", DbType.String, 60)
                        parameter(0).Value = strTableName

                        blnResult = YtData.Exists(strSql.ToString, parameter)
                    Case DataProvider.ORACLE
                        Dim parameter As OracleParameter() = New OracleParameter(0) {}
                        parameter(0) = New OracleParameter("@TableName", OracleType.VarChar, 60)
                        parameter(0).Value = strTableName

                        blnResult = YtData.Exists(strSql.ToString, parameter)
                    Case DataProvider.ODBC
                        Dim parameter As OdbcParameter() = New OdbcParameter(0) {}
                        parameter(0) = New OdbcParameter("@TableName", OdbcType.VarChar, 60)
                        parameter(0).Value = strTableName

                        blnResult = YtData.Exists(strSql.ToString, parameter)
                    Case Else
                End Select
            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Same check, but it ignores the row whose TableId is passed. For example, renaming table 7 to
    ''' a name that only table 7 already has gives False, while a name used by table 9 gives True.
    ''' </summary>
    Public Function ExistsTableName(ByVal strTableName As String, _
                                    ByVal intTableId As Integer) As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim blnResult As Boolean = False
        Try
            With strSql
                If Me.ProviderType = DataProvider.OLEDB OrElse Me.ProviderType = DataProvider.ODBC Then
                    ' The positional order is name first, then id. The arrays below list TableName
                    ' then TableId to match.
                    .Append("SELECT TOP 1 TableId FROM TableInfo WHERE TableName=? AND TableId<>? ")
                Else
                    .Append("SELECT TableId FROM TableInfo WHERE TableName=@TableName AND TableId<>@TableId ")
                End If

                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        ' Two slots (upper bound 1). In the named branches the array order does
                        ' not matter; in the OLE DB and ODBC branches it must match the order of
                        ' the ? marks.
                        Dim parameters As SqlParameter() = New SqlParameter(1) {}
                        parameters(0) = New SqlParameter("@TableName", SqlDbType.VarChar, 60)
                        parameters(1) = New SqlParameter("@TableID", SqlDbType.Int, 4)

                        parameters(0).Value = strTableName
                        parameters(1).Value = intTableId
                        blnResult = YtData.Exists(strSql.ToString, parameters)
                    Case DataProvider.OLEDB
                        Dim parameters As OleDbParameter() = New OleDbParameter(1) {}
                        parameters(0) = New OleDbParameter("@TableName", OleDbType.VarChar, 60)
                        parameters(1) = New OleDbParameter("@TableID", OleDbType.Integer, 4)

                        parameters(0).Value = strTableName
                        parameters(1).Value = intTableId
                        blnResult = YtData.Exists(strSql.ToString, parameters)
                    Case DataProvider.SQLITE
                        Dim parameters As SQLite.SQLiteParameter() = New SQLite.SQLiteParameter(1) {}
                        parameters(0) = New SQLite.SQLiteParameter("@TableName", DbType.String, 60)
                        parameters(1) = New SQLite.SQLiteParameter("@TableID", DbType.Int32, 4)

                        parameters(0).Value = strTableName
                        parameters(1).Value = intTableId
                        blnResult = YtData.Exists(strSql.ToString, parameters)
                    Case DataProvider.ORACLE
                        Dim parameters As OracleParameter() = New OracleParameter(1) {}
                        parameters(0) = New OracleParameter("@TableName", OracleType.VarChar, 60)
                        parameters(1) = New OracleParameter("@TableID", OracleType.Int32, 4)

                        parameters(0).Value = strTableName
                        parameters(1).Value = intTableId
                        blnResult = YtData.Exists(strSql.ToString, parameters)
                    Case DataProvider.ODBC
                        Dim parameters As OdbcParameter() = New OdbcParameter(1) {}
                        parameters(0) = New OdbcParameter("@TableName", OdbcType.VarChar, 60)
                        parameters(1) = New OdbcParameter("@TableID", OdbcType.Int, 4)

                        parameters(0).Value = strTableName
                        parameters(1).Value = intTableId
                        blnResult = YtData.Exists(strSql.ToString, parameters)
                    Case Else
                End Select
            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Loads every TableInfo row, with TypeName from TableType, into the named DataTable of Ds.
    ''' There are no parameters, so one SQL text serves every provider.
    ''' </summary>
    Public Sub Fill(ByVal Ds As DataSet, _
                    ByVal strTableName As String, _
                    Optional ByVal blnClearBuffer As Boolean = False)
        Dim strSql As New System.Text.StringBuilder
        Try
            With strSql
                .Append("SELECT " & _
                            "TableInfo.TableID, TableInfo.TableName, TableInfo.TableDesc, " & _
                            "TableInfo.TypeID, TableInfo.Note, TableType.TypeName " & _
                            "FROM TableInfo ")
                .Append("LEFT JOIN TableType ON TableInfo.TypeID=TableType.TypeID ")
                ' The flag is set on the shared executor before each fill, so every call sets it
                ' explicitly and none inherits the previous call's value.
                YtData.ClearBeforeFill = blnClearBuffer
                YtData.FillDataset(Ds, strTableName, strSql.ToString)
                ' TableID becomes the primary key, so callers can look rows up with Rows.Find. The
                ' key is only set when the fill produced or kept a table with this name.
                If Ds.Tables.Contains(strTableName) Then
                    Dim PK(0) As DataColumn
                    PK(0) = Ds.Tables(strTableName).Columns("TableID")
                    Ds.Tables(strTableName).PrimaryKey = PK
                End If
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Same as the other Fill, but strWhere is appended after WHERE as given, with no parameters
    ''' and no quoting. It must be a complete condition in the target database's SQL, using
    ''' TableInfo or TableType column names.
    ''' </summary>
    Public Sub Fill(ByVal Ds As DataSet, _
                  ByVal strTableName As String, _
                  ByVal strWhere As String, _
                  Optional ByVal blnClearBuffer As Boolean = False)
        Dim strSql As New System.Text.StringBuilder
        Try
            With strSql
                .Append("SELECT " & _
                            "TableInfo.TableID, TableInfo.TableName, TableInfo.TableDesc, " & _
                            "TableInfo.TypeID, TableInfo.Note, TableType.TypeName " & _
                            "FROM TableInfo ")
                .Append("LEFT JOIN TableType ON TableInfo.TypeID=TableType.TypeID ")
                ' Nothing or an empty string adds no WHERE clause, which gives the same result as
                ' the overload without a filter.
                If Not strWhere Is Nothing AndAlso strWhere.Length > 0 Then
                    .Append("WHERE ")
                    .Append(strWhere)
                End If
                YtData.ClearBeforeFill = blnClearBuffer
                YtData.FillDataset(Ds, strTableName, strSql.ToString)
                If Ds.Tables.Contains(strTableName) Then
                    Dim PK(0) As DataColumn
                    PK(0) = Ds.Tables(strTableName).Columns("TableID")
                    Ds.Tables(strTableName).PrimaryKey = PK
                End If
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Loads the column definitions of one table into the named DataTable of Ds. Each row joins in
    ''' the owning table's name, description and type, and the data type's name. Returns True when
    ''' Ds contains that table afterwards and sets ColumnId as its primary key.
    ''' </summary>
    Public Function GetColumns(ByVal Ds As DataSet, _
                               ByVal strTableName As String, _
                               ByVal intTableId As Integer, _
                               Optional ByVal blnClearBuffer As Boolean = False) As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim blnResult As Boolean = False
        Try
            With strSql
                ' Both TableType and DataType have a TypeName column. Aliasing the DataType one as
                ' DataTypeName keeps the two apart in the result, so TypeName refers to the table
                ' type.
                .Append("SELECT a.ColumnId, a.ColumnName, a.ColumnDesc, a.DataType, d.TypeName AS DataTypeName, a.DataLen, a.DataPLen, a.DataDecLen, ")
                .Append("a.IsIdentity, a.IdStart, a.StepLen, a.IsKey, a.IsFKey, a.ForeignColumn, a.ForeignTable, a.TableId, a.IsIndex, a.IsUnIQue, ")
                .Append("a.DefaultValue, a.AllowNull, a.Note, b.TableName, b.TableDesc, b.TypeID, c.TypeName FROM ColumnInfo a ")
                .Append("LEFT JOIN TableInfo b ON a.TableId=b.TableId ")
                .Append("LEFT JOIN TableType c ON b.TypeId=c.TypeId ")
                .Append("LEFT JOIN DataType d ON a.DataType=d.RecordId ")
                ' The placeholder is ? for OLE DB and ODBC and a named @TableId for the others,
                ' matching the single parameter built below.
                If Me.ProviderType = DataProvider.OLEDB OrElse Me.ProviderType = DataProvider.ODBC Then
                    .Append("WHERE a.TableId=? ")
                Else
                    .Append("WHERE a.TableId=@TableId ")
                End If

                ' Set on the shared executor before the provider branch, so it applies to
                ' whichever FillDataset overload runs below.
                YtData.ClearBeforeFill = blnClearBuffer
                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim parameters As SqlParameter() = New SqlParameter(0) {}
                        parameters(0) = New SqlParameter("@TableID", SqlDbType.Int, 4)

                        parameters(0).Value = intTableId
                        ' This FillDataset overload takes a command type and the parameter array,
                        ' unlike the unparameterised call in Fill.
                        YtData.FillDataset(Ds, strTableName, strSql.ToString, CommandType.Text, parameters)
                    Case DataProvider.OLEDB
                        Dim parameters As OleDbParameter() = New OleDbParameter(0) {}
                        parameters(0) = New OleDbParameter("@TableId", OleDbType.Integer, 4)

                        parameters(0).Value = intTableId
                        YtData.FillDataset(Ds, strTableName, strSql.ToString, CommandType.Text, parameters)
                    Case DataProvider.SQLITE
                        Dim parameters As SQLite.SQLiteParameter() = New SQLite.SQLiteParameter(0) {}
                        parameters(0) = New SQLite.SQLiteParameter("@TableId", DbType.Int32, 4)

                        parameters(0).Value = intTableId
                        YtData.FillDataset(Ds, strTableName, strSql.ToString, CommandType.Text, parameters)
                    Case DataProvider.ORACLE
                        Dim parameters As OracleParameter() = New OracleParameter(0) {}
                        parameters(0) = New OracleParameter("@TableId", OracleType.Int32, 4)

                        parameters(0).Value = intTableId
                        YtData.FillDataset(Ds, strTableName, strSql.ToString, CommandType.Text, parameters)
                    Case DataProvider.ODBC
                        Dim parameters As OdbcParameter() = New OdbcParameter(0) {}
                        parameters(0) = New OdbcParameter("@TableId", OdbcType.Int, 4)

                        parameters(0).Value = intTableId
                        YtData.FillDataset(Ds, strTableName, strSql.ToString, CommandType.Text, parameters)
                    Case Else
                End Select

                ' True only reflects that the table exists in Ds. A table left from an earlier
                ' fill with the same name also counts, even if this call loaded nothing.
                If Ds.Tables.Contains(strTableName) Then
                    blnResult = True
                    Dim PK(0) As DataColumn
                    ' ColumnId is the key of the loaded column rows, so Rows.Find on this table
                    ' works by column id.
                    PK(0) = Ds.Tables(strTableName).Columns("ColumnId")
                    Ds.Tables(strTableName).PrimaryKey = PK
                End If
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return blnResult
    End Function

    ''' <summary>
    ''' Reads the same joined column query as the DataSet overload into a list of ColumnInfo
    ''' objects, one per row, in reader order. An id with no columns returns an empty list rather
    ''' than Nothing.
    ''' </summary>
    Public Function GetColumns(ByVal intTableId As Integer) As List(Of ColumnInfo)
        Dim ListModel As New List(Of ColumnInfo)
        Dim model As ColumnInfo = Nothing
        Dim IDR As IDataReader = Nothing
        Dim strSql As New System.Text.StringBuilder
        Try
            With strSql
                ' The SQL text matches the DataSet overload. Change both together so the two
                ' GetColumns methods return the same columns.
                .Append("SELECT a.ColumnId, a.ColumnName, a.ColumnDesc, a.DataType, d.TypeName AS DataTypeName, a.DataLen, a.DataPLen, a.DataDecLen, ")
                .Append("a.IsIdentity, a.IdStart, a.StepLen, a.IsKey, a.IsFKey, a.ForeignColumn, a.ForeignTable, a.TableId, a.IsIndex, a.IsUnIQue, ")
                .Append("a.DefaultValue, a.AllowNull, a.Note, b.TableName, b.TableDesc, b.TypeID, c.TypeName FROM ColumnInfo a ")
                .Append("LEFT JOIN TableInfo b ON a.TableId=b.TableId ")
                .Append("LEFT JOIN TableType c ON b.TypeId=c.TypeId ")
                .Append("LEFT JOIN DataType d ON a.DataType=d.RecordId ")
                If Me.ProviderType = DataProvider.OLEDB OrElse Me.ProviderType = DataProvider.ODBC Then
                    .Append("WHERE a.TableId=? ")
                Else
                    .Append("WHERE a.TableId=@TableId ")
                End If
            End With

            ' Unlike the other reader methods, this Select Case sits outside the With block,
            ' because only the SQL text is built on the StringBuilder.
            Select Case Me.ProviderType
                Case DataProvider.SqlClient
                    Dim parameters As SqlParameter() = New SqlParameter(0) {}
                    parameters(0) = New SqlParameter("@TableID", SqlDbType.Int, 4)

                    parameters(0).Value = intTableId
                    IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                Case DataProvider.OLEDB
                    Dim parameters As OleDbParameter() = New OleDbParameter(0) {}
                    parameters(0) = New OleDbParameter("@TableId", OleDbType.Integer, 4)

                    parameters(0).Value = intTableId
                    IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                Case DataProvider.SQLITE
                    Dim parameters As SQLite.SQLiteParameter() = New SQLite.SQLiteParameter(0) {}
                    parameters(0) = New SQLite.SQLiteParameter("@TableId", DbType.Int32, 4)

                    parameters(0).Value = intTableId
                    IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                Case DataProvider.ORACLE
                    Dim parameters As OracleParameter() = New OracleParameter(0) {}
                    parameters(0) = New OracleParameter("@TableId", OracleType.Int32, 4)

                    parameters(0).Value = intTableId
                    IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                Case DataProvider.ODBC
                    Dim parameters As OdbcParameter() = New OdbcParameter(0) {}
                    parameters(0) = New OdbcParameter("@TableId", OdbcType.Int, 4)

                    parameters(0).Value = intTableId
                    IDR = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                Case Else
            End Select

            ' Every row becomes a new ColumnInfo, so the list never shares one object between
            ' rows.
            While IDR.Read
                model = New ColumnInfo
                With model
                    ' CType casts straight from the reader value, so each column read here must
                    ' hold a non-null value of the matching type. DBNull raises an exception,
                    ' which is rethrown.
                    .ColumnId = CType(IDR("ColumnId"), Integer)
                    .ColumnName = CType(IDR("ColumnName"), String)
                    .ColumnDesc = CType(IDR("ColumnDesc"), String)
                    .DataType = CType(IDR("DataType"), String)
                    .DataTypeName = CType(IDR("DataTypeName"), String)
                    .DataLen = CType(IDR("DataLen"), Integer)
                    .DataPLen = CType(IDR("DataPLen"), Integer)
                    .DataDecLen = CType(IDR("DataDecLen"), Integer)
                    .IsIdentity = CType(IDR("IsIdentity"), Boolean)
                    .IdStart = CType(IDR("IdStart"), Integer)
                    .StepLen = CType(IDR("StepLen"), Integer)
                    .IsKey = CType(IDR("IsKey"), Boolean)
                    .IsFKey = CType(IDR("IsFKey"), Boolean)
                    .ForeignColumn = CType(IDR("ForeignColumn"), Integer)
                    .ForeignTable = CType(IDR("ForeignTable"), Integer)
                    .IsIndex = CType(IDR("IsIndex"), Boolean)
                    ' Set to False for every record loaded here; no column is read for it.
                    .IsNew = False
                    .IsUnIQue = CType(IDR("IsUnIQue"), Boolean)
                    .Note = CType(IDR("Note"), String)
                    .TableId = CType(IDR("TableId"), Integer)
                    .DefaultValue = CType(IDR("DefaultValue"), String)
                    .AllowNull = CType(IDR("AllowNull"), Boolean)
                End With
                ListModel.Add(model)
            End While
        Catch ex As Exception
            ' The Throw follows straight after, so the caller never receives this Nothing; it only
            ' clears the local before leaving.
            ListModel = Nothing
            Throw New Exception(ex.Message, ex)
        Finally
            ' The reader is released in every case, after a full read or after an exception from
            ' the query or a cast.
            If Not IDR Is Nothing Then
                IDR.Dispose()
                IDR = Nothing
            End If
        End Try
        ' Returns the filled list. Each ColumnInfo holds only ColumnInfo fields, even though the
        ' query also returns the owning table's name, description and type.
        Return ListModel
    End Function

End Class
End Namespace
