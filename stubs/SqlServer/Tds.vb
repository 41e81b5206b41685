' A stand-in for Microsoft SQL Server written for this project: the TDS 7.4 side (pre-login,
' login, SQL batches, RPC sp_executesql, transaction-manager requests) as .NET/Mono SqlClient speaks it.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>
''' One client connection: reads its TDS messages and answers each from its session.
''' </summary>
Class TdsConnection
    Private ReadOnly _Stream As NetworkStream
    Private ReadOnly _Session As New Session()
    ''' <summary>
    ''' The answer being written; Send cuts it into packets.
    ''' </summary>
    Private ReadOnly _Buffer As New MemoryStream()
    Private ReadOnly _Writer As BinaryWriter
    Private _PacketNumber As Integer
    Private Shared ReadOnly UnicodeText As Encoding = Encoding.Unicode
    Private Shared ReadOnly Invariant As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
    ' Chinese_PRC_CI_AS: varchar travels in code page 936
    Private Shared ReadOnly Collation As Byte() = {4, 8, &HD0, 0, 0}

    ''' <summary>
    ''' A connection on an accepted client.
    ''' </summary>
    Public Sub New(ByVal objClient As TcpClient)
        _Stream = objClient.GetStream()
        _Writer = New BinaryWriter(_Buffer)
    End Sub

    ''' <summary>
    ''' Answers the client's messages, one at a time across all connections, until it goes.
    ''' </summary>
    Public Sub Run()
        Try
            Do
                Dim intType As Integer
                Dim intStatus As Integer
                Dim arrData As Byte() = ReadMessage(intType, intStatus)
                If arrData Is Nothing Then Exit Do
                ' Every connection takes the same shared lock, so this stub answers one message at
                ' a time across all clients, whereas SQL Server runs its sessions concurrently.
                SyncLock Session.Lock
                    ' status 0x08 / 0x10: reset the connection (a pooled one handed out again)
                    If (intStatus And &H18) <> 0 Then _Session.Reset()
                    Select Case intType
                        ' Every pre-login gets this same fixed reply with encryption off, whatever
                        ' the client asked for; SQL Server answers from its own configuration and
                        ' the client's encryption request.
                        Case &H12
                            ' pre-login: version 11.0.3000, no encryption
                            _Writer.Write(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 4, 4, 0, 38, 0, 1, &HFF, 11, 0, 11, &HB8, 0, 0, 2, 0, 0, 0, 0, 0, 0})
                        Case &H10
                            If Not Login(arrData) Then
                                Send()
                                Exit Do
                            End If
                        Case 1
                            ' SQL batch
                            Dim intHeaders As Integer = HeadersLength(arrData)
                            WriteResults(_Session.Exec(UnicodeText.GetString(arrData, intHeaders, arrData.Length - intHeaders), Nothing), False)
                        Case 3
                            RemoteCall(arrData)
                        Case 14
                            TransactionRequest(arrData)
                        ' Each message is answered in full before the next one is read, so an
                        ' attention only writes the acknowledging DONE; SQL Server also cancels
                        ' the request that is still running.
                        Case 6
                            ' attention: acknowledged
                            WriteDone(&HFD, &H20, 0, 0)
                        Case Else
                            Exit Do
                    End Select
                End SyncLock
                Send()
            Loop
        Catch ex As IOException
        Catch ex As ObjectDisposedException
        Catch ex As Exception
            Console.Error.WriteLine(ex)
        Finally
            SyncLock Session.Lock
                _Session.Close()
            End SyncLock
            _Stream.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Reads the packets of one message; gives its type, the first packet's status and the data, or Nothing once the client is gone.
    ''' </summary>
    Private Function ReadMessage(ByRef intType As Integer, ByRef intStatus As Integer) As Byte()
        Dim objMessage As New MemoryStream
        Dim arrHeader(7) As Byte
        Dim blnFirst As Boolean = True
        Do
            If Not ReadFully(arrHeader) Then Return Nothing
            If blnFirst Then
                intType = arrHeader(0)
                intStatus = arrHeader(1)
                blnFirst = False
            End If
            Dim arrPacket((CInt(arrHeader(2)) << 8 Or arrHeader(3)) - 9) As Byte
            If Not ReadFully(arrPacket) Then Return Nothing
            objMessage.Write(arrPacket, 0, arrPacket.Length)
            If (arrHeader(1) And 1) <> 0 Then Return objMessage.ToArray()
        Loop
    End Function

    ''' <summary>
    ''' Fills a buffer from the client; False once the client is gone.
    ''' </summary>
    Private Function ReadFully(ByVal arrBuffer As Byte()) As Boolean
        Dim intOffset As Integer = 0
        While intOffset < arrBuffer.Length
            Dim intRead As Integer = _Stream.Read(arrBuffer, intOffset, arrBuffer.Length - intOffset)
            If intRead <= 0 Then Return False
            intOffset += intRead
        End While
        Return True
    End Function

    ''' <summary>
    ''' Sends the answer written so far as tabular-result packets.
    ''' </summary>
    Private Sub Send()
        _Writer.Flush()
        Dim arrData As Byte() = _Buffer.ToArray()
        Dim intOffset As Integer = 0
        _Buffer.SetLength(0)
        While intOffset < arrData.Length
            Dim intLength As Integer = Math.Min(4088, arrData.Length - intOffset)
            _PacketNumber += 1
            ' The SPID field is always 0 and packets are cut at 4096 bytes whatever packet size
            ' the client asked for at login; SQL Server puts the session id here and uses the
            ' negotiated size.
            _Stream.Write(New Byte() {4, CByte(If(intOffset + intLength >= arrData.Length, 1, 0)), CByte((intLength + 8) >> 8), CByte((intLength + 8) And 255), 0, 0, CByte(_PacketNumber And 255), 0}, 0, 8)
            _Stream.Write(arrData, intOffset, intLength)
            intOffset += intLength
        End While
    End Sub

    ''' <summary>
    ''' Length of the ALL_HEADERS block that starts batches, RPCs and transaction requests.
    ''' </summary>
    Private Shared Function HeadersLength(ByVal arrData As Byte()) As Integer
        Dim intLength As Integer = If(arrData.Length >= 4, BitConverter.ToInt32(arrData, 0), 0)
        Return If(intLength >= 4 AndAlso intLength <= arrData.Length, intLength, 0)
    End Function

#Region "Tokens"
    ''' <summary>
    ''' Writes a token whose body starts with its length in two bytes.
    ''' </summary>
    Private Sub WriteToken(ByVal intToken As Integer, ByVal actBody As Action(Of BinaryWriter))
        Dim objBody As New MemoryStream
        Dim objBodyWriter As New BinaryWriter(objBody)
        actBody(objBodyWriter)
        objBodyWriter.Flush()
        _Writer.Write(CByte(intToken))
        _Writer.Write(CUShort(objBody.Length))
        _Writer.Write(objBody.ToArray())
    End Sub

    ''' <summary>
    ''' Writes text with its length in one byte (B_VARCHAR).
    ''' </summary>
    Private Shared Sub WriteByteText(ByVal objWriter As BinaryWriter, ByVal strText As String)
        objWriter.Write(CByte(strText.Length))
        objWriter.Write(UnicodeText.GetBytes(strText))
    End Sub

    ''' <summary>
    ''' Writes an ERROR token (class above 10) or an INFO token.
    ''' </summary>
    Private Sub WriteMessage(ByVal intNumber As Integer, ByVal intClass As Integer, ByVal strText As String)
        WriteToken(If(intClass > 10, &HAA, &HAB), Sub(objWriter)
                                                       objWriter.Write(intNumber)
                                                       objWriter.Write(CByte(1))
                                                       objWriter.Write(CByte(intClass))
                                                       objWriter.Write(CUShort(strText.Length))
                                                       objWriter.Write(UnicodeText.GetBytes(strText))
                                                       WriteByteText(objWriter, "localhost")
                                                       WriteByteText(objWriter, "")
                                                       objWriter.Write(1)
                                                   End Sub)
    End Sub

    ''' <summary>
    ''' Writes an ENVCHANGE token; a value is text or bytes.
    ''' </summary>
    Private Sub WriteEnvChange(ByVal intType As Integer, ByVal objNewValue As Object, ByVal objOldValue As Object)
        WriteToken(&HE3, Sub(objWriter)
                             objWriter.Write(CByte(intType))
                             For Each objValue As Object In {objNewValue, objOldValue}
                                 If TypeOf objValue Is String Then
                                     WriteByteText(objWriter, CStr(objValue))
                                 Else
                                     objWriter.Write(CByte(CType(objValue, Byte()).Length))
                                     objWriter.Write(CType(objValue, Byte()))
                                 End If
                             Next
                         End Sub)
    End Sub

    ''' <summary>
    ''' Writes a DONE, DONEPROC or DONEINPROC token.
    ''' </summary>
    Private Sub WriteDone(ByVal intToken As Integer, ByVal intStatus As Integer, ByVal intCommand As Integer, ByVal lngRowCount As Long)
        _Writer.Write(CByte(intToken))
        _Writer.Write(CUShort(intStatus))
        _Writer.Write(CUShort(intCommand))
        _Writer.Write(lngRowCount)
    End Sub
