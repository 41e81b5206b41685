' Reads and writes rows of the DataType table. It can insert, update and delete a row, load one
' row by RecordId into a DataType model, fill a DataSet with all or filtered rows, and check
' whether ColumnInfo rows refer to a type. The constructors store the connection string, database
' kind and provider, and build a PellaDor from them. Every query method except NewId sends its SQL
' text and SqlParameter array through that PellaDor. Any failure is rethrown as a plain Exception
' with the same message and the original as InnerException.
Imports System.Text
Imports System.Data.SqlClient
Imports RenviRen.Common
Namespace DAL
Public Class DataTypeDAL
	''' <summary>
	''' Both constructors overwrite this and _DataType, so these initial values are replaced on
	''' every construction path.
	''' </summary>
	Private _ProviderType As DataProvider = DataProvider.SqlClient
	Private _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000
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
	''' Kept apart from YtData because NewId passes it straight to IDClass instead of going through
	''' the PellaDor.
	''' </summary>
	Private _ConnectionString As String
	''' <summary>
	''' Shared executor for Insert, Update, Delete, GetByKey, Fill and ExistsColumnUse. Assigning a
	''' new one through YtData redirects all later calls. _ConnectionString, DataType and
	''' ProviderType keep their constructor values, so NewId still uses the originals.
	''' </summary>
	Private _YtData As PellaDor
	Public Property YtData() As PellaDor
		Get
			Return _YtData
		End Get
		Set(ByVal value As PellaDor)
			_YtData = value
		End Set
	End Property
	''' <summary>
	''' Builds the PellaDor from the same three values it stores, so YtData and the fields agree
	''' until YtData is reassigned.
	''' </summary>
	Public Sub New(ByVal strConnectionString As String, ByVal emDataType As DataTypeEnum, ByVal emDataProvider As DataProvider)
		_DataType = emDataType
		_ProviderType = emDataProvider
		_ConnectionString = strConnectionString
		Me.YtData = New PellaDor(strConnectionString, emDataType, emDataProvider)
	End Sub
	''' <summary>
	''' Takes the same three settings from a ServerDataInfo and builds the PellaDor from its
	''' ConnectString, DataType and ProviderType.
	''' </summary>
	Public Sub New(ByVal struServerDataInfo As RenviRen.Common.ServerDataInfo)
		_DataType = struServerDataInfo.DataType
		_ProviderType = struServerDataInfo.ProviderType
		_ConnectionString = struServerDataInfo.ConnectString
		Me.YtData = New PellaDor(struServerDataInfo.ConnectString, struServerDataInfo.DataType, struServerDataInfo.ProviderType)
	End Sub
'
'  Function    : 获取最大ID 
'
	Public Function NewId() As Integer
		' The value returned is whatever GetMaxID gives. If GetMaxID throws, the method throws
		' too, so -1 is not used as an error result.
		Dim intNewId As Integer = - 1
		' A new IDClass is built for each call from the stored connection settings; "DataTypeId"
		' and 5 are passed through unchanged.
		Dim idGen As New IDClass("DataTypeId", 5, _ConnectionString, Me.DataType, Me.ProviderType)
		Try
			intNewId = idGen.GetMaxID()
		Catch ex As Exception
			' Wrapping keeps the original exception, and its stack trace, as InnerException, but
			' callers see only the base Exception type.
			Throw New Exception(ex.Message, ex)
		Finally
			idGen = Nothing
		End Try
		Return intNewId
	End Function
