' Reads and writes rows of the TempletType table (TypeId, TypeName, Note) through one PellaDor
' instance held in YtData, which a constructor creates from a connection string, database type and
' provider. Each method builds a SQL string, binds values as SqlParameter objects and passes both
' to YtData. Results are mapped back into TempletType models, booleans or a caller's DataSet. Any
' failure is rethrown as a plain Exception wrapping the original. ExistsTemplet is the only method
' that reads another table: it checks CodeTemplet for rows of a given type.
Imports System.Text
Imports System.Data.SqlClient
Imports RenviRen.Common
Imports DataDesign.Model

Namespace DAL
Public Class TempletTypeDAL

#Region "成员变量"
	''' <summary>
	''' These defaults are overwritten by both constructors, so they matter only if the fields are
	''' read before construction finishes.
	''' </summary>
	Private _ProviderType As DataProvider = DataProvider.SqlClient
	Private _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000

    ''' <summary>
    ''' Shared by every data method; the public setter can swap it, and later calls then use the new
    ''' object and its settings.
    ''' </summary>
    Private _YtData As PellaDor

    ''' <summary>
    ''' 获取 数据库提供者类型。
    ''' </summary>
    Public ReadOnly Property ProviderType() As DataProvider
        Get
            Return Me._ProviderType
        End Get
    End Property

    ''' <summary>
    ''' 数据库类型
    ''' </summary>
    Public ReadOnly Property DataType() As DataTypeEnum
        Get
            Return Me._DataType
        End Get
    End Property

    ''' <summary>
    ''' 获取或设置数据库操作对象。
    ''' </summary>
    Public Property YtData() As PellaDor
        Get
            Return Me._YtData
        End Get
        Set(ByVal Value As PellaDor)
            Me._YtData = Value
        End Set
    End Property


#End Region

#Region "构造方法"
    ''' <summary>
    ''' Stores the type and provider first and then passes the same values to PellaDor, so
    ''' ProviderType and DataType always describe the object in YtData.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String, ByVal emDataType As DataTypeEnum, ByVal emDataProvider As DataProvider)
        Me._DataType = emDataType
        Me._ProviderType = emDataProvider
        Me.YtData = New PellaDor(strConnectionString, emDataType, emDataProvider)
    End Sub

    ''' <summary>
    ''' Same setup as the other constructor, with all three values read from a ServerDataInfo.
    ''' </summary>
    Public Sub New(ByVal struServerDataInfo As ServerDataInfo)
        Me._DataType = struServerDataInfo.DataType
        Me._ProviderType = struServerDataInfo.ProviderType
        Me.YtData = New PellaDor(struServerDataInfo.ConnectString, struServerDataInfo.DataType, struServerDataInfo.ProviderType)
    End Sub
#End Region

#Region "Method"
	''' <summary>
	''' 添加一条数据
	''' </summary>
	Public Function Insert(ByVal model As TempletType) As Boolean
		Dim strSql As New StringBuilder
		Dim intRows As Integer = 0

		Try
			'构建添加语句,删除主键的等号部分;
			With strSql
				' TypeId is left out of the column list, so the new row's key comes from the
				' table's own definition and model.TypeId is ignored.
				.Append("INSERT INTO TempletType(TypeName,Note) ")
				.Append("VALUES (@TypeName,@Note) ")
			End With

			'处理特殊数据类型sql参数
			Dim parameters As SqlParameter() = {
				 New SqlParameter("@TypeName", SqlDbType.VarChar, 60),
				 New SqlParameter("@Note", SqlDbType.VarChar, 60)
			}

			'操作参数赋值
			parameters(0).Value = model.TypeName
			' The array indexes must follow the order of the parameters declared above; the names,
			' not positions, tie them to the SQL.
			parameters(1).Value = model.Note

			'执行命令并获取影响的行数
			intRows = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, Nothing, parameters)

		Catch ex As Exception
			' Keeps the message and sets the original as InnerException, so callers catching
			' SqlException must look at InnerException instead.
			Throw New Exception(ex.Message, ex)
		End Try

		' True only when at least one row changed, e.g. a statement that matches nothing reports 0
		' rows and returns False.
		Return IIf(intRows > 0, True, False)
	End Function

	''' <summary>
	''' 更新一条数据
	''' </summary>
	Public Function Update(ByVal model As TempletType) As Boolean
		Dim strSql As New StringBuilder
		Dim intRows As Integer = 0

		Try
			'构建更新语句
			With strSql
				' TypeId only selects the row and is never changed, so a model with an unknown
				' TypeId updates nothing and Update returns False.
				.Append("UPDATE TempletType SET TypeName=@TypeName,Note=@Note WHERE  TypeId=@TypeId ")
			End With

			'处理特殊数据类型sql参数
			Dim parameters As SqlParameter() = {
				 New SqlParameter("@TypeId", SqlDbType.Int, 4),
				 New SqlParameter("@TypeName", SqlDbType.VarChar, 60),
				 New SqlParameter("@Note", SqlDbType.VarChar, 60)
			}

			'操作参数赋值
			parameters(0).Value = model.TypeId
			parameters(1).Value = model.TypeName
			parameters(2).Value = model.Note

			'执行命令并获取影响的行数
			intRows = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, Nothing, parameters)

		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		End Try

		Return IIf(intRows > 0, True, False)
	End Function

	''' <summary>
	''' 删除一条数据
	''' </summary>
	Public Function Delete(ByVal intTypeId As Integer) As Boolean
		Dim strSql As New StringBuilder
		Dim intRows As Integer = 0

		Try
			'构建删除语句
			With strSql
				.Append("DELETE FROM TempletType WHERE  TypeId=@TypeId ")
			End With

			'处理特殊数据类型sql参数
			Dim parameters As SqlParameter() = {
				 New SqlParameter("@TypeId", SqlDbType.Int, 4)
			}

			'操作参数赋值
			parameters(0).Value = intTypeId

			'执行命令并获取影响的行数
			intRows = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, Nothing, parameters)

		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		End Try

		' Deleting a TypeId that does not exist returns False instead of throwing.
		Return IIf(intRows > 0, True, False)
	End Function

	''' <summary>
	''' 填充一个对象实体
	''' </summary>
	Public Function GetByKey(ByRef model As TempletType, ByVal intTypeId As Integer) As Boolean
		' Fills the caller's model in place, creating one only when Nothing is passed; when no row
		' matches, the model is left as it was and False is returned.
		Dim strSql As New StringBuilder
		Dim blnExists As Boolean = False
		Dim objReader As IDataReader = Nothing

		Try
			'构建查询语句
			With strSql
				.Append("SELECT TypeId,TypeName,Note FROM TempletType ")
				.Append("WHERE  TypeId=@TypeId ")
			End With

			'处理特殊数据类型sql参数
			Dim parameters As SqlParameter() = {
				 New SqlParameter("@TypeId", SqlDbType.Int, 4)
			}

			'操作参数赋值
			parameters(0).Value = intTypeId

			'执行命令并获取数据读取对象
			objReader = Me.YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)

			'读取并填充实体
			If objReader IsNot Nothing Then
				With objReader
					' Read is called once, so only the first returned row is mapped.
					If .Read Then
						If model Is Nothing Then
							model = New TempletType
						End If

						With model
							.TypeId = CType(objReader("TypeId"), Integer)
							.TypeName = CType(objReader("TypeName"), String)
							.Note = CType(objReader("Note"), String)

						End With
						blnExists = True
					End If
				End With
			End If

		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		Finally
			' Runs on both success and error, so the reader is always closed even when mapping a
			' column throws.
			If objReader IsNot Nothing Then
				objReader.Dispose()
				objReader = Nothing
			End If
		End Try

		Return blnExists
	End Function

	''' <summary>
	''' 根据传入的ID，得到一个对象实体
	''' </summary>
	Public Function GetByKey(ByVal intTypeId As Integer) As TempletType
		' Unlike the ByRef overload, signals a missing row by returning Nothing instead of False.
		Dim strSql As New StringBuilder
		Dim objModel As TempletType = Nothing
		Dim objReader As IDataReader = Nothing

		Try
			'构建查询语句
			With strSql
				.Append("SELECT TypeId,TypeName,Note FROM TempletType ")
				.Append("WHERE  TypeId=@TypeId ")
			End With

			'处理特殊数据类型sql参数
			Dim parameters As SqlParameter() = {
				 New SqlParameter("@TypeId", SqlDbType.Int, 4)
			}

			'操作参数赋值
			parameters(0).Value = intTypeId

			'执行命令并获取数据读取对象
			objReader = Me.YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, parameters)

			'读取并填充实体
			If objReader IsNot Nothing Then
				With objReader
					If .Read Then
						objModel = New TempletType
						With objModel
							.TypeId = CType(objReader("TypeId"), Integer)
							.TypeName = CType(objReader("TypeName"), String)
							.Note = CType(objReader("Note"), String)
						End With
					End If
				End With
			End If

		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		Finally
			If objReader IsNot Nothing Then
				objReader.Dispose()
				objReader = Nothing
			End If
		End Try

		Return objModel
	End Function

	''' <summary>
	''' 获取数据列表，并填充传入指定的DataSet中。
	''' </summary>
	Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, Optional ByVal blnClearBuffer As Boolean = False)
		Dim strSql As New StringBuilder

		Try
			'构建查询语句，不要有where。
			With strSql
				.Append("SELECT TypeId,TypeName,Note FROM TempletType ")
			End With

			'设置是否先清除缓冲区数据
			Me.YtData.ClearBeforeFill = blnClearBuffer

			'执行命令
			Me.YtData.FillDataset(Ds, strTableName, strSql.ToString)

			' The key is applied only when the fill produced the named table; with it set, callers
			' can use Rows.Find on TypeId.
			If Ds.Tables.Contains(strTableName) Then
				'添加主键
				Dim dcPk(1) As DataColumn

				' Only the first slot of the key array is filled.
				dcPk(0) = Ds.Tables(strTableName).Columns("TypeId")
				Ds.Tables(strTableName).PrimaryKey = dcPk
			End If

		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' 获取带过滤表达式的数据列表，并填充传入指定的DataSet中。
	''' </summary>
	Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, ByVal strWhere As String, Optional ByVal blnClearBuffer As Boolean = False)
		Dim strSql As New StringBuilder

		Try
			'构建查询语句
			With strSql
				.Append("SELECT TypeId,TypeName,Note FROM TempletType ")
				'附加过滤表达式
				If strWhere IsNot Nothing AndAlso strWhere.Length > 0 Then
					.Append("WHERE ")
					.Append(strWhere)
				End If
			End With

			'设置是否先清除缓冲区数据
			Me.YtData.ClearBeforeFill = blnClearBuffer

			'执行命令
			Me.YtData.FillDataset(Ds, strTableName, strSql.ToString)

			If Ds.Tables.Contains(strTableName) Then
				'添加主键
				Dim dcPk(1) As DataColumn

				dcPk(0) = Ds.Tables(strTableName).Columns("TypeId")
				Ds.Tables(strTableName).PrimaryKey = dcPk
			End If

		Catch ex As Exception
			Throw New Exception(ex.Message, ex)
		End Try
	End Sub

	''' <summary>
	''' 判断表中是否包含该分类的模板
	''' </summary>
	Public Function ExistsTemplet(ByVal intTypeId As Integer) As Boolean
		Dim strSql As New StringBuilder
		Dim blnResult As Boolean = False

		Try
			' Queries CodeTemplet, not TempletType; TOP 1 is enough because only whether a row
			' exists matters.
			strSql.Append("SELECT TOP 1 TypeId FROM CodeTemplet WHERE TypeId=@TypeId ")

			Dim parameters As SqlParameter() = {
				New SqlParameter("@TypeId", SqlDbType.Int)
			}
			'操作参数赋值
			parameters(0).Value = intTypeId

			blnResult = Me.YtData.Exists(strSql.ToString, parameters)

		Catch ex As Exception
			Throw New Exception(ex.Message, ex)

		End Try

		' True means at least one template still uses this type, e.g. something a caller can check
		' before Delete.
		Return blnResult
	End Function
#End Region
End Class
End Namespace
