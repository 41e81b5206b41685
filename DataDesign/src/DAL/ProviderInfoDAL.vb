Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Text
Imports RenviRen.Common

Namespace DAL
''' <summary>
''' 数据访问类:ProviderInfoDAL
''' </summary>
Public Class ProviderInfoDAL

#Region "Field member"
    ''' <summary>
    ''' Both constructors overwrite this field and _DataType, so the initial values here never reach
    ''' a caller; ProviderType and DataType expose them read-only.
    ''' </summary>
    Private _ProviderType As DataProvider = Nothing
    Dim _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000
#End Region

#Region "Property"


    ''' <summary>
    ''' Kept only so that NewId can build its own IDClass; all the other queries go through YtData,
    ''' which receives the same string.
    ''' </summary>
    Private _ConnectionString As String
    ''' <summary>
    ''' Every insert, update, delete, key lookup and fill runs through this one PellaDor. Fill also
    ''' sets ClearBeforeFill on it, and that setting stays in place for later calls on the same
    ''' instance.
    ''' </summary>
    Private _YtData As PellaDor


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
    ''' YtData can be replaced after construction, but _ConnectionString, DataType and ProviderType
    ''' are not updated with it, so NewId would still use the connection values from construction.
    ''' </summary>
    Public Property YtData() As PellaDor
        Set(ByVal value As PellaDor)
            _YtData = value
        End Set
        Get
            Return _YtData
        End Get
    End Property
#End Region

#Region "Constructor"

    ''' <summary>
    ''' 初始化DAL
    ''' </summary>
    ''' <param name="strConnectionString">连接字符串</param>
    ''' <param name="emDataType">数据库类型</param>
    ''' <param name="emDataProvider">数据库提供者</param>
    Public Sub New( _
    ByVal strConnectionString As String, _
    ByVal emDataType As DataTypeEnum, _
    ByVal emDataProvider As DataProvider)
        ' The three values are stored and then passed unchanged to a new PellaDor, so the fields
        ' and YtData describe the same database.
        _DataType = emDataType
        _ProviderType = emDataProvider
        _ConnectionString = strConnectionString
        YtData = New RenviRen.Common.PellaDor(strConnectionString, emDataType, emDataProvider)
    End Sub


    ''' <summary>
    ''' 初始化DAL
    ''' </summary>
    Public Sub New(ByVal struServerDataInfo As RenviRen.Common.ServerDataInfo)
        ' Takes the same connection string, data type and provider from a ServerDataInfo value and
        ' sets up the object the same way as the three-argument constructor.
        _DataType = struServerDataInfo.DataType
        _ProviderType = struServerDataInfo.ProviderType
        _ConnectionString = struServerDataInfo.ConnectString
        YtData = New RenviRen.Common.PellaDor(struServerDataInfo.ConnectString, struServerDataInfo.DataType, struServerDataInfo.ProviderType)
    End Sub
#End Region