#End Region

    ''' <summary>
    ''' Checks a LOGIN7 message's user and password and opens its database; False if the login fails.
    ''' </summary>
    Private Function Login(ByVal arrData As Byte()) As Boolean
        ' Only the one configured user and password are accepted, and the packet size, TDS version
        ' and option flags in LOGIN7 are ignored; unlike SQL Server, no packet-size ENVCHANGE
        ' follows the login.
        Dim intPasswordOffset As Integer = BitConverter.ToUInt16(arrData, 44)
        Dim arrPassword(BitConverter.ToUInt16(arrData, 46) * 2 - 1) As Byte
        For intIndex As Integer = 0 To arrPassword.Length - 1
            ' the password travels with each byte's halves swapped and xor 0xA5
            Dim intByte As Integer = arrData(intPasswordOffset + intIndex) Xor &HA5
            arrPassword(intIndex) = CByte(((intByte << 4) And &HF0) Or (intByte >> 4))
        Next
        Dim strUser As String = LoginText(arrData, 40)
        Dim strDatabase As String = LoginText(arrData, 68)
        If Not String.Equals(strUser, Program.UserName, StringComparison.OrdinalIgnoreCase) OrElse UnicodeText.GetString(arrPassword) <> Program.Password Then
            WriteMessage(18456, 14, $"Login failed for user '{strUser}'.")
            WriteDone(&HFD, 2, 0, 0)
            Return False
        End If
        Try
            _Session.Login(If(strDatabase = "", "master", strDatabase))
        Catch ex As SqlServerError
            WriteMessage(4060, 11, $"Cannot open database ""{strDatabase}"" requested by the login. The login failed.")
            WriteMessage(18456, 14, $"Login failed for user '{strUser}'.")
            WriteDone(&HFD, 2, 0, 0)
            Return False
        End Try
        WriteEnvChange(1, _Session.Database, "master")
        WriteEnvChange(7, Collation, New Byte() {})
        WriteToken(&HAD, Sub(objWriter)
                             ' LOGINACK always claims TDS 7.4, where SQL Server answers with the
                             ' version it agrees on with the client.
                             objWriter.Write(New Byte() {1, &H74, 0, 0, 4})
                             WriteByteText(objWriter, "Microsoft SQL Server")
                             objWriter.Write(New Byte() {11, 0, 11, &HB8})
                         End Sub)
        WriteDone(&HFD, 0, 0, 0)
        Return True
    End Function

    ''' <summary>
    ''' A text of a LOGIN7 message, by the place of its offset and length.
    ''' </summary>
    Private Shared Function LoginText(ByVal arrData As Byte(), ByVal intPlace As Integer) As String
        Return UnicodeText.GetString(arrData, BitConverter.ToUInt16(arrData, intPlace), BitConverter.ToUInt16(arrData, intPlace + 2) * 2)
    End Function

    ''' <summary>
    ''' A transaction-manager request: begin, commit or roll back.
    ''' </summary>
    Private Sub TransactionRequest(ByVal arrData As Byte())
        Dim intPos As Integer = HeadersLength(arrData)
        Dim lstResults As New List(Of StatementResult)
        Dim objResult As StatementResult = Nothing
        Try
            ' Only begin, commit and rollback are handled, and the transaction name and isolation
            ' level in the request are ignored; any other request type gets a bare DONE with no
            ' error, unlike SQL Server.
            Select Case BitConverter.ToUInt16(arrData, intPos)
                Case 5
                    objResult = _Session.BeginTran()
                Case 7
                    objResult = _Session.EndTran(True)
                Case 8
                    objResult = _Session.EndTran(False)
            End Select
            If objResult IsNot Nothing Then lstResults.Add(objResult)
        Catch ex As Exception
            lstResults.Add(New StatementResult With {.ErrorInfo = Session.ToSqlError(ex)})
        End Try
        WriteResults(lstResults, False)
    End Sub

    ''' <summary>
    ''' An RPC request: sp_executesql runs its statement with its parameters; another procedure is not found.
    ''' </summary>
    Private Sub RemoteCall(ByVal arrData As Byte())
        Dim intPos As Integer = HeadersLength(arrData)
        Dim intNameLength As Integer = BitConverter.ToUInt16(arrData, intPos)
        Dim strProcedure As String = "sp_executesql"
        Dim lstValues As New List(Of Object)
        Dim dicParameters As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Try
            intPos += 2
            If intNameLength = &HFFFF Then
                ' a procedure by number: 10 is sp_executesql
                If BitConverter.ToUInt16(arrData, intPos) <> 10 Then strProcedure = "#" & BitConverter.ToUInt16(arrData, intPos)
                intPos += 2
            Else
                strProcedure = UnicodeText.GetString(arrData, intPos, intNameLength * 2)
                intPos += intNameLength * 2
            End If
            intPos += 2
            While intPos < arrData.Length AndAlso arrData(intPos) <> &H80 AndAlso arrData(intPos) <> &HFF
                Dim strName As String = UnicodeText.GetString(arrData, intPos + 1, arrData(intPos) * 2)
                ' The parameter's status byte is skipped, so output parameters are read as inputs,
                ' and the reply carries only RETURNSTATUS 0 with no RETURNVALUE tokens, unlike SQL
                ' Server.
                intPos += 2 + arrData(intPos) * 2
                Dim objValue As Object = ReadValue(arrData, intPos)
                lstValues.Add(objValue)
                If strName <> "" Then dicParameters(strName) = objValue
            End While
            ' Only sp_executesql runs; every other procedure, including the system procedures SQL
            ' Server provides, fails here with error 2812.
            If Not String.Equals(strProcedure, "sp_executesql", StringComparison.OrdinalIgnoreCase) Then Throw New SqlServerError(2812, $"Could not find stored procedure '{strProcedure}'.")
            WriteResults(_Session.Exec(CStr(lstValues(0)), dicParameters), True)
        Catch ex As SqlServerError
            WriteResults(New List(Of StatementResult) From {New StatementResult With {.ErrorInfo = ex}}, True)
        End Try
    End Sub

    ''' <summary>
    ''' Reads one RPC parameter value (TYPE_INFO then the value) at intPos and moves past it.
    ''' </summary>
    Private Function ReadValue(ByVal arrData As Byte(), ByRef intPos As Integer) As Object
        Dim bytType As Byte = arrData(intPos)
        intPos += 1
        Select Case bytType
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24
                ' INTN BITN FLTN MONEYN DATETIMN GUID
                Dim bytLength As Byte = arrData(intPos + 1)
                Dim intStart As Integer = intPos + 2
                intPos = intStart + bytLength
                If bytLength = 0 Then Return DBNull.Value
                Select Case bytType
                    Case &H26
                        Select Case bytLength
                            Case 1
                                Return arrData(intStart)
                            Case 2
                                Return BitConverter.ToInt16(arrData, intStart)
                            Case 4
                                Return BitConverter.ToInt32(arrData, intStart)
                            Case Else
                                Return BitConverter.ToInt64(arrData, intStart)
                        End Select
                    Case &H68
                        Return arrData(intStart) <> 0
                    Case &H6D
                        Return If(bytLength = 4, BitConverter.ToSingle(arrData, intStart), BitConverter.ToDouble(arrData, intStart))
                    Case &H6E
                        Dim lngMoney As Long
                        If bytLength = 4 Then
                            lngMoney = BitConverter.ToInt32(arrData, intStart)
                        Else
                            lngMoney = (CLng(BitConverter.ToInt32(arrData, intStart)) << 32) Or BitConverter.ToUInt32(arrData, intStart + 4)
                        End If
                        Return CDec(lngMoney) / 10000D
                    Case &H6F
                        If bytLength = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(arrData, intStart)).AddMinutes(BitConverter.ToUInt16(arrData, intStart + 2))
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(arrData, intStart)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(arrData, intStart + 4) / 0.3))
                    Case Else
                        Dim arrGuid(15) As Byte
                        Array.Copy(arrData, intStart, arrGuid, 0, 16)
                        Return New Guid(arrGuid)
                End Select
            Case &H6A, &H6C
                ' DECIMALN NUMERICN
                Dim bytScale As Byte = arrData(intPos + 2)
                Dim bytLength As Byte = arrData(intPos + 3)
                Dim intStart As Integer = intPos + 4
                intPos = intStart + bytLength
                If bytLength = 0 Then Return DBNull.Value
                Return New Decimal(BitConverter.ToInt32(arrData, intStart + 1), If(bytLength > 5, BitConverter.ToInt32(arrData, intStart + 5), 0), If(bytLength > 9, BitConverter.ToInt32(arrData, intStart + 9), 0), arrData(intStart) = 0, bytScale)
            Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD
                ' var/char, nvar/nchar, var/binary
                Dim intMaxLength As Integer = BitConverter.ToUInt16(arrData, intPos)
                Dim arrBytes As Byte()
                intPos += If(bytType = &HA5 OrElse bytType = &HAD, 2, 7)
                If intMaxLength = &HFFFF Then
                    ' (max): PLP chunks
                    If BitConverter.ToUInt64(arrData, intPos) = ULong.MaxValue Then
                        intPos += 8
                        Return DBNull.Value
                    End If
                    Dim objChunks As New MemoryStream
                    intPos += 8
                    Do
                        Dim intChunk As Integer = BitConverter.ToInt32(arrData, intPos)
                        intPos += 4
                        If intChunk = 0 Then Exit Do
                        objChunks.Write(arrData, intPos, intChunk)
                        intPos += intChunk
                    Loop
                    arrBytes = objChunks.ToArray()
                Else
                    Dim intLength As Integer = BitConverter.ToUInt16(arrData, intPos)
                    intPos += 2
                    If intLength = &HFFFF Then Return DBNull.Value
                    arrBytes = New Byte(intLength - 1) {}
                    Array.Copy(arrData, intPos, arrBytes, 0, intLength)
                    intPos += intLength
                End If
                Return DecodeBytes(bytType, arrBytes)
            Case &H23, &H63, &H22
                ' TEXT NTEXT IMAGE
                intPos += If(bytType = &H22, 4, 9)
                Dim intLength As Integer = BitConverter.ToInt32(arrData, intPos)
                intPos += 4
                If intLength = -1 Then Return DBNull.Value
                Dim arrBytes As Byte() = New Byte(intLength - 1) {}
                Array.Copy(arrData, intPos, arrBytes, 0, intLength)
                intPos += intLength
                Return DecodeBytes(bytType, arrBytes)
            Case &H28, &H2A
                ' DATE DATETIME2
                Dim intScale As Integer = If(bytType = &H2A, arrData(intPos), 0)
                If bytType = &H2A Then intPos += 1
                Dim bytLength As Byte = arrData(intPos)
                Dim intStart As Integer = intPos + 1
                Dim lngTicks As Long = 0
                intPos = intStart + bytLength
                If bytLength = 0 Then Return DBNull.Value
                For intIndex As Integer = bytLength - 4 To 0 Step -1
                    lngTicks = lngTicks * 256 + arrData(intStart + intIndex)
                Next
                Dim intDays As Integer = arrData(intStart + bytLength - 3) Or (CInt(arrData(intStart + bytLength - 2)) << 8) Or (CInt(arrData(intStart + bytLength - 1)) << 16)
                Return New DateTime(1, 1, 1).AddDays(intDays).AddTicks(lngTicks * CLng(10 ^ (7 - intScale)))
        End Select
        ' Parameter types outside these cases, such as time, datetimeoffset, xml or table-valued
        ' parameters, are rejected with error 8016, though SQL Server accepts them.
        Throw New SqlServerError(8016, "Unsupported parameter type 0x" & bytType.ToString("X2") & " in the RPC.")
    End Function

    ''' <summary>
    ''' The bytes of a value: code-page text, Unicode text or binary, by its type.
    ''' </summary>
    Private Shared Function DecodeBytes(ByVal bytType As Byte, ByVal arrBytes As Byte()) As Object
        If bytType = &HA7 OrElse bytType = &HAF OrElse bytType = &H23 Then Return Session.AnsiEncoding.GetString(arrBytes)
        If bytType = &HE7 OrElse bytType = &HEF OrElse bytType = &H63 Then Return UnicodeText.GetString(arrBytes)
        Return arrBytes
    End Function

