Imports RenviRen.Common
Imports DataDesign.Model
Imports System.Text
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Common
Imports System.Data.SQLite
Imports System.Data.OracleClient
Imports System.Data.Odbc

Namespace DAL
''' <summary>
''' Wraps the insert, read, update and delete statements for the OperatorInfo table behind one
''' PellaDor helper. It picks the placeholder style and the parameter classes from the provider set
''' at construction. Passwords go through EncryptPWD before they are written, and both CheckPWD
''' overloads encrypt the candidate the same way before comparing it with the stored text.
''' </summary>
Public Class OperatorDAL
    Implements IDisposable

    ''' <summary>
    ''' Defaults to SqlClient, but both constructors overwrite it. Every statement method reads it
    ''' through ProviderType to choose between "?" placeholders and named "@" ones, and to build the
    ''' matching parameter class.
    ''' </summary>
    Private _ProviderType As DataProvider = DataProvider.SqlClient
    Public ReadOnly Property ProviderType() As DataProvider
        Get
            Return _ProviderType
        End Get
    End Property

    ''' <summary>
    ''' Stored and exposed only. Within this class it is just passed to the PellaDor constructor,
    ''' and nothing here branches on it.
    ''' </summary>
    Private _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000
    Public ReadOnly Property DataType() As DataTypeEnum
        Get
            Return _DataType
        End Get
    End Property

    Private _YtData As PellaDor
    ''' <summary>
    ''' Public and writable, so a caller can swap in another helper. A replacement must target the
    ''' same provider, because ProviderType is fixed at construction and still drives the SQL text
    ''' and the parameter classes. Dispose sets it to Nothing, after which every data method fails.
    ''' </summary>
    Public Property YtData() As PellaDor
        Get
            Return _YtData
        End Get
        Set(ByVal value As PellaDor)
            _YtData = value
        End Set
    End Property

    ''' <summary>
    ''' The fields are set before the helper is built, so the SQL text and the connection use the
    ''' same provider and database type.
    ''' </summary>
    Public Sub New(ByVal strConnectionString As String, ByVal emDataType As DataTypeEnum, ByVal emDataProvider As DataProvider)
        _DataType = emDataType
        _ProviderType = emDataProvider

        YtData = New PellaDor(strConnectionString, emDataType, emDataProvider)
    End Sub

    ''' <summary>
    ''' Works like the first constructor, with the three values taken from a ServerDataInfo.
    ''' </summary>
    Public Sub New(ByVal struServerDataInfo As ServerDataInfo)
        _DataType = struServerDataInfo.DataType
        _ProviderType = struServerDataInfo.ProviderType

        YtData = New PellaDor(struServerDataInfo.ConnectString, struServerDataInfo.DataType, struServerDataInfo.ProviderType)
    End Sub

    ''' <summary>
    ''' Adds one operator row, storing EncryptPWD of the given password rather than the plain text.
    ''' Returns True only when the helper reports more than zero affected rows. A provider with no
    ''' branch below, such as ODBC or any provider not listed, runs nothing and returns False.
    ''' </summary>
    Public Function Insert(ByVal model As OperatorInfo) As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim intResult As Integer = 0

        Try
            With strSql
                ' OLE DB binds parameters by position, so its statement uses "?" and the parameter
                ' array below must follow column order. The other providers match the "@" names
                ' instead.
                If ProviderType = DataProvider.OLEDB Then
                    .Append("INSERT INTO OperatorInfo (OperatorID, OperatorName, OperatorPWD, OperatorRight) ")
                    .Append("VALUES (?, ?, ?, ?)")
                Else
                    .Append("INSERT INTO OperatorInfo (OperatorID, OperatorName, OperatorPWD, OperatorRight) ")
                    .Append("VALUES (@OperatorID, @OperatorName, @OperatorPWD, @OperatorRight) ")
                End If

                Select Case ProviderType
                    Case DataProvider.SqlClient
                        Dim paras() As SqlParameter = {
                            New SqlParameter("@OperatorID", SqlDbType.Int, 4), _
                            New SqlParameter("@OperatorName", SqlDbType.VarChar, 20), _
                            New SqlParameter("@OperatorPWD", SqlDbType.VarChar, 100), _
                            New SqlParameter("@OperatorRight", SqlDbType.VarChar, 200)}

                        paras(0).Value = model.OperatorId
                        paras(1).Value = model.OperatorName
                        ' The password is encrypted here, so callers pass plain text. GetByKey,
                        ' Fill and GetOperatorPWD later return this encrypted form.
                        paras(2).Value = EncryptPWD(model.OperatorPWD)
                        paras(3).Value = model.OperatorRight

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)

                    Case DataProvider.OLEDB
                        Dim paras() As OleDbParameter = {
                            New OleDbParameter("@OperatorID", OleDbType.Integer, 4), _
                            New OleDbParameter("@OperatorName", OleDbType.VarChar, 20), _
                            New OleDbParameter("@OperatorPWD", OleDbType.VarChar, 100), _
                            New OleDbParameter("@OperatorRight", OleDbType.VarChar, 200)}

                        paras(0).Value = model.OperatorId
                        paras(1).Value = model.OperatorName
                        paras(2).Value = EncryptPWD(model.OperatorPWD)
                        paras(3).Value = model.OperatorRight

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)

                    Case DataProvider.SQLITE
                        Dim paras() As SQLiteParameter = {
                            New SQLiteParameter("@OperatorID", DbType.Int32, 4), _
                            New SQLiteParameter("@OperatorName", DbType.String, 20), _
                            New SQLiteParameter("@OperatorPWD", DbType.String, 100), _
                            New SQLiteParameter("@OperatorRight", DbType.String, 200)}

                        paras(0).Value = model.OperatorId
                        paras(1).Value = model.OperatorName
                        paras(2).Value = EncryptPWD(model.OperatorPWD)
                        paras(3).Value = model.OperatorRight

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)

                    Case DataProvider.ODBC

                End Select
            End With

        Catch ex As Exception
            ' Rewraps any failure as a plain Exception with the same message and the original as
            ' InnerException. Callers that catch a provider-specific exception type must therefore
            ' look at InnerException. Every data method in this class follows the same pattern.
            Throw New Exception(ex.Message, ex)
        End Try

        ' Example: a reported count of 1 yields True, while 0 yields False.
        Return IIf(intResult > 0, True, False)
    End Function

    ''' <summary>
    ''' Changes the name and rights of the row matching OperatorId and leaves the password column
    ''' untouched; only UpdatePWD changes the password. Returns False when no row has that ID,
    ''' because the count is then 0.
    ''' </summary>
    Public Function Update(ByVal model As OperatorInfo) As Boolean
        Dim strSql As New StringBuilder
        Dim intResult As Integer = 0

        Try
            With strSql
                ' The placeholder order here is name, rights, ID, and the OLE DB array below must
                ' copy that order exactly.
                If ProviderType = DataProvider.OLEDB Then
                    .Append("UPDATE OperatorInfo SET OperatorName=?, OperatorRight=?  WHERE OperatorID=? ")
                Else
                    .Append("UPDATE OperatorInfo SET OperatorName=@OperatorName, OperatorRight=@OperatorRight WHERE OperatorID=@OperatorID ")
                End If

                Select Case ProviderType
                    Case DataProvider.SqlClient

                        ' SqlClient binds by name, so listing the ID first in this array does not
                        ' matter.
                        Dim paras() As SqlParameter = {
                            New SqlParameter("@OperatorID", SqlDbType.Int, 4), _
                            New SqlParameter("@OperatorName", SqlDbType.VarChar, 20), _
                            New SqlParameter("@OperatorRight", SqlDbType.VarChar, 200)}
                        paras(0).Value = model.OperatorId
                        paras(1).Value = model.OperatorName
                        paras(2).Value = model.OperatorRight

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)

                    Case DataProvider.OLEDB
                        ' The order name, rights, ID matches the three "?" marks. Swapping entries
                        ' would write the ID into OperatorName and use the name as the key.
                        Dim paras() As OleDbParameter = {
                            New OleDbParameter("@OperatorName", OleDbType.VarChar, 60), _
                            New OleDbParameter("@OperatorRight", OleDbType.VarChar, 200), _
                            New OleDbParameter("@OperatorID", OleDbType.Integer, 4)}
                        paras(0).Value = model.OperatorName
                        paras(1).Value = model.OperatorRight
                        paras(2).Value = model.OperatorId

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)

                    Case DataProvider.SQLITE
                        Dim paras() As SQLiteParameter = {
                            New SQLiteParameter("@OperatorID", DbType.Int32, 4), _
                            New SQLiteParameter("@OperatorName", DbType.String, 20), _
                            New SQLiteParameter("@OperatorRight", DbType.String, 200)}
                        paras(0).Value = model.OperatorId
                        paras(1).Value = model.OperatorName
                        paras(2).Value = model.OperatorRight

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)

                    Case DataProvider.ODBC

                End Select
            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return IIf(intResult > 0, True, False)
    End Function

    ''' <summary>
    ''' Replaces the stored password for one operator with EncryptPWD of the new plain text. Returns
    ''' True only when a row with that ID was changed.
    ''' </summary>
    Public Function UpdatePWD(ByVal strNewPWD As String, ByVal intOperatorId As Integer) As Boolean
        Dim strSql As New StringBuilder
        Dim intResult As Integer = 0

        Try
            With strSql
                If ProviderType = DataProvider.OLEDB Then
                    .Append("UPDATE OperatorInfo SET OperatorPWD=? WHERE OperatorID=? ")
                Else
                    .Append("UPDATE OperatorInfo SET OperatorPWD=@OperatorPWD WHERE OperatorID=@OperatorID ")
                End If

                Select Case ProviderType
                    Case DataProvider.SqlClient
                        Dim paras() As SqlParameter = {
                            New SqlParameter("@OperatorID", SqlDbType.Int, 4), _
                            New SqlParameter("@OperatorPWD", SqlDbType.VarChar, 100)}
                        paras(0).Value = intOperatorId
                        paras(1).Value = EncryptPWD(strNewPWD)

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)

                    Case DataProvider.OLEDB
                        ' Binding is positional, so the password comes first and the ID second,
                        ' matching "OperatorPWD=? WHERE OperatorID=?".
                        Dim paras() As OleDbParameter = {
                            New OleDbParameter("@OperatorPWD", OleDbType.VarChar, 100), _
                            New OleDbParameter("@OperatorID", OleDbType.Integer, 4)}
                        paras(0).Value = EncryptPWD(strNewPWD)
                        paras(1).Value = intOperatorId

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)
                    Case DataProvider.SQLITE
                        Dim paras() As SQLiteParameter = {
                            New SQLiteParameter("@OperatorID", DbType.Int32, 4), _
                            New SQLiteParameter("@OperatorPWD", DbType.String, 100)}
                        paras(0).Value = intOperatorId
                        paras(1).Value = EncryptPWD(strNewPWD)

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)

                    Case DataProvider.ODBC

                End Select
            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return IIf(intResult > 0, True, False)
    End Function

    ''' <summary>
    ''' Removes the operator with the given ID. Unlike the insert and update methods, this one has
    ''' branches for Oracle and ODBC.
    ''' </summary>
    Public Function Delete(ByVal intOperatorID As Integer) As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim intResult As Integer = 0

        Try
            With strSql
                ' ODBC joins OLE DB here in using a positional "?", since its branch below binds
                ' the single ID by position.
                If ProviderType = DataProvider.OLEDB OrElse ProviderType = DataProvider.ODBC Then
                    .Append("DELETE FROM OperatorInfo WHERE OperatorID=? ")
                Else
                    .Append("DELETE FROM OperatorInfo WHERE OperatorID=@OperatorID ")
                End If

                Select Case ProviderType
                    Case DataProvider.SqlClient
                        Dim paras() As SqlParameter = {New SqlParameter("@OperatorID", SqlDbType.Int, 4)}
                        paras(0).Value = intOperatorID

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)

                    Case DataProvider.OLEDB
                        Dim paras() As OleDbParameter = {New OleDbParameter("@OperatorID", OleDbType.Integer, 4)}
                        paras(0).Value = intOperatorID

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)
                    Case DataProvider.SQLITE
                        Dim paras() As SQLiteParameter = {New SQLiteParameter("@OperatorID", DbType.Int32, 4)}
                        paras(0).Value = intOperatorID

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)
                    Case DataProvider.ORACLE
                        Dim paras() As OracleParameter = {New OracleParameter("@OperatorID", OracleType.Int32, 4)}
                        paras(0).Value = intOperatorID

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)
                    Case DataProvider.ODBC
                        Dim paras() As OdbcParameter = {New OdbcParameter("@OperatorID", OdbcType.Int, 4)}
                        paras(0).Value = intOperatorID

                        intResult = YtData.ExecuteNonQuery(strSql.ToString(), CommandType.Text, Nothing, paras)

                End Select
            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return IIf(intResult > 0, True, False)
    End Function

    ''' <summary>
    ''' Loads one operator by ID into model. Because model is ByRef, a Nothing argument is replaced
    ''' by a new OperatorInfo. Returns True only when a row was read; when none matches, model is
    ''' left as passed and the result is False. OperatorPWD receives the stored encrypted text, not
    ''' the plain password.
    ''' </summary>
    Public Function GetByKey(ByRef model As OperatorInfo, ByVal intOperatorID As Integer) As Boolean
        Dim strSql As New StringBuilder
        Dim dt As IDataReader = Nothing
        Dim blnRes As Boolean = False

        Try
            With strSql
                If ProviderType = DataProvider.OLEDB OrElse ProviderType = DataProvider.ODBC Then
                    .Append("SELECT OperatorID, OperatorName, OperatorPWD, OperatorRight FROM OperatorInfo WHERE OperatorID=? ")
                Else
                    .Append("SELECT OperatorID, OperatorName, OperatorPWD, OperatorRight FROM OperatorInfo WHERE OperatorID=@OperatorID ")
                End If

                Select Case ProviderType
                    Case DataProvider.SqlClient
                        Dim paras() As SqlParameter = {New SqlParameter("@OperatorID", SqlDbType.Int, 4)}
                        paras(0).Value = intOperatorID

                        dt = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, paras)

                    Case DataProvider.OLEDB
                        Dim paras() As OleDbParameter = {New OleDbParameter("@OperatorID", OleDbType.Integer, 4)}
                        paras(0).Value = intOperatorID

                        dt = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, paras)
                    Case DataProvider.SQLITE
                        Dim paras() As SQLiteParameter = {New SQLiteParameter("@OperatorID", DbType.Int32, 4)}
                        paras(0).Value = intOperatorID

                        dt = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, paras)
                    Case DataProvider.ORACLE
                        Dim paras() As OracleParameter = {New OracleParameter("@OperatorID", OracleType.Int32, 4)}
                        paras(0).Value = intOperatorID

                        dt = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, paras)
                    Case DataProvider.ODBC
                        Dim paras() As OdbcParameter = {New OdbcParameter("@OperatorID", OdbcType.Int, 4)}
                        paras(0).Value = intOperatorID

                        dt = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, paras)

                End Select

                ' Only the first row returned is read.
                If Not dt Is Nothing Then
                    If dt.Read = True Then
                        If model Is Nothing Then model = New OperatorInfo
                        With model
                            .OperatorId = dt("OperatorID")
                            ' ToString turns a database NULL into an empty string rather than
                            ' Nothing.
                            .OperatorName = dt("OperatorName").ToString()
                            .OperatorPWD = dt("OperatorPWD").ToString()
                            .OperatorRight = dt("OperatorRight").ToString()
                        End With
                        blnRes = True
                    End If
                End If

                ' The reader is disposed and cleared as soon as it has been used. The Finally
                ' block below then disposes it only when an exception skipped this step, and
                ' clearing it avoids a second Dispose call.
                If Not dt Is Nothing Then
                    dt.Dispose()
                    dt = Nothing
                End If
            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If Not dt Is Nothing Then
                dt.Dispose()
                dt = Nothing
            End If
        End Try

        Return blnRes
    End Function

    ''' <summary>
    ''' Fills Ds.Tables(strTableName) with every operator row, then sets OperatorID as that table's
    ''' primary key so Rows.Find by ID works on the result. Password values arrive in their
    ''' encrypted form.
    ''' </summary>
    Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, Optional ByVal blnClearBuffer As Boolean = False)
        Dim strSql As New System.Text.StringBuilder
        Dim pk(0) As DataColumn

        Try
            With strSql
                .Append("SELECT OperatorID, OperatorName, OperatorPWD, OperatorRight FROM OperatorInfo ")

                ' ClearBeforeFill is a property on the shared helper and keeps its value between
                ' calls. It is therefore assigned on every fill rather than left over from a
                ' previous one.
                YtData.ClearBeforeFill = blnClearBuffer
                YtData.FillDataset(Ds, strTableName, strSql.ToString())

                ' The key is set only if the fill produced the table. PrimaryKey takes a column
                ' array, which is why pk is a one-element array.
                If Ds.Tables.Contains(strTableName) Then
                    pk(0) = Ds.Tables(strTableName).Columns("OperatorID")
                    Ds.Tables(strTableName).PrimaryKey = pk
                End If
            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' strWhere is appended as raw SQL after "WHERE ". For example, "OperatorRight='admin'"
    ''' produces "SELECT ... FROM OperatorInfo WHERE OperatorRight='admin'", so the text must be
    ''' valid SQL for the target provider. Nothing or an empty string returns all rows, like the
    ''' other overload.
    ''' </summary>
    Public Sub Fill(ByVal Ds As DataSet, ByVal strTableName As String, ByVal strWhere As String, Optional ByVal blnClearBuffer As Boolean = False)
        Dim strSql As New System.Text.StringBuilder
        Dim pk(0) As DataColumn

        Try
            With strSql
                .Append("SELECT OperatorID, OperatorName, OperatorPWD, OperatorRight FROM OperatorInfo ")

                If Not strWhere Is Nothing AndAlso strWhere.Length > 0 Then
                    .Append("WHERE ")
                    .Append(strWhere)
                End If

                YtData.ClearBeforeFill = blnClearBuffer
                YtData.FillDataset(Ds, strTableName, strSql.ToString())

                If Ds.Tables.Contains(strTableName) Then
                    pk(0) = Ds.Tables(strTableName).Columns("OperatorID")
                    Ds.Tables(strTableName).PrimaryKey = pk
                End If
            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the stored encrypted password for an ID, or Nothing when no row matches. The
    ''' ID-based CheckPWD relies on that Nothing to reject unknown IDs.
    ''' </summary>
    Public Function GetOperatorPWD(ByVal intOperatorID As Integer) As String
        Dim strSql As New System.Text.StringBuilder
        Dim strPWD As String = Nothing
        Dim dt As IDataReader = Nothing

        Try
            With strSql
                If ProviderType = DataProvider.OLEDB OrElse ProviderType = DataProvider.ODBC Then
                    .Append("SELECT OperatorPWD FROM OperatorInfo WHERE OperatorID=? ")
                Else
                    .Append("SELECT OperatorPWD FROM OperatorInfo WHERE OperatorID=@OperatorID ")
                End If

                Select Case ProviderType
                    Case DataProvider.SqlClient
                        Dim paras() As SqlParameter = {New SqlParameter("@OperatorID", SqlDbType.Int, 4)}
                        paras(0).Value = intOperatorID

                        dt = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, paras)

                    Case DataProvider.OLEDB
                        Dim paras() As OleDbParameter = {New OleDbParameter("@OperatorID", OleDbType.Integer, 4)}
                        paras(0).Value = intOperatorID

                        dt = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, paras)
                    Case DataProvider.SQLITE
                        Dim paras() As SQLiteParameter = {New SQLiteParameter("@OperatorID", DbType.Int32, 4)}
                        paras(0).Value = intOperatorID

                        dt = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, paras)
                    Case DataProvider.ORACLE
                        Dim paras() As OracleParameter = {New OracleParameter("@OperatorID", OracleType.Int32, 4)}
                        paras(0).Value = intOperatorID

                        dt = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, paras)
                    Case DataProvider.ODBC
                        Dim paras() As OdbcParameter = {New OdbcParameter("@OperatorID", OdbcType.Int, 4)}
                        paras(0).Value = intOperatorID

                        dt = YtData.ExecuteIDateReader(strSql.ToString(), CommandType.Text, paras)

                End Select

                If Not dt Is Nothing Then
                    If dt.Read = True Then
                        ' A NULL column gives an empty string here, not Nothing, so the row still
                        ' counts as found.
                        strPWD = dt("OperatorPWD").ToString()
                    End If
                End If

                If Not dt Is Nothing Then
                    dt.Dispose()
                    dt = Nothing
                End If

            End With

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        Finally
            If Not dt Is Nothing Then
                dt.Dispose()
                dt = Nothing
            End If
        End Try

        Return strPWD
    End Function