'
'  Function    : 添加新记录
'
	Public Function Insert(ByVal model As DataType) As Boolean
		Dim strSql As New StringBuilder()
		Dim intRows As Integer = 0
		Try
			With strSql
				' RecordId is not in the column list, so the inserted row gets its RecordId from
				' the table rather than from model.RecordId.
				.Append("INSERT INTO DataType(TypeName,AllowKey,AllowIndex,AllowIdentity,AllowNull,AllowUnIQue,D_Len,D_DecLen,D_PLen,D_Value,AllowLen,AllowDec,Max_Len,Max_DecLen,Max_Plen,Min_Len,Min_DecLen,Min_Plen,Note) ")
				.Append("VALUES (@TypeName,@AllowKey,@AllowIndex,@AllowIdentity,@AllowNull,@AllowUnIQue,@D_Len,@D_DecLen,@D_PLen,@D_Value,@AllowLen,@AllowDec,@Max_Len,@Max_DecLen,@Max_Plen,@Min_Len,@Min_DecLen,@Min_Plen,@Note) ")
				' The declared sizes cap the text values: 60 characters for TypeName and D_Value,
				' 100 for Note. SqlClient truncates a longer input string to the parameter Size.
				Dim param() As SqlParameter = {
				 	New SqlParameter("@TypeName", SqlDbType.VarChar, 60),
				 	New SqlParameter("@AllowKey", SqlDbType.Bit, 1),
				 	New SqlParameter("@AllowIndex", SqlDbType.Bit, 1),
				 	New SqlParameter("@AllowIdentity", SqlDbType.Bit, 1),
				 	New SqlParameter("@AllowNull", SqlDbType.Bit, 1),
				 	New SqlParameter("@AllowUnIQue", SqlDbType.Bit, 1),
				 	New SqlParameter("@D_Len", SqlDbType.Int, 4),
				 	New SqlParameter("@D_DecLen", SqlDbType.Int, 4),
				 	New SqlParameter("@D_PLen", SqlDbType.Int, 4),
				 	New SqlParameter("@D_Value", SqlDbType.VarChar, 60),
				 	New SqlParameter("@AllowLen", SqlDbType.Bit, 1),
				 	New SqlParameter("@AllowDec", SqlDbType.Bit, 1),
				 	New SqlParameter("@Max_Len", SqlDbType.Int, 4),
				 	New SqlParameter("@Max_DecLen", SqlDbType.Int, 4),
				 	New SqlParameter("@Max_Plen", SqlDbType.Int, 4),
				 	New SqlParameter("@Min_Len", SqlDbType.Int, 4),
				 	New SqlParameter("@Min_DecLen", SqlDbType.Int, 4),
				 	New SqlParameter("@Min_Plen", SqlDbType.Int, 4),
				 	New SqlParameter("@Note", SqlDbType.VarChar, 100)
				}
				' Values are bound by array index, so each index must match the declaration order
				' above. Adding a column means adding it to both SQL lists, the array and the next
				' index here.
				param(0).Value = model.TypeName
				param(1).Value = model.AllowKey
				param(2).Value = model.AllowIndex
				param(3).Value = model.AllowIdentity
				param(4).Value = model.AllowNull
				param(5).Value = model.AllowUnIQue
				param(6).Value = model.D_Len
				param(7).Value = model.D_DecLen
				param(8).Value = model.D_PLen
				param(9).Value = model.D_Value
				param(10).Value = model.AllowLen
				param(11).Value = model.AllowDec
				param(12).Value = model.Max_Len
				param(13).Value = model.Max_DecLen
				param(14).Value = model.Max_Plen
				param(15).Value = model.Min_Len
				param(16).Value = model.Min_DecLen
				param(17).Value = model.Min_Plen
				param(18).Value = model.Note
				intRows = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, param)
			End With
		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		End Try
		' True only when at least one row changed.
		Return CBool(IIf(intRows > 0, True, False))
	End Function
