' A stand-in for Microsoft SQL Server written for this project: the engine. It runs T-SQL on
' SQLite, one file <name>.db per database in the data folder (master is virtual), and translates
' the T-SQL the program sends into SQLite's dialect. No other part of the project knows SQLite here.
Imports System.Data.SQLite
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions

''' <summary>
''' A SQL Server error: its number, class and message, as the ERROR token carries them.
''' </summary>
Public Class SqlServerError
    Inherits Exception

    Public Number As Integer
    Public ErrorClass As Byte

    ''' <summary>
    ''' An error of class 16 unless another class is given.
    ''' </summary>
    Public Sub New(ByVal intNumber As Integer, ByVal strMessage As String, Optional ByVal bytClass As Byte = 16)
        MyBase.New(strMessage)
        Me.Number = intNumber
        Me.ErrorClass = bytClass
    End Sub
End Class

''' <summary>
''' A result column: TypeName is int, smallint, tinyint, bigint, bit, datetime, float, decimal, nvarchar or varbinary.
''' </summary>
Public Class ResultColumn
    Public ColumnName As String
    Public TypeName As String
    Public Length As Integer = -1
    Public Scale As Integer
End Class

''' <summary>
''' What one statement gives back: an environment change, rows, a row count, or an error.
''' </summary>
Public Class StatementResult
    Public Columns As List(Of ResultColumn)
    Public Rows As New List(Of Object())
    Public RowCount As Long = -1
    Public CommandCode As Integer
    Public EnvChangeType As Integer
    Public EnvNewValue As Object
    Public EnvOldValue As Object
    Public ErrorInfo As SqlServerError
End Class

''' <summary>
''' One client session: its current database, its SQLite connection and transaction.
''' </summary>
Public Class Session
    Public Shared DataFolder As String
    ''' <summary>
    ''' Held while a request runs, so that one request runs at a time.
    ''' </summary>
    Public Shared Lock As New Object
    ''' <summary>
    ''' The code page of varchar text (Chinese_PRC_CI_AS).
    ''' </summary>
    Public Shared AnsiEncoding As Encoding = Encoding.GetEncoding(936)
    Public Database As String = "master"
    Private _LoginDatabase As String = "master"
    Private _TranCount As Integer
    Private _TranId As Long
    Private _Connection As SQLiteConnection
    Private _Attached As New List(Of String)
    Private _BuiltCatalogs As New HashSet(Of String)
    Private _LastCatalogDatabase As String
    Private _LastIdentity As Object = DBNull.Value
    Private Shared ReadOnly IgnoreCase As StringComparison = StringComparison.OrdinalIgnoreCase
    Private Shared ReadOnly Invariant As CultureInfo = CultureInfo.InvariantCulture
    Private Shared ReadOnly CatalogNames As String() = {"sysobjects", "syscolumns", "systypes", "sysindexes", "sysindexkeys", "syscomments", "sysproperties"}
    Private Const NowSql As String = "(strftime('%Y-%m-%d %H:%M:%f','now','localtime'))"
    Private Const DateFormat As String = "yyyy-MM-dd HH:mm:ss.fff"
    ' name xtype xusertype length prec scale ("-" = NULL)
    Private Shared ReadOnly SqlTypes As Dictionary(Of String, String()) = "bit 104 104 1 1 0|tinyint 48 48 1 3 0|smallint 52 52 2 5 0|int 56 56 4 10 0|bigint 127 127 8 19 0|real 59 59 4 24 -|float 62 62 8 53 -|money 60 60 8 19 4|smallmoney 122 122 4 10 4|decimal 106 106 17 38 0|numeric 108 108 17 38 0|datetime 61 61 8 23 3|smalldatetime 58 58 4 16 0|char 175 175 8000 8000 -|varchar 167 167 8000 8000 -|text 35 35 16 0 -|nchar 239 239 8000 4000 -|nvarchar 231 231 8000 4000 -|ntext 99 99 16 0 -|binary 173 173 8000 8000 -|varbinary 165 165 8000 8000 -|image 34 34 16 0 -|uniqueidentifier 36 36 16 0 -|timestamp 189 189 8 0 -|sql_variant 98 98 8016 0 -|sysname 231 256 256 128 -".Split("|"c).ToDictionary(Function(strType) strType.Split(" "c)(0), Function(strType) strType.Split(" "c))

    ''' <summary>
    ''' A new session starts in master.
    ''' </summary>
    Public Sub New()
        OpenDatabase("master")
    End Sub

