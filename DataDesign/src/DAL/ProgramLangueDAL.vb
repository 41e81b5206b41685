' Maps rows of the ProgramLangue table (RecordId, LangueName, Note) to and from ProgramLangue
' model objects and DataSet tables. Either constructor builds one PellaDor from a connection
' string, database type and provider, and every query method sends its SQL through that shared
' YtData instance. Insert, Update, Delete and both GetByKey overloads use fixed parameterized SQL,
' while the Fill overloads load the whole table or a filtered part into a caller's DataSet and
' then key it on RecordId. Each method catches any exception and throws a new Exception with the
' same message, keeping the original as InnerException.
Imports DataDesign.Model
Imports System.Data.SqlClient
Imports System.Text
Imports RenviRen.Common

Namespace DAL
Public Class ProgramLangueDAL
        
    ''' <summary>
    ''' Stays Nothing until a constructor assigns it; both constructors always do.
    ''' </summary>
    Private _ProviderType As DataProvider = Nothing   
    Public ReadOnly Property ProviderType() As DataProvider
        Get        
            Return _ProviderType
        End Get
    End Property
    
    ''' <summary>
    ''' The SQLServer2000 default is always replaced, because both constructors overwrite it.
    ''' </summary>
    Private _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000
    Public ReadOnly Property DataType() As DataTypeEnum
        Get
            Return _DataType
        End Get
    End Property      
   
    ''' <summary>
    ''' Created by the constructors and used by every query method. Replacing it through the setter
    ''' redirects all later calls, but DataType and ProviderType keep their constructor values.
    ''' </summary>
    Private _YtData As PellaDor
    Public Property YtData() As PellaDor
        Get
            Return _YtData
        End Get
        Set(value As PellaDor)
            _YtData = value
        End Set
    End Property

    ''' <summary>
    ''' Stores the type and provider for the read-only properties and builds the PellaDor that
    ''' every method uses.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String, ByVal emDataType As DataTypeEnum, ByVal emDataProvider As DataProvider)
        Me._DataType = emDataType
        Me._ProviderType = emDataProvider
        _YtData = New PellaDor(strConnectionString, emDataType, emDataProvider)
    End Sub

    ''' <summary>
    ''' Does the same as the first constructor, taking the connection string, type and provider from
    ''' one ServerDataInfo value.
    ''' </summary>
    Public Sub New(ByVal struServerDataInfo As ServerDataInfo)
        Me._DataType = struServerDataInfo.DataType
        Me._ProviderType = struServerDataInfo.ProviderType
        _YtData = New PellaDor(struServerDataInfo.ConnectString, struServerDataInfo.DataType, struServerDataInfo.ProviderType)
    End Sub

    #Region "  Insert  "

    ''' <summary>
    ''' 增加一条记录
    ''' </summary>
    Public Function Insert(ByVal model As ProgramLangue) As Boolean

        Dim strSql As New StringBuilder

        Try
            With strSql
                .Append("INSERT INTO ProgramLangue(")

                .Append("LangueName,")
                .Append("Note")
                .Append(") ")

                .Append("VALUES (@LangueName,@Note)")
                ' Sending the identity query in the same batch as the INSERT lets one scalar call
                ' return the new row's key.
                .Append(";SELECT @@IDENTITY")
        
        
                Dim params() As SqlParameter = {
                        New SqlClient.SqlParameter("@LangueName",SqlDbType.VarChar,30),
                        New SqlClient.SqlParameter("@Note",SqlDbType.VarChar,100)}
                params(0).Value = model.LangueName
                params(1).Value = model.Note


                ' The scalar result is written straight into the caller's model, so after a
                ' successful insert the passed object carries its new RecordId.
                model.RecordId = YtData.ExecuteScalar(strSql.ToString(), CommandType.Text, Nothing, params)
                ' Success is judged only by the returned key, for example a new identity of 7
                ' gives True and a key of 0 gives False.
                Insert = IIf(model.RecordId > 0, True, False)

            End With
        Catch ex As Exception
            ' The message is kept the same and the original exception becomes InnerException, so
            ' callers only ever receive the general Exception type.
            Throw New Exception(ex.Message, ex)
        End Try

    End Function

    #End Region

    #Region "  Update  "


    ''' <summary>
    ''' 更新一条记录
    ''' </summary>
    Public Function Update(ByVal model As ProgramLangue) As Boolean

        Dim strSql As New StringBuilder
        Dim rowCount As Integer = 0

        Try
            With strSql
                .Append("UPDATE ProgramLangue SET ")
                .Append("LangueName=@LangueName,")
                .Append("Note=@Note")
                .Append(" WHERE ")

                .Append(" RecordId=@RecordId ")
                Dim params() As SqlParameter = {
                        New SqlClient.SqlParameter("@RecordId",SqlDbType.Int,4),
                        New SqlClient.SqlParameter("@LangueName",SqlDbType.VarChar,30),
                        New SqlClient.SqlParameter("@Note",SqlDbType.VarChar,100)}
                params(0).Value = model.RecordId
                params(1).Value = model.LangueName
                params(2).Value = model.Note

                ' RecordId selects the row, while LangueName and Note are overwritten from the
                ' model.
                rowCount = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, params)
                ' The result is True when at least one row changed; an id that matches no row
                ' gives 0 rows and False, not an exception.
                Update = IIf(rowCount > 0, True, False)

            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

    End Function


    #End Region

    #Region "  Delete  "

    ''' <summary>
    ''' 删除一条记录
    ''' </summary>
    Public Function Delete(ByVal intRecordId As Integer) As Boolean

        Dim strSql As New StringBuilder
        Dim rowCount As Integer = 0

        Try
            With strSql
                .Append("DELETE FROM ProgramLangue")
                .Append(" WHERE ")

                .Append(" RecordId=@RecordId ")

                Dim params() As SqlParameter = {
                        New SqlClient.SqlParameter("@RecordId",SqlDbType.Int,4)}
                params(0).Value = intRecordId

                rowCount = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, params)
                ' As with Update, a missing RecordId returns False rather than throwing.
                Delete = IIf(rowCount > 0, True, False)

            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

    End Function


    #End Region

    #Region "  GetByKey  "

    ''' <summary>
    ''' 返回一个实体对象数据
    ''' </summary>
    Public Function GetByKey(ByRef model As ProgramLangue,ByVal intRecordId As Integer) As  Boolean

        Dim strSql As New StringBuilder
        ' Stays False, and model is left untouched, unless a row is read.
        GetByKey = False
        Dim Dr As IDataReader = Nothing
        Try
            With strSql

                .Append("SELECT RecordId,LangueName,Note FROM ProgramLangue")
                .Append(" WHERE ")
                .Append(" RecordId=@RecordId ")
                Dim params() As SqlParameter = {
                            New SqlClient.SqlParameter("@RecordId",SqlDbType.Int,4)}
                params(0).Value = intRecordId

                Dr = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, params)
                If Not Dr Is Nothing AndAlso Dr.Read Then

                    ' Because model is ByRef, a caller who passes Nothing gets a newly created
                    ' object back; an existing object is filled in place instead.
                    If model Is Nothing Then model = New ProgramLangue
                
                    With model
                        .RecordId = CInt(Dr("RecordId"))
                        .LangueName = CStr(Dr("LangueName"))
                        .Note = CStr(Dr("Note"))

                        GetByKey = True
                    End With
                End If
                ' Disposing and clearing the reader on the normal path means the Finally block
                ' skips it, so it is released exactly once. The Finally block also covers the case
                ' where reading or conversion throws.
                If Not Dr Is Nothing Then
                    Dr.Dispose()
                    Dr = Nothing
                End If
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If Not Dr Is Nothing Then
                Dr.Dispose()
                Dr = Nothing
            End If
        End Try

    End Function

    ''' <summary>
    ''' 返回一个实体对象数据
    ''' </summary>
    Public Function GetByKey(ByVal intRecordId As Integer) As ProgramLangue

        Dim strSql As New StringBuilder
        ' Returns Nothing when no row has this RecordId. This overload always builds a new object,
        ' unlike the ByRef overload, which can fill one the caller already owns.
        GetByKey = Nothing
        Dim Dr As IDataReader = Nothing
        Try
            With strSql

                .Append("SELECT RecordId,LangueName,Note FROM ProgramLangue")
                .Append(" WHERE ")
                .Append(" RecordId=@RecordId ")
                Dim params() As SqlParameter = {
                            New SqlClient.SqlParameter("@RecordId",SqlDbType.Int,4)}
                params(0).Value = intRecordId

                Dr = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, params)
                If Not Dr Is Nothing AndAlso Dr.Read Then

                    GetByKey = New ProgramLangue
                
                    With GetByKey
                        .RecordId = CInt(Dr("RecordId"))
                        .LangueName = CStr(Dr("LangueName"))
                        .Note = CStr(Dr("Note"))

                    End With
                End If
                If Not Dr Is Nothing Then
                    Dr.Dispose()
                    Dr = Nothing
                End If
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If Not Dr Is Nothing Then
                Dr.Dispose()
                Dr = Nothing
            End If
        End Try

    End Function

    #End Region

    #Region "  Fill  "

    ''' <summary>
    ''' 返回数据集。blnClearBuffer值为TRUE时，追加数据时清空之前的数据
    ''' </summary>
    Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, Optional blnClearBuffer As Boolean = False)

        Dim strSql As New StringBuilder
        Try

            With strSql
                .Append("SELECT RecordId,LangueName,Note FROM ProgramLangue ")

                ' The flag is set on the shared YtData before every fill, so each call uses its
                ' own blnClearBuffer value and not one left over from an earlier call.
                YtData.ClearBeforeFill = blnClearBuffer
                YtData.FillDataset(Ds, strTableName, strSql.ToString)
                ' The table may not exist if the fill produced nothing. When it does exist,
                ' RecordId is set as its primary key, so rows can then be found with Rows.Find by
                ' id.
                If Ds.Tables.Contains(strTableName) Then
                    Dim Key(1) as DataColumn
                    Key(0) = Ds.Tables(strTableName).Columns("RecordId")
                    Ds.Tables(strTableName).PrimaryKey = Key
                End If
            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' 返回数据集,追加一个WHERE条件。blnClearBuffer值为TRUE时，追加数据时清空之前的数据
    ''' </summary>
    Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, ByVal strWhere As String, Optional blnClearBuffer As Boolean = False)
        Dim strSql As New StringBuilder
        Try

            With strSql

                .Append("SELECT RecordId,LangueName,Note FROM ProgramLangue ")
                ' strWhere is added to the SQL as written after "WHERE ", so it must be a complete
                ' condition without the keyword, for example "LangueName='VB'". Nothing or an
                ' empty string loads every row.
                If Not strWhere Is Nothing AndAlso strWhere.Length > 0 Then
                    .Append("WHERE ")
                    .Append(strWhere)
                End If
                ' Sharing YtData means this flag and the fill below act on the same object that
                ' the other methods use.
                YtData.ClearBeforeFill = blnClearBuffer
                YtData.FillDataset(Ds, strTableName, strSql.ToString())
                If Ds.Tables.Contains(strTableName) Then
                    Dim Key(1) as DataColumn
                    Key(0) = Ds.Tables(strTableName).Columns("RecordId")
                    Ds.Tables(strTableName).PrimaryKey = Key
                End If
            End With
        Catch ex As Exception
            ' Errors in the filter text show up here as a database exception, wrapped in the same
            ' way as in the other methods.
            Throw New Exception(ex.Message, ex)
        End Try

    End Sub

    #End Region

End Class
End Namespace