'
' Function    : 更新一条记录
'
	Public Function Update(ByVal model As DataType) As Boolean
		Dim strSql As New StringBuilder()
		Dim intRows As Integer = 0
		Try
			With strSql
				' Every column except RecordId is overwritten from the model. A model with unset
				' fields therefore writes their default values over the stored ones. If no row has
				' the given RecordId, nothing changes and the method returns False rather than
				' failing.
				.Append("UPDATE DataType SET TypeName=@TypeName,AllowKey=@AllowKey,AllowIndex=@AllowIndex,AllowIdentity=@AllowIdentity,AllowNull=@AllowNull,AllowUnIQue=@AllowUnIQue,D_Len=@D_Len,D_DecLen=@D_DecLen,D_PLen=@D_PLen,D_Value=@D_Value,AllowLen=@AllowLen,AllowDec=@AllowDec,Max_Len=@Max_Len,Max_DecLen=@Max_DecLen,Max_Plen=@Max_Plen,Min_Len=@Min_Len,Min_DecLen=@Min_DecLen,Min_Plen=@Min_Plen,Note=@Note WHERE  RecordId=@RecordId ")
				Dim param() As SqlParameter = {
				 	New SqlParameter("@RecordId", SqlDbType.Int, 4),
				 	New SqlParameter("@TypeName", SqlDbType.VarChar, 60),
				 	New SqlParameter("@AllowKey", SqlDbType.Bit, 1),
				 	New SqlParameter("@AllowIndex", SqlDbType.Bit, 1),
				 	New SqlParameter("@AllowIdentity", SqlDbType.Bit, 1),
				 	New SqlParameter("@AllowNull", SqlDbType.Bit, 1),
				 	New SqlParameter("@AllowUnIQue", SqlDbType.Bit, 1),
				 	New SqlParameter("@D_Len", SqlDbType.Int, 4),
				 	New SqlParameter("@D_DecLen", SqlDbType.Int, 4),
				 	New SqlParameter("@D_PLen", SqlDbType.Int, 4),
				 	New SqlParameter("@D_Value", SqlDbType.VarChar, 60),
				 	New SqlParameter("@AllowLen", SqlDbType.Bit, 1),
				 	New SqlParameter("@AllowDec", SqlDbType.Bit, 1),
				 	New SqlParameter("@Max_Len", SqlDbType.Int, 4),
				 	New SqlParameter("@Max_DecLen", SqlDbType.Int, 4),
				 	New SqlParameter("@Max_Plen", SqlDbType.Int, 4),
				 	New SqlParameter("@Min_Len", SqlDbType.Int, 4),
				 	New SqlParameter("@Min_DecLen", SqlDbType.Int, 4),
				 	New SqlParameter("@Min_Plen", SqlDbType.Int, 4),
				 	New SqlParameter("@Note", SqlDbType.VarChar, 100)
				}
				' Here index 0 is RecordId, so every other index is one higher than in Insert.
				param(0).Value = model.RecordId
				param(1).Value = model.TypeName
				param(2).Value = model.AllowKey
				param(3).Value = model.AllowIndex
				param(4).Value = model.AllowIdentity
				param(5).Value = model.AllowNull
				param(6).Value = model.AllowUnIQue
				param(7).Value = model.D_Len
				param(8).Value = model.D_DecLen
				param(9).Value = model.D_PLen
				param(10).Value = model.D_Value
				param(11).Value = model.AllowLen
				param(12).Value = model.AllowDec
				param(13).Value = model.Max_Len
				param(14).Value = model.Max_DecLen
				param(15).Value = model.Max_Plen
				param(16).Value = model.Min_Len
				param(17).Value = model.Min_DecLen
				param(18).Value = model.Min_Plen
				param(19).Value = model.Note
				intRows = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, param)
			End With
		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		End Try
		Return CBool(IIf(intRows > 0, True, False))
	End Function
'
'  Function    : 删除一条记录
'
	Public Function Delete(ByVal intRecordId As Integer) As Boolean
		Dim strSql As New StringBuilder()
		Dim intRows As Integer = 0
		Try
			With strSql
				' Removes the row even when ColumnInfo rows still refer to it. ExistsColumnUse is
				' the separate check for such references.
				.Append("DELETE FROM DataType WHERE  RecordId=@RecordId ")
				Dim param() As SqlParameter = {
				 	New SqlParameter("@RecordId", SqlDbType.Int, 4)
				}
				param(0).Value = intRecordId
				intRows = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, param)
			End With
		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		End Try
		Return CBool(IIf(intRows > 0, True, False))
	End Function