#Region "Method"


    ''' <summary>
    ''' 产生新的ID
    ''' </summary>
    Public Function NewId() As Integer
        ' The -1 is overwritten whenever GetMaxID returns. If GetMaxID throws, the exception is
        ' rethrown, so this default is never returned on failure.
        Dim lResult As Integer = -1

        ' A new IDClass is built on every call from the name "ProviderInfoId", the number 5 and
        ' this object's connection settings. Insert does not call this method.
        Dim IdObj As New RenviRen.Common.IDClass("ProviderInfoId", 5, _ConnectionString, Me.DataType, Me.ProviderType)
        Try
            lResult = IdObj.GetMaxID
        Catch ex As Exception
            ' Wrapping the error in a plain Exception keeps the original as InnerException, but
            ' callers can no longer catch it by its specific type. Every method in this class
            ' follows the same pattern.
            Throw New Exception(ex.Message, ex)
        Finally
            IdObj = Nothing
        End Try

        Return lResult
    End Function

    ''' <summary>
    ''' 添加数据
    ''' </summary>
    ''' <param name="model">ProviderInfo实体类</param>
    ''' <returns>返回是否成功</returns>
    Public Overloads Function Insert(ByVal model As ProviderInfo) As Boolean
        Dim strSql As New StringBuilder
        Dim Reply As Integer = 0
        Try
            With strSql
                ' Only ProviderName and Note are written. RecordId is not part of this statement,
                ' so any value in model.RecordId is ignored.
                .Append("INSERT INTO ProviderInfo(ProviderName,Note) ")
                .Append("VALUES (@ProviderName,@Note) ")
            End With
            Dim parm(1) As SqlParameter
            ' The sizes 30 and 100 set how many characters the parameters carry. Update uses the
            ' same sizes for these columns.
            parm(0) = New SqlParameter("@ProviderName", SqlDbType.VarChar, 30)
            parm(1) = New SqlParameter("@Note", SqlDbType.VarChar, 100)
            Dim p As SqlParameter() = parm
            parm(0).Value = model.ProviderName
            parm(1).Value = model.Note

            ' The Nothing argument is passed straight to PellaDor.ExecuteNonQuery, as in Update
            ' and Delete. The returned count is the number of rows affected.
            Reply = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, Nothing, p)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        ' IIf returns Object, so the result is converted back to Boolean. A count of 0, for
        ' example when no row was inserted, gives False.
        Return IIf(Reply > 0, True, False)
    End Function


    ''' <summary>
    ''' 更新数据
    ''' </summary>
    ''' <param name="model">ProviderInfo实体类</param>
    ''' <returns>返回是否成功</returns>
    Public Overloads Function Update(ByVal model As ProviderInfo) As Boolean
        Dim strSql As New StringBuilder
        Dim Flag As Integer = 0
        Try
            With strSql
                ' The row is matched only by RecordId, so model.RecordId must hold an existing
                ' key. If it matches nothing, no row is affected and the method returns False
                ' without raising an error.
                .Append("UPDATE ProviderInfo SET ProviderName=@ProviderName,Note=@Note WHERE  RecordId=@RecordId ")
            End With
            Dim parm(2) As SqlParameter
            parm(0) = New SqlParameter("@RecordId", SqlDbType.Int, 4)
            parm(1) = New SqlParameter("@ProviderName", SqlDbType.VarChar, 30)
            parm(2) = New SqlParameter("@Note", SqlDbType.VarChar, 100)
            Dim p As SqlParameter() = parm
            parm(0).Value = model.RecordId
            parm(1).Value = model.ProviderName
            parm(2).Value = model.Note

            ' For example, if RecordId 7 does not exist, Flag stays 0 and the method returns
            ' False.
            Flag = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, Nothing, p)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return IIf(Flag > 0, True, False)

    End Function

    ''' <summary>
    ''' 删除一条数据
    ''' </summary>
    ''' <returns>返回是否成功</returns>
    Public Overloads Function Delete(ByVal intRecordId As Integer) As Boolean
        Dim strSql As New StringBuilder
        Dim Flag As Integer = 0
        Try
            With strSql
                ' Deleting a RecordId that does not exist affects 0 rows and returns False; only a
                ' row actually removed returns True.
                .Append("DELETE FROM ProviderInfo WHERE  RecordId=@RecordId ")
            End With
            Dim parm(0) As SqlParameter
            parm(0) = New SqlParameter("@RecordId", SqlDbType.Int, 4)
            Dim p As SqlParameter() = parm
            parm(0).Value = intRecordId

            Flag = YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, Nothing, p)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return IIf(Flag > 0, True, False)
    End Function


    ''' <summary>
    ''' 得到一个实体对象
    ''' </summary>
    ''' <param name="model">实体类ProviderInfo</param>
    ''' <returns>查询是否成功</returns>
    Public Overloads Function GetByKey(ByRef model As ProviderInfo, _
    ByVal intRecordId As Integer) As Boolean
        Dim strSql As New StringBuilder
        Dim Reply As Boolean = False
        Dim Dr As IDataReader = Nothing
        Try
            With strSql
                .Append("SELECT RecordId,ProviderName,Note FROM ProviderInfo ")
                .Append("WHERE  RecordId=@RecordId ")
            End With
            Dim parm(0) As SqlParameter
            parm(0) = New SqlParameter("@RecordId", SqlDbType.Int, 4)
            Dim p As SqlParameter() = parm
            parm(0).Value = intRecordId

            ' The reader comes from PellaDor.ExecuteIDateReader, and a Nothing result is treated
            ' the same as "no row found".
            Dr = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, p)
            If Not Dr Is Nothing Then
                If Dr.Read Then
                    ' If the caller passed an existing object, its properties are overwritten in
                    ' place; otherwise a new one is created. When no row is found, model is left
                    ' exactly as it was passed.
                    If model Is Nothing Then model = New ProviderInfo
                    With model
                        ' Each column is read by name and cast. These names must match the SELECT
                        ' list above.
                        .RecordId = CType(Dr.Item("RecordId"), Integer)
                        .ProviderName = CType(Dr.Item("ProviderName"), String)
                        .Note = CType(Dr.Item("Note"), String)
                    End With
                    Reply = True
                End If
            End If
            ' The reader is released here and then set to Nothing, so the Finally block does not
            ' dispose it a second time. The Finally block still releases it if an exception occurs
            ' first.
            If Not Dr Is Nothing Then
                Dr.Dispose()
                Dr = Nothing
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If Not Dr Is Nothing Then
                Dr.Dispose()
                Dr = Nothing
            End If
        End Try
        Return Reply
    End Function
    ''' <summary>
    ''' 得到一个实体对象
    ''' </summary>
    ''' <param name="intRecordId">记录编号</param>
    ''' <returns>实体类ProviderInfo</returns>
    Public Overloads Function GetByKey(ByVal intRecordId As Integer) As ProviderInfo

        ' Unlike the ByRef overload, this one returns Nothing to mean "no row found" instead of
        ' returning False.
        Dim model As ProviderInfo = Nothing
        Dim strSql As New StringBuilder
        Dim Dr As IDataReader = Nothing
        Try
            With strSql
                .Append("SELECT RecordId,ProviderName,Note FROM ProviderInfo ")
                .Append("WHERE  RecordId=@RecordId ")
            End With
            Dim parm(0) As SqlParameter
            parm(0) = New SqlParameter("@RecordId", SqlDbType.Int, 4)
            Dim p As SqlParameter() = parm
            parm(0).Value = intRecordId

            Dr = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text, p)
            If Not Dr Is Nothing Then
                If Dr.Read Then
                    model = New ProviderInfo
                    With model
                        .RecordId = CType(Dr.Item("RecordId"), Integer)
                        .ProviderName = CType(Dr.Item("ProviderName"), String)
                        .Note = CType(Dr.Item("Note"), String)
                    End With
                End If
            End If
            ' The reader is disposed and cleared on the normal path, which leaves the Finally
            ' block only the exception path to handle.
            If Not Dr Is Nothing Then
                Dr.Dispose()
                Dr = Nothing
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If Not Dr Is Nothing Then
                Dr.Dispose()
                Dr = Nothing
            End If
        End Try
        Return model
    End Function

    ''' <summary>
    ''' 填充数据集
    ''' </summary>
    ''' <param name="Ds">数据集</param>
    ''' <param name="strTableName">表名</param>
    ''' <param name="blnClearBuffer">是否清空数据集</param>
    Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, _
    Optional ByVal blnClearBuffer As Boolean = False)
        Dim strSql As New StringBuilder

        Try
            With strSql
                .Append("SELECT RecordId,ProviderName,Note FROM ProviderInfo ")

            End With
            ' This sets the flag on the shared PellaDor immediately before the fill. A call that
            ' omits the argument resets it to False, so each fill carries its own setting.
            YtData.ClearBeforeFill = blnClearBuffer
            ' The unfiltered overload loads every row of ProviderInfo into the table named
            ' strTableName.
            YtData.FillDataset(Ds, strTableName, strSql.ToString)

            ' After the fill, RecordId is set as the table's primary key so that rows can be
            ' looked up by key, for example with Rows.Find(7). The Contains check skips this if no
            ' table with that name exists.
            If Ds.Tables.Contains(strTableName) Then
                Dim cols(0) As DataColumn
                cols(0) = Ds.Tables(strTableName).Columns("RecordId")

                Ds.Tables(strTableName).PrimaryKey = cols
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub


    ''' <summary>
    ''' 填充数据集
    ''' </summary>
    ''' <param name="Ds">数据集</param>
    ''' <param name="strTableName">表名</param>
    ''' <param name="strWhere">查询条件</param>
    ''' <param name="blnClearBuffer">是否清空数据集</param>
    Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, _
    ByVal strWhere As String, _
    Optional ByVal blnClearBuffer As Boolean = False)
        Dim strSql As New StringBuilder

        Try
            With strSql
                .Append("SELECT RecordId,ProviderName,Note FROM ProviderInfo ")
                ' strWhere is appended verbatim after "WHERE ", so it must be a complete SQL
                ' condition over ProviderInfo columns, such as "ProviderName='x'". A value of
                ' Nothing or an empty string leaves the query unfiltered, giving the same result
                ' as the other overload.
                If Not strWhere Is Nothing AndAlso strWhere.Length > 0 Then
                    .Append("WHERE ")
                    .Append(strWhere)
                End If

            End With
            YtData.ClearBeforeFill = blnClearBuffer
            YtData.FillDataset(Ds, strTableName, strSql.ToString)

            ' The primary key is set on RecordId just as in the unfiltered Fill, so both overloads
            ' produce tables with the same key.
            If Ds.Tables.Contains(strTableName) Then
                Dim cols(0) As DataColumn
                cols(0) = Ds.Tables(strTableName).Columns("RecordId")

                Ds.Tables(strTableName).PrimaryKey = cols
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub


#End Region
End Class
End Namespace
