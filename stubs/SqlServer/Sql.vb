' A stand-in for Microsoft SQL Server written for this project: the engine. It runs T-SQL on
' SQLite, one file <name>.db per database in the data folder (master is virtual), and translates
' the T-SQL the program sends into SQLite's dialect. No other part of the project knows SQLite here.
Imports System.Data.SQLite
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

Public Class SqlErr
    Inherits Exception
    Public Num As Integer, Cls As Byte
    Sub New(num As Integer, msg As String, Optional cls As Byte = 16)
        MyBase.New(msg) : Me.Num = num : Me.Cls = cls
    End Sub
End Class

''' <summary>A result column: T is int, smallint, tinyint, bigint, bit, datetime, float, decimal, nvarchar or varbinary.</summary>
Public Class Col
    Public Name As String, T As String, Len As Integer = -1, Scale As Integer
End Class

''' <summary>What one statement gives back: an environment change, rows, a row count, or an error.</summary>
Public Class Res
    Public Cols As List(Of Col), Rows As New List(Of Object())
    Public Count As Long = -1, Cmd As Integer
    Public Env As Integer, EnvNew As Object, EnvOld As Object
    Public Err As SqlErr
End Class

''' <summary>One client session: its current database, its SQLite connection and transaction.</summary>
Public Class Session
    Public Shared DataDir As String, Lock As New Object, Ansi As Encoding = Encoding.GetEncoding(936)
    Shared spids As Integer = 50
    Public Db As String = "master", LoginDb As String = "master", Spid As Integer, Tran As Integer, TranId As Long
    Private cn As SQLiteConnection, att As New List(Of String), cats As New HashSet(Of String), lastCat As String
    Private lastId As Object = DBNull.Value, rowCnt As Long
    Shared ReadOnly CI As StringComparison = StringComparison.OrdinalIgnoreCase, Inv As CultureInfo = CultureInfo.InvariantCulture
    Shared ReadOnly CatNames As String() = {"sysobjects", "syscolumns", "systypes", "sysindexes", "sysindexkeys", "syscomments", "sysproperties"}
    Const NowSql As String = "(strftime('%Y-%m-%d %H:%M:%f','now','localtime'))"
    ' name xtype xusertype length prec scale ("-" = NULL)
    Shared ReadOnly Types As Dictionary(Of String, String()) = "bit 104 104 1 1 0|tinyint 48 48 1 3 0|smallint 52 52 2 5 0|int 56 56 4 10 0|bigint 127 127 8 19 0|real 59 59 4 24 -|float 62 62 8 53 -|money 60 60 8 19 4|smallmoney 122 122 4 10 4|decimal 106 106 17 38 0|numeric 108 108 17 38 0|datetime 61 61 8 23 3|smalldatetime 58 58 4 16 0|char 175 175 8000 8000 -|varchar 167 167 8000 8000 -|text 35 35 16 0 -|nchar 239 239 8000 4000 -|nvarchar 231 231 8000 4000 -|ntext 99 99 16 0 -|binary 173 173 8000 8000 -|varbinary 165 165 8000 8000 -|image 34 34 16 0 -|uniqueidentifier 36 36 16 0 -|timestamp 189 189 8 0 -|sql_variant 98 98 8016 0 -|sysname 231 256 256 128 -".Split("|"c).ToDictionary(Function(x) x.Split(" "c)(0), Function(x) x.Split(" "c))

    Sub New()
        Spid = Threading.Interlocked.Increment(spids)
        Open("master")
    End Sub

#Region "Helpers"
    Public Shared Function Q(s As String) As String
        Return """" & s.Replace("""", """""") & """"
    End Function
    Shared Function Unq(s As String) As String
        If s.Length > 1 AndAlso (s(0) = """"c OrElse s(0) = "'"c) Then Return s.Substring(1, s.Length - 2).Replace(s(0) & s(0), s(0))
        Return s
    End Function
    Shared Function Lit(v As Object) As String
        If v Is Nothing OrElse v Is DBNull.Value Then Return "NULL"
        If TypeOf v Is Boolean Then Return If(CBool(v), "1", "0")
        If TypeOf v Is DateTime Then Return "'" & CDate(v).ToString("yyyy-MM-dd HH:mm:ss.fff", Inv) & "'"
        If TypeOf v Is Byte() Then Return "X'" & BitConverter.ToString(CType(v, Byte())).Replace("-", "") & "'"
        If TypeOf v Is String OrElse TypeOf v Is Guid OrElse TypeOf v Is Char Then Return "'" & v.ToString().Replace("'", "''") & "'"
        Return Convert.ToString(v, Inv)
    End Function
    Shared Function Kw(t As List(Of String), i As Integer, w As String) As Boolean
        Return i >= 0 AndAlso i < t.Count AndAlso String.Equals(t(i), w, CI)
    End Function
    Shared Function IsId(x As String) As Boolean
        Return x.Length > 0 AndAlso (x(0) = """"c OrElse x(0) = "_"c OrElse x(0) = "#"c OrElse Char.IsLetter(x(0)))
    End Function
    ''' <summary>Index of the ")" closing the level that starts at i, or t.Count.</summary>
    Shared Function SegEnd(t As List(Of String), i As Integer) As Integer
        Dim d = 0
        For k = i To t.Count - 1
            If t(k) = "(" Then d += 1
            If t(k) = ")" Then
                If d = 0 Then Return k
                d -= 1
            End If
        Next
        Return t.Count
    End Function
    Shared Function FixPath(p As String) As String
        p = p.Trim().Replace("\"c, "/"c)
        If p.Length > 1 AndAlso p(1) = ":"c Then p = p.Substring(2)
        Return Path.GetFullPath(p)
    End Function
    Shared Function DbFile(name As String) As String
        For Each f In Directory.GetFiles(DataDir, "*.db")
            If String.Equals(Path.GetFileNameWithoutExtension(f), name, CI) Then Return f
        Next
        Return Nothing
    End Function
    Shared Function NoDb(name As String) As SqlErr
        Return New SqlErr(911, $"Database '{name}' does not exist. Make sure that the name is entered correctly.")
    End Function
    Shared Function Conn(f As String) As SQLiteConnection
        Dim c As New SQLiteConnection("Data Source=" & f & ";Pooling=False;Default Timeout=5")
        c.Open()
        Using cmd As New SQLiteCommand("PRAGMA busy_timeout=5000", c) : cmd.ExecuteNonQuery() : End Using
        Return c
    End Function
    Shared Sub CopyDb(src As String, dst As String)
        Using a = Conn(src), b = Conn(dst)
            a.BackupDatabase(b, "main", "main", -1, Nothing, 0)
        End Using
    End Sub
    Sub Run(sql As String)
        Using cmd As New SQLiteCommand(sql, cn) : cmd.ExecuteNonQuery() : End Using
    End Sub
    Function Rows(sql As String) As List(Of Object())
        Dim l As New List(Of Object())
        Using cmd As New SQLiteCommand(sql, cn), r = cmd.ExecuteReader()
            While r.Read()
                Dim a(r.FieldCount - 1) As Object
                r.GetValues(a) : l.Add(a)
            End While
        End Using
        Return l
    End Function
    Public Shared Function ToErr(ex As Exception) As SqlErr
        If TypeOf ex Is SqlErr Then Return CType(ex, SqlErr)
        Dim m = ex.Message.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Last().Trim()
        Dim g = Regex.Match(m, "^no such (table|column): (.+)$")
        If g.Success Then Return New SqlErr(If(g.Groups(1).Value = "table", 208, 207), $"Invalid {If(g.Groups(1).Value = "table", "object", "column")} name '{g.Groups(2).Value}'.")
        If m.StartsWith("UNIQUE constraint failed") Then Return New SqlErr(2627, "Violation of PRIMARY KEY or UNIQUE KEY constraint. Cannot insert duplicate key (" & m & ").", 14)
        If m.StartsWith("NOT NULL constraint failed") Then Return New SqlErr(515, "Cannot insert the value NULL into column (" & m & "); column does not allow nulls.")
        If m.Contains("database is locked") Then Return New SqlErr(1222, "Lock request time out period exceeded.")
        Return New SqlErr(If(m.Contains("syntax error"), 102, 50000), m)
    End Function
#End Region

#Region "Databases and transactions"
    Sub Open(name As String)
        Dim f As String = Nothing
        If Not String.Equals(name, "master", CI) Then
            f = DbFile(name)
            If f Is Nothing Then Throw NoDb(name)
        End If
        If cn IsNot Nothing Then cn.Dispose()
        cn = Conn(If(f, ":memory:")) : att.Clear() : Tran = 0
        Db = If(f Is Nothing, "master", Path.GetFileNameWithoutExtension(f))
    End Sub
    Public Sub Login(name As String)
        Open(name) : LoginDb = Db
    End Sub
    ''' <summary>A pooled connection handed out again: undo its transaction and go back to the login database.</summary>
    Public Sub Reset()
        If Tran > 0 AndAlso Not cn.AutoCommit Then Run("ROLLBACK")
        Tran = 0
        If Db <> LoginDb Then Open(LoginDb)
    End Sub
    Public Sub Close()
        If cn IsNot Nothing Then cn.Dispose()
    End Sub
    ''' <summary>The SQLite schema holding database name: main for the current one, else attached.</summary>
    Function Sch(name As String) As String
        If String.Equals(name, Db, CI) Then Return "main"
        Dim k = name.ToLowerInvariant()
        If Not att.Contains(k) Then
            Dim f = If(String.Equals(name, "master", CI), ":memory:", DbFile(name))
            If f Is Nothing Then Throw NoDb(name)
            Run("ATTACH DATABASE " & Lit(f) & " AS " & Q(k)) : att.Add(k)
        End If
        Return Q(k)
    End Function
    Public Function BeginTran() As Res
        Tran += 1
        If Tran > 1 Then Return Nothing
        Run("BEGIN") : TranId += 1
        Return New Res With {.Env = 8, .EnvNew = BitConverter.GetBytes(TranId), .EnvOld = New Byte() {}}
    End Function
    Public Function EndTran(commit As Boolean) As Res
        If Tran = 0 Then Throw New SqlErr(If(commit, 3902, 3903), $"The {If(commit, "COMMIT", "ROLLBACK")} TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        Tran -= 1
        If commit AndAlso Tran > 0 Then Return Nothing
        Tran = 0
        If Not cn.AutoCommit Then Run(If(commit, "COMMIT", "ROLLBACK"))
        Return New Res With {.Env = If(commit, 9, 10), .EnvNew = New Byte() {}, .EnvOld = BitConverter.GetBytes(TranId)}
    End Function
#End Region

#Region "System catalogs"
    ''' <summary>Materialises the SQL Server 2000 catalogs of a database as temp tables, read off its SQLite schema.</summary>
    Function Cat(dbn As String, obj As String) As String
        Dim k = dbn.ToLowerInvariant()
        If cats.Add(k) Then BuildCat(k, Sch(dbn))
        lastCat = dbn
        Return "temp." & Q(k & "$" & obj)
    End Function
    Sub BuildCat(k As String, s As String)
        For Each d In {"sysobjects(id int, name nvarchar(128) COLLATE NOCASE, xtype char(2), type char(2), uid smallint, parent_obj int, crdate datetime)",
                       "syscolumns(id int, colid smallint, colorder smallint, name nvarchar(128) COLLATE NOCASE, xtype tinyint, xusertype smallint, length smallint, prec smallint, scale int, isnullable int, cdefault int, iscomputed int, isidentity int)",
                       "systypes(name nvarchar(128) COLLATE NOCASE, xtype tinyint, xusertype smallint, length smallint, prec smallint, scale tinyint)",
                       "sysindexes(id int, indid smallint, name nvarchar(128) COLLATE NOCASE, keycnt smallint)",
                       "sysindexkeys(id int, indid smallint, colid smallint, keyno smallint)",
                       "syscomments(id int, colid smallint, text nvarchar(4000))",
                       "sysproperties(id int, smallid smallint, type tinyint, name nvarchar(128), value nvarchar(4000))"}
            Dim nm = "temp." & Q(k & "$" & d.Substring(0, d.IndexOf("("c)))
            Run("DROP TABLE IF EXISTS " & nm) : Run("CREATE TABLE " & nm & d.Substring(d.IndexOf("("c)))
        Next
        Dim ins = Sub(tb As String, v As Object()) Run("INSERT INTO temp." & Q(k & "$" & tb) & " VALUES(" & String.Join(",", v.Select(AddressOf Lit)) & ")")
        Dim N = Function(x As String) If(x = "-", CObj(DBNull.Value), CObj(CInt(x)))
        For Each ty In Types.Values
            ins("systypes", {ty(0), N(ty(1)), N(ty(2)), N(ty(3)), N(ty(4)), N(ty(5))})
        Next
        Dim hasId = Rows("SELECT 1 FROM " & s & ".sqlite_master WHERE name='__identity'").Count > 0
        For Each tb In Rows("SELECT rowid, name, type, sql FROM " & s & ".sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND substr(name,1,2)<>'__' ORDER BY rowid")
            Dim tid = CInt(tb(0)) * 1000, tn = CStr(tb(1)), sql = Convert.ToString(tb(3)), idc = ""
            ins("sysobjects", {tid, tn, If(CStr(tb(2)) = "view", "V", "U"), If(CStr(tb(2)) = "view", "V", "U"), 1, 0, Now})
            If hasId Then
                Dim r = Rows("SELECT col FROM " & s & ".__identity WHERE tbl=" & Lit(tn))
                If r.Count > 0 Then idc = CStr(r(0)(0))
            End If
            Dim pk As New SortedList(Of Integer, Integer)
            For Each c In Rows("PRAGMA " & s & ".table_info(" & Q(tn) & ")")
                Dim colid = CInt(c(0)) + 1, cname = CStr(c(1)), isid = String.Equals(cname, idc, CI)
                Dim pt = ParseType(Convert.ToString(c(2))), ty As String() = Nothing
                If Not Types.TryGetValue(If(pt.Item1 = "integer", "int", pt.Item1), ty) Then ty = Types("nvarchar")
                Dim len = CInt(ty(3)), prec = N(ty(4)), scale = N(ty(5)), a = If(pt.Item2 = -2, 1, pt.Item2)
                Select Case ty(0)
                    Case "char", "varchar", "binary", "varbinary" : len = a : prec = a
                    Case "nchar", "nvarchar" : len = If(a < 0, -1, a * 2) : prec = a
                    Case "decimal", "numeric"
                        prec = If(pt.Item2 < 0, 18, pt.Item2) : scale = Math.Max(pt.Item3, 0)
                        len = If(CInt(prec) < 10, 5, If(CInt(prec) < 20, 9, If(CInt(prec) < 29, 13, 17)))
                End Select
                Dim dflt As Object = DBNull.Value
                If c(4) IsNot DBNull.Value Then
                    dflt = tid + colid
                    ins("sysobjects", {dflt, "DF_" & tn & "_" & cname, "D", "D", 1, tid, Now})
                    ins("syscomments", {dflt, 1, "(" & CStr(c(4)).Replace(NowSql.Substring(1, NowSql.Length - 2), "getdate()") & ")"})
                End If
                If CInt(c(5)) > 0 Then pk.Add(CInt(c(5)), colid)
                ins("syscolumns", {tid, colid, colid, cname, N(ty(1)), N(ty(2)), len, prec, scale,
                    If(CLng(c(3)) <> 0 OrElse isid OrElse CInt(c(5)) > 0, 0, 1), dflt, 0, If(isid, 1, 0)})
            Next
            If pk.Count > 0 Then
                Dim m = Regex.Match(sql, "CONSTRAINT\s+(""(?:[^""]|"""")+""|\S+)\s+PRIMARY\s+KEY", RegexOptions.IgnoreCase)
                Dim pkn = If(m.Success, Unq(m.Groups(1).Value), "PK_" & tn)
                ins("sysobjects", {tid + 999, pkn, "PK", "K", 1, tid, Now})
                ins("sysindexes", {tid, 1, pkn, pk.Count})
                For i = 0 To pk.Count - 1 : ins("sysindexkeys", {tid, 1, pk.Values(i), i + 1}) : Next
            End If
            Dim indid = 2
            For Each ix In Rows("PRAGMA " & s & ".index_list(" & Q(tn) & ")")
                If CStr(ix(3)) = "pk" Then Continue For
                Dim ixn = CStr(ix(1)), keys = Rows("PRAGMA " & s & ".index_info(" & Q(ixn) & ")")
                If CStr(ix(3)) = "u" Then
                    ixn = "UQ_" & tn & "_" & indid
                    ins("sysobjects", {tid + 900 + indid, ixn, "UQ", "K", 1, tid, Now})
                End If
                ins("sysindexes", {tid, indid, ixn, keys.Count})
                For Each kc In keys : ins("sysindexkeys", {tid, indid, CInt(kc(1)) + 1, CInt(kc(0)) + 1}) : Next
                indid += 1
            Next
        Next
    End Sub
    Function SysDbs() As String
        If cats.Add("$sysdatabases") Then
            Run("DROP TABLE IF EXISTS temp.sysdatabases")
            Run("CREATE TABLE temp.sysdatabases(name nvarchar(128) COLLATE NOCASE, dbid smallint, crdate datetime, filename nvarchar(260))")
            Run("INSERT INTO temp.sysdatabases VALUES('master',1,NULL,'master')")
            Dim i = 5
            For Each f In Directory.GetFiles(DataDir, "*.db").OrderBy(Function(x) x)
                Run($"INSERT INTO temp.sysdatabases VALUES({Lit(Path.GetFileNameWithoutExtension(f))},{i},{Lit(File.GetCreationTime(f))},{Lit(f)})") : i += 1
            Next
        End If
        Return "temp.sysdatabases"
    End Function
    ''' <summary>The SQLite name of object obj in database dbn.</summary>
    Function Ref(dbn As String, obj As String) As String
        Dim lo = obj.ToLowerInvariant()
        If lo = "sysdatabases" Then Return SysDbs()
        If CatNames.Contains(lo) Then Return Cat(dbn, lo)
        Dim s = Sch(dbn)
        Return If(s = "main", Q(obj), s & "." & Q(obj))
    End Function
#End Region

#Region "Translation"
    ''' <summary>Splits T-SQL into tokens: comments go, [names] become "names", N'..' becomes '..'.</summary>
    Shared Function Lex(s As String) As List(Of String)
        Dim t As New List(Of String), i = 0, n = s.Length
        Dim W = Function(c As Char) Char.IsLetterOrDigit(c) OrElse "_@#$".IndexOf(c) >= 0
        While i < n
            Dim c = s(i), j = i + 1, nx = If(j < n, s(j), ChrW(0))
            If Char.IsWhiteSpace(c) Then
                i = j : Continue While
            ElseIf c = "-"c AndAlso nx = "-"c Then
                j = s.IndexOf(vbLf, i) : i = If(j < 0, n, j) : Continue While
            ElseIf c = "/"c AndAlso nx = "*"c Then
                j = s.IndexOf("*/", i + 2) : i = If(j < 0, n, j + 2) : Continue While
            ElseIf c = "'"c OrElse c = "["c OrElse c = """"c OrElse ((c = "N"c OrElse c = "n"c) AndAlso nx = "'"c) Then
                If c = "N"c OrElse c = "n"c Then i = j : c = "'"c
                Dim e = If(c = "["c, "]"c, c)
                j = i + 1
                Do
                    j = s.IndexOf(e, j) : If j < 0 Then j = n : Exit Do
                    If j + 1 < n AndAlso s(j + 1) = e Then j += 2 Else j += 1 : Exit Do
                Loop
                Dim tok = s.Substring(i, j - i)
                If c = "["c Then tok = Q(tok.Substring(1, tok.Length - 2).Replace("]]", "]"))
                t.Add(tok)
            ElseIf W(c) Then
                While j < n AndAlso (W(s(j)) OrElse (s(j) = "."c AndAlso Char.IsDigit(c)))
                    j += 1
                End While
                t.Add(s.Substring(i, j - i))
            Else
                If "<>|!".IndexOf(c) >= 0 AndAlso "=<>|".IndexOf(nx) >= 0 Then j += 1
                t.Add(s.Substring(i, j - i))
            End If
            i = j
        End While
        Return t
    End Function
    ''' <summary>(base type in lower case, first argument or -1 for max or -2 if none, second argument).</summary>
    Shared Function ParseType(decl As String) As Tuple(Of String, Integer, Integer)
        Dim m = Regex.Match(If(decl, "").ToLowerInvariant(), "^\s*([a-z_][a-z0-9_]*)[^(]*(?:\(\s*(-?\d+|max)\s*(?:,\s*(\d+)\s*)?\))?")
        If Not m.Success Then Return Tuple.Create("", -2, -2)
        Dim a = If(m.Groups(2).Success, If(m.Groups(2).Value = "max", -1, CInt(m.Groups(2).Value)), -2)
        Return Tuple.Create(m.Groups(1).Value, a, If(m.Groups(3).Success, CInt(m.Groups(3).Value), -2))
    End Function
    ''' <summary>Function arguments of the call whose "(" is at index o; e gets the index of its ")".</summary>
    Shared Function Args(t As List(Of String), o As Integer, ByRef e As Integer) As List(Of String)
        e = SegEnd(t, o + 1)
        Dim l As New List(Of String), cur As New List(Of String), d = 0
        For k = o + 1 To e - 1
            If t(k) = "(" Then d += 1
            If t(k) = ")" Then d -= 1
            If d = 0 AndAlso t(k) = "," Then l.Add(String.Join(" ", cur)) : cur.Clear() Else cur.Add(t(k))
        Next
        l.Add(String.Join(" ", cur))
        Return l
    End Function

    Sub Translate(t As List(Of String), prm As Dictionary(Of String, Object))
        ' variables and parameters become literals
        For ix = 0 To t.Count - 1
            Dim x = t(ix)
            If x.StartsWith("@@") Then
                Select Case x.ToUpperInvariant()
                    Case "@@IDENTITY" : t(ix) = Lit(lastId)
                    Case "@@ROWCOUNT" : t(ix) = rowCnt.ToString()
                    Case "@@TRANCOUNT" : t(ix) = Tran.ToString()
                    Case "@@SPID" : t(ix) = Spid.ToString()
                    Case "@@ERROR" : t(ix) = "0"
                    Case "@@VERSION" : t(ix) = Lit("Microsoft SQL Server stand-in on SQLite " & cn.ServerVersion)
                    Case "@@SERVERNAME", "@@SERVICENAME" : t(ix) = "'localhost'"
                End Select
            ElseIf x.StartsWith("@") Then
                If prm Is Nothing OrElse Not prm.ContainsKey(x) Then Throw New SqlErr(137, $"Must declare the scalar variable ""{x}"".", 15)
                t(ix) = Lit(prm(x))
            End If
        Next
        ' dotted names: db.dbo.obj, db..obj, dbo.obj and the system catalogs
        Dim p = 0
        While p < t.Count
            If IsId(t(p)) AndAlso (p = 0 OrElse t(p - 1) <> ".") Then
                Dim parts As New List(Of String) From {Unq(t(p))}, j = p + 1
                While j + 1 < t.Count AndAlso t(j) = "."
                    If t(j + 1) = "." Then
                        parts.Add("") : j += 1
                    ElseIf IsId(t(j + 1)) Then
                        parts.Add(Unq(t(j + 1))) : j += 2
                    Else
                        Exit While
                    End If
                End While
                Dim r As String = Nothing
                If parts.Count >= 3 Then
                    r = Ref(If(parts(0) = "", Db, parts(0)), parts(2)) & String.Concat(parts.Skip(3).Select(Function(z) "." & Q(z)))
                ElseIf parts.Count = 2 AndAlso (String.Equals(parts(0), "dbo", CI) OrElse String.Equals(parts(0), "sys", CI)) Then
                    r = Ref(Db, parts(1))
                ElseIf parts.Count = 1 AndAlso (parts(0).ToLowerInvariant() = "sysdatabases" OrElse CatNames.Contains(parts(0).ToLowerInvariant())) Then
                    r = Ref(Db, parts(0))
                End If
                If r IsNot Nothing Then t.RemoveRange(p, j - p) : t.Insert(p, r)
            End If
            p += 1
        End While
        ' functions
        Dim i = -1
        While i + 1 < t.Count
            i += 1
            Dim u = t(i).ToUpperInvariant(), call_ = i + 1 < t.Count AndAlso t(i + 1) = "("
            If u = "CURRENT_TIMESTAMP" Then t(i) = NowSql
            If Not call_ Then Continue While
            Dim e = 0, rep As String = Nothing
            Select Case u
                Case "GETDATE", "SYSDATETIME" : rep = NowSql
                Case "GETUTCDATE" : rep = "(strftime('%Y-%m-%d %H:%M:%f','now'))"
                Case "ISNULL" : t(i) = "IFNULL"
                Case "LEN" : t(i) = "LENGTH"
                Case "SUBSTRING" : t(i) = "SUBSTR"
                Case "DB_NAME" : rep = Lit(Db)
                Case "SCOPE_IDENTITY", "IDENT_CURRENT" : rep = Lit(lastId)
                Case "OBJECT_ID"
                    Dim a = Args(t, i + 1, e)
                    rep = "(SELECT id FROM " & Cat(Db, "sysobjects") & " WHERE name=" & Lit(Regex.Replace(Unq(a(0)), "^(\[?dbo\]?\.)", "", RegexOptions.IgnoreCase)) & ")"
                Case "COLUMNPROPERTY"
                    Dim a = Args(t, i + 1, e)
                    rep = If(Unq(a(2)).ToLowerInvariant() = "isidentity", "(SELECT isidentity FROM " & Cat(If(lastCat, Db), "syscolumns") & " WHERE id=(" & a(0) & ") AND name=(" & a(1) & "))", "NULL")
            End Select
            If rep IsNot Nothing Then
                If e = 0 Then e = SegEnd(t, i + 2)
                t.RemoveRange(i, e - i + 1) : t.Insert(i, rep)
            End If
        End While
        ' SELECT TOP n -> LIMIT n; "alias = expression" in a select list -> "expression AS alias"
        i = -1
        While i + 1 < t.Count
            i += 1
            If Not Kw(t, i, "SELECT") Then Continue While
            Dim j = i + 1
            If Kw(t, j, "DISTINCT") OrElse Kw(t, j, "ALL") Then j += 1
            Dim lim As String = Nothing
            If Kw(t, j, "TOP") Then
                If t(j + 1) = "(" Then lim = t(j + 2) : t.RemoveRange(j, 4) Else lim = t(j + 1) : t.RemoveRange(j, 2)
                If Kw(t, j, "PERCENT") Then t.RemoveAt(j)
            End If
            Dim e = SegEnd(t, j), s = j, d = 0
            If lim IsNot Nothing Then t.Insert(e, "LIMIT " & lim)
            For k = j To e
                Dim x = If(k < e, t(k), ",")
                If x = "(" Then d += 1
                If x = ")" Then d -= 1
                If d <> 0 OrElse Not (x = "," OrElse k = e OrElse {"FROM", "INTO", "WHERE", "GROUP", "ORDER", "UNION", "HAVING"}.Contains(x.ToUpperInvariant())) Then Continue For
                If k - s >= 3 AndAlso t(s + 1) = "=" AndAlso (IsId(t(s)) OrElse t(s).StartsWith("'")) Then
                    Dim a = Q(Unq(t(s)))
                    t.RemoveRange(s, 2) : t.Insert(k - 2, "AS") : t.Insert(k - 1, a)
                End If
                If x <> "," Then Exit For
                s = k + 1
            Next
        End While
        If Kw(t, 0, "INSERT") AndAlso Not Kw(t, 1, "INTO") Then t.Insert(1, "INTO")
        If Kw(t, 0, "DELETE") AndAlso Not Kw(t, 1, "FROM") Then t.Insert(1, "FROM")
    End Sub

    ''' <summary>Rewrites CREATE TABLE for SQLite; returns {column, seed, step} of its IDENTITY column, if any.</summary>
    Shared Function FixCreate(t As List(Of String)) As String()
        Dim o = t.IndexOf("(")
        If o < 0 Then Return Nothing
        Dim e = SegEnd(t, o + 1), defs As New List(Of List(Of String)), cur As New List(Of String), d = 0
        For i = o + 1 To e - 1
            If t(i) = "(" Then d += 1
            If t(i) = ")" Then d -= 1
            If d = 0 AndAlso t(i) = "," Then defs.Add(cur) : cur = New List(Of String) Else cur.Add(t(i))
        Next
        defs.Add(cur)
        Dim id As String() = Nothing, outp As New List(Of String)
        For Each dd In defs
            Dim x As New List(Of String), con = {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK"}.Contains(dd(0).ToUpperInvariant()), isid = False, i = 0
            While i < dd.Count
                Dim u = dd(i).ToUpperInvariant()
                If u = "CLUSTERED" OrElse u = "NONCLUSTERED" OrElse u = "ROWGUIDCOL" Then
                    i += 1
                ElseIf u = "COLLATE" OrElse (u = "ON" AndAlso i + 1 < dd.Count AndAlso Not {"DELETE", "UPDATE", "CONFLICT"}.Contains(dd(i + 1).ToUpperInvariant())) Then
                    i += 2
                ElseIf u = "IDENTITY" AndAlso Not con Then
                    Dim a = {"1", "1"}
                    If i + 1 < dd.Count AndAlso dd(i + 1) = "(" Then
                        Dim j = SegEnd(dd, i + 2)
                        a = String.Concat(dd.GetRange(i + 2, j - i - 2)).Split(","c) : i = j + 1
                    Else
                        i += 1
                    End If
                    id = {Unq(dd(0)), CLng(a(0)).ToString(), CLng(a(a.Length - 1)).ToString()} : isid = True
                Else
                    x.Add(If(u = "MAX" AndAlso dd(i - 1) = "(", "-1", If(i = 1 AndAlso Not con, Unq(dd(i)), dd(i)))) : i += 1
                End If
            End While
            If Not con AndAlso x.Count > 1 AndAlso {"char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname"}.Contains(x(1).ToLowerInvariant()) Then
                x.Insert(If(x.Count > 2 AndAlso x(2) = "(", x.IndexOf(")") + 1, 2), "COLLATE NOCASE")
            End If
            If isid Then
                For k = x.Count - 2 To 0 Step -1
                    If Kw(x, k, "NOT") AndAlso Kw(x, k + 1, "NULL") Then x.RemoveRange(k, 2)
                Next
            End If
            If outp.Count > 0 Then outp.Add(",")
            outp.AddRange(x)
        Next
        t.RemoveRange(o + 1, t.Count - o - 1) : t.AddRange(outp) : t.Add(")")
        Return id
    End Function
    ''' <summary>Splits a translated table name into (schema prefix with ".", table).</summary>
    Shared Function Split2(tok As String) As String()
        Dim m = Regex.Match(tok, "^(?:(""(?:[^""]|"""")*"")\.)?(.+)$")
        Return {If(m.Groups(1).Success, m.Groups(1).Value & ".", ""), Unq(m.Groups(2).Value)}
    End Function
#End Region

#Region "Execution"
    ''' <summary>Runs a batch; an error ends it and comes last in the list.</summary>
    Public Function Exec(sql As String, prm As Dictionary(Of String, Object)) As List(Of Res)
        Dim out As New List(Of Res), stmts As New List(Of List(Of String)), cur As New List(Of String), d = 0
        For Each x In Lex(sql)
            If x = "(" Then d += 1
            If x = ")" Then d -= 1
            If x = ";" OrElse (d = 0 AndAlso NewStmt(cur, x)) Then
                If cur.Count > 0 Then stmts.Add(cur)
                cur = New List(Of String)
                If x = ";" Then Continue For
            End If
            cur.Add(x)
        Next
        If cur.Count > 0 Then stmts.Add(cur)
        For Each st In stmts
            Try
                Dim r = Stmt(st, prm)
                If r IsNot Nothing Then out.Add(r)
            Catch ex As Exception
                out.Add(New Res With {.Err = ToErr(ex)}) : Exit For
            End Try
        Next
        Return out
    End Function
    ''' <summary>Whether keyword x begins a new statement in a batch written without semicolons.</summary>
    Shared Function NewStmt(cur As List(Of String), x As String) As Boolean
        If cur.Count = 0 Then Return False
        Dim u = x.ToUpperInvariant(), f = cur(0).ToUpperInvariant(), pv = cur.Last().ToUpperInvariant()
        Select Case u
            Case "INSERT", "CREATE", "USE", "BACKUP", "RESTORE", "COMMIT", "ROLLBACK", "PRINT", "EXEC", "EXECUTE", "DECLARE", "TRUNCATE", "BEGIN"
                Return True
            Case "UPDATE", "DELETE" : Return pv <> "ON" AndAlso pv <> "FOR" AndAlso f <> "ALTER"
            Case "DROP", "ALTER" : Return f <> "ALTER"
            Case "SET" : Return f <> "UPDATE"
            Case "SELECT" : Return Not {"UNION", "ALL", "EXCEPT", "INTERSECT", "AS"}.Contains(pv) AndAlso f <> "CREATE" AndAlso Not (f = "INSERT" AndAlso Not cur.Any(Function(z) z.ToUpperInvariant() = "VALUES"))
        End Select
        Return False
    End Function

    Function Stmt(t As List(Of String), prm As Dictionary(Of String, Object)) As Res
        cats.Clear() : lastCat = Nothing
        If att.Count > 6 AndAlso cn.AutoCommit Then
            For Each a In att : Run("DETACH DATABASE " & Q(a)) : Next
            att.Clear()
        End If
        Dim k0 = t(0).ToUpperInvariant(), k1 = If(t.Count > 1, t(1).ToUpperInvariant(), "")
        Select Case k0
            Case "USE"
                Dim old = Db : Open(Unq(t(1)))
                Return New Res With {.Env = 1, .EnvNew = Db, .EnvOld = old}
            Case "SET", "PRINT" : Return Nothing
            Case "BEGIN" : If k1.StartsWith("TRAN") Then Return BeginTran()
            Case "COMMIT", "ROLLBACK" : Return EndTran(k0 = "COMMIT")
            Case "EXEC", "EXECUTE" : Throw New SqlErr(2812, $"Could not find stored procedure '{Unq(t(1))}'.")
            Case "BACKUP"
                Dim f = DbFile(Unq(t(2)))
                If f Is Nothing Then Throw NoDb(Unq(t(2)))
                CopyDb(f, Disk(t)) : Return Nothing
            Case "RESTORE" : Return Restore(t, k1)
        End Select
        If k1 = "DATABASE" AndAlso (k0 = "CREATE" OrElse k0 = "DROP") Then
            Dim name = Unq(t(2)), f = DbFile(name)
            If k0 = "CREATE" Then
                If f IsNot Nothing OrElse String.Equals(name, "master", CI) Then Throw New SqlErr(1801, $"Database '{name}' already exists. Choose a different database name.")
                Conn(Path.Combine(DataDir, name & ".db")).Dispose()
            Else
                If f Is Nothing Then Throw NoDb(name)
                If String.Equals(name, Db, CI) Then Throw New SqlErr(3702, $"Cannot drop database ""{name}"" because it is currently in use.")
                If att.Contains(name.ToLowerInvariant()) Then Run("DETACH DATABASE " & Q(name.ToLowerInvariant())) : att.Remove(name.ToLowerInvariant())
                File.Delete(f)
            End If
            Return Nothing
        End If
        Translate(t, prm)
        Dim id = If(k0 = "CREATE" AndAlso k1 = "TABLE", FixCreate(t), Nothing)
        Dim res = Query(String.Join(" ", t), k0)
        If id IsNot Nothing Then
            Dim n = Split2(t(2)), w = " WHERE tbl=" & Lit(n(1)), c = Q(id(0))
            Run($"CREATE TABLE IF NOT EXISTS {n(0)}__identity(tbl TEXT PRIMARY KEY COLLATE NOCASE, col TEXT, seed INTEGER, step INTEGER, cur INTEGER)")
            Run($"INSERT OR REPLACE INTO {n(0)}__identity VALUES({Lit(n(1))},{Lit(id(0))},{id(1)},{id(2)},{id(1)}-{id(2)})")
            Run($"CREATE TRIGGER {n(0)}{Q("__id_" & n(1))} AFTER INSERT ON {Q(n(1))} BEGIN UPDATE __identity SET cur=CASE WHEN NEW.{c} IS NULL THEN cur+step WHEN NEW.{c}>cur THEN NEW.{c} ELSE cur END{w}; UPDATE {Q(n(1))} SET {c}=(SELECT cur FROM __identity{w}) WHERE rowid=NEW.rowid AND NEW.{c} IS NULL; END")
        End If
        If k0 = "INSERT" OrElse (k0 = "DROP" AndAlso k1 = "TABLE") Then
            Dim n = Split2(If(k0 = "INSERT", t(2), t.Last())), ids As List(Of Object()) = Nothing
            Try
                ids = Rows($"SELECT cur FROM {n(0)}__identity WHERE tbl={Lit(n(1))}")
                If k0 = "DROP" Then Run($"DELETE FROM {n(0)}__identity WHERE tbl={Lit(n(1))}")
            Catch ex As SQLiteException
            End Try
            If k0 = "INSERT" Then lastId = If(ids IsNot Nothing AndAlso ids.Count > 0, ids(0)(0), DBNull.Value)
        End If
        rowCnt = Math.Max(res.Count, 0)
        Return res
    End Function

    Function Query(sql As String, k0 As String) As Res
        Dim res As New Res
        Using cmd As New SQLiteCommand(sql, cn), r = cmd.ExecuteReader()
            If r.FieldCount > 0 Then
                Dim decl = Enumerable.Range(0, r.FieldCount).Select(Function(i) r.GetDataTypeName(i)).ToArray()
                While r.Read()
                    Dim a(r.FieldCount - 1) As Object
                    For i = 0 To a.Length - 1
                        Try
                            a(i) = r.GetValue(i)
                        Catch ex As Exception
                            a(i) = DBNull.Value
                        End Try
                    Next
                    res.Rows.Add(a)
                End While
                ' an expression without an alias has no name in SQL Server
                res.Cols = Enumerable.Range(0, r.FieldCount).Select(Function(i) MakeCol(If(decl(i) = "" AndAlso (Not Regex.IsMatch(r.GetName(i), "^[^\W\d][\w#@$]*$") OrElse r.GetName(i).ToUpperInvariant() = "NULL"), "", r.GetName(i)), decl(i), res.Rows, i)).ToList()
                res.Count = res.Rows.Count : res.Cmd = &HC1
            ElseIf k0 = "INSERT" OrElse k0 = "UPDATE" OrElse k0 = "DELETE" Then
                r.Close()
                res.Count = r.RecordsAffected : res.Cmd = If(k0 = "INSERT", &HC3, If(k0 = "DELETE", &HC4, &HC5))
            End If
        End Using
        Return res
    End Function

    ''' <summary>The SQL Server type a result column gets: its declared T-SQL type, else one that fits its values.</summary>
    Shared Function MakeCol(name As String, decl As String, rows As List(Of Object()), i As Integer) As Col
        Dim c As New Col With {.Name = name}, pt = ParseType(decl)
        Select Case pt.Item1
            Case "int", "integer" : c.T = "int"
            Case "smallint", "tinyint", "bigint", "bit" : c.T = pt.Item1
            Case "datetime", "smalldatetime", "date", "datetime2" : c.T = "datetime"
            Case "float", "real", "double" : c.T = "float"
            Case "decimal", "numeric" : c.T = "decimal" : c.Scale = Math.Max(pt.Item3, 0)
            Case "money", "smallmoney" : c.T = "decimal" : c.Scale = 4
            Case "char", "varchar", "nchar", "nvarchar" : c.T = "nvarchar" : c.Len = If(pt.Item2 = -2, 1, pt.Item2)
            Case "sysname" : c.T = "nvarchar" : c.Len = 128
            Case "binary", "varbinary", "image", "blob", "timestamp" : c.T = "varbinary"
            Case ""
                Dim rank = -1, kinds = {"int", "bigint", "float", "nvarchar", "varbinary"}, dates = True
                For Each row In rows
                    Dim v = row(i), k = -1
                    If TypeOf v Is Long OrElse TypeOf v Is Integer Then
                        k = If(CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue, 0, 1)
                    ElseIf TypeOf v Is Double OrElse TypeOf v Is Decimal Then
                        k = 2
                    ElseIf TypeOf v Is Byte() Then
                        k = 4
                    ElseIf v IsNot DBNull.Value Then
                        k = 3 : dates = dates AndAlso Regex.IsMatch(v.ToString(), "^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d(\.\d+)?$")
                    End If
                    rank = Math.Max(rank, k)
                Next
                c.T = If(rank = 3 AndAlso dates, "datetime", kinds(Math.Max(rank, 0)))
            Case Else : c.T = "nvarchar"
        End Select
        Return c
    End Function

    Shared Function Disk(t As List(Of String)) As String
        Dim i = t.FindIndex(Function(x) String.Equals(x, "DISK", CI))
        If i < 0 OrElse i + 2 >= t.Count Then Throw New SqlErr(102, "Incorrect syntax: DISK='file' expected.", 15)
        Return FixPath(Unq(t(i + 2)))
    End Function
    ''' <summary>RESTORE FILELISTONLY / DATABASE from a backup, which is a copy of the SQLite file.</summary>
    Function Restore(t As List(Of String), k1 As String) As Res
        Dim src = Disk(t)
        If Not File.Exists(src) Then Throw New SqlErr(3201, $"Cannot open backup device '{src}'. Operating system error 2(The system cannot find the file specified.).")
        If k1 = "DATABASE" Then
            Dim name = Unq(t(2))
            CopyDb(src, If(DbFile(name), Path.Combine(DataDir, name & ".db")))
            Return Nothing
        End If
        Dim res As New Res With {.Cmd = &HC1, .Count = 2, .Cols = New List(Of Col)}
        For Each c In "LogicalName nvarchar|PhysicalName nvarchar|Type nvarchar|FileGroupName nvarchar|Size bigint|MaxSize bigint|FileId bigint".Split("|"c)
            res.Cols.Add(New Col With {.Name = c.Split(" "c)(0), .T = c.Split(" "c)(1), .Len = 260})
        Next
        Dim ln = Path.GetFileNameWithoutExtension(src)
        res.Rows.Add(New Object() {ln, ln & ".mdf", "D", "PRIMARY", New FileInfo(src).Length, -1L, 1L})
        res.Rows.Add(New Object() {ln & "_log", ln & "_log.ldf", "L", DBNull.Value, 0L, -1L, 2L})
        Return res
    End Function
#End Region
End Class