#Region "Results"
    ''' <summary>
    ''' Writes the results of a batch or RPC: each one's rows and DONE, an error last, then the final DONE.
    ''' </summary>
    Private Sub WriteResults(ByVal lstResults As List(Of StatementResult), ByVal blnRpc As Boolean)
        Dim blnError As Boolean = False
        For Each objResult As StatementResult In lstResults
            If objResult.ErrorInfo IsNot Nothing Then
                WriteMessage(objResult.ErrorInfo.Number, objResult.ErrorInfo.ErrorClass, objResult.ErrorInfo.Message)
                blnError = True
                Exit For
            End If
            If objResult.EnvChangeType <> 0 Then WriteEnvChange(objResult.EnvChangeType, objResult.EnvNewValue, objResult.EnvOldValue)
            If objResult.Columns IsNot Nothing Then
                WriteColumns(objResult.Columns)
                For Each arrRow As Object() In objResult.Rows
                    WriteRow(objResult.Columns, arrRow)
                Next
            End If
            WriteDone(If(blnRpc, &HFF, &HFD), If(objResult.RowCount >= 0, &H11, 1), objResult.CommandCode, Math.Max(objResult.RowCount, 0))
        Next
        If blnRpc Then
            ' RETURNSTATUS 0
            _Writer.Write(CByte(&H79))
            _Writer.Write(0)
        End If
        WriteDone(If(blnRpc, &HFE, &HFD), If(blnError, 2, 0), 0, 0)
    End Sub

    ''' <summary>
    ''' Whether a column travels as PLP: varbinary(max) and nvarchar(max) or longer than 4000.
    ''' </summary>
    Private Shared Function IsPlp(ByVal objColumn As ResultColumn) As Boolean
        Return objColumn.TypeName = "varbinary" OrElse (objColumn.TypeName = "nvarchar" AndAlso (objColumn.Length < 0 OrElse objColumn.Length > 4000))
    End Function

    ''' <summary>
    ''' Writes the COLMETADATA token of a result.
    ''' </summary>
    Private Sub WriteColumns(ByVal lstColumns As List(Of ResultColumn))
        _Writer.Write(CByte(&H81))
        _Writer.Write(CUShort(lstColumns.Count))
        For Each objColumn As ResultColumn In lstColumns
            ' user type 0, flags: nullable
            _Writer.Write(0)
            _Writer.Write(CUShort(1))
            Select Case objColumn.TypeName
                Case "int"
                    _Writer.Write(New Byte() {&H26, 4})
                Case "smallint"
                    _Writer.Write(New Byte() {&H26, 2})
                Case "tinyint"
                    _Writer.Write(New Byte() {&H26, 1})
                Case "bigint"
                    _Writer.Write(New Byte() {&H26, 8})
                Case "bit"
                    _Writer.Write(New Byte() {&H68, 1})
                Case "datetime"
                    _Writer.Write(New Byte() {&H6F, 8})
                Case "float"
                    _Writer.Write(New Byte() {&H6D, 8})
                Case "decimal"
                    ' Decimal columns always claim precision 38 and 17-byte values, not the
                    ' column's own precision as SQL Server sends it.
                    _Writer.Write(New Byte() {&H6A, 17, 38, CByte(objColumn.Scale)})
                Case "varbinary"
                    _Writer.Write(CByte(&HA5))
                    _Writer.Write(UShort.MaxValue)
                Case Else
                    _Writer.Write(CByte(&HE7))
                    _Writer.Write(CUShort(If(IsPlp(objColumn), &HFFFF, objColumn.Length * 2)))
                    _Writer.Write(Collation)
            End Select
            WriteByteText(_Writer, objColumn.ColumnName)
        Next
    End Sub

    ''' <summary>
    ''' A value as the .NET type of the column, or Nothing for NULL or a value that does not convert.
    ''' </summary>
    Private Shared Function ConvertValue(ByVal objValue As Object, ByVal strType As String) As Object
        If objValue Is Nothing OrElse objValue Is DBNull.Value Then Return Nothing
        Try
            Select Case strType
                Case "int"
                    Return Convert.ToInt32(objValue, Invariant)
                Case "smallint"
                    Return Convert.ToInt16(objValue, Invariant)
                Case "tinyint"
                    Return Convert.ToByte(objValue, Invariant)
                Case "bigint"
                    Return Convert.ToInt64(objValue, Invariant)
                Case "bit"
                    Return If(TypeOf objValue Is String, CStr(objValue).Trim() = "1" OrElse CStr(objValue).Trim().ToLower() = "true", Convert.ToDouble(objValue, Invariant) <> 0)
                Case "datetime"
                    Return If(TypeOf objValue Is DateTime, objValue, DateTime.Parse(CStr(objValue), Invariant))
                Case "float"
                    Return Convert.ToDouble(objValue, Invariant)
                Case "decimal"
                    Return Convert.ToDecimal(objValue, Invariant)
                Case "varbinary"
                    Return If(TypeOf objValue Is Byte(), objValue, Encoding.UTF8.GetBytes(Convert.ToString(objValue, Invariant)))
            End Select
            If TypeOf objValue Is DateTime Then Return CDate(objValue).ToString("yyyy-MM-dd HH:mm:ss.fff", Invariant)
            Return If(TypeOf objValue Is Byte(), Encoding.UTF8.GetString(CType(objValue, Byte())), Convert.ToString(objValue, Invariant))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Writes a ROW token: each value in its column's type, or its NULL.
    ''' </summary>
    Private Sub WriteRow(ByVal lstColumns As List(Of ResultColumn), ByVal arrRow As Object())
        _Writer.Write(CByte(&HD1))
        For intIndex As Integer = 0 To lstColumns.Count - 1
            Dim objColumn As ResultColumn = lstColumns(intIndex)
            Dim objValue As Object = ConvertValue(arrRow(intIndex), objColumn.TypeName)
            If IsPlp(objColumn) Then
                If objValue Is Nothing Then
                    _Writer.Write(ULong.MaxValue)
                    Continue For
                End If
                Dim arrBytes As Byte() = If(TypeOf objValue Is Byte(), CType(objValue, Byte()), UnicodeText.GetBytes(CStr(objValue)))
                _Writer.Write(CULng(arrBytes.Length))
                If arrBytes.Length > 0 Then
                    _Writer.Write(arrBytes.Length)
                    _Writer.Write(arrBytes)
                End If
                _Writer.Write(0)
            ElseIf objColumn.TypeName = "nvarchar" Then
                If objValue Is Nothing Then
                    _Writer.Write(UShort.MaxValue)
                    Continue For
                End If
                Dim arrBytes As Byte() = UnicodeText.GetBytes(CStr(objValue))
                _Writer.Write(CUShort(arrBytes.Length))
                _Writer.Write(arrBytes)
            ElseIf objValue Is Nothing Then
                _Writer.Write(CByte(0))
            Else
                WriteFixedValue(objColumn, objValue)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes a value that is not NULL of a column of a fixed-length type, its length byte first.
    ''' </summary>
    Private Sub WriteFixedValue(ByVal objColumn As ResultColumn, ByVal objValue As Object)
        Select Case objColumn.TypeName
            Case "int"
                _Writer.Write(CByte(4))
                _Writer.Write(CInt(objValue))
            Case "smallint"
                _Writer.Write(CByte(2))
                _Writer.Write(CShort(objValue))
            Case "tinyint"
                _Writer.Write(CByte(1))
                _Writer.Write(CByte(objValue))
            Case "bigint"
                _Writer.Write(CByte(8))
                _Writer.Write(CLng(objValue))
            Case "bit"
                _Writer.Write(CByte(1))
                _Writer.Write(CByte(If(CBool(objValue), 1, 0)))
            Case "float"
                _Writer.Write(CByte(8))
                _Writer.Write(CDbl(objValue))
            Case "datetime"
                Dim datValue As DateTime = CDate(objValue)
                _Writer.Write(CByte(8))
                _Writer.Write((datValue.Date - New DateTime(1900, 1, 1)).Days)
                _Writer.Write(CUInt(Math.Min(Math.Round(datValue.TimeOfDay.TotalMilliseconds * 0.3), 25919999)))
            Case "decimal"
                Dim decScaled As Decimal = Decimal.Truncate(Decimal.Round(CDec(objValue), objColumn.Scale) * CDec(10 ^ objColumn.Scale))
                Dim arrBits As Integer() = Decimal.GetBits(Math.Abs(decScaled))
                _Writer.Write(CByte(17))
                _Writer.Write(CByte(If(decScaled < 0, 0, 1)))
                _Writer.Write(arrBits(0))
                _Writer.Write(arrBits(1))
                _Writer.Write(arrBits(2))
                _Writer.Write(0)
        End Select
    End Sub
#End Region
End Class
