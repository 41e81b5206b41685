' Provides data access for the CodeTemplet table: each method builds a SQL statement with
' SqlParameter values and hands it to the PellaDor instance held in YtData. Both constructors
' create that instance from a connection string, database type and provider. Insert, Update and
' Delete turn the affected-row count or the new identity into a Boolean. The two Fill overloads
' load a summary list into a DataSet table keyed on RecordId, while GetById and ReadTemplet read
' single rows through a data reader that is disposed before returning. Every method rethrows
' failures as a new Exception wrapping the original.
Imports RenviRen.Common
Imports System.Text
Imports System.Data.SqlClient

Namespace DAL

    Public Class CodeTempletDAL
        ''' <summary>
        ''' These defaults are replaced by whichever constructor runs, since both set the provider
        ''' and database type explicitly.
        ''' </summary>
        Private _ProviderType As DataProvider = DataProvider.SqlClient
        Private _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000
        ''' <summary>
        ''' Shared executor for every query in this class; all methods reach it through YtData, so
        ''' replacing it through the setter redirects every later call.
        ''' </summary>
        Private _YtData As PellaDor

        ReadOnly Property ProviderType() As DataProvider
            Get
                Return Me._ProviderType
            End Get
        End Property


        ReadOnly Property DataType() As DataTypeEnum
            Get
                Return Me._DataType
            End Get
        End Property


        Property YtData() As PellaDor
            Get
                Return Me._YtData
            End Get
            Set(ByVal Value As PellaDor)
                Me._YtData = Value
            End Set
        End Property

#Region "构造方法"
        ''' <summary>
        ''' 构造方法
        ''' </summary>
        ''' <param name="strConnectionString">连接字符串</param>
        ''' <param name="emDataType">数据库类型</param>
        Public Sub New(ByVal strConnectionString As String, ByVal emDataType As DataTypeEnum, ByVal emDataProvider As DataProvider)
            ' The type and provider are stored before YtData is built, so the read-only properties
            ' match the settings the executor was created with.
            Me._DataType = emDataType
            Me._ProviderType = emDataProvider
            Me.YtData = New PellaDor(strConnectionString, emDataType, emDataProvider)
        End Sub

        ''' <summary>
        ''' 构造方法
        ''' </summary>
        Public Sub New(ByVal struServerDataInfo As ServerDataInfo)
            ' Same set-up as the other constructor, taking all three values from one
            ' ServerDataInfo.
            Me._DataType = struServerDataInfo.DataType
            Me._ProviderType = struServerDataInfo.ProviderType
            Me.YtData = New PellaDor(struServerDataInfo.ConnectString, struServerDataInfo.DataType, struServerDataInfo.ProviderType)
        End Sub