#Region "  IDisposable Support "
    ''' <summary>
    ''' Set by the first Dispose call so that later calls do nothing.
    ''' </summary>
    Private disposedValue As Boolean = False        ' 检测冗余的调用

    ' Visual Basic 添加此代码的目的是正确实现可处置模式。

    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Only managed cleanup happens: the helper reference is dropped, and nothing is called on
        ' PellaDor itself.
        If Not Me.disposedValue Then
            If disposing Then
                ' After this line, every data method meets a null YtData and throws from its Catch
                ' as a wrapped Exception.
                YtData = Nothing
            End If
        End If

        Me.disposedValue = True
    End Sub

    ' Visual Basic 添加此代码的目的是正确实现可处置模式。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' 不要更改此代码。请将清理代码放入上面的 "Dispose(ByVal disposing As Boolean)"中。
        Dispose(True)
        ' Tells the runtime not to run a finalizer for this object. The class declares none, so
        ' this matters only for a derived class that adds one.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

    ''' <summary>
    ''' Encrypts the trimmed candidate with EncryptPWD and compares it with String.Compare, which is
    ''' case-sensitive. strUserPWD must already be encrypted, such as OperatorPWD from GetByKey or
    ''' Fill. For example, " abc " is trimmed to "abc" before encryption. A Nothing candidate throws
    ''' on Trim.
    ''' </summary>
    Public Function CheckPWD(ByVal strCheckPWD As String, ByVal strUserPWD As String) As Boolean
        Return IIf(String.Compare(EncryptPWD(strCheckPWD.Trim), strUserPWD) = 0, True, False)
    End Function

    ''' <summary>
    ''' Reads the stored value with GetOperatorPWD. An unknown ID yields Nothing, and the method
    ''' then returns False without trimming or encrypting the candidate.
    ''' </summary>
    Public Function CheckPWD(ByVal strCheckPWD As String, ByVal intOperatorId As Integer) As Boolean
        Dim db As String = GetOperatorPWD(intOperatorId)
        Dim res As Boolean = False

        If Not db Is Nothing Then res = IIf(String.Compare(EncryptPWD(strCheckPWD.Trim), db) = 0, True, False)

        Return res
    End Function

    ''' <summary>
    ''' Hashes the text with StringEncrypt.MD5 and then DES-encrypts that hash with the fixed key.
    ''' Both CheckPWD overloads compare outputs of this method directly, so they depend on it giving
    ''' the same text for the same input.
    ''' </summary>
    Public Function EncryptPWD(ByVal strPWD As String) As String
        Return StringEncrypt.EncryptDES(StringEncrypt.MD5(strPWD, 16), "KEY_HERE")
    End Function
End Class
End Namespace