'
'  Function    : 将DataReader内容赋值到模型里
'
	Public Function GetByKey(ByRef model As DataType, ByVal intRecordId As Integer) As Boolean
		Dim strSql As New StringBuilder()
		Dim rdr As IDataReader = Nothing
		Dim blnReturn As Boolean = False
		Try
			Try
				With strSql
					.Append("SELECT RecordId,TypeName,AllowKey,AllowIndex,AllowIdentity,AllowNull,AllowUnIQue,D_Len,D_DecLen,D_PLen,D_Value,AllowLen,AllowDec,Max_Len,Max_DecLen,Max_Plen,Min_Len,Min_DecLen,Min_Plen,Note FROM DataType ")
					.Append("WHERE  RecordId=@RecordId ")
					Dim param() As SqlParameter = {
					 	New SqlParameter("@RecordId", SqlDbType.Int, 4)
					}
					param(0).Value = intRecordId
					rdr = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, param)
					' Only the first row returned is read; any others are ignored.
					If rdr IsNot Nothing AndAlso rdr.Read() = True Then
						If model Is Nothing Then
							model = New DataType()
						End If
						With model
							' CInt, CStr and CBool throw on DBNull. A NULL in any selected column
							' makes the whole call fail and leaves model partly filled.
							.RecordId = CInt(rdr("RecordId"))
							.TypeName = CStr(rdr("TypeName"))
							.AllowKey = CBool(rdr("AllowKey"))
							.AllowIndex = CBool(rdr("AllowIndex"))
							.AllowIdentity = CBool(rdr("AllowIdentity"))
							.AllowNull = CBool(rdr("AllowNull"))
							.AllowUnIQue = CBool(rdr("AllowUnIQue"))
							.D_Len = CInt(rdr("D_Len"))
							.D_DecLen = CInt(rdr("D_DecLen"))
							.D_PLen = CInt(rdr("D_PLen"))
							.D_Value = CStr(rdr("D_Value"))
							.AllowLen = CBool(rdr("AllowLen"))
							.AllowDec = CBool(rdr("AllowDec"))
							.Max_Len = CInt(rdr("Max_Len"))
							.Max_DecLen = CInt(rdr("Max_DecLen"))
							.Max_Plen = CInt(rdr("Max_Plen"))
							.Min_Len = CInt(rdr("Min_Len"))
							.Min_DecLen = CInt(rdr("Min_DecLen"))
							.Min_Plen = CInt(rdr("Min_Plen"))
							.Note = CStr(rdr("Note"))
						End With
						blnReturn = True
					End If
					' Disposes on the normal path. The Finally block covers the exception path,
					' and setting rdr to Nothing stops a second Dispose there.
					If rdr IsNot Nothing Then
						rdr.Dispose()
						rdr = Nothing
					End If
				End With
			Catch ex As Exception
				Throw New Exception(ex.Message, ex)
			End Try
		Finally
			If rdr IsNot Nothing Then
				rdr.Dispose()
				rdr = Nothing
			End If
		End Try
		Return blnReturn
	End Function
'
'  Function    : 将DataReader内容赋值到模型里
'
	Public Function GetByKey(ByVal intRecordId As Integer) As DataType
		Dim strSql As New StringBuilder()
		Dim model As DataType = Nothing
		Dim rdr As IDataReader = Nothing
		Try
			Try
				With strSql
					.Append("SELECT RecordId,TypeName,AllowKey,AllowIndex,AllowIdentity,AllowNull,AllowUnIQue,D_Len,D_DecLen,D_PLen,D_Value,AllowLen,AllowDec,Max_Len,Max_DecLen,Max_Plen,Min_Len,Min_DecLen,Min_Plen,Note FROM DataType ")
					.Append("WHERE  RecordId=@RecordId ")
					Dim param() As SqlParameter = {
					 	New SqlParameter("@RecordId", SqlDbType.Int, 4)
					}
					param(0).Value = intRecordId
					rdr = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, param)
					If rdr IsNot Nothing AndAlso rdr.Read() = True Then
						model = New DataType()
						With model
							.RecordId = CInt(rdr("RecordId"))
							.TypeName = CStr(rdr("TypeName"))
							.AllowKey = CBool(rdr("AllowKey"))
							.AllowIndex = CBool(rdr("AllowIndex"))
							.AllowIdentity = CBool(rdr("AllowIdentity"))
							.AllowNull = CBool(rdr("AllowNull"))
							.AllowUnIQue = CBool(rdr("AllowUnIQue"))
							.D_Len = CInt(rdr("D_Len"))
							.D_DecLen = CInt(rdr("D_DecLen"))
							.D_PLen = CInt(rdr("D_PLen"))
							.D_Value = CStr(rdr("D_Value"))
							.AllowLen = CBool(rdr("AllowLen"))
							.AllowDec = CBool(rdr("AllowDec"))
							.Max_Len = CInt(rdr("Max_Len"))
							.Max_DecLen = CInt(rdr("Max_DecLen"))
							.Max_Plen = CInt(rdr("Max_Plen"))
							.Min_Len = CInt(rdr("Min_Len"))
							.Min_DecLen = CInt(rdr("Min_DecLen"))
							.Min_Plen = CInt(rdr("Min_Plen"))
							.Note = CStr(rdr("Note"))
						End With
					End If
					If rdr IsNot Nothing Then
						rdr.Dispose()
						rdr = Nothing
					End If
				End With
			Catch ex As Exception
				Throw New Exception(ex.Message, ex)
			End Try
		Finally
			If rdr IsNot Nothing Then
				rdr.Dispose()
				rdr = Nothing
			End If
		End Try
		Return model
	End Function
