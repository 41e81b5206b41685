' A stand-in for Microsoft SQL Server written for this project: the TDS 7.4 side (pre-login,
' login, SQL batches, RPC sp_executesql, transaction-manager requests) as .NET/Mono SqlClient speaks it.
Imports System.IO
Imports System.Net.Sockets
Imports System.Text

Class TdsConn
    ReadOnly s As NetworkStream, ses As New Session(), buf As New MemoryStream(), w As BinaryWriter
    Shared ReadOnly Uni As Encoding = Encoding.Unicode, Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
    Shared ReadOnly Coll As Byte() = {4, 8, &HD0, 0, 0}   ' Chinese_PRC_CI_AS: varchar travels in code page 936
    Dim pkt As Integer

    Sub New(c As TcpClient)
        s = c.GetStream() : w = New BinaryWriter(buf)
    End Sub

    Sub Run()
        Try
            Do
                Dim typ, st As Integer, d = ReadMsg(typ, st)
                If d Is Nothing Then Exit Do
                SyncLock Session.Lock
                    If (st And &H18) <> 0 Then ses.Reset()
                    Select Case typ
                        Case &H12 : w.Write(New Byte() {0, 0, 26, 0, 6, 1, 0, 32, 0, 1, 2, 0, 33, 0, 1, 3, 0, 34, 0, 4, 4, 0, 38, 0, 1, &HFF, 11, 0, 11, &HB8, 0, 0, 2, 0, 0, 0, 0, 0, 0})
                        Case &H10
                            If Not Login(d) Then Send() : Exit Do
                        Case 1 : Results(ses.Exec(Uni.GetString(d, Hdr(d), d.Length - Hdr(d)), Nothing), False)
                        Case 3 : Rpc(d)
                        Case 14 : Tm(d)
                        Case 6 : Done(&HFD, &H20, 0, 0)
                        Case Else : Exit Do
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
                ses.Close()
            End SyncLock
            s.Close()
        End Try
    End Sub

    Function ReadMsg(ByRef typ As Integer, ByRef st As Integer) As Byte()
        Dim m As New MemoryStream, h(7) As Byte, first = True
        Do
            If Not Fill(h) Then Return Nothing
            If first Then typ = h(0) : st = h(1) : first = False
            Dim b((CInt(h(2)) << 8 Or h(3)) - 9) As Byte
            If Not Fill(b) Then Return Nothing
            m.Write(b, 0, b.Length)
            If (h(1) And 1) <> 0 Then Return m.ToArray()
        Loop
    End Function
    Function Fill(b As Byte()) As Boolean
        Dim o = 0
        While o < b.Length
            Dim k = s.Read(b, o, b.Length - o)
            If k <= 0 Then Return False
            o += k
        End While
        Return True
    End Function
    Sub Send()
        w.Flush()
        Dim d = buf.ToArray(), o = 0
        buf.SetLength(0)
        While o < d.Length
            Dim n = Math.Min(4088, d.Length - o)
            pkt += 1
            s.Write(New Byte() {4, CByte(If(o + n >= d.Length, 1, 0)), CByte((n + 8) >> 8), CByte((n + 8) And 255), 0, 0, CByte(pkt And 255), 0}, 0, 8)
            s.Write(d, o, n) : o += n
        End While
    End Sub
    ''' <summary>Length of the ALL_HEADERS block that starts batches, RPCs and transaction requests.</summary>
    Shared Function Hdr(d As Byte()) As Integer
        Dim n = If(d.Length >= 4, BitConverter.ToInt32(d, 0), 0)
        Return If(n >= 4 AndAlso n <= d.Length, n, 0)
    End Function

#Region "Tokens"
    Sub Tok(t As Integer, body As Action(Of BinaryWriter))
        Dim m As New MemoryStream, b As New BinaryWriter(m)
        body(b) : b.Flush()
        w.Write(CByte(t)) : w.Write(CUShort(m.Length)) : w.Write(m.ToArray())
    End Sub
    Shared Sub BVar(b As BinaryWriter, x As String)
        b.Write(CByte(x.Length)) : b.Write(Uni.GetBytes(x))
    End Sub
    Sub Msg(num As Integer, cls As Integer, text As String)
        Tok(If(cls > 10, &HAA, &HAB), Sub(b)
                                          b.Write(num) : b.Write(CByte(1)) : b.Write(CByte(cls))
                                          b.Write(CUShort(text.Length)) : b.Write(Uni.GetBytes(text))
                                          BVar(b, "localhost") : BVar(b, "") : b.Write(1)
                                      End Sub)
    End Sub
    Sub Env(t As Integer, nv As Object, ov As Object)
        Tok(&HE3, Sub(b)
                      b.Write(CByte(t))
                      For Each v In {nv, ov}
                          If TypeOf v Is String Then
                              BVar(b, CStr(v))
                          Else
                              b.Write(CByte(CType(v, Byte()).Length)) : b.Write(CType(v, Byte()))
                          End If
                      Next
                  End Sub)
    End Sub
    Sub Done(t As Integer, st As Integer, cmd As Integer, n As Long)
        w.Write(CByte(t)) : w.Write(CUShort(st)) : w.Write(CUShort(cmd)) : w.Write(n)
    End Sub
#End Region

    Function Login(d As Byte()) As Boolean
        Dim S = Function(o As Integer) Uni.GetString(d, BitConverter.ToUInt16(d, o), BitConverter.ToUInt16(d, o + 2) * 2)
        Dim po = BitConverter.ToUInt16(d, 44), pb(BitConverter.ToUInt16(d, 46) * 2 - 1) As Byte
        For i = 0 To pb.Length - 1
            Dim b = d(po + i) Xor &HA5
            pb(i) = CByte(((b << 4) And &HF0) Or (b >> 4))
        Next
        Dim user = S(40), db = S(68)
        If Not String.Equals(user, Program.User, StringComparison.OrdinalIgnoreCase) OrElse Uni.GetString(pb) <> Program.Pwd Then
            Msg(18456, 14, $"Login failed for user '{user}'.") : Done(&HFD, 2, 0, 0) : Return False
        End If
        Try
            ses.Login(If(db = "", "master", db))
        Catch ex As SqlErr
            Msg(4060, 11, $"Cannot open database ""{db}"" requested by the login. The login failed.")
            Msg(18456, 14, $"Login failed for user '{user}'.") : Done(&HFD, 2, 0, 0) : Return False
        End Try
        Env(1, ses.Db, "master")
        Env(7, Coll, New Byte() {})
        Tok(&HAD, Sub(b)
                      b.Write(New Byte() {1, &H74, 0, 0, 4}) : BVar(b, "Microsoft SQL Server") : b.Write(New Byte() {11, 0, 11, &HB8})
                  End Sub)
        Done(&HFD, 0, 0, 0)
        Return True
    End Function

    Sub Tm(d As Byte())
        Dim p = Hdr(d), l As New List(Of Res), r As Res = Nothing
        Try
            Select Case BitConverter.ToUInt16(d, p)
                Case 5 : r = ses.BeginTran()
                Case 7 : r = ses.EndTran(True)
                Case 8 : r = ses.EndTran(False)
            End Select
            If r IsNot Nothing Then l.Add(r)
        Catch ex As Exception
            l.Add(New Res With {.Err = Session.ToErr(ex)})
        End Try
        Results(l, False)
    End Sub

    Sub Rpc(d As Byte())
        Dim p = Hdr(d), nl = BitConverter.ToUInt16(d, p), proc = "sp_executesql", vals As New List(Of Object)
        Dim prm As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        Try
            p += 2
            If nl = &HFFFF Then
                If BitConverter.ToUInt16(d, p) <> 10 Then proc = "#" & BitConverter.ToUInt16(d, p)
                p += 2
            Else
                proc = Uni.GetString(d, p, nl * 2) : p += nl * 2
            End If
            p += 2
            While p < d.Length AndAlso d(p) <> &H80 AndAlso d(p) <> &HFF
                Dim name = Uni.GetString(d, p + 1, d(p) * 2)
                p += 2 + d(p) * 2
                Dim v = ReadVal(d, p)
                vals.Add(v)
                If name <> "" Then prm(name) = v
            End While
            If Not String.Equals(proc, "sp_executesql", StringComparison.OrdinalIgnoreCase) Then Throw New SqlErr(2812, $"Could not find stored procedure '{proc}'.")
            Results(ses.Exec(CStr(vals(0)), prm), True)
        Catch ex As SqlErr
            Results(New List(Of Res) From {New Res With {.Err = ex}}, True)
        End Try
    End Sub

    ''' <summary>Reads one RPC parameter value (TYPE_INFO then the value).</summary>
    Function ReadVal(d As Byte(), ByRef p As Integer) As Object
        Dim t = d(p)
        p += 1
        Select Case t
            Case &H26, &H68, &H6D, &H6E, &H6F, &H24   ' INTN BITN FLTN MONEYN DATETIMN GUID
                Dim n = d(p + 1), q = p + 2
                p = q + n
                If n = 0 Then Return DBNull.Value
                Select Case t
                    Case &H26
                        Select Case n
                            Case 1 : Return d(q)
                            Case 2 : Return BitConverter.ToInt16(d, q)
                            Case 4 : Return BitConverter.ToInt32(d, q)
                            Case Else : Return BitConverter.ToInt64(d, q)
                        End Select
                    Case &H68 : Return d(q) <> 0
                    Case &H6D : Return If(n = 4, BitConverter.ToSingle(d, q), BitConverter.ToDouble(d, q))
                    Case &H6E : Return CDec(If(n = 4, BitConverter.ToInt32(d, q), (CLng(BitConverter.ToInt32(d, q)) << 32) Or BitConverter.ToUInt32(d, q + 4))) / 10000D
                    Case &H6F
                        If n = 4 Then Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToUInt16(d, q)).AddMinutes(BitConverter.ToUInt16(d, q + 2))
                        Return New DateTime(1900, 1, 1).AddDays(BitConverter.ToInt32(d, q)).AddMilliseconds(Math.Round(BitConverter.ToUInt32(d, q + 4) / 0.3))
                    Case Else
                        Dim g(15) As Byte : Array.Copy(d, q, g, 0, 16) : Return New Guid(g)
                End Select
            Case &H6A, &H6C   ' DECIMALN NUMERICN
                Dim sc = d(p + 2), n = d(p + 3), q = p + 4
                p = q + n
                If n = 0 Then Return DBNull.Value
                Return New Decimal(BitConverter.ToInt32(d, q + 1), If(n > 5, BitConverter.ToInt32(d, q + 5), 0), If(n > 9, BitConverter.ToInt32(d, q + 9), 0), d(q) = 0, sc)
            Case &HA7, &HAF, &HE7, &HEF, &HA5, &HAD   ' var/char, nvar/nchar, var/binary
                Dim ml = BitConverter.ToUInt16(d, p), b As Byte()
                p += If(t = &HA5 OrElse t = &HAD, 2, 7)
                If ml = &HFFFF Then
                    If BitConverter.ToUInt64(d, p) = ULong.MaxValue Then p += 8 : Return DBNull.Value
                    Dim m As New MemoryStream
                    p += 8
                    Do
                        Dim cl = BitConverter.ToInt32(d, p)
                        p += 4
                        If cl = 0 Then Exit Do
                        m.Write(d, p, cl) : p += cl
                    Loop
                    b = m.ToArray()
                Else
                    Dim n = BitConverter.ToUInt16(d, p)
                    p += 2
                    If n = &HFFFF Then Return DBNull.Value
                    b = New Byte(n - 1) {} : Array.Copy(d, p, b, 0, n) : p += n
                End If
                Return Dec(t, b)
            Case &H23, &H63, &H22   ' TEXT NTEXT IMAGE
                p += If(t = &H22, 4, 9)
                Dim n = BitConverter.ToInt32(d, p)
                p += 4
                If n = -1 Then Return DBNull.Value
                Dim b = New Byte(n - 1) {}
                Array.Copy(d, p, b, 0, n) : p += n
                Return Dec(t, b)
            Case &H28, &H2A   ' DATE DATETIME2
                Dim sc = If(t = &H2A, d(p), 0)
                If t = &H2A Then p += 1
                Dim n = d(p), q = p + 1, ticks As Long = 0
                p = q + n
                If n = 0 Then Return DBNull.Value
                For i = n - 4 To 0 Step -1 : ticks = ticks * 256 + d(q + i) : Next
                Dim days = d(q + n - 3) Or (CInt(d(q + n - 2)) << 8) Or (CInt(d(q + n - 1)) << 16)
                Return New DateTime(1, 1, 1).AddDays(days).AddTicks(ticks * CLng(10 ^ (7 - sc)))
        End Select
        Throw New SqlErr(8016, "Unsupported parameter type 0x" & t.ToString("X2") & " in the RPC.")
    End Function
    Shared Function Dec(t As Byte, b As Byte()) As Object
        If t = &HA7 OrElse t = &HAF OrElse t = &H23 Then Return Session.Ansi.GetString(b)
        If t = &HE7 OrElse t = &HEF OrElse t = &H63 Then Return Uni.GetString(b)
        Return b
    End Function