#End Region


        ''' <summary>
        ''' 插入记录
        ''' </summary>
        ''' <param name="strTempletName">名称</param>
        ''' <param name="strFileName">文件所在路径</param>
        ''' <returns>True= 成功，False= 失败，Exception= 错误</returns>
        Public Function InsertFromFile(ByVal strTempletName As String, ByVal strFileName As String, ByVal intTypeId As Integer) As Boolean
            Dim strSql As String = ""
            Dim blnRet As Boolean = False
            Dim spParam0 As SqlParameter = Nothing
            Dim spParam1 As SqlParameter = Nothing
            Dim spParam2 As SqlParameter = Nothing
            Try
                ' A missing file shows a message box and leaves the function with its default
                ' return value, False, without touching the database.
                If Not System.IO.File.Exists(strFileName) Then
                    MsgBox("指定的文件:" & strFileName & " 不存在.", MsgBoxStyle.Exclamation, "出错了")
                    Exit Function
                End If
                Dim fileInfo As New System.IO.FileInfo(strFileName)
                Dim fileStream As System.IO.FileStream = fileInfo.OpenRead()
                strSql = "INSERT CodeTemplet (TempletName,TempletFile,TypeId) VALUES ( @TempletName, @TempletFile, @TypeId)"
                ' 读文件
                Dim byteData(fileStream.Length - 1) As Byte
                ' The array was declared with upper bound Length - 1, so a 10-byte file gives
                ' indices 0 to 9 and the whole file is read in this single call.
                fileStream.Read(byteData, 0, fileStream.Length)
                ' 创建参数
                spParam0 = New SqlParameter("@TempletName", SqlDbType.VarChar)
                spParam0.Value = strTempletName
                spParam1 = New SqlParameter("@TempletFile", SqlDbType.Text)
                ' The raw bytes are decoded with the system's default ANSI code page and stored as
                ' text, not as binary data.
                spParam1.Value = Encoding.Default.GetString(byteData)
                spParam2 = New SqlParameter("@TypeId", SqlDbType.Int)
                spParam2.Value = intTypeId
                ' 关闭文件
                fileStream.Close()
                ' The file is already closed before the insert runs; any affected-row count above
                ' zero counts as success.
                blnRet = IIf(Me.YtData.ExecuteNonQuery(strSql, CommandType.Text, Nothing, New SqlParameter() {spParam0, spParam1, spParam2}) > 0, True, False)
            Catch ex As System.Exception
                blnRet = False
                ' The original exception is kept as InnerException; because of the rethrow, the
                ' False set just above is never returned from this path.
                Throw New Exception(ex.Message, ex)
            End Try
            Return blnRet
        End Function

        ''' <summary>
        ''' 插入记录
        ''' </summary>
        ''' <param name="mlTemplet">Templet实体 </param>
        ''' <returns> True= 成功，False= 失败，Exception= 错误</returns>
        Public Function Insert(ByVal mlTemplet As CodeTemplet) As Boolean
            Dim strSql As String = ""
            Dim blnRet As Boolean = False
            Dim spParam0 As SqlParameter = Nothing
            Dim spParam1 As SqlParameter = Nothing
            Dim spParam2 As SqlParameter = Nothing

            Try
                ' Appending SELECT @@IDENTITY makes the batch's scalar result the identity value
                ' generated by the insert.
                strSql = "INSERT CodeTemplet (TempletName,TempletFile,TypeId) VALUES ( @TempletName, @TempletFile,@TypeId);SELECT @@IDENTITY"
                Dim spParams(2) As SqlParameter
                spParams(0) = New SqlParameter("@TempletName", SqlDbType.VarChar)
                spParams(1) = New SqlParameter("@TempletFile", SqlDbType.Text)
                spParams(2) = New SqlParameter("@TypeId", SqlDbType.Int)
                spParams(0).Value = mlTemplet.TempletName
                spParams(1).Value = mlTemplet.TempletFile
                spParams(2).Value = mlTemplet.TypeId
                ' The new id is written back into the passed entity, so the caller's object
                ' carries its RecordId after a successful insert.
                mlTemplet.RecordId = CInt(Me.YtData.ExecuteScalar(strSql, CommandType.Text, Nothing, spParams))
                ' Success means a positive identity came back from the batch.
                blnRet = IIf(mlTemplet.RecordId > 0, True, False)
            Catch ex As System.Exception
                blnRet = False
                Throw New System.Exception(ex.Message, ex)
            End Try
            Return blnRet
        End Function

        ''' <summary>
        ''' 更新记录
        ''' </summary>
        ''' <param name="mlTemplet">Templet实体 </param>
        ''' <returns> True= 成功，False= 失败，Exception= 错误</returns>
        Public Function Update(ByVal mlTemplet As CodeTemplet) As Boolean
            Dim strSql As String = ""
            Dim blnRet As Boolean = False
            Dim spParam0 As SqlParameter = Nothing
            Dim spParam1 As SqlParameter = Nothing
            Dim spParam2 As SqlParameter = Nothing
            Try
                strSql = "UPDATE CodeTemplet SET TempletName=@TempletName, TempletFile=@TempletFile, TypeId=@TypeId WHERE RecordId=@RecordId "
                Dim spParams(3) As SqlParameter
                spParams(0) = New SqlParameter("@TempletName", SqlDbType.VarChar)
                spParams(1) = New SqlParameter("@TempletFile", SqlDbType.Text)
                ' SqlClient binds text-command parameters by name, so their order in this array
                ' need not follow their order in the SQL.
                spParams(2) = New SqlParameter("@RecordId", SqlDbType.Int)
                spParams(3) = New SqlParameter("@TypeId", SqlDbType.Int)
                spParams(0).Value = mlTemplet.TempletName
                spParams(1).Value = mlTemplet.TempletFile
                spParams(2).Value = mlTemplet.RecordId
                spParams(3).Value = mlTemplet.TypeId
                ' Returns False when no row has the entity's RecordId, since the WHERE clause
                ' matches on that value alone.
                blnRet = IIf(Me.YtData.ExecuteNonQuery(strSql, CommandType.Text, Nothing, spParams) > 0, True, False)
            Catch ex As System.Exception
                blnRet = False
                Throw New System.Exception(ex.Message, ex)
            End Try
            Return blnRet
        End Function

        ''' <summary>
        ''' 删除记录
        ''' </summary>
        ''' <param name="intRecordId">编号</param>
        ''' <returns>True= 成功，False= 失败，Exception= 错误</returns>
        Public Function Delete(ByVal intRecordId As Integer) As Boolean
            Dim strSql As String = ""
            Dim blnRet As Boolean = False
            Dim spParam As SqlParameter = Nothing
            Try
                strSql = "DELETE FROM CodeTemplet WHERE RecordId=@RecordId "
                spParam = New SqlParameter("@RecordId", SqlDbType.Int)
                spParam.Value = intRecordId
                ' Deleting an id that does not exist affects no rows and returns False rather than
                ' throwing.
                blnRet = IIf(Me.YtData.ExecuteNonQuery(strSql, CommandType.Text, Nothing, New SqlParameter() {spParam}) > 0, True, False)
            Catch ex As System.Exception
                blnRet = False
                Throw New System.Exception(ex.Message, ex)
            End Try
            Return blnRet
        End Function

        ''' <summary>
        ''' Loads only RecordId, TypeId and TempletName for every row, leaving out the template
        ''' body, which is read separately through ReadTemplet or GetById.
        ''' </summary>
        Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, Optional ByVal blnClearBuffer As Boolean = False)
            Dim strSql As New StringBuilder
            Try
                With strSql
                    .Append("SELECT RecordId, TypeId, TempletName FROM CodeTemplet ")
                    ' The flag is stored on the shared YtData and stays in effect for later fills
                    ' through this instance.
                    Me.YtData.ClearBeforeFill = blnClearBuffer
                    Me.YtData.FillDataset(Ds, strTableName, strSql.ToString())
                    ' Making RecordId the primary key lets callers locate rows with Rows.Find; the
                    ' guard skips this when no table of that name exists after the fill.
                    If Ds.Tables.Contains(strTableName) = True Then
                        Dim pkCol(0) As DataColumn
                        pkCol(0) = Ds.Tables(strTableName).Columns("RecordId")
                        Ds.Tables(strTableName).PrimaryKey = pkCol
                    End If
                End With
            Catch ex As System.Exception
                Throw New System.Exception(ex.Message, ex)
            End Try
        End Sub

        Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, ByVal strWhere As String, Optional ByVal blnClearBuffer As Boolean = False)
            Dim strSql As New StringBuilder
            Try
                With strSql
                    .Append("SELECT RecordId, TypeId, TempletName,TypeId FROM CodeTemplet ")
                    ' A null or empty strWhere gives the unfiltered query; otherwise the text is
                    ' appended as is, so "TypeId=3" yields "...FROM CodeTemplet WHERE TypeId=3".
                    If Not strWhere Is Nothing AndAlso strWhere.Length > 0 Then
                        .Append("WHERE ")
                        .Append(strWhere)
                    End If
                    Me.YtData.ClearBeforeFill = blnClearBuffer
                    Me.YtData.FillDataset(Ds, strTableName, strSql.ToString())
                    If Ds.Tables.Contains(strTableName) = True Then
                        Dim pkCol(0) As DataColumn
                        pkCol(0) = Ds.Tables(strTableName).Columns("RecordId")
                        Ds.Tables(strTableName).PrimaryKey = pkCol
                    End If
                End With
            Catch ex As System.Exception
                Throw New System.Exception(ex.Message, ex)
            End Try
        End Sub

        ''' <summary>
        ''' 获取单条记录对象
        ''' </summary>
        ''' <param name="intRecordId">编号</param>
        ''' <returns>Templet实体对象 </returns>
        Public Function GetById(ByVal intRecordId As Integer) As CodeTemplet
            Dim strSql As New StringBuilder
            Dim mlCodeTemplet As CodeTemplet = Nothing
            Dim drTmp As System.Data.IDataReader = Nothing
            Try
                With strSql
                    .Append("SELECT RecordId, TempletName, TempletFile, TypeId FROM CodeTemplet WHERE RecordId=@RecordId ")
                    Dim spParams(0) As SqlParameter
                    spParams(0) = New SqlParameter("@RecordId", SqlDbType.Int, 4)
                    spParams(0).Value = intRecordId
                    drTmp = Me.YtData.ExecuteIDateReader(.ToString(), CommandType.Text, spParams)
                    ' A new entity is returned even when no row matches, so a missing id yields an
                    ' entity with default values; only a found row sets IsNew to False.
                    mlCodeTemplet = New CodeTemplet
                    If Not drTmp Is Nothing AndAlso drTmp.Read() Then
                        ' Ordinals 0 to 3 follow the SELECT column order; GetString throws on a
                        ' NULL column, and that error is then wrapped by the catch.
                        mlCodeTemplet.RecordId = drTmp.GetInt32(0)
                        mlCodeTemplet.TempletName = drTmp.GetString(1)
                        mlCodeTemplet.TempletFile = drTmp.GetString(2)
                        mlCodeTemplet.TypeId = drTmp.GetInt32(3)
                        mlCodeTemplet.IsNew = False
                    End If
                    ' Setting the reader to Nothing after disposing keeps the Finally block from
                    ' disposing it a second time, while Finally still covers an exception that
                    ' skips this step.
                    If Not drTmp Is Nothing Then
                        drTmp.Dispose()
                        drTmp = Nothing
                    End If
                End With
            Catch ex As System.Exception
                Throw New System.Exception(ex.Message, ex)
            Finally
                If Not drTmp Is Nothing Then
                    drTmp.Dispose()
                    drTmp = Nothing
                End If
            End Try
            Return mlCodeTemplet
        End Function

        ''' <summary>
        ''' 获取单条记录
        ''' </summary>
        ''' <param name="intRecordId">编号</param>
        ''' <returns>数据的字符 </returns>
        Public Function ReadTemplet(ByVal intRecordId As Integer) As String
            Dim strSql As New StringBuilder
            Dim strTempletFile As String = Nothing
            Dim drTmp As System.Data.IDataReader = Nothing
            Try
                With strSql
                    .Append("SELECT TempletFile FROM CodeTemplet WHERE RecordId=@RecordId ")
                    Dim spParams(0) As SqlParameter
                    spParams(0) = New SqlParameter("@RecordId", SqlDbType.Int, 4)
                    spParams(0).Value = intRecordId
                    drTmp = Me.YtData.ExecuteIDateReader(.ToString(), CommandType.Text, spParams)
                    ' When no row has this id, strTempletFile stays Nothing and that is what the
                    ' caller receives.
                    If Not drTmp Is Nothing AndAlso drTmp.Read() Then
                        strTempletFile = drTmp.GetString(0)
                    End If
                    If Not drTmp Is Nothing Then
                        drTmp.Dispose()
                        drTmp = Nothing
                    End If
                End With
            Catch ex As System.Exception
                Throw New System.Exception(ex.Message, ex)
            Finally
                If Not drTmp Is Nothing Then
                    drTmp.Dispose()
                    drTmp = Nothing
                End If
            End Try
            Return strTempletFile
        End Function
    End Class

End Namespace