'
'  Function    : 获取记录列表
'
	Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, Optional ByVal blnClearBuffer As Boolean = False)
		Dim strSql As New StringBuilder()
		Try
			With strSql
				.Append("SELECT RecordId,TypeName,AllowKey,AllowIndex,AllowIdentity,AllowNull,AllowUnIQue,D_Len,D_DecLen,D_PLen,D_Value,AllowLen,AllowDec,Max_Len,Max_DecLen,Max_Plen,Min_Len,Min_DecLen,Min_Plen,Note FROM DataType ")
				' ClearBeforeFill is a setting on the shared YtData, so the value chosen here
				' stays in effect for any later fill through the same PellaDor.
				YtData.ClearBeforeFill = blnClearBuffer
				YtData.FillDataset(Ds, strTableName, strSql.ToString())
				' The key is set only if FillDataset produced a table with this name. Making
				' RecordId the primary key lets callers find rows with Rows.Find(recordId).
				If Ds.Tables.Contains(strTableName) Then
					Dim key(1) As DataColumn
					key(0) = Ds.Tables(strTableName).Columns("RecordId")
					Ds.Tables(strTableName).PrimaryKey = key
				End If
			End With
		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' strWhere is added to the SQL as literal text, not as a parameter. Callers pass the condition
	''' without the WHERE keyword: "TypeName='int'" becomes "... FROM DataType WHERE
	''' TypeName='int'". Nothing or an empty string selects every row, as the other overload does.
	''' </summary>
	Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, ByVal strWhere As String, Optional ByVal blnClearBuffer As Boolean = False)
		Dim strSql As New StringBuilder()
		Try
			With strSql
				.Append("SELECT RecordId,TypeName,AllowKey,AllowIndex,AllowIdentity,AllowNull,AllowUnIQue,D_Len,D_DecLen,D_PLen,D_Value,AllowLen,AllowDec,Max_Len,Max_DecLen,Max_Plen,Min_Len,Min_DecLen,Min_Plen,Note FROM DataType ")
				If strWhere IsNot Nothing AndAlso strWhere.Length > 0 Then
					.Append("WHERE ")
					.Append(strWhere)
				End If
				' Same shared-state effect as in the other Fill overload: the flag persists on
				' YtData after this call.
				YtData.ClearBeforeFill = blnClearBuffer
				YtData.FillDataset(Ds, strTableName, strSql.ToString())
				If Ds.Tables.Contains(strTableName) Then
					Dim key(1) As DataColumn
					key(0) = Ds.Tables(strTableName).Columns("RecordId")
					Ds.Tables(strTableName).PrimaryKey = key
				End If
			End With
		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		End Try
	End Sub
	''' <summary>
	''' Reports whether any ColumnInfo row has its DataType equal to intRecordId. The result is what
	''' YtData.Exists returns for the query, and TOP 1 limits the query to a single matching row.
	''' </summary>
	Public Function ExistsColumnUse(ByVal intRecordId As Integer) As Boolean
		Dim blnExists As Boolean = False
		Dim strSql As New StringBuilder()
		Try
			With strSql
				.Append("SELECT TOP 1 ColumnId FROM ColumnInfo WHERE DataType=@DataType ")
				Dim param() As SqlParameter = {
				 	New SqlParameter("@DataType", SqlDbType.Int, 4)
				}
				param(0).Value = intRecordId
				blnExists = YtData.Exists(strSql.ToString(), param)
			End With
		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		End Try
		Return blnExists
	End Function
End Class
End Namespace
