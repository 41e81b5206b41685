' Reads and writes rows of the SysParamaters table (ParamaterID, ParamaterName, ParamaterValue,
' ParamaterDesc) through one PellaDor object created in the constructor. Each method builds its
' SQL in a StringBuilder, picking positional ? markers or named @ markers from ProviderType. It
' then builds a parameter array of the matching provider's class and hands both to YtData. The
' provider fixed at construction therefore decides both the SQL shape and the parameter types, and
' the two must stay in step. The name-based UpdateValue calls ExistsParamaterName first and falls
' back to Insert when no row has that name. Every method catches any exception and rethrows a new
' Exception with the same message and the original as InnerException.
Imports System.Text
Imports System.Data.SqlClient
Imports RenviRen.Common

Namespace DAL
	''' <summary>
	''' 数据访问类:SysParamater
	''' </summary>
	Public Class SysParamaterDAL
		''' <summary>
		''' Default only; both constructors overwrite it before any method can run, so the
		''' SQL-building methods of a constructed instance always see the caller's provider.
		''' </summary>
		Private _ProviderType As DataProvider = DataProvider.SqlClient
		''' <summary>
		''' Only stored and returned through DataType; none of the SQL-building methods below read
		''' it.
		''' </summary>
		Private _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000
		''' <summary>
		''' 获取当前数据连接方式
		''' </summary>
		Public ReadOnly Property ProviderType() As DataProvider
			Get
				' Every method below switches on this value to choose the marker style in the SQL
				' text and the parameter class it creates.
				Return _ProviderType
			End Get
		End Property
		''' <summary>
		''' 获取数据库类型
		''' </summary>
		Public ReadOnly Property DataType() As DataTypeEnum
			Get
				Return _DataType
			End Get
		End Property
		''' <summary>
		''' 数据库交互操作对象
		''' </summary>
		Public Property YtData() As PellaDor
			Set(value As PellaDor)
				' A caller may swap the data object here, but ProviderType stays as constructed,
				' so a replacement must use the same provider for the generated SQL and parameter
				' classes to match it.
				_YtData = value
			End Set
			Get
				Return _YtData
			End Get
		End Property

		Private _YtData As PellaDor

		''' <summary>
		''' 数据访问类构造函数，传入数据连接字符串
		''' </summary>
		Public Sub New(ByVal strConnectionString As String, ByVal emDataType As DataTypeEnum, ByVal emDataProvider As DataProvider)
			' The same data type and provider go both into these fields and into PellaDor, so the
			' SQL built from ProviderType and the connection it runs on use one provider.
			Me._DataType = emDataType
			Me._ProviderType = emDataProvider
			YtData = New PellaDor(strConnectionString, emDataType, emDataProvider)
		End Sub
		''' <summary>
		''' 数据访问类构造函数,传入服务器数据结构类
		''' </summary>
		''' <param name="struServerDataInfo">服务器数据结构类</param>
		Public Sub New(ByVal struServerDataInfo As ServerDataInfo)
			' Takes the same three values from ServerDataInfo that the other constructor takes as
			' separate arguments.
			Me._DataType = struServerDataInfo.DataType
			Me._ProviderType = struServerDataInfo.ProviderType
			YtData = New PellaDor(struServerDataInfo.ConnectString, struServerDataInfo.DataType, struServerDataInfo.ProviderType)
		End Sub

		#Region "  成员方法"

		''' <summary>
		''' 增加一条数据
		''' </summary>
		Public Overloads Function Insert(ByVal model As Model.SysParamater) As Boolean
			Dim sbSql As New StringBuilder()
			' Receives the affected-row count from ExecuteNonQuery; the method returns True only
			' when it ends above zero.
			Dim intRows As Integer = 0

			Try

				With sbSql
					' OleDb binds ? markers by position, not by name, so the parameter arrays
					' below must list name, value and description in the same order as the column
					' list.
					If ProviderType = DataProvider.OleDb Then
						.Append("INSERT INTO SysParamaters (ParamaterName, ParamaterValue, ParamaterDesc) ")
						.Append("VALUES (?, ?, ?)")
					Else
						.Append("INSERT INTO SysParamaters (ParamaterName, ParamaterValue, ParamaterDesc) ")
						.Append("VALUES (@ParamaterName, @ParamaterValue, @ParamaterDesc) ")
					End If
                    ' Each provider needs its own parameter class, so the array is rebuilt per
                    ' case while the SQL text chosen above is shared. ParamaterID is not in the
                    ' insert, so any ParamaterId set on the model is not written.
                    Select Case ProviderType
                        Case DataProvider.SqlClient
                            Dim arrParameter As SqlClient.SqlParameter() = { _
                                New SqlParameter("@ParamaterName", SqlDbType.VarChar, 30), _
                                New SqlParameter("@ParamaterValue", SqlDbType.VarChar, 200), _
                                New SqlParameter("@ParamaterDesc", SqlDbType.VarChar, 100)}
                            arrParameter(0).Value = model.ParamaterName
                            arrParameter(1).Value = model.ParamaterValue
                            arrParameter(2).Value = model.ParamaterDesc
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.OleDb
                            Dim arrParameter As OleDb.OleDbParameter() = { _
                                New OleDb.OleDbParameter("@ParamaterName", OleDb.OleDbType.VarChar, 30), _
                                New OleDb.OleDbParameter("@ParamaterValue", OleDb.OleDbType.VarChar, 200), _
                                New OleDb.OleDbParameter("@ParamaterDesc", OleDb.OleDbType.VarChar, 100)}
                            arrParameter(0).Value = model.ParamaterName
                            arrParameter(1).Value = model.ParamaterValue
                            arrParameter(2).Value = model.ParamaterDesc
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.SQLite
                            Dim arrParameter As SQLite.SQLiteParameter() = { _
                                 New SQLite.SQLiteParameter("@ParamaterName", DbType.String, 30), _
                                 New SQLite.SQLiteParameter("@ParamaterValue", DbType.String, 200), _
                                 New SQLite.SQLiteParameter("@ParamaterDesc", DbType.String, 100)}
                            arrParameter(0).Value = model.ParamaterName
                            arrParameter(1).Value = model.ParamaterValue
                            arrParameter(2).Value = model.ParamaterDesc
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.ODBC
                    End Select

                End With
			Catch ex As Exception
				' Wraps rather than rethrows, so callers always receive a plain Exception and must
				' look at InnerException for the provider-specific error.
				Throw New Exception(ex.Message, ex)
			End Try
			' IIf yields an Object that is converted back to Boolean; for example, one inserted
			' row gives intRows 1 and True, and no row gives 0 and False.
			Return IIf(intRows > 0, True, False)
		End Function

		''' <summary>
		''' 更新一条数据
		''' </summary>
		Public Overloads Function UpdateValue(ByVal strNewValue As String, ByVal intParamaterId As Integer) As Boolean
			Dim sbSql As New StringBuilder()
			Dim intRows As Integer = 0

			Try

				With sbSql

					' SET comes before WHERE, so under OleDb's positional binding the value
					' parameter must stay first and the ID parameter second in every array below.
					If ProviderType = DataProvider.OleDb Then
						.Append("UPDATE SysParamaters SET ParamaterValue=?  WHERE ParamaterID=? ")
					Else
						.Append("UPDATE SysParamaters SET ParamaterValue=@ParamaterValue WHERE ParamaterID=@ParamaterID ")
					End If

                    ' Same per-provider dispatch as Insert, with the ID bound as a 4-byte integer.
                    Select Case ProviderType
                        Case DataProvider.SqlClient
                            Dim arrParameter As SqlClient.SqlParameter() = { _
                                New SqlParameter("@ParamaterValue", SqlDbType.VarChar, 200), _
                                New SqlParameter("@ParamaterID", SqlDbType.Int, 4)}
                            arrParameter(0).Value = strNewValue
                            arrParameter(1).Value = intParamaterId
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.OleDb
                            Dim arrParameter As OleDb.OleDbParameter() = { _
                                New OleDb.OleDbParameter("@ParamaterValue", OleDb.OleDbType.VarChar, 200), _
                                New OleDb.OleDbParameter("@ParamaterID", OleDb.OleDbType.Integer, 4)}
                            arrParameter(0).Value = strNewValue
                            arrParameter(1).Value = intParamaterId
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.SQLite
                            Dim arrParameter As SQLite.SQLiteParameter() = { _
                                New SQLite.SQLiteParameter("@ParamaterValue", DbType.String, 200), _
                                New SQLite.SQLiteParameter("@ParamaterID", DbType.Int32, 4)}
                            arrParameter(0).Value = strNewValue
                            arrParameter(1).Value = intParamaterId
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.ODBC
                    End Select

				End With
			Catch ex As Exception
				Throw New Exception(ex.Message, ex)
			End Try
			' Example: updating ID 7 when a row with ID 7 exists affects one row and returns True;
			' an ID with no row affects none and returns False, and unlike the name-based overload
			' nothing is inserted.
			Return IIf(intRows > 0, True, False)
		End Function

		''' <summary>
		''' Sets a parameter's value by name and creates the row when the name is absent, so after a
		''' call that returns True a row with this name exists.
		''' </summary>
		Public Overloads Function UpdateValue(ByVal strNewValue As String, ByVal strParamaterName As String) As Boolean
			Dim sbSql As New StringBuilder()
			Dim intRows As Integer = 0
			' Stays False unless the update branch or the Insert call sets it.
			Dim blnResult As Boolean = False

			Try

				' The update text is built before the existence check and is only used when the
				' name already exists.
				If ProviderType = DataProvider.OleDb Then
					sbSql.Append("UPDATE SysParamaters SET ParamaterValue=?  WHERE ParamaterName=? ")
				Else
					sbSql.Append("UPDATE SysParamaters SET ParamaterValue=@ParamaterValue WHERE ParamaterName=@ParamaterName ")
				End If

				' Example: with no row named X, ExistsParamaterName returns False and the Else
				' branch inserts (X, strNewValue, empty description). When X exists, the WHERE
				' clause matches by name, so every row named X receives the new value.
				If ExistsParamaterName(strParamaterName) Then
                    Select Case ProviderType
                        Case DataProvider.SqlClient
                            Dim arrParameter As SqlClient.SqlParameter() = { _
                                New SqlParameter("@ParamaterValue", SqlDbType.VarChar), _
                                New SqlParameter("@ParamaterName", SqlDbType.VarChar, 200)}
                            arrParameter(0).Value = strNewValue
                            arrParameter(1).Value = strParamaterName
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.OleDb
                            Dim arrParameter As OleDb.OleDbParameter() = { _
                                New OleDb.OleDbParameter("@ParamaterValue", OleDb.OleDbType.VarChar, 200), _
                                New OleDb.OleDbParameter("@ParamaterName", OleDb.OleDbType.VarChar)}
                            arrParameter(0).Value = strNewValue
                            arrParameter(1).Value = strParamaterName
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.SQLite
                            Dim arrParameter As SQLite.SQLiteParameter() = { _
                                New SQLite.SQLiteParameter("@ParamaterValue", DbType.String, 200), _
                                New SQLite.SQLiteParameter("@ParamaterName", DbType.String)}
                            arrParameter(0).Value = strNewValue
                            arrParameter(1).Value = strParamaterName
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.ODBC
                    End Select

                    ' True when at least one row with the name was updated.
                    blnResult = IIf(intRows > 0, True, False)
                Else
                    ' Builds the row for Insert. ParamaterId 0 is not written, because Insert
                    ' leaves the ID column out, and the description is stored as an empty string.
                    Dim s As New Model.SysParamater
                    With s
                        .ParamaterDesc = ""
                        .ParamaterId = 0
                        .ParamaterName = strParamaterName
                        .ParamaterValue = strNewValue
                    End With
                    ' The result of Insert becomes this method's result.
                    blnResult = Insert(s)
				End If


			Catch ex As Exception
				' An exception raised inside Insert or ExistsParamaterName already arrives wrapped
				' by that method and is wrapped once more here, so the original error sits two
				' InnerException levels down.
				Throw New Exception(ex.Message, ex)
			End Try

			Return blnResult
		End Function

		''' <summary>
		''' 删除一条数据
		''' </summary>
		Public Function Delete(ByVal intParamaterID As Integer) As Boolean
			Dim sbSql As New StringBuilder()
			Dim intRows As Integer = 0
			Try

				With sbSql

					' In this method ODBC also uses positional markers, and Oracle takes the named
					' @ form.
					If ProviderType = DataProvider.OleDb OrElse ProviderType = DataProvider.ODBC Then
						.Append("DELETE FROM SysParamaters WHERE ParamaterID=? ")
					Else
						.Append("DELETE FROM SysParamaters WHERE ParamaterID=@ParamaterID ")
					End If

                    ' Unlike Insert and the UpdateValue overloads, Delete builds parameters for
                    ' Oracle and ODBC as well, so all five listed providers execute the statement.
                    Select Case ProviderType
                        Case DataProvider.SqlClient
                            Dim arrParameter As SqlClient.SqlParameter() = { _
                                New SqlParameter("@ParamaterID", SqlDbType.Int, 4)}
                            arrParameter(0).Value = intParamaterID
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.OleDb
                            Dim arrParameter As OleDb.OleDbParameter() = { _
                                New OleDb.OleDbParameter("@ParamaterID", OleDb.OleDbType.Integer, 4)}
                            arrParameter(0).Value = intParamaterID
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.SQLite
                            Dim arrParameter As SQLite.SQLiteParameter() = { _
                             New SQLite.SQLiteParameter("@ParamaterID", DbType.Int32, 4)}
                            arrParameter(0).Value = intParamaterID
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.Oracle
                            Dim arrParameter As OracleClient.OracleParameter() = { _
                             New OracleClient.OracleParameter("@ParamaterID", OracleClient.OracleType.Int32, 4)}
                            arrParameter(0).Value = intParamaterID
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                        Case DataProvider.ODBC
                            Dim arrParameter As Odbc.OdbcParameter() = { _
                             New Odbc.OdbcParameter("@ParamaterID", Odbc.OdbcType.Int, 4)}
                            arrParameter(0).Value = intParamaterID
                            intRows = YtData.ExecuteNonQuery(sbSql.ToString(), CommandType.Text, Nothing, arrParameter)
                    End Select


				End With
			Catch ex As Exception
				Throw New Exception(ex.Message, ex)
			End Try
			' True whenever at least one row carried the given ID; a missing ID is reported as
			' False, not as an error.
			Return IIf(intRows > 0, True, False)
		End Function

		''' <summary>
		''' 根据主键查找一个Model.SysParamater实体类
		''' </summary>
		Public Function GetByKey(ByVal intParamaterID As Integer, ByRef model As Model.SysParamater) As Boolean
			Dim sbSql As New StringBuilder()
			Dim blnResult As Boolean = False

			' Declared outside the Try so that the Finally block can still reach and dispose the
			' reader when an exception is thrown.
			Dim rdr As IDataReader = Nothing
			Try

				With sbSql

					If ProviderType = DataProvider.OleDb OrElse ProviderType = DataProvider.ODBC Then
						.Append("SELECT ParamaterID, ParamaterName, ParamaterValue, ParamaterDesc FROM SysParamaters WHERE ParamaterID=? ")
					Else
						.Append("SELECT ParamaterID, ParamaterName, ParamaterValue, ParamaterDesc FROM SysParamaters WHERE ParamaterID=@ParamaterID ")
					End If

                    Select Case ProviderType
                        Case DataProvider.SqlClient
                            Dim arrParameter As SqlClient.SqlParameter() = { _
                                New SqlParameter("@ParamaterID", SqlDbType.Int, 4)}
                            arrParameter(0).Value = intParamaterID
                            ' The reader returned by YtData is owned by this method, which
                            ' disposes it on both the normal and the error path.
                            rdr = YtData.ExecuteIDateReader(sbSql.ToString(), CommandType.Text, arrParameter)
                        Case DataProvider.OleDb
                            Dim arrParameter As OleDb.OleDbParameter() = { _
                                New OleDb.OleDbParameter("@ParamaterID", OleDb.OleDbType.Integer, 4)}
                            arrParameter(0).Value = intParamaterID
                            rdr = YtData.ExecuteIDateReader(sbSql.ToString(), CommandType.Text, arrParameter)
                        Case DataProvider.SQLite
                            Dim arrParameter As SQLite.SQLiteParameter() = { _
                             New SQLite.SQLiteParameter("@ParamaterID", DbType.Int32, 4)}
                            arrParameter(0).Value = intParamaterID
                            rdr = YtData.ExecuteIDateReader(sbSql.ToString(), CommandType.Text, arrParameter)
                        Case DataProvider.Oracle
                            Dim arrParameter As OracleClient.OracleParameter() = { _
                             New OracleClient.OracleParameter("@ParamaterID", OracleClient.OracleType.Int32, 4)}
                            arrParameter(0).Value = intParamaterID
                            rdr = YtData.ExecuteIDateReader(sbSql.ToString(), CommandType.Text, arrParameter)
                        Case DataProvider.ODBC
                            Dim arrParameter As Odbc.OdbcParameter() = { _
                             New Odbc.OdbcParameter("@ParamaterID", Odbc.OdbcType.Int, 4)}
                            arrParameter(0).Value = intParamaterID
                            rdr = YtData.ExecuteIDateReader(sbSql.ToString(), CommandType.Text, arrParameter)
                    End Select


					' Only the first row is read; if several rows share the ID, the rest are
					' ignored. A Nothing reader is treated the same as no match.
					If rdr IsNot Nothing AndAlso rdr.Read Then
						' model is ByRef: when the caller passes Nothing, a new instance is
						' created and handed back; otherwise the caller's object is filled in
						' place. With no matching row, model is left exactly as passed.
						If (model Is Nothing) Then
							model = New Model.SysParamater
						End If
						With model
							.ParamaterId = CType(rdr("ParamaterID"), Int32)
							' Text columns go through ToString, so a NULL in them becomes an empty
							' string instead of raising an error.
							.ParamaterName = rdr("ParamaterName").ToString()
							.ParamaterValue = rdr("ParamaterValue").ToString()
							.ParamaterDesc = rdr("ParamaterDesc").ToString()
						End With
						blnResult = True
					End If

					' Disposed here on the normal path and then set to Nothing, so the Finally
					' block sees Nothing and does not dispose it a second time.
					If rdr IsNot Nothing Then
						rdr.Dispose()
						rdr = Nothing
					End If

				End With
			Catch ex As Exception
				Throw New Exception(ex.Message, ex)
			Finally
				' Reached mainly when an exception was thrown after the reader was opened but
				' before the normal-path disposal above.
				If rdr IsNot Nothing Then
					rdr.Dispose()
					rdr = Nothing
				End If
			End Try
			Return blnResult
		End Function

		''' <summary>
		''' 填充数据集
		''' </summary>
		''' <param name="Ds">数据集</param>
		''' <param name="strTableName">表名</param>
		Public Overloads Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, Optional ByVal blnClearBuffer As Boolean = False)

			' Loads every row of the table without a filter. For rows matching a condition, use
			' the overload that takes strWhere.
			Dim sbSql As New StringBuilder()
			Try
				With sbSql

					.Append("SELECT ParamaterID, ParamaterName, ParamaterValue, ParamaterDesc ")
					.Append("FROM SysParamaters ")
                    ' ClearBeforeFill is a property of the shared YtData object, so it is assigned
                    ' on every call; the value chosen here also stays on YtData for any later call
                    ' that does not set it.
                    YtData.ClearBeforeFill = blnClearBuffer
                    ' Rows are loaded into Ds under strTableName; this method passes no
                    ' parameters, since the query has none.
                    YtData.FillDataset(Ds, strTableName, sbSql.ToString())

				End With
			Catch ex As Exception
				Throw New Exception(ex.Message, ex)
			End Try
		End Sub

		''' <summary>
		''' 根据条件填充
		''' </summary>
		''' <param name="Ds">数据集</param>
		''' <param name="strTableName">表名</param>
		''' <param name="strWhere">条件</param>
		Public Overloads Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, ByVal strWhere As String, Optional ByVal blnClearBuffer As Boolean = False)

			Dim sbSql As New StringBuilder()
			Try
				With sbSql
					.Append("SELECT ParamaterID, ParamaterName, ParamaterValue, ParamaterDesc ")
					.Append("FROM SysParamaters ")
					' A Nothing or empty strWhere loads every row. Otherwise the text is appended
					' as given after WHERE; for example, ParamaterValue<>'' yields SELECT … FROM
					' SysParamaters WHERE ParamaterValue<>''. It must therefore be written in the
					' connected database's own SQL dialect.
					If (strWhere IsNot Nothing) AndAlso (strWhere.Length > 0) Then
						.Append("WHERE ")
						.Append(strWhere)
					End If
                    YtData.ClearBeforeFill = blnClearBuffer
                    YtData.FillDataset(Ds, strTableName, sbSql.ToString())

				End With
			Catch ex As Exception
				Throw New Exception(ex.Message, ex)
			End Try
		End Sub

		''' <summary>
		''' 是否存在对应的记录
		''' </summary>
		''' <param name="strParamaterName">参数名称</param>
		Public Overloads Function ExistsParamaterName(ByVal strParamaterName As String) As Boolean
			Dim sbSql As New StringBuilder()
			Dim Result As Boolean = False
			Try
				With sbSql
					' OleDb and ODBC get a TOP 1 query with a positional marker, while the other
					' providers select every matching ID. In both forms YtData.Exists decides the
					' answer from that query.
					If ProviderType = DataProvider.OleDb OrElse ProviderType = DataProvider.ODBC Then
						.Append("SELECT TOP 1 ParamaterId FROM SysParamaters WHERE ParamaterName=? ")
					Else
						.Append("SELECT ParamaterId FROM SysParamaters WHERE ParamaterName=@ParamaterName ")
					End If

                    ' Covers the same five providers as Delete, binding the name as a
                    ' variable-length string of size 60.
                    Select Case ProviderType
                        Case DataProvider.SqlClient
                            Dim arrParameter As SqlClient.SqlParameter() = { _
                                New SqlParameter("@ParamaterName", SqlDbType.VarChar, 60)}
                            arrParameter(0).Value = strParamaterName
                            Result = YtData.Exists(sbSql.ToString(), arrParameter)
                        Case DataProvider.OleDb
                            Dim arrParameter As OleDb.OleDbParameter() = { _
                                New OleDb.OleDbParameter("@ParamaterName", OleDb.OleDbType.VarChar, 60)}
                            arrParameter(0).Value = strParamaterName
                            Result = YtData.Exists(sbSql.ToString(), arrParameter)
                        Case DataProvider.SQLite
                            Dim arrParameter As SQLite.SQLiteParameter() = { _
                             New SQLite.SQLiteParameter("@ParamaterName", DbType.String, 60)}
                            arrParameter(0).Value = strParamaterName
                            Result = YtData.Exists(sbSql.ToString(), arrParameter)
                        Case DataProvider.Oracle
                            Dim arrParameter As OracleClient.OracleParameter() = { _
                             New OracleClient.OracleParameter("@ParamaterName", OracleClient.OracleType.VarChar, 60)}
                            arrParameter(0).Value = strParamaterName
                            Result = YtData.Exists(sbSql.ToString(), arrParameter)
                        Case DataProvider.ODBC
                            Dim arrParameter As Odbc.OdbcParameter() = { _
                             New Odbc.OdbcParameter("@ParamaterName", Odbc.OdbcType.VarChar, 60)}
                            arrParameter(0).Value = strParamaterName
                            Result = YtData.Exists(sbSql.ToString(), arrParameter)
                    End Select

				End With
			Catch ex As Exception
				Throw New Exception(ex.Message, ex)
			End Try
			' Stays False unless one of the provider branches ran YtData.Exists and got True back.
			Return Result
		End Function

		#End Region  '成员方法
	End Class
End Namespace