#Region "Results"
    Sub Results(l As List(Of Res), rpc As Boolean)
        Dim err = False
        For Each r In l
            If r.Err IsNot Nothing Then Msg(r.Err.Num, r.Err.Cls, r.Err.Message) : err = True : Exit For
            If r.Env <> 0 Then Env(r.Env, r.EnvNew, r.EnvOld)
            If r.Cols IsNot Nothing Then
                Meta(r.Cols)
                For Each row In r.Rows : RowTok(r.Cols, row) : Next
            End If
            Done(If(rpc, &HFF, &HFD), If(r.Count >= 0, &H11, 1), r.Cmd, Math.Max(r.Count, 0))
        Next
        If rpc Then w.Write(CByte(&H79)) : w.Write(0)
        Done(If(rpc, &HFE, &HFD), If(err, 2, 0), 0, 0)
    End Sub
    Shared Function Plp(c As Col) As Boolean
        Return c.T = "varbinary" OrElse (c.T = "nvarchar" AndAlso (c.Len < 0 OrElse c.Len > 4000))
    End Function
    Sub Meta(cols As List(Of Col))
        w.Write(CByte(&H81)) : w.Write(CUShort(cols.Count))
        For Each c In cols
            w.Write(0) : w.Write(CUShort(1))
            Select Case c.T
                Case "int" : w.Write(New Byte() {&H26, 4})
                Case "smallint" : w.Write(New Byte() {&H26, 2})
                Case "tinyint" : w.Write(New Byte() {&H26, 1})
                Case "bigint" : w.Write(New Byte() {&H26, 8})
                Case "bit" : w.Write(New Byte() {&H68, 1})
                Case "datetime" : w.Write(New Byte() {&H6F, 8})
                Case "float" : w.Write(New Byte() {&H6D, 8})
                Case "decimal" : w.Write(New Byte() {&H6A, 17, 38, CByte(c.Scale)})
                Case "varbinary" : w.Write(CByte(&HA5)) : w.Write(UShort.MaxValue)
                Case Else : w.Write(CByte(&HE7)) : w.Write(CUShort(If(Plp(c), &HFFFF, c.Len * 2))) : w.Write(Coll)
            End Select
            BVar(w, c.Name)
        Next
    End Sub
    ''' <summary>A value as the .NET type of the column, or Nothing for NULL or a value that does not convert.</summary>
    Shared Function Conv(v As Object, t As String) As Object
        If v Is Nothing OrElse v Is DBNull.Value Then Return Nothing
        Try
            Select Case t
                Case "int" : Return Convert.ToInt32(v, Inv)
                Case "smallint" : Return Convert.ToInt16(v, Inv)
                Case "tinyint" : Return Convert.ToByte(v, Inv)
                Case "bigint" : Return Convert.ToInt64(v, Inv)
                Case "bit" : Return If(TypeOf v Is String, CStr(v).Trim() = "1" OrElse CStr(v).Trim().ToLower() = "true", Convert.ToDouble(v, Inv) <> 0)
                Case "datetime" : Return If(TypeOf v Is DateTime, v, DateTime.Parse(CStr(v), Inv))
                Case "float" : Return Convert.ToDouble(v, Inv)
                Case "decimal" : Return Convert.ToDecimal(v, Inv)
                Case "varbinary" : Return If(TypeOf v Is Byte(), v, Encoding.UTF8.GetBytes(Convert.ToString(v, Inv)))
            End Select
            If TypeOf v Is DateTime Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv)
            Return If(TypeOf v Is Byte(), Encoding.UTF8.GetString(CType(v, Byte())), Convert.ToString(v, Inv))
        Catch ex As Exception
            Return Nothing
        End Try
    End Function
    Sub RowTok(cols As List(Of Col), row As Object())
        w.Write(CByte(&HD1))
        For i = 0 To cols.Count - 1
            Dim c = cols(i), x = Conv(row(i), c.T)
            If Plp(c) Then
                If x Is Nothing Then w.Write(ULong.MaxValue) : Continue For
                Dim b = If(TypeOf x Is Byte(), CType(x, Byte()), Uni.GetBytes(CStr(x)))
                w.Write(CULng(b.Length))
                If b.Length > 0 Then w.Write(b.Length) : w.Write(b)
                w.Write(0)
            ElseIf c.T = "nvarchar" Then
                If x Is Nothing Then w.Write(UShort.MaxValue) : Continue For
                Dim b = Uni.GetBytes(CStr(x))
                w.Write(CUShort(b.Length)) : w.Write(b)
            ElseIf x Is Nothing Then
                w.Write(CByte(0))
            Else
                Select Case c.T
                    Case "int" : w.Write(CByte(4)) : w.Write(CInt(x))
                    Case "smallint" : w.Write(CByte(2)) : w.Write(CShort(x))
                    Case "tinyint" : w.Write(CByte(1)) : w.Write(CByte(x))
                    Case "bigint" : w.Write(CByte(8)) : w.Write(CLng(x))
                    Case "bit" : w.Write(CByte(1)) : w.Write(CByte(If(CBool(x), 1, 0)))
                    Case "float" : w.Write(CByte(8)) : w.Write(CDbl(x))
                    Case "datetime"
                        Dim t = CDate(x)
                        w.Write(CByte(8)) : w.Write((t.Date - New DateTime(1900, 1, 1)).Days)
                        w.Write(CUInt(Math.Min(Math.Round(t.TimeOfDay.TotalMilliseconds * 0.3), 25919999)))
                    Case "decimal"
                        Dim m = Decimal.Truncate(Decimal.Round(CDec(x), c.Scale) * CDec(10 ^ c.Scale)), g = Decimal.GetBits(Math.Abs(m))
                        w.Write(CByte(17)) : w.Write(CByte(If(m < 0, 0, 1))) : w.Write(g(0)) : w.Write(g(1)) : w.Write(g(2)) : w.Write(0)
                End Select
            End If
        Next
    End Sub
#End Region
End Class
