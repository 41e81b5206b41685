Imports System.Text
Imports System.Data
Imports System.Data.SqlClient
Imports Microsoft.VisualBasic
Imports RenviRen.Common

Namespace DAL
    
    Public Class DataTypeListDAL
        
#Region "私有变量"
        
        ''' <summary>
        ''' Both constructors overwrite this default and the one below, so the initial values never
        ''' survive construction.
        ''' </summary>
        Private _ProviderType As DataProvider = DataProvider.SqlClient
        
        Private _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000
        
        ''' <summary>
        ''' Kept apart from YtData because NewId builds its own IDClass from this string plus
        ''' DataType and ProviderType, and does not go through YtData.
        ''' </summary>
        Private _ConnectionString As String
        ''' <summary>
        ''' Every query method runs through this one helper, which is created in the constructor, so
        ''' the methods share its state, such as ClearBeforeFill.
        ''' </summary>
        Private _YtData As PellaDor
#End Region
        
#Region "属性"
        
        Public ReadOnly Property ProviderType() As DataProvider
            Get
                
                Return _ProviderType
            End Get
        End Property
        
        Public ReadOnly Property DataType() As DataTypeEnum
            Get
                
                Return _DataType
            End Get
        End Property
        
        ''' <summary>
        ''' The setter is public, so assigning another PellaDor redirects Insert, Update, Delete,
        ''' GetByKey, Fill and ExistsRecord. NewId keeps using the connection values captured at
        ''' construction.
        ''' </summary>
        Public Property YtData() As PellaDor
            Get
                
                Return _YtData
            End Get
            Set
                
                _YtData = value
            End Set
        End Property
#End Region
        
#Region "构造函数"
        
        ''' <summary>
        ''' Stores the three connection settings and builds the shared PellaDor from the same
        ''' values, so the properties and YtData agree until YtData is replaced.
        ''' </summary>
        Public Sub New(ByVal strConnectionString As String, ByVal emDataType As DataTypeEnum, ByVal emDataProvider As DataProvider)
            MyBase.New
            Me._DataType = emDataType
            Me._ProviderType = emDataProvider
            _ConnectionString = strConnectionString
            Me.YtData = New PellaDor(strConnectionString, emDataType, emDataProvider)
        End Sub
        
        ''' <summary>
        ''' Same as the other constructor, but it reads the connection string, database type and
        ''' provider from one ServerDataInfo value.
        ''' </summary>
        Public Sub New(ByVal struServerDataInfo As ServerDataInfo)
            MyBase.New
            Me._DataType = struServerDataInfo.DataType
            Me._ProviderType = struServerDataInfo.ProviderType
            _ConnectionString = struServerDataInfo.ConnectString
            Me.YtData = New PellaDor(struServerDataInfo.ConnectString, struServerDataInfo.DataType, struServerDataInfo.ProviderType)
        End Sub
#End Region
        
#Region "Id生成器32"
        
        '---------------------------------------------------------------
        '生成新的Id
        Public Function NewId() As Int32
            ' The -1 is replaced by GetMaxID's result on success. If GetMaxID throws, the
            ' exception propagates, so -1 is never returned for a failure.
            Dim theNewId As Int32 = -1
            ' The key name and the number 5 are passed to IDClass unchanged. The id it produces
            ' comes from its own connection, built from the fields rather than from YtData.
            Dim theId As IDClass = New IDClass("DataTypeListId", 5, _ConnectionString, Me.DataType, Me.ProviderType)
            Try 
                theNewId = theId.GetMaxID
            Catch ex As Exception
                ' Like every catch in this class, this rethrows a plain Exception with the same
                ' message and keeps the original as InnerException, so callers must inspect
                ' InnerException to see the underlying error type.
                Throw New Exception(ex.Message, ex)
            Finally
                theId = Nothing
            End Try
            Return theNewId
        End Function
#End Region
        
#Region "插入数据"
        
        ''' <summary>
        ''' Writes one row from the model's fields and returns True when the database reports at
        ''' least one affected row.
        ''' </summary>
        Public Function Insert(ByVal model As DataTypeList) As Boolean
            Dim strSql As StringBuilder = New StringBuilder
            Dim rowsAffected As Int32 = 0
            Try 
                ' RecordId is not in the column list, so model.RecordId is ignored here and the
                ' new row's key is not set by this method.
                strSql.Append("INSERT INTO DataTypeList(LangueId,DataTypeId,LangueType,ProviderType,ProviderId) ")
                strSql.Append("VALUES (@LangueId,@DataTypeId,@LangueType,@ProviderType,@ProviderId) ")
                ' The array is built with SqlParameter objects whatever ProviderType holds. The
                ' indexes assigned below must follow this declaration order, or values land in the
                ' wrong named parameters.
                Dim parameters() As SqlParameter = New SqlParameter(4) {New SqlParameter("@LangueId", SqlDbType.Int, 4), New SqlParameter("@DataTypeId", SqlDbType.Int, 4), New SqlParameter("@LangueType", SqlDbType.VarChar, 60), New SqlParameter("@ProviderType", SqlDbType.VarChar, 60), New SqlParameter("@ProviderId", SqlDbType.Int, 4)}
                parameters(0).Value = model.LangueId
                parameters(1).Value = model.DataTypeId
                parameters(2).Value = model.LangueType
                parameters(3).Value = model.ProviderType
                parameters(4).Value = model.ProviderId
                rowsAffected = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, Nothing, parameters)
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try
            ' For example, a successful insert reports 1 row, which gives True. IIf returns
            ' Object, which is converted to the Boolean return type.
            Return Iif(rowsAffected > 0, True, False)
        End Function
#End Region
        
#Region "更新数据"
        
        ''' <summary>
        ''' Overwrites every data column of the row whose RecordId equals model.RecordId. If no row
        ''' has that key, nothing changes and the result is False.
        ''' </summary>
        Public Function Update(ByVal model As DataTypeList) As Boolean
            Dim strSql As StringBuilder = New StringBuilder
            Dim rowsAffected As Int32 = 0
            Try 
                strSql.Append("UPDATE DataTypeList SET " & _
                    "LangueId=@LangueId," & _
                    "DataTypeId=@DataTypeId," & _
                    "LangueType=@LangueType," & _
                    "ProviderType=@ProviderType," & _
                    "ProviderId=@ProviderId " & _
                    "WHERE " & _
                    " RecordId=@RecordId ")
                ' @RecordId comes first in this array even though it comes last in the SQL.
                ' Binding is by name, so only the index-to-value pairing below has to match this
                ' array.
                Dim parameters() As SqlParameter = New SqlParameter(5) {New SqlParameter("@RecordId", SqlDbType.Int, 4), New SqlParameter("@LangueId", SqlDbType.Int, 4), New SqlParameter("@DataTypeId", SqlDbType.Int, 4), New SqlParameter("@LangueType", SqlDbType.VarChar, 60), New SqlParameter("@ProviderType", SqlDbType.VarChar, 60), New SqlParameter("@ProviderId", SqlDbType.Int, 4)}
                parameters(0).Value = model.RecordId
                parameters(1).Value = model.LangueId
                parameters(2).Value = model.DataTypeId
                parameters(3).Value = model.LangueType
                parameters(4).Value = model.ProviderType
                parameters(5).Value = model.ProviderId
                rowsAffected = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, Nothing, parameters)
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try
            Return Iif(rowsAffected > 0, True, False)
        End Function
#End Region
        
#Region "删除记录"
        
        ''' <summary>
        ''' Removes the row with the given key. A key that matches nothing gives 0 affected rows and
        ''' returns False instead of raising an error.
        ''' </summary>
        Public Function Delete(ByVal intRecordId As Int32) As Boolean
            Dim strSql As StringBuilder = New StringBuilder
            Dim rowsAffected As Int32 = 0
            Try 
                strSql.Append("DELETE FROM DataTypeList " & _
                    "WHERE " & _
                    " RecordId=@RecordId ")
                Dim parameters() As SqlParameter = New SqlParameter(0) {New SqlParameter("@RecordId", SqlDbType.Int, 4)}
                parameters(0).Value = intRecordId
                rowsAffected = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, Nothing, parameters)
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try
            Return Iif(rowsAffected > 0, True, False)
        End Function
#End Region
        
#Region "得到一个实体对象"
        
        ''' <summary>
        ''' Loads the row into the caller's model, creating one if model is Nothing. When no row
        ''' matches, it returns False and leaves model exactly as it was.
        ''' </summary>
        Public Function GetByKey(ByRef model As DataTypeList, ByVal intRecordId As Int32) As Boolean
            Dim strSql As StringBuilder = New StringBuilder
            Dim reader As IDataReader = Nothing
            Dim blnResult As Boolean = False
            Try 
                strSql.Append("SELECT RecordId,LangueId,DataTypeId,LangueType,ProviderType,ProviderId FROM DataTypeList ")
                strSql.Append("WHERE " & _
                    " RecordId=@RecordId ")
                Dim parameters() As SqlParameter = New SqlParameter(0) {New SqlParameter("@RecordId", SqlDbType.Int, 4)}
                parameters(0).Value = intRecordId
                reader = Me.YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                ' Only the first row is read. RecordId is the lookup key, so a match is expected
                ' to be a single row.
                If (Not (reader) Is Nothing AndAlso reader.Read) Then
                    If (model Is Nothing) Then
                        model = New DataTypeList
                    End If
                    With model
                        ' Each CType requires a non-NULL value. A NULL in any of these six columns
                        ' makes the cast throw, and the catch below wraps that error.
                        .RecordId = CType(reader.Item("RecordId"), Int32)
                        .LangueId = CType(reader.Item("LangueId"), Int32)
                        .DataTypeId = CType(reader.Item("DataTypeId"), Int32)
                        .LangueType = CType(reader.Item("LangueType"), String)
                        .ProviderType = CType(reader.Item("ProviderType"), String)
                        .ProviderId = CType(reader.Item("ProviderId"), Int32)
                    End With
                    blnResult = True
                End If
                ' Disposing here on the normal path and setting the reader to Nothing keeps the
                ' Finally block from disposing it a second time. The Finally block still closes
                ' the reader when an exception skips this step.
                If Not reader Is Nothing Then
                    reader.Dispose()
                    reader = Nothing
                End If
            Catch exp As Exception
                Throw New Exception(exp.Message, exp)
            Finally
                If Not reader Is Nothing Then
                    reader.Dispose()
                    reader = Nothing
                End If
            End Try
            Return blnResult
        End Function
        
        ''' <summary>
        ''' Same lookup as the ByRef overload, but it always builds a new DataTypeList and returns
        ''' Nothing when no row has the key.
        ''' </summary>
        Public Function GetByKey(ByVal intRecordId As Int32) As DataTypeList
            Dim strSql As StringBuilder = New StringBuilder
            Dim theModel As DataTypeList = Nothing
            Dim reader As IDataReader = Nothing
            Try 
                strSql.Append("SELECT RecordId,LangueId,DataTypeId,LangueType,ProviderType,ProviderId FROM DataTypeList ")
                strSql.Append("WHERE " & _
                    " RecordId=@RecordId ")
                Dim parameters() As SqlParameter = New SqlParameter(0) {New SqlParameter("@RecordId", SqlDbType.Int, 4)}
                parameters(0).Value = intRecordId
                reader = Me.YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)
                If (Not (reader) Is Nothing AndAlso reader.Read) Then
                    theModel = New DataTypeList
                    With theModel
                        .RecordId = CType(reader.Item("RecordId"), Int32)
                        .LangueId = CType(reader.Item("LangueId"), Int32)
                        .DataTypeId = CType(reader.Item("DataTypeId"), Int32)
                        .LangueType = CType(reader.Item("LangueType"), String)
                        .ProviderType = CType(reader.Item("ProviderType"), String)
                        .ProviderId = CType(reader.Item("ProviderId"), Int32)
                    End With
                End If
                If Not reader Is Nothing Then
                    reader.Dispose()
                    reader = Nothing
                End If
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            Finally
                If Not reader Is Nothing Then
                    reader.Dispose()
                    reader = Nothing
                End If
            End Try
            Return theModel
        End Function
#End Region
        
#Region "填充数据"
        
        ''' <summary>
        ''' Loads every DataTypeList row together with its language, type and provider names into
        ''' the named table of Ds, then keys that table on RecordId.
        ''' </summary>
        Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, Optional ByVal blnClearBuffer As Boolean = False)
            Dim strSql As StringBuilder = New StringBuilder
            Try 
                ' The LEFT OUTER JOINs keep rows whose LangueId, DataTypeId or ProviderId have no
                ' match. For those rows, LangueName, TypeName or ProviderName come back as DBNull.
                strSql.Append("SELECT a.RecordId,a.LangueId, b.LangueName,a.DataTypeId,c.TypeName, a.LangueType, a.ProviderType, a.ProviderId, d.ProviderName FROM DataTypeList a ")
                strSql.Append("LEFT OUTER JOIN ProgramLangue b ON (a.LangueId=b.RecordId) ")
                strSql.Append("LEFT OUTER JOIN DataType c ON (a.DataTypeId=c.RecordId) ")
                strSql.Append("LEFT OUTER JOIN ProviderInfo d ON (a.ProviderId=d.RecordId) ")
                ' This flag lives on the shared PellaDor. It is set on every call, so a value
                ' passed earlier cannot leak into this fill.
                Me.YtData.ClearBeforeFill = blnClearBuffer
                Me.YtData.FillDataset(Ds, strTableName, strSql.ToString)
                ' The check skips key setup if the fill produced no table by this name. Setting
                ' PrimaryKey lets callers use Rows.Find by RecordId, and it fails if the table
                ' already holds duplicate RecordId values, for example after appending without
                ' clearing.
                If Ds.Tables.Contains(strTableName) Then
                    Dim PrimaryKeyColumns(0) As DataColumn
                    PrimaryKeyColumns(0) = Ds.Tables(strTableName).Columns("RecordId")
                    Ds.Tables(strTableName).PrimaryKey = PrimaryKeyColumns
                End If
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try
        End Sub
        
        ''' <summary>
        ''' Same joined query, limited to one language. An Integer third argument selects this
        ''' overload, while a String selects the strWhere overload.
        ''' </summary>
        Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, ByVal intLangueId As Int32, Optional ByVal blnClearBuffer As Boolean = False)
            Dim strSql As StringBuilder = New StringBuilder
            Try 
                strSql.Append("SELECT a.RecordId,a.LangueId, b.LangueName,a.DataTypeId,c.TypeName, a.LangueType,a.ProviderType, a.ProviderId, d.ProviderName FROM DataTypeList a ")
                strSql.Append("LEFT OUTER JOIN ProgramLangue b ON (a.LangueId=b.RecordId) ")
                strSql.Append("LEFT OUTER JOIN DataType c ON (a.DataTypeId=c.RecordId) ")
                strSql.Append("LEFT OUTER JOIN ProviderInfo d ON (a.ProviderId=d.RecordId) ")
                ' This is the only filter. Rows of other languages are excluded even when their
                ' DataType or provider rows match.
                strSql.Append("WHERE a.LangueId=@LangueId")
                Dim parameters() As SqlParameter = New SqlParameter(0) {New SqlParameter("@LangueId", SqlDbType.Int, 4)}
                parameters(0).Value = intLangueId
                Me.YtData.ClearBeforeFill = blnClearBuffer
                Me.YtData.FillDataset(Ds, strTableName, strSql.ToString, CommandType.Text, parameters)
                If Ds.Tables.Contains(strTableName) Then
                    Dim PrimaryKeyColumns(0) As DataColumn
                    PrimaryKeyColumns(0) = Ds.Tables(strTableName).Columns("RecordId")
                    Ds.Tables(strTableName).PrimaryKey = PrimaryKeyColumns
                End If
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try
        End Sub
        
        ''' <summary>
        ''' Same joined query with a caller-supplied condition. An empty string or Nothing loads all
        ''' rows, just like the two-argument overload.
        ''' </summary>
        Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, ByVal strWhere As String, Optional ByVal blnClearBuffer As Boolean = False)
            Dim strSql As StringBuilder = New StringBuilder
            Try 
                strSql.Append("SELECT a.RecordId,a.LangueId, b.LangueName,a.DataTypeId,c.TypeName, a.LangueType,a.ProviderType, a.ProviderId, d.ProviderName FROM DataTypeList a ")
                strSql.Append("LEFT OUTER JOIN ProgramLangue b ON (a.LangueId=b.RecordId) ")
                strSql.Append("LEFT OUTER JOIN DataType c ON (a.DataTypeId=c.RecordId) ")
                strSql.Append("LEFT OUTER JOIN ProviderInfo d ON (a.ProviderId=d.RecordId) ")
                If ((Not (strWhere) Is Nothing) _
                            AndAlso (strWhere.Length > 0)) Then
                    ' The text is appended verbatim after "WHERE ", so it must be a complete
                    ' condition that uses the aliases a, b, c or d. For example, "a.DataTypeId=3"
                    ' yields "...ON (a.ProviderId=d.RecordId) WHERE a.DataTypeId=3".
                    strSql.Append("WHERE ")
                    strSql.Append(strWhere)
                End If
                Me.YtData.ClearBeforeFill = blnClearBuffer
                Me.YtData.FillDataset(Ds, strTableName, strSql.ToString)
                If Ds.Tables.Contains(strTableName) Then
                    Dim PrimaryKeyColumns(0) As DataColumn
                    PrimaryKeyColumns(0) = Ds.Tables(strTableName).Columns("RecordId")
                    Ds.Tables(strTableName).PrimaryKey = PrimaryKeyColumns
                End If
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try
        End Sub
#End Region
        
#Region "检查记录是否存在"
        
        ''' <summary>
        ''' Reports whether some other row already pairs the same LangueId and DataTypeId. This is
        ''' meant for checking an edit, because the row being edited is excluded.
        ''' </summary>
        Public Function ExistsRecord(ByVal intRecordId As Int32, ByVal intLangueId As Int32, ByVal intDataTypeId As Int32) As Boolean
            Dim strSql As StringBuilder = New StringBuilder
            Dim blnResult As Boolean = False
            Try 
                ' RecordId<>@RecordId excludes the row itself. For example, when editing row 7 to
                ' LangueId 2 and DataTypeId 3, the result is True only if a row other than 7
                ' already has 2 and 3. Row 7's own values never count.
                strSql.Append("SELECT TOP 1 RecordId FROM DataTypeList WHERE (DataTypeId=@DataTypeId) AND (LangueId=@LangueId) AND (RecordId<>@RecordId) ")
                Dim parameters() As SqlParameter = New SqlParameter(2) {New SqlParameter("@DataTypeId", SqlDbType.Int, 4), New SqlParameter("@LangueId", SqlDbType.Int, 4), New SqlParameter("@RecordId", SqlDbType.Int, 4)}
                parameters(0).Value = intDataTypeId
                parameters(1).Value = intLangueId
                parameters(2).Value = intRecordId
                blnResult = Me.YtData.Exists(strSql.ToString, parameters)
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try
            Return blnResult
        End Function
        
        ''' <summary>
        ''' Checks the same pair with no row excluded, which suits a row that does not exist yet.
        ''' Any existing row with both ids gives True.
        ''' </summary>
        Public Function ExistsRecord(ByVal intLangueId As Int32, ByVal intDataTypeId As Int32) As Boolean
            Dim strSql As StringBuilder = New StringBuilder
            Dim blnResult As Boolean = False
            Try 
                ' TOP 1 stops the query at the first match, since only existence matters and not
                ' how many rows collide.
                strSql.Append("SELECT TOP 1 RecordId FROM DataTypeList WHERE (DataTypeId=@DataTypeId) AND (LangueId=@LangueId) ")
                Dim parameters() As SqlParameter = New SqlParameter(1) {New SqlParameter("@DataTypeId", SqlDbType.Int, 4), New SqlParameter("@LangueId", SqlDbType.Int, 4)}
                parameters(0).Value = intDataTypeId
                parameters(1).Value = intLangueId
                blnResult = Me.YtData.Exists(strSql.ToString, parameters)
            Catch ex As Exception
                Throw New Exception(ex.Message, ex)
            End Try
            Return blnResult
        End Function
#End Region
    End Class
End Namespace