#Region "Helpers"
    ''' <summary>
    ''' A name quoted for SQLite: "name", with " doubled.
    ''' </summary>
    Private Shared Function QuoteName(ByVal strName As String) As String
        Return """" & strName.Replace("""", """""") & """"
    End Function

    ''' <summary>
    ''' A "name" or 'text' token without its quotes; any other token as it is.
    ''' </summary>
    Private Shared Function Unquote(ByVal strToken As String) As String
        If strToken.Length > 1 AndAlso (strToken(0) = """"c OrElse strToken(0) = "'"c) Then
            Dim strQuote As String = strToken.Substring(0, 1)
            Return strToken.Substring(1, strToken.Length - 2).Replace(strQuote & strQuote, strQuote)
        End If
        Return strToken
    End Function

    ''' <summary>
    ''' A value written as a SQLite literal.
    ''' </summary>
    Private Shared Function Literal(ByVal objValue As Object) As String
        If objValue Is Nothing OrElse objValue Is DBNull.Value Then Return "NULL"
        If TypeOf objValue Is Boolean Then Return If(CBool(objValue), "1", "0")
        If TypeOf objValue Is DateTime Then Return "'" & CDate(objValue).ToString(DateFormat, Invariant) & "'"
        If TypeOf objValue Is Byte() Then Return "X'" & BitConverter.ToString(CType(objValue, Byte())).Replace("-", "") & "'"
        If TypeOf objValue Is String OrElse TypeOf objValue Is Guid OrElse TypeOf objValue Is Char Then Return "'" & objValue.ToString().Replace("'", "''") & "'"
        Return Convert.ToString(objValue, Invariant)
    End Function

    ''' <summary>
    ''' A client parameter's value as SQLite is handed it: NULL, 1 or 0 for a bit, text for dates,
    ''' strings and GUIDs, bytes, and for a number the integer or real its invariant text reads as.
    ''' </summary>
    Private Shared Function BindValue(ByVal objValue As Object) As Object
        If objValue Is Nothing OrElse objValue Is DBNull.Value Then Return DBNull.Value
        If TypeOf objValue Is Boolean Then Return If(CBool(objValue), 1L, 0L)
        If TypeOf objValue Is DateTime Then Return CDate(objValue).ToString(DateFormat, Invariant)
        If TypeOf objValue Is Byte() Then Return objValue
        If TypeOf objValue Is String OrElse TypeOf objValue Is Guid OrElse TypeOf objValue Is Char Then Return objValue.ToString()
        Dim strNumber As String = Convert.ToString(objValue, Invariant)
        Dim lngNumber As Long
        If Long.TryParse(strNumber, NumberStyles.AllowLeadingSign, Invariant, lngNumber) Then Return lngNumber
        Return Double.Parse(strNumber, Invariant)
    End Function

    ''' <summary>
    ''' Whether token intIndex is the keyword strWord, in any case.
    ''' </summary>
    Private Shared Function IsWord(ByVal lstTokens As List(Of String), ByVal intIndex As Integer, ByVal strWord As String) As Boolean
        Return intIndex >= 0 AndAlso intIndex < lstTokens.Count AndAlso String.Equals(lstTokens(intIndex), strWord, IgnoreCase)
    End Function

    ''' <summary>
    ''' Whether a token is a name: quoted, or starting with a letter, _ or #.
    ''' </summary>
    Private Shared Function IsName(ByVal strToken As String) As Boolean
        Return strToken.Length > 0 AndAlso (strToken(0) = """"c OrElse strToken(0) = "_"c OrElse strToken(0) = "#"c OrElse Char.IsLetter(strToken(0)))
    End Function

    ''' <summary>
    ''' Index of the ")" closing the level that starts at intStart, or the token count.
    ''' </summary>
    Private Shared Function LevelEnd(ByVal lstTokens As List(Of String), ByVal intStart As Integer) As Integer
        Dim intDepth As Integer = 0
        For intIndex As Integer = intStart To lstTokens.Count - 1
            If lstTokens(intIndex) = "(" Then intDepth += 1
            If lstTokens(intIndex) = ")" Then
                If intDepth = 0 Then Return intIndex
                intDepth -= 1
            End If
        Next
        Return lstTokens.Count
    End Function

    ''' <summary>
    ''' A Windows path as a full path here: backslashes become slashes and a drive letter goes.
    ''' </summary>
    Private Shared Function LocalPath(ByVal strPath As String) As String
        strPath = strPath.Trim().Replace("\"c, "/"c)
        If strPath.Length > 1 AndAlso strPath(1) = ":"c Then strPath = strPath.Substring(2)
        Return Path.GetFullPath(strPath)
    End Function

    ''' <summary>
    ''' The SQLite file of a database, found without regard to case, or Nothing.
    ''' </summary>
    Private Shared Function DatabaseFile(ByVal strName As String) As String
        For Each strFile As String In Directory.GetFiles(DataFolder, "*.db")
            If String.Equals(Path.GetFileNameWithoutExtension(strFile), strName, IgnoreCase) Then Return strFile
        Next
        Return Nothing
    End Function

    ''' <summary>
    ''' The error SQL Server gives for a database that does not exist.
    ''' </summary>
    Private Shared Function NoDatabase(ByVal strName As String) As SqlServerError
        Return New SqlServerError(911, $"Database '{strName}' does not exist. Make sure that the name is entered correctly.")
    End Function

    ''' <summary>
    ''' An open SQLite connection to a file (or :memory:) that waits up to 5 seconds for a lock.
    ''' </summary>
    Private Shared Function OpenFile(ByVal strFile As String) As SQLiteConnection
        ' Each SQLite lock is waited on for at most 5 seconds, and ToSqlError then reports error
        ' 1222. SQL Server by default waits for a lock with no time limit and raises 1222 only
        ' after SET LOCK_TIMEOUT. This stub ignores that option, as it does every SET.
        Dim objConnection As New SQLiteConnection("Data Source=" & strFile & ";Pooling=False;Default Timeout=5")
        objConnection.Open()
        Using objCommand As New SQLiteCommand("PRAGMA busy_timeout=5000", objConnection)
            objCommand.ExecuteNonQuery()
        End Using
        Return objConnection
    End Function

    ''' <summary>
    ''' Copies one SQLite file into another with SQLite's backup.
    ''' </summary>
    Private Shared Sub CopyDatabase(ByVal strSource As String, ByVal strTarget As String)
        Using objSource As SQLiteConnection = OpenFile(strSource), objTarget As SQLiteConnection = OpenFile(strTarget)
            objSource.BackupDatabase(objTarget, "main", "main", -1, Nothing, 0)
        End Using
    End Sub

    ''' <summary>
    ''' Runs SQLite text on the session's connection.
    ''' </summary>
    Private Sub RunSql(ByVal strSql As String)
        Using objCommand As New SQLiteCommand(strSql, _Connection)
            objCommand.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The rows a SQLite query gives on the session's connection.
    ''' </summary>
    Private Function ReadRows(ByVal strSql As String) As List(Of Object())
        Dim lstRows As New List(Of Object())
        Using objCommand As New SQLiteCommand(strSql, _Connection), objReader As SQLiteDataReader = objCommand.ExecuteReader()
            While objReader.Read()
                Dim arrValues(objReader.FieldCount - 1) As Object
                objReader.GetValues(arrValues)
                lstRows.Add(arrValues)
            End While
        End Using
        Return lstRows
    End Function

    ''' <summary>
    ''' The SQL Server error that stands for an exception, SQLite's ones mapped to the nearest number.
    ''' </summary>
    Public Shared Function ToSqlError(ByVal ex As Exception) As SqlServerError
        If TypeOf ex Is SqlServerError Then Return CType(ex, SqlServerError)
        Dim strMessage As String = ex.Message.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries).Last().Trim()
        Dim objMatch As Match = Regex.Match(strMessage, "^no such (table|column): (.+)$")
        If objMatch.Success Then
            Dim blnTable As Boolean = objMatch.Groups(1).Value = "table"
            Return New SqlServerError(If(blnTable, 208, 207), $"Invalid {If(blnTable, "object", "column")} name '{objMatch.Groups(2).Value}'.")
        End If
        ' Only these SQLite messages get SQL Server numbers. The text of 2627 and 515 carries
        ' SQLite's own message instead of the constraint, table and column names SQL Server puts
        ' there. Any other failure becomes 102 or 50000 with SQLite's wording.
        If strMessage.StartsWith("UNIQUE constraint failed") Then Return New SqlServerError(2627, "Violation of PRIMARY KEY or UNIQUE KEY constraint. Cannot insert duplicate key (" & strMessage & ").", 14)
        If strMessage.StartsWith("NOT NULL constraint failed") Then Return New SqlServerError(515, "Cannot insert the value NULL into column (" & strMessage & "); column does not allow nulls.")
        If strMessage.Contains("database is locked") Then Return New SqlServerError(1222, "Lock request time out period exceeded.")
        Return New SqlServerError(If(strMessage.Contains("syntax error"), 102, 50000), strMessage)
    End Function
#End Region

#Region "Databases and transactions"
    ''' <summary>
    ''' Makes a database the current one, on a new SQLite connection.
    ''' </summary>
    Private Sub OpenDatabase(ByVal strName As String)
        Dim strFile As String = Nothing
        If Not String.Equals(strName, "master", IgnoreCase) Then
            strFile = DatabaseFile(strName)
            If strFile Is Nothing Then Throw NoDatabase(strName)
        End If
        If _Connection IsNot Nothing Then _Connection.Dispose()
        ' master opens as a new, empty in-memory SQLite database each time, and SchemaOf attaches
        ' another empty one for master names. So nothing created in master outlives its
        ' connection, unlike SQL Server's master, which keeps its contents.
        _Connection = OpenFile(If(strFile, ":memory:"))
        _Attached.Clear()
        _TranCount = 0
        Database = If(strFile Is Nothing, "master", Path.GetFileNameWithoutExtension(strFile))
    End Sub

    ''' <summary>
    ''' Opens the database a login asks for; a reset goes back to it.
    ''' </summary>
    Public Sub Login(ByVal strName As String)
        OpenDatabase(strName)
        _LoginDatabase = Database
    End Sub

    ''' <summary>
    ''' A pooled connection handed out again: undo its transaction and go back to the login database.
    ''' </summary>
    Public Sub Reset()
        ' Only the open transaction and the current database are put back here. SQL Server's
        ' connection reset also restores SET options, which need nothing here because every SET is
        ' ignored.
        If _TranCount > 0 AndAlso Not _Connection.AutoCommit Then RunSql("ROLLBACK")
        _TranCount = 0
        If Database <> _LoginDatabase Then OpenDatabase(_LoginDatabase)
    End Sub

    ''' <summary>
    ''' Closes the session's SQLite connection.
    ''' </summary>
    Public Sub Close()
        If _Connection IsNot Nothing Then _Connection.Dispose()
    End Sub

    ''' <summary>
    ''' The SQLite schema holding a database: main for the current one, else attached.
    ''' </summary>
    Private Function SchemaOf(ByVal strName As String) As String
        If String.Equals(strName, Database, IgnoreCase) Then Return "main"
        Dim strKey As String = strName.ToLowerInvariant()
        If Not _Attached.Contains(strKey) Then
            Dim strFile As String = If(String.Equals(strName, "master", IgnoreCase), ":memory:", DatabaseFile(strName))
            If strFile Is Nothing Then Throw NoDatabase(strName)
            RunSql("ATTACH DATABASE " & Literal(strFile) & " AS " & QuoteName(strKey))
            _Attached.Add(strKey)
        End If
        Return QuoteName(strKey)
    End Function

    ''' <summary>
    ''' BEGIN TRANSACTION; only the outermost one begins in SQLite and is reported.
    ''' </summary>
    Public Function BeginTran() As StatementResult
        _TranCount += 1
        If _TranCount > 1 Then Return Nothing
        RunSql("BEGIN")
        _TranId += 1
        Return New StatementResult With {.EnvChangeType = 8, .EnvNewValue = BitConverter.GetBytes(_TranId), .EnvOldValue = New Byte() {}}
    End Function

    ''' <summary>
    ''' COMMIT or ROLLBACK: an inner commit only counts down, a rollback ends every level.
    ''' </summary>
    Public Function EndTran(ByVal blnCommit As Boolean) As StatementResult
        If _TranCount = 0 Then Throw New SqlServerError(If(blnCommit, 3902, 3903), $"The {If(blnCommit, "COMMIT", "ROLLBACK")} TRANSACTION request has no corresponding BEGIN TRANSACTION.")
        _TranCount -= 1
        If blnCommit AndAlso _TranCount > 0 Then Return Nothing
        _TranCount = 0
        If Not _Connection.AutoCommit Then RunSql(If(blnCommit, "COMMIT", "ROLLBACK"))
        Return New StatementResult With {.EnvChangeType = If(blnCommit, 9, 10), .EnvNewValue = New Byte() {}, .EnvOldValue = BitConverter.GetBytes(_TranId)}
    End Function
#End Region

#Region "System catalogs"
    ''' <summary>
    ''' The temp table that stands for a system catalog of a database, built on first use in a statement.
    ''' </summary>
    Private Function CatalogTable(ByVal strDatabase As String, ByVal strCatalog As String) As String
        Dim strKey As String = strDatabase.ToLowerInvariant()
        If _BuiltCatalogs.Add(strKey) Then BuildCatalogs(strKey, SchemaOf(strDatabase))
        _LastCatalogDatabase = strDatabase
        Return "temp." & QuoteName(strKey & "$" & strCatalog)
    End Function

    ''' <summary>
    ''' Materialises the SQL Server 2000 catalogs of a database as temp tables, read off its SQLite schema.
    ''' </summary>
    Private Sub BuildCatalogs(ByVal strKey As String, ByVal strSchema As String)
        For Each strDefinition As String In {"sysobjects(id int, name nvarchar(128) COLLATE NOCASE, xtype char(2), type char(2), uid smallint, parent_obj int, crdate datetime)",
                       "syscolumns(id int, colid smallint, colorder smallint, name nvarchar(128) COLLATE NOCASE, xtype tinyint, xusertype smallint, length smallint, prec smallint, scale int, isnullable int, cdefault int, iscomputed int, isidentity int)",
                       "systypes(name nvarchar(128) COLLATE NOCASE, xtype tinyint, xusertype smallint, length smallint, prec smallint, scale tinyint)",
                       "sysindexes(id int, indid smallint, name nvarchar(128) COLLATE NOCASE, keycnt smallint)",
                       "sysindexkeys(id int, indid smallint, colid smallint, keyno smallint)",
                       "syscomments(id int, colid smallint, text nvarchar(4000))",
                       "sysproperties(id int, smallid smallint, type tinyint, name nvarchar(128), value nvarchar(4000))"}
            Dim intOpen As Integer = strDefinition.IndexOf("("c)
            Dim strTable As String = "temp." & QuoteName(strKey & "$" & strDefinition.Substring(0, intOpen))
            RunSql("DROP TABLE IF EXISTS " & strTable)
            RunSql("CREATE TABLE " & strTable & strDefinition.Substring(intOpen))
        Next
        For Each arrType As String() In SqlTypes.Values
            InsertCatalogRow(strKey, "systypes", {arrType(0), TypeNumber(arrType(1)), TypeNumber(arrType(2)), TypeNumber(arrType(3)), TypeNumber(arrType(4)), TypeNumber(arrType(5))})
        Next
        Dim blnHasIdentity As Boolean = ReadRows("SELECT 1 FROM " & strSchema & ".sqlite_master WHERE name='__identity'").Count > 0
        For Each arrTable As Object() In ReadRows("SELECT rowid, name, type, sql FROM " & strSchema & ".sqlite_master WHERE type IN ('table','view') AND name NOT LIKE 'sqlite%' AND substr(name,1,2)<>'__' ORDER BY rowid")
            AddTableToCatalogs(strKey, strSchema, blnHasIdentity, arrTable)
        Next
    End Sub

    ''' <summary>
    ''' Adds one table or view (rowid, name, type, sql) with its columns, defaults, key and indexes to the catalogs.
    ''' </summary>
    Private Sub AddTableToCatalogs(ByVal strKey As String, ByVal strSchema As String, ByVal blnHasIdentity As Boolean, ByVal arrTable As Object())
        Dim intTableId As Integer = CInt(arrTable(0)) * 1000
        Dim strTableName As String = CStr(arrTable(1))
        Dim strTableSql As String = Convert.ToString(arrTable(3))
        Dim strIdentityColumn As String = ""
        Dim strXType As String = If(CStr(arrTable(2)) = "view", "V", "U")
        ' crdate is Now, the moment the catalog is built for this statement, not the object's
        ' creation time that SQL Server records.
        InsertCatalogRow(strKey, "sysobjects", {intTableId, strTableName, strXType, strXType, 1, 0, Now})
        If blnHasIdentity Then
            Dim lstIdentity As List(Of Object()) = ReadRows("SELECT col FROM " & strSchema & ".__identity WHERE tbl=" & Literal(strTableName))
            If lstIdentity.Count > 0 Then strIdentityColumn = CStr(lstIdentity(0)(0))
        End If
        Dim lstKeyColumns As New SortedList(Of Integer, Integer)
        For Each arrColumn As Object() In ReadRows("PRAGMA " & strSchema & ".table_info(" & QuoteName(strTableName) & ")")
            Dim intColumnId As Integer = CInt(arrColumn(0)) + 1
            Dim strColumnName As String = CStr(arrColumn(1))
            Dim blnIdentity As Boolean = String.Equals(strColumnName, strIdentityColumn, IgnoreCase)
            Dim tupType As Tuple(Of String, Integer, Integer) = ParseType(Convert.ToString(arrColumn(2)))
            Dim arrType As String() = Nothing
            If Not SqlTypes.TryGetValue(If(tupType.Item1 = "integer", "int", tupType.Item1), arrType) Then arrType = SqlTypes("nvarchar")
            Dim intLength As Integer = CInt(arrType(3))
            Dim objPrecision As Object = TypeNumber(arrType(4))
            Dim objScale As Object = TypeNumber(arrType(5))
            Dim intArgument As Integer = If(tupType.Item2 = -2, 1, tupType.Item2)
            Select Case arrType(0)
                Case "char", "varchar", "binary", "varbinary"
                    intLength = intArgument
                    objPrecision = intArgument
                Case "nchar", "nvarchar"
                    intLength = If(intArgument < 0, -1, intArgument * 2)
                    objPrecision = intArgument
                Case "decimal", "numeric"
                    objPrecision = If(tupType.Item2 < 0, 18, tupType.Item2)
                    objScale = Math.Max(tupType.Item3, 0)
                    intLength = If(CInt(objPrecision) < 10, 5, If(CInt(objPrecision) < 20, 9, If(CInt(objPrecision) < 29, 13, 17)))
            End Select
            Dim objDefaultId As Object = DBNull.Value
            If arrColumn(4) IsNot DBNull.Value Then
                objDefaultId = intTableId + intColumnId
                ' The default is named DF_table_column, built from its table and column, rather
                ' than the name SQL Server keeps for the constraint it was created as.
                InsertCatalogRow(strKey, "sysobjects", {objDefaultId, "DF_" & strTableName & "_" & strColumnName, "D", "D", 1, intTableId, Now})
                InsertCatalogRow(strKey, "syscomments", {objDefaultId, 1, "(" & CStr(arrColumn(4)).Replace(NowSql.Substring(1, NowSql.Length - 2), "getdate()") & ")"})
            End If
            If CInt(arrColumn(5)) > 0 Then lstKeyColumns.Add(CInt(arrColumn(5)), intColumnId)
            InsertCatalogRow(strKey, "syscolumns", {intTableId, intColumnId, intColumnId, strColumnName, TypeNumber(arrType(1)), TypeNumber(arrType(2)), intLength, objPrecision, objScale,
                If(CLng(arrColumn(3)) <> 0 OrElse blnIdentity OrElse CInt(arrColumn(5)) > 0, 0, 1), objDefaultId, 0, If(blnIdentity, 1, 0)})
        Next
        If lstKeyColumns.Count > 0 Then
            Dim objMatch As Match = Regex.Match(strTableSql, "CONSTRAINT\s+(""(?:[^""]|"""")+""|\S+)\s+PRIMARY\s+KEY", RegexOptions.IgnoreCase)
            ' When the CREATE TABLE text names no CONSTRAINT before PRIMARY KEY, the key is
            ' reported as PK_table, while SQL Server reports the name it generated when the table
            ' was made.
            Dim strKeyName As String = If(objMatch.Success, Unquote(objMatch.Groups(1).Value), "PK_" & strTableName)
            InsertCatalogRow(strKey, "sysobjects", {intTableId + 999, strKeyName, "PK", "K", 1, intTableId, Now})
            InsertCatalogRow(strKey, "sysindexes", {intTableId, 1, strKeyName, lstKeyColumns.Count})
            For intIndex As Integer = 0 To lstKeyColumns.Count - 1
                InsertCatalogRow(strKey, "sysindexkeys", {intTableId, 1, lstKeyColumns.Values(intIndex), intIndex + 1})
            Next
        End If
        Dim intIndexId As Integer = 2
        For Each arrIndex As Object() In ReadRows("PRAGMA " & strSchema & ".index_list(" & QuoteName(strTableName) & ")")
            If CStr(arrIndex(3)) = "pk" Then Continue For
            Dim strIndexName As String = CStr(arrIndex(1))
            Dim lstIndexColumns As List(Of Object()) = ReadRows("PRAGMA " & strSchema & ".index_info(" & QuoteName(strIndexName) & ")")
            If CStr(arrIndex(3)) = "u" Then
                ' A unique constraint is reported as UQ_table_n, with n its index id counted from
                ' 2 in index_list order, not under the constraint name SQL Server would show.
                strIndexName = "UQ_" & strTableName & "_" & intIndexId
                InsertCatalogRow(strKey, "sysobjects", {intTableId + 900 + intIndexId, strIndexName, "UQ", "K", 1, intTableId, Now})
            End If
            InsertCatalogRow(strKey, "sysindexes", {intTableId, intIndexId, strIndexName, lstIndexColumns.Count})
            For Each arrIndexColumn As Object() In lstIndexColumns
                InsertCatalogRow(strKey, "sysindexkeys", {intTableId, intIndexId, CInt(arrIndexColumn(1)) + 1, CInt(arrIndexColumn(0)) + 1})
            Next
            intIndexId += 1
        Next
    End Sub

    ''' <summary>
    ''' Adds a row to one catalog temp table of a database.
    ''' </summary>
    Private Sub InsertCatalogRow(ByVal strKey As String, ByVal strCatalog As String, ByVal arrValues As Object())
        RunSql("INSERT INTO temp." & QuoteName(strKey & "$" & strCatalog) & " VALUES(" & String.Join(",", arrValues.Select(AddressOf Literal)) & ")")
    End Sub

    ''' <summary>
    ''' A number of the type table: "-" is NULL.
    ''' </summary>
    Private Shared Function TypeNumber(ByVal strNumber As String) As Object
        Return If(strNumber = "-", CObj(DBNull.Value), CObj(CInt(strNumber)))
    End Function

    ''' <summary>
    ''' The temp table that stands for master's sysdatabases: master and one row per SQLite file.
    ''' </summary>
    Private Function SysDatabases() As String
        If _BuiltCatalogs.Add("$sysdatabases") Then
            RunSql("DROP TABLE IF EXISTS temp.sysdatabases")
            RunSql("CREATE TABLE temp.sysdatabases(name nvarchar(128) COLLATE NOCASE, dbid smallint, crdate datetime, filename nvarchar(260))")
            ' Of the system databases only master is listed, and user databases get dbid 5 onward
            ' in file-name order. SQL Server's tempdb, model and msdb rows do not appear, and a
            ' database's dbid can change when a file is added.
            RunSql("INSERT INTO temp.sysdatabases VALUES('master',1,NULL,'master')")
            Dim intDatabaseId As Integer = 5
            For Each strFile As String In Directory.GetFiles(DataFolder, "*.db").OrderBy(Function(strName) strName)
                RunSql($"INSERT INTO temp.sysdatabases VALUES({Literal(Path.GetFileNameWithoutExtension(strFile))},{intDatabaseId},{Literal(File.GetCreationTime(strFile))},{Literal(strFile)})")
                intDatabaseId += 1
            Next
        End If
        Return "temp.sysdatabases"
    End Function

    ''' <summary>
    ''' The SQLite name of an object of a database.
    ''' </summary>
    Private Function ObjectName(ByVal strDatabase As String, ByVal strObject As String) As String
        Dim strLower As String = strObject.ToLowerInvariant()
        If strLower = "sysdatabases" Then Return SysDatabases()
        If CatalogNames.Contains(strLower) Then Return CatalogTable(strDatabase, strLower)
        Dim strSchema As String = SchemaOf(strDatabase)
        Return If(strSchema = "main", QuoteName(strObject), strSchema & "." & QuoteName(strObject))
    End Function
#End Region

#Region "Translation"
    ''' <summary>
    ''' Whether a character belongs to a word: letters, digits, _, @, # and $.
    ''' </summary>
    Private Shared Function IsWordChar(ByVal chrText As Char) As Boolean
        Return Char.IsLetterOrDigit(chrText) OrElse "_@#$".IndexOf(chrText) >= 0
    End Function

    ''' <summary>
    ''' Splits T-SQL into tokens: comments go, [names] become "names", N'..' becomes '..'.
    ''' </summary>
    Private Shared Function Tokenize(ByVal strSql As String) As List(Of String)
        Dim lstTokens As New List(Of String)
        Dim intPos As Integer = 0
        Dim intLength As Integer = strSql.Length
        While intPos < intLength
            Dim chrText As Char = strSql(intPos)
            Dim intNext As Integer = intPos + 1
            Dim chrNext As Char = If(intNext < intLength, strSql(intNext), ChrW(0))
            If Char.IsWhiteSpace(chrText) Then
                intPos = intNext
                Continue While
            ElseIf chrText = "-"c AndAlso chrNext = "-"c Then
                intNext = strSql.IndexOf(vbLf, intPos)
                intPos = If(intNext < 0, intLength, intNext)
                Continue While
            ElseIf chrText = "/"c AndAlso chrNext = "*"c Then
                intNext = strSql.IndexOf("*/", intPos + 2)
                intPos = If(intNext < 0, intLength, intNext + 2)
                Continue While
            ElseIf chrText = "'"c OrElse chrText = "["c OrElse chrText = """"c OrElse ((chrText = "N"c OrElse chrText = "n"c) AndAlso chrNext = "'"c) Then
                If chrText = "N"c OrElse chrText = "n"c Then
                    intPos = intNext
                    chrText = "'"c
                End If
                Dim chrClose As Char = If(chrText = "["c, "]"c, chrText)
                intNext = intPos + 1
                Do
                    intNext = strSql.IndexOf(chrClose, intNext)
                    If intNext < 0 Then
                        intNext = intLength
                        Exit Do
                    End If
                    If intNext + 1 < intLength AndAlso strSql(intNext + 1) = chrClose Then
                        intNext += 2
                    Else
                        intNext += 1
                        Exit Do
                    End If
                Loop
                Dim strToken As String = strSql.Substring(intPos, intNext - intPos)
                If chrText = "["c Then strToken = QuoteName(strToken.Substring(1, strToken.Length - 2).Replace("]]", "]"))
                lstTokens.Add(strToken)
            ElseIf IsWordChar(chrText) Then
                While intNext < intLength AndAlso (IsWordChar(strSql(intNext)) OrElse (strSql(intNext) = "."c AndAlso Char.IsDigit(chrText)))
                    intNext += 1
                End While
                lstTokens.Add(strSql.Substring(intPos, intNext - intPos))
            Else
                If "<>|!".IndexOf(chrText) >= 0 AndAlso "=<>|".IndexOf(chrNext) >= 0 Then intNext += 1
                lstTokens.Add(strSql.Substring(intPos, intNext - intPos))
            End If
            intPos = intNext
        End While
        Return lstTokens
    End Function

    ''' <summary>
    ''' (base type in lower case, first argument or -1 for max or -2 if none, second argument).
    ''' </summary>
    Private Shared Function ParseType(ByVal strDeclared As String) As Tuple(Of String, Integer, Integer)
        Dim objMatch As Match = Regex.Match(If(strDeclared, "").ToLowerInvariant(), "^\s*([a-z_][a-z0-9_]*)[^(]*(?:\(\s*(-?\d+|max)\s*(?:,\s*(\d+)\s*)?\))?")
        If Not objMatch.Success Then Return Tuple.Create("", -2, -2)
        Dim intFirst As Integer = If(objMatch.Groups(2).Success, If(objMatch.Groups(2).Value = "max", -1, CInt(objMatch.Groups(2).Value)), -2)
        Return Tuple.Create(objMatch.Groups(1).Value, intFirst, If(objMatch.Groups(3).Success, CInt(objMatch.Groups(3).Value), -2))
    End Function

    ''' <summary>
    ''' The tokens from intFirst to intLast split at the commas of their own level.
    ''' </summary>
    Private Shared Function SplitAtCommas(ByVal lstTokens As List(Of String), ByVal intFirst As Integer, ByVal intLast As Integer) As List(Of List(Of String))
        Dim lstParts As New List(Of List(Of String))
        Dim lstCurrent As New List(Of String)
        Dim intDepth As Integer = 0
        For intIndex As Integer = intFirst To intLast
            If lstTokens(intIndex) = "(" Then intDepth += 1
            If lstTokens(intIndex) = ")" Then intDepth -= 1
            If intDepth = 0 AndAlso lstTokens(intIndex) = "," Then
                lstParts.Add(lstCurrent)
                lstCurrent = New List(Of String)
            Else
                lstCurrent.Add(lstTokens(intIndex))
            End If
        Next
        lstParts.Add(lstCurrent)
        Return lstParts
    End Function

    ''' <summary>
    ''' The arguments of the call whose "(" is at intOpen; intClose gets the index of its ")".
    ''' </summary>
    Private Shared Function CallArguments(ByVal lstTokens As List(Of String), ByVal intOpen As Integer, ByRef intClose As Integer) As List(Of String)
        intClose = LevelEnd(lstTokens, intOpen + 1)
        Return SplitAtCommas(lstTokens, intOpen + 1, intClose - 1).Select(Function(lstPart) String.Join(" ", lstPart)).ToList()
    End Function

    ''' <summary>
    ''' Translates a statement's tokens into SQLite's dialect; returns the client parameters it uses,
    ''' by the names the client sent them under, with their values.
    ''' </summary>
    Private Function Translate(ByVal lstTokens As List(Of String), ByVal dicParameters As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
        Dim dicUsed As Dictionary(Of String, Object) = TranslateVariables(lstTokens, dicParameters)
        TranslateNames(lstTokens)
        TranslateFunctions(lstTokens)
        TranslateSelects(lstTokens)
        If IsWord(lstTokens, 0, "INSERT") AndAlso Not IsWord(lstTokens, 1, "INTO") Then lstTokens.Insert(1, "INTO")
        If IsWord(lstTokens, 0, "DELETE") AndAlso Not IsWord(lstTokens, 1, "FROM") Then lstTokens.Insert(1, "FROM")
        Return dicUsed
    End Function

    ''' <summary>
    ''' @@IDENTITY becomes its value. A parameter keeps its token, spelt as the client sent its name
    ''' (T-SQL names ignore case, SQLite's do not), and goes into the list of those to bind.
    ''' </summary>
    Private Function TranslateVariables(ByVal lstTokens As List(Of String), ByVal dicParameters As Dictionary(Of String, Object)) As Dictionary(Of String, Object)
        Dim dicUsed As New Dictionary(Of String, Object)
        For intIndex As Integer = 0 To lstTokens.Count - 1
            Dim strToken As String = lstTokens(intIndex)
            If strToken.StartsWith("@@") Then
                ' Only @@IDENTITY is given a value. Any other @@ name that SQL Server answers,
                ' such as @@ROWCOUNT or @@TRANCOUNT, reaches SQLite unchanged.
                If strToken.ToUpperInvariant() = "@@IDENTITY" Then lstTokens(intIndex) = Literal(_LastIdentity)
            ElseIf strToken.StartsWith("@") Then
                Dim strName As String = Nothing
                If dicParameters IsNot Nothing Then strName = dicParameters.Keys.FirstOrDefault(Function(strKey) String.Equals(strKey, strToken, IgnoreCase))
                If strName Is Nothing Then Throw New SqlServerError(137, $"Must declare the scalar variable ""{strToken}"".", 15)
                lstTokens(intIndex) = strName
                dicUsed(strName) = dicParameters(strName)
            End If
        Next
        Return dicUsed
    End Function

    ''' <summary>
    ''' Dotted names (db.dbo.obj, db..obj, dbo.obj) and the system catalogs become SQLite names.
    ''' </summary>
    Private Sub TranslateNames(ByVal lstTokens As List(Of String))
        Dim intPos As Integer = 0
        While intPos < lstTokens.Count
            If IsName(lstTokens(intPos)) AndAlso (intPos = 0 OrElse lstTokens(intPos - 1) <> ".") Then
                Dim lstParts As New List(Of String) From {Unquote(lstTokens(intPos))}
                Dim intEnd As Integer = intPos + 1
                While intEnd + 1 < lstTokens.Count AndAlso lstTokens(intEnd) = "."
                    If lstTokens(intEnd + 1) = "." Then
                        lstParts.Add("")
                        intEnd += 1
                    ElseIf IsName(lstTokens(intEnd + 1)) Then
                        lstParts.Add(Unquote(lstTokens(intEnd + 1)))
                        intEnd += 2
                    Else
                        Exit While
                    End If
                End While
                Dim strName As String = Nothing
                If lstParts.Count >= 3 Then
                    strName = ObjectName(If(lstParts(0) = "", Database, lstParts(0)), lstParts(2)) & String.Concat(lstParts.Skip(3).Select(Function(strPart) "." & QuoteName(strPart)))
                ElseIf lstParts.Count = 2 AndAlso (String.Equals(lstParts(0), "dbo", IgnoreCase) OrElse String.Equals(lstParts(0), "sys", IgnoreCase)) Then
                    strName = ObjectName(Database, lstParts(1))
                ElseIf lstParts.Count = 1 AndAlso (lstParts(0).ToLowerInvariant() = "sysdatabases" OrElse CatalogNames.Contains(lstParts(0).ToLowerInvariant())) Then
                    strName = ObjectName(Database, lstParts(0))
                End If
                If strName IsNot Nothing Then
                    lstTokens.RemoveRange(intPos, intEnd - intPos)
                    lstTokens.Insert(intPos, strName)
                End If
            End If
            intPos += 1
        End While
    End Sub

    ''' <summary>
    ''' The functions the program calls: GETDATE, ISNULL and COLUMNPROPERTY(..., 'IsIdentity').
    ''' </summary>
    Private Sub TranslateFunctions(ByVal lstTokens As List(Of String))
        Dim intPos As Integer = -1
        While intPos + 1 < lstTokens.Count
            intPos += 1
            If Not (intPos + 1 < lstTokens.Count AndAlso lstTokens(intPos + 1) = "(") Then Continue While
            Dim intClose As Integer = 0
            Dim strReplacement As String = Nothing
            Select Case lstTokens(intPos).ToUpperInvariant()
                Case "GETDATE"
                    strReplacement = NowSql
                Case "ISNULL"
                    lstTokens(intPos) = "IFNULL"
                Case "COLUMNPROPERTY"
                    Dim lstArguments As List(Of String) = CallArguments(lstTokens, intPos + 1, intClose)
                    If Unquote(lstArguments(2)).ToLowerInvariant() = "isidentity" Then
                        strReplacement = "(SELECT isidentity FROM " & CatalogTable(If(_LastCatalogDatabase, Database), "syscolumns") & " WHERE id=(" & lstArguments(0) & ") AND name=(" & lstArguments(1) & "))"
                    Else
                        ' COLUMNPROPERTY answers only IsIdentity here. Every other property SQL
                        ' Server supports, such as AllowsNull or Precision, gives NULL in this
                        ' stub.
                        strReplacement = "NULL"
                    End If
            End Select
            If strReplacement IsNot Nothing Then
                If intClose = 0 Then intClose = LevelEnd(lstTokens, intPos + 2)
                lstTokens.RemoveRange(intPos, intClose - intPos + 1)
                lstTokens.Insert(intPos, strReplacement)
            End If
        End While
    End Sub

    ''' <summary>
    ''' SELECT TOP n becomes LIMIT n; "alias = expression" in a select list becomes "expression AS alias".
    ''' </summary>
    Private Shared Sub TranslateSelects(ByVal lstTokens As List(Of String))
        Dim intPos As Integer = -1
        While intPos + 1 < lstTokens.Count
            intPos += 1
            If Not IsWord(lstTokens, intPos, "SELECT") Then Continue While
            Dim intStart As Integer = intPos + 1
            If IsWord(lstTokens, intStart, "DISTINCT") OrElse IsWord(lstTokens, intStart, "ALL") Then intStart += 1
            Dim strLimit As String = Nothing
            If IsWord(lstTokens, intStart, "TOP") Then
                If lstTokens(intStart + 1) = "(" Then
                    strLimit = lstTokens(intStart + 2)
                    lstTokens.RemoveRange(intStart, 4)
                Else
                    strLimit = lstTokens(intStart + 1)
                    lstTokens.RemoveRange(intStart, 2)
                End If
            End If
            Dim intEnd As Integer = LevelEnd(lstTokens, intStart)
            Dim intItem As Integer = intStart
            Dim intDepth As Integer = 0
            If strLimit IsNot Nothing Then lstTokens.Insert(intEnd, "LIMIT " & strLimit)
            For intIndex As Integer = intStart To intEnd
                Dim strToken As String = If(intIndex < intEnd, lstTokens(intIndex), ",")
                If strToken = "(" Then intDepth += 1
                If strToken = ")" Then intDepth -= 1
                If intDepth <> 0 OrElse Not (strToken = "," OrElse intIndex = intEnd OrElse {"FROM", "INTO", "WHERE", "GROUP", "ORDER", "UNION", "HAVING"}.Contains(strToken.ToUpperInvariant())) Then Continue For
                If intIndex - intItem >= 3 AndAlso lstTokens(intItem + 1) = "=" AndAlso (IsName(lstTokens(intItem)) OrElse lstTokens(intItem).StartsWith("'")) Then
                    Dim strAlias As String = QuoteName(Unquote(lstTokens(intItem)))
                    lstTokens.RemoveRange(intItem, 2)
                    lstTokens.Insert(intIndex - 2, "AS")
                    lstTokens.Insert(intIndex - 1, strAlias)
                End If
                If strToken <> "," Then Exit For
                intItem = intIndex + 1
            Next
        End While
    End Sub

    ''' <summary>
    ''' Rewrites CREATE TABLE for SQLite; returns {column, seed, step} of its IDENTITY column, if any.
    ''' </summary>
    Private Shared Function TranslateCreateTable(ByVal lstTokens As List(Of String)) As String()
        Dim intOpen As Integer = lstTokens.IndexOf("(")
        If intOpen < 0 Then Return Nothing
        Dim lstDefinitions As List(Of List(Of String)) = SplitAtCommas(lstTokens, intOpen + 1, LevelEnd(lstTokens, intOpen + 1) - 1)
        Dim arrIdentity As String() = Nothing
        Dim lstOutput As New List(Of String)
        For Each lstDefinition As List(Of String) In lstDefinitions
            Dim lstColumn As New List(Of String)
            Dim blnConstraint As Boolean = {"CONSTRAINT", "PRIMARY", "UNIQUE", "FOREIGN", "CHECK"}.Contains(lstDefinition(0).ToUpperInvariant())
            Dim blnIdentity As Boolean = False
            Dim intIndex As Integer = 0
            While intIndex < lstDefinition.Count
                Dim strWord As String = lstDefinition(intIndex).ToUpperInvariant()
                If strWord = "CLUSTERED" OrElse strWord = "NONCLUSTERED" OrElse strWord = "ROWGUIDCOL" Then
                    intIndex += 1
                ElseIf strWord = "COLLATE" OrElse (strWord = "ON" AndAlso intIndex + 1 < lstDefinition.Count AndAlso Not {"DELETE", "UPDATE", "CONFLICT"}.Contains(lstDefinition(intIndex + 1).ToUpperInvariant())) Then
                    intIndex += 2
                ElseIf strWord = "IDENTITY" AndAlso Not blnConstraint Then
                    Dim arrSeedStep As String() = {"1", "1"}
                    If intIndex + 1 < lstDefinition.Count AndAlso lstDefinition(intIndex + 1) = "(" Then
                        Dim intEnd As Integer = LevelEnd(lstDefinition, intIndex + 2)
                        arrSeedStep = String.Concat(lstDefinition.GetRange(intIndex + 2, intEnd - intIndex - 2)).Split(","c)
                        intIndex = intEnd + 1
                    Else
                        intIndex += 1
                    End If
                    arrIdentity = {Unquote(lstDefinition(0)), CLng(arrSeedStep(0)).ToString(), CLng(arrSeedStep(arrSeedStep.Length - 1)).ToString()}
                    blnIdentity = True
                Else
                    If strWord = "MAX" AndAlso lstDefinition(intIndex - 1) = "(" Then
                        lstColumn.Add("-1")
                    Else
                        lstColumn.Add(If(intIndex = 1 AndAlso Not blnConstraint, Unquote(lstDefinition(intIndex)), lstDefinition(intIndex)))
                    End If
                    intIndex += 1
                End If
            End While
            ' Text columns get SQLite's NOCASE, which folds only ASCII letters, so other letters
            ' still compare by case, unlike a case-insensitive SQL Server collation. Any COLLATE
            ' the statement named was dropped in the loop above.
            If Not blnConstraint AndAlso lstColumn.Count > 1 AndAlso {"char", "varchar", "nchar", "nvarchar", "text", "ntext", "sysname"}.Contains(lstColumn(1).ToLowerInvariant()) Then
                lstColumn.Insert(If(lstColumn.Count > 2 AndAlso lstColumn(2) = "(", lstColumn.IndexOf(")") + 1, 2), "COLLATE NOCASE")
            End If
            If blnIdentity Then
                For intWord As Integer = lstColumn.Count - 2 To 0 Step -1
                    If IsWord(lstColumn, intWord, "NOT") AndAlso IsWord(lstColumn, intWord + 1, "NULL") Then lstColumn.RemoveRange(intWord, 2)
                Next
            End If
            If lstOutput.Count > 0 Then lstOutput.Add(",")
            lstOutput.AddRange(lstColumn)
        Next
        lstTokens.RemoveRange(intOpen + 1, lstTokens.Count - intOpen - 1)
        lstTokens.AddRange(lstOutput)
        lstTokens.Add(")")
        Return arrIdentity
    End Function

    ''' <summary>
    ''' Splits a translated table name into (schema prefix with ".", table).
    ''' </summary>
    Private Shared Function SplitTableName(ByVal strToken As String) As String()
        Dim objMatch As Match = Regex.Match(strToken, "^(?:(""(?:[^""]|"""")*"")\.)?(.+)$")
        Return {If(objMatch.Groups(1).Success, objMatch.Groups(1).Value & ".", ""), Unquote(objMatch.Groups(2).Value)}
    End Function
#End Region

#Region "Execution"
    ''' <summary>
    ''' Runs a batch; an error ends it and comes last in the list.
    ''' </summary>
    Public Function Exec(ByVal strSql As String, ByVal dicParameters As Dictionary(Of String, Object)) As List(Of StatementResult)
        Dim lstResults As New List(Of StatementResult)
        For Each lstStatement As List(Of String) In SplitStatements(strSql)
            Try
                Dim objResult As StatementResult = RunStatement(lstStatement, dicParameters)
                If objResult IsNot Nothing Then lstResults.Add(objResult)
            Catch ex As Exception
                lstResults.Add(New StatementResult With {.ErrorInfo = ToSqlError(ex)})
                Exit For
            End Try
        Next
        Return lstResults
    End Function

    ''' <summary>
    ''' The statements of a batch as token lists: each ends at a ";" or where the next begins.
    ''' </summary>
    Private Shared Function SplitStatements(ByVal strSql As String) As List(Of List(Of String))
        Dim lstStatements As New List(Of List(Of String))
        Dim lstCurrent As New List(Of String)
        Dim intDepth As Integer = 0
        For Each strToken As String In Tokenize(strSql)
            If strToken = "(" Then intDepth += 1
            If strToken = ")" Then intDepth -= 1
            If strToken = ";" OrElse (intDepth = 0 AndAlso StartsStatement(lstCurrent, strToken)) Then
                If lstCurrent.Count > 0 Then lstStatements.Add(lstCurrent)
                lstCurrent = New List(Of String)
                If strToken = ";" Then Continue For
            End If
            lstCurrent.Add(strToken)
        Next
        If lstCurrent.Count > 0 Then lstStatements.Add(lstCurrent)
        Return lstStatements
    End Function

    ''' <summary>
    ''' Whether a keyword begins a new statement in a batch written without semicolons.
    ''' </summary>
    Private Shared Function StartsStatement(ByVal lstCurrent As List(Of String), ByVal strToken As String) As Boolean
        If lstCurrent.Count = 0 Then Return False
        Dim strFirst As String = lstCurrent(0).ToUpperInvariant()
        Dim strPrevious As String = lstCurrent.Last().ToUpperInvariant()
        Select Case strToken.ToUpperInvariant()
            Case "INSERT", "CREATE", "USE", "BACKUP", "RESTORE", "COMMIT", "ROLLBACK", "PRINT", "EXEC", "EXECUTE", "DECLARE", "TRUNCATE", "BEGIN"
                Return True
            Case "UPDATE", "DELETE"
                Return strPrevious <> "ON" AndAlso strPrevious <> "FOR" AndAlso strFirst <> "ALTER"
            Case "DROP", "ALTER"
                Return strFirst <> "ALTER"
            Case "SET"
                Return strFirst <> "UPDATE"
            Case "SELECT"
                Return Not {"UNION", "ALL", "EXCEPT", "INTERSECT", "AS"}.Contains(strPrevious) AndAlso strFirst <> "CREATE" AndAlso Not (strFirst = "INSERT" AndAlso Not lstCurrent.Any(Function(strWord) strWord.ToUpperInvariant() = "VALUES"))
        End Select
        Return False
    End Function

    ''' <summary>
    ''' Runs one statement: the server's own statements here, the rest translated and run on SQLite.
    ''' </summary>
    Private Function RunStatement(ByVal lstTokens As List(Of String), ByVal dicParameters As Dictionary(Of String, Object)) As StatementResult
        _BuiltCatalogs.Clear()
        _LastCatalogDatabase = Nothing
        If _Attached.Count > 6 AndAlso _Connection.AutoCommit Then
            For Each strAttached As String In _Attached
                RunSql("DETACH DATABASE " & QuoteName(strAttached))
            Next
            _Attached.Clear()
        End If
        Dim strKeyword As String = lstTokens(0).ToUpperInvariant()
        Dim strSecond As String = If(lstTokens.Count > 1, lstTokens(1).ToUpperInvariant(), "")
        Select Case strKeyword
            Case "USE"
                Dim strOld As String = Database
                OpenDatabase(Unquote(lstTokens(1)))
                Return New StatementResult With {.EnvChangeType = 1, .EnvNewValue = Database, .EnvOldValue = strOld}
            ' SET statements have no effect and PRINT sends nothing back, whereas SQL Server
            ' applies the option or returns the text as an informational message.
            Case "SET", "PRINT"
                Return Nothing
            Case "BEGIN"
                If strSecond.StartsWith("TRAN") Then Return BeginTran()
            Case "COMMIT", "ROLLBACK"
                Return EndTran(strKeyword = "COMMIT")
            Case "EXEC", "EXECUTE"
                ' No stored procedure ever runs: every EXEC fails with 2812, which SQL Server
                ' raises only when the procedure does not exist.
                Throw New SqlServerError(2812, $"Could not find stored procedure '{Unquote(lstTokens(1))}'.")
            Case "BACKUP"
                Dim strFile As String = DatabaseFile(Unquote(lstTokens(2)))
                If strFile Is Nothing Then Throw NoDatabase(Unquote(lstTokens(2)))
                ' BACKUP only copies the SQLite file to the DISK path and ignores every WITH
                ' option, such as INIT or FORMAT. SQL Server writes its own backup format and
                ' returns progress messages.
                CopyDatabase(strFile, DiskFile(lstTokens))
                Return Nothing
            Case "RESTORE"
                Return Restore(lstTokens, strSecond)
        End Select
        If strKeyword = "CREATE" AndAlso strSecond = "DATABASE" Then
            Dim strName As String = Unquote(lstTokens(2))
            If DatabaseFile(strName) IsNot Nothing OrElse String.Equals(strName, "master", IgnoreCase) Then Throw New SqlServerError(1801, $"Database '{strName}' already exists. Choose a different database name.")
            ' Any ON, LOG ON or COLLATE clause is ignored: the new database is an empty SQLite
            ' file in the data folder.
            OpenFile(Path.Combine(DataFolder, strName & ".db")).Dispose()
            Return Nothing
        End If
        Dim dicUsed As Dictionary(Of String, Object) = Translate(lstTokens, dicParameters)
        Dim arrIdentity As String() = If(strKeyword = "CREATE" AndAlso strSecond = "TABLE", TranslateCreateTable(lstTokens), Nothing)
        Dim objResult As StatementResult = RunQuery(String.Join(" ", lstTokens), strKeyword, dicUsed)
        If arrIdentity IsNot Nothing Then AddIdentity(lstTokens(2), arrIdentity)
        If strKeyword = "INSERT" OrElse (strKeyword = "DROP" AndAlso strSecond = "TABLE") Then
            Dim arrName As String() = SplitTableName(If(strKeyword = "INSERT", lstTokens(2), lstTokens.Last()))
            Dim lstIdentity As List(Of Object()) = Nothing
            Try
                lstIdentity = ReadRows($"SELECT cur FROM {arrName(0)}__identity WHERE tbl={Literal(arrName(1))}")
                If strKeyword = "DROP" Then RunSql($"DELETE FROM {arrName(0)}__identity WHERE tbl={Literal(arrName(1))}")
            Catch ex As SQLiteException
            End Try
            If strKeyword = "INSERT" Then _LastIdentity = If(lstIdentity IsNot Nothing AndAlso lstIdentity.Count > 0, lstIdentity(0)(0), DBNull.Value)
        End If
        Return objResult
    End Function

    ''' <summary>
    ''' Records a new table's IDENTITY column {column, seed, step} in __identity, with the trigger that numbers its rows.
    ''' </summary>
    Private Sub AddIdentity(ByVal strTable As String, ByVal arrIdentity As String())
        Dim arrName As String() = SplitTableName(strTable)
        Dim strWhere As String = " WHERE tbl=" & Literal(arrName(1))
        Dim strColumn As String = QuoteName(arrIdentity(0))
        RunSql($"CREATE TABLE IF NOT EXISTS {arrName(0)}__identity(tbl TEXT PRIMARY KEY COLLATE NOCASE, col TEXT, seed INTEGER, step INTEGER, cur INTEGER)")
        RunSql($"INSERT OR REPLACE INTO {arrName(0)}__identity VALUES({Literal(arrName(1))},{Literal(arrIdentity(0))},{arrIdentity(1)},{arrIdentity(2)},{arrIdentity(1)}-{arrIdentity(2)})")
        ' The trigger accepts an explicit value in the IDENTITY column and raises the counter to
        ' it when larger, while SQL Server rejects such a value unless IDENTITY_INSERT is ON.
        ' Because __identity is an ordinary table, a rolled-back insert also rolls back the
        ' counter, which SQL Server does not.
        RunSql($"CREATE TRIGGER {arrName(0)}{QuoteName("__id_" & arrName(1))} AFTER INSERT ON {QuoteName(arrName(1))} BEGIN UPDATE __identity SET cur=CASE WHEN NEW.{strColumn} IS NULL THEN cur+step WHEN NEW.{strColumn}>cur THEN NEW.{strColumn} ELSE cur END{strWhere}; UPDATE {QuoteName(arrName(1))} SET {strColumn}=(SELECT cur FROM __identity{strWhere}) WHERE rowid=NEW.rowid AND NEW.{strColumn} IS NULL; END")
    End Sub

    ''' <summary>
    ''' Runs translated SQLite text with its parameters bound; gives its rows or its row count.
    ''' </summary>
    Private Function RunQuery(ByVal strSql As String, ByVal strKeyword As String, ByVal dicUsed As Dictionary(Of String, Object)) As StatementResult
        Dim objResult As New StatementResult
        Using objCommand As New SQLiteCommand(strSql, _Connection)
            For Each kvpParameter As KeyValuePair(Of String, Object) In dicUsed
                objCommand.Parameters.Add(New SQLiteParameter(kvpParameter.Key, BindValue(kvpParameter.Value)))
            Next
            Using objReader As SQLiteDataReader = objCommand.ExecuteReader()
                If objReader.FieldCount > 0 Then
                    Dim arrDeclared As String() = Enumerable.Range(0, objReader.FieldCount).Select(Function(intField) objReader.GetDataTypeName(intField)).ToArray()
                    While objReader.Read()
                        Dim arrValues(objReader.FieldCount - 1) As Object
                        For intField As Integer = 0 To arrValues.Length - 1
                            Try
                                arrValues(intField) = objReader.GetValue(intField)
                            Catch ex As Exception
                                arrValues(intField) = DBNull.Value
                            End Try
                        Next
                        objResult.Rows.Add(arrValues)
                    End While
                    objResult.Columns = New List(Of ResultColumn)
                    For intField As Integer = 0 To objReader.FieldCount - 1
                        Dim strName As String = objReader.GetName(intField)
                        ' an expression without an alias has no name in SQL Server
                        If arrDeclared(intField) = "" AndAlso (Not Regex.IsMatch(strName, "^[^\W\d][\w#@$]*$") OrElse strName.ToUpperInvariant() = "NULL") Then strName = ""
                        objResult.Columns.Add(MakeColumn(strName, arrDeclared(intField), objResult.Rows, intField))
                    Next
                    objResult.RowCount = objResult.Rows.Count
                    objResult.CommandCode = &HC1
                ElseIf strKeyword = "INSERT" OrElse strKeyword = "UPDATE" OrElse strKeyword = "DELETE" Then
                    objReader.Close()
                    objResult.RowCount = objReader.RecordsAffected
                    objResult.CommandCode = If(strKeyword = "INSERT", &HC3, If(strKeyword = "DELETE", &HC4, &HC5))
                End If
            End Using
        End Using
        Return objResult
    End Function

    ''' <summary>
    ''' The SQL Server type a result column gets: its declared T-SQL type, else one that fits its values.
    ''' </summary>
    Private Shared Function MakeColumn(ByVal strName As String, ByVal strDeclared As String, ByVal lstRows As List(Of Object()), ByVal intField As Integer) As ResultColumn
        Dim objColumn As New ResultColumn With {.ColumnName = strName}
        Dim tupType As Tuple(Of String, Integer, Integer) = ParseType(strDeclared)
        Select Case tupType.Item1
            Case "int", "integer"
                objColumn.TypeName = "int"
            Case "smallint", "tinyint", "bigint", "bit"
                objColumn.TypeName = tupType.Item1
            Case "datetime", "smalldatetime", "date", "datetime2"
                objColumn.TypeName = "datetime"
            Case "float", "real", "double"
                objColumn.TypeName = "float"
            Case "decimal", "numeric"
                objColumn.TypeName = "decimal"
                objColumn.Scale = Math.Max(tupType.Item3, 0)
            Case "money", "smallmoney"
                ' money and smallmoney are described as decimal with scale 4, while SQL Server
                ' sends them with their own money types.
                objColumn.TypeName = "decimal"
                objColumn.Scale = 4
            ' char, varchar and nchar columns are all described as nvarchar, while SQL Server
            ' reports each with its declared type.
            Case "char", "varchar", "nchar", "nvarchar"
                objColumn.TypeName = "nvarchar"
                objColumn.Length = If(tupType.Item2 = -2, 1, tupType.Item2)
            Case "sysname"
                objColumn.TypeName = "nvarchar"
                objColumn.Length = 128
            Case "binary", "varbinary", "image", "blob", "timestamp"
                objColumn.TypeName = "varbinary"
            Case ""
                ' kinds: 0 int, 1 bigint, 2 float, 3 nvarchar (datetime if every text is a date), 4 varbinary
                Dim intRank As Integer = -1
                Dim arrKinds As String() = {"int", "bigint", "float", "nvarchar", "varbinary"}
                Dim blnDates As Boolean = True
                For Each arrRow As Object() In lstRows
                    Dim objValue As Object = arrRow(intField)
                    Dim intKind As Integer = -1
                    If TypeOf objValue Is Long OrElse TypeOf objValue Is Integer Then
                        intKind = If(CLng(objValue) >= Integer.MinValue AndAlso CLng(objValue) <= Integer.MaxValue, 0, 1)
                    ElseIf TypeOf objValue Is Double OrElse TypeOf objValue Is Decimal Then
                        intKind = 2
                    ElseIf TypeOf objValue Is Byte() Then
                        intKind = 4
                    ElseIf objValue IsNot DBNull.Value Then
                        intKind = 3
                        blnDates = blnDates AndAlso Regex.IsMatch(objValue.ToString(), "^\d{4}-\d\d-\d\d \d\d:\d\d:\d\d(\.\d+)?$")
                    End If
                    intRank = Math.Max(intRank, intKind)
                Next
                objColumn.TypeName = If(intRank = 3 AndAlso blnDates, "datetime", arrKinds(Math.Max(intRank, 0)))
            Case Else
                objColumn.TypeName = "nvarchar"
        End Select
        Return objColumn
    End Function

    ''' <summary>
    ''' The local path of the DISK = 'file' of a BACKUP or RESTORE.
    ''' </summary>
    Private Shared Function DiskFile(ByVal lstTokens As List(Of String)) As String
        Dim intIndex As Integer = lstTokens.FindIndex(Function(strToken) String.Equals(strToken, "DISK", IgnoreCase))
        If intIndex < 0 OrElse intIndex + 2 >= lstTokens.Count Then Throw New SqlServerError(102, "Incorrect syntax: DISK='file' expected.", 15)
        Return LocalPath(Unquote(lstTokens(intIndex + 2)))
    End Function

    ''' <summary>
    ''' RESTORE FILELISTONLY / DATABASE from a backup, which is a copy of the SQLite file.
    ''' </summary>
    Private Function Restore(ByVal lstTokens As List(Of String), ByVal strSecond As String) As StatementResult
        Dim strSource As String = DiskFile(lstTokens)
        If Not File.Exists(strSource) Then Throw New SqlServerError(3201, $"Cannot open backup device '{strSource}'. Operating system error 2(The system cannot find the file specified.).")
        If strSecond = "DATABASE" Then
            Dim strName As String = Unquote(lstTokens(2))
            ' The backup is copied over the database's file whatever WITH options follow. MOVE and
            ' REPLACE, which steer a SQL Server restore, have no effect here.
            CopyDatabase(strSource, If(DatabaseFile(strName), Path.Combine(DataFolder, strName & ".db")))
            Return Nothing
        End If
        Dim objResult As New StatementResult With {.CommandCode = &HC1, .RowCount = 2, .Columns = New List(Of ResultColumn)}
        For Each strColumn As String In "LogicalName nvarchar|PhysicalName nvarchar|Type nvarchar|FileGroupName nvarchar|Size bigint|MaxSize bigint|FileId bigint".Split("|"c)
            objResult.Columns.Add(New ResultColumn With {.ColumnName = strColumn.Split(" "c)(0), .TypeName = strColumn.Split(" "c)(1), .Length = 260})
        Next
        ' The file list is made up: both names come from the backup file's name, the data size is
        ' that file's byte length and the log row has size 0. SQL Server instead reads these from
        ' the backup's header.
        Dim strLogicalName As String = Path.GetFileNameWithoutExtension(strSource)
        objResult.Rows.Add(New Object() {strLogicalName, strLogicalName & ".mdf", "D", "PRIMARY", New FileInfo(strSource).Length, -1L, 1L})
        objResult.Rows.Add(New Object() {strLogicalName & "_log", strLogicalName & "_log.ldf", "L", DBNull.Value, 0L, -1L, 2L})
        Return objResult
    End Function
#End Region
End Class
