' Restores, backs up and inspects SQL Server databases for the design tool, building every
' statement as text and running it through the PellaDor instance held in YtData. No parameters are
' passed, so names go through SqlName and values through SqlText before being spliced into SQL.
' BuildDatabase and RestoreDatabase share one sequence: read the backup's file list, pick out the
' data and log logical names, then issue RESTORE ... WITH MOVE into a chosen folder. The catalog
' queries branch on ProviderType and do work only for sqlClient; the other provider cases are
' empty. GetProjectDatabaseList chains CheckDatabase and AccountName to map each database that
' holds a ProjectInfo table to its project name.
Imports RenviRen.Common
Imports DataDesign.Model
Imports System.Text

Namespace DAL
    Public Class DatabaseDAL
#Region "成员变量"
        ''' <summary>
        ''' Both constructors replace these defaults, and ProviderType is what every catalog query
        ''' switches on.
        ''' </summary>
        Private _ProviderType As DataProvider = DataProvider.sqlClient
        Private _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000
        ''' <summary>
        ''' Runs all SQL for this class. The constructors create it from the same connection string,
        ''' database type and provider that they store in the fields above.
        ''' </summary>
        Private _YtData As RenviRen.Common.PellaDor

        ''' <summary>
        ''' 返回数据提供程序类型
        ''' </summary>
        Public ReadOnly Property ProviderType() As DataProvider
            Get
                Return _ProviderType
            End Get
        End Property
        ''' <summary>
        ''' 返回数据库类型
        ''' </summary>
        Public ReadOnly Property DataType() As DataTypeEnum
            Get
                Return _DataType
            End Get
        End Property


        ''' <summary>
        ''' This property is public and settable, so a caller can swap in another PellaDor. The
        ''' fields above are not updated when that happens, and the Select Case branches keep
        ''' following the constructor's provider.
        ''' </summary>
        Public Property YtData() As RenviRen.Common.PellaDor
            Get
                Return _YtData
            End Get
            Set(ByVal Value As RenviRen.Common.PellaDor)
                _YtData = Value
            End Set
        End Property
#End Region

#Region "构造函数"
        ''' <summary>
        ''' 初始化DatabaseDAL类，并提供连接字符串、数据库类型及提供程序类型
        ''' </summary>
        ''' <param name="strConnectionString">连接字符串</param>
        ''' <param name="emDataType">数据库类型</param>
        ''' <param name="emDataProvider">数据库提供程序类型</param>
        Public Sub New(ByVal strConnectionString As String, ByVal emDataType As DataTypeEnum, ByVal emDataProvider As DataProvider)
            ' Type and provider are stored before YtData is created, so the read-only properties
            ' agree with what the PellaDor was built from.
            _DataType = emDataType
            _ProviderType = emDataProvider
            YtData = New RenviRen.Common.PellaDor(strConnectionString, emDataType, emDataProvider)
        End Sub

        ''' <summary>
        ''' 初始化DatabaseDAL类，服务器信息结构
        ''' </summary>
        ''' <param name="struServerDataInfo">服务器信息结构</param>
        Public Sub New(ByVal struServerDataInfo As ServerDataInfo)
            ' Same as the other constructor, with all three values taken from the ServerDataInfo
            ' structure.
            _DataType = struServerDataInfo.DataType
            _ProviderType = struServerDataInfo.ProviderType
            YtData = New RenviRen.Common.PellaDor(struServerDataInfo.ConnectString, struServerDataInfo.DataType, struServerDataInfo.ProviderType)
        End Sub

#End Region

#Region "SQL文本处理"
        ''' <summary>
        ''' 将名称处理为SQL标识符
        ''' </summary>
        Private Shared Function SqlName(ByVal strName As String) As String
            ' Trims the name, doubles each closing bracket and wraps the result in brackets, so it
            ' becomes one quoted identifier; for example "  my]db " becomes "[my]]db]".
            Return "[" & strName.Trim.Replace("]", "]]") & "]"
        End Function

        ''' <summary>
        ''' 处理SQL字符串常量中的单引号
        ''' </summary>
        Private Shared Function SqlText(ByVal strText As String) As String
            ' Doubles every single quote so the text stays inside a '...' literal, e.g. O'Brien
            ' becomes O''Brien. Unlike SqlName it does not trim, so callers trim first where they
            ' need to.
            Return strText.Replace("'", "''")
        End Function
#End Region

#Region "生成并恢复数据库"
        ''' <summary>
        ''' 生成数据库
        ''' </summary>
        ''' <param name="strBaseDbName">数据库备份数据库名称</param>
        ''' <param name="strDatabaseName">数据库名称</param>
        Public Function BuildDatabase(ByVal strBaseDbName As String, ByVal strDatabaseName As String, ByVal strPath As String, ByVal strProjectName As String, ByVal strOperatorPWD As String) As Boolean
            ' Returns True only when the restore, the project update and the password update all
            ' succeed. If either update fails, a message box is shown and False is returned. Any
            ' exception is rewrapped with the same message and rethrown, so SQL errors reach the
            ' caller as exceptions rather than as False.
            Dim isOK As Boolean = False
            Dim strSql As String = ""
            Dim strSqlInfo As String = ""
            ' Stays Nothing: the reader call gets no parameters because the backup path is inlined
            ' through SqlText.
            Dim command As SqlClient.SqlParameter() = Nothing
            Dim strOldDatabase As String = YtData.Connection.Database
            Dim strData As String = ""
            Dim strLog As String = ""

            ' Makes sure strPath ends with a backslash so file names can be appended. "D:\Db"
            ' becomes "D:\Db\", "D:\Db\" is kept, and an empty path becomes "\".
            If Strings.Right(strPath.Trim, 1).Contains("\") Then
                strPath = strPath.Trim
            Else
                strPath = strPath.Trim & "\"
            End If

            ' RESTORE FILELISTONLY returns one row per file inside the backup, with LogicalName
            ' and Type columns; Type D marks a data file and L marks a log file.
            strSqlInfo = "RESTORE FILELISTONLY FROM DISK ='" & SqlText(strBaseDbName) & "' "

            Try
                Using dr As SqlClient.SqlDataReader = YtData.ExecuteReader(strSqlInfo, CommandType.Text, command)
                    ' Only the first two rows are examined, and each is assigned by its Type. A
                    ' row of any other Type, or a missing row, leaves that name as the empty
                    ' string it started as.
                    If dr.Read Then
                        Select Case dr.Item("Type").ToString
                            Case "D"
                                strData = dr.Item("LogicalName").ToString
                            Case "L"
                                strLog = dr.Item("LogicalName").ToString
                        End Select
                    End If
                    If dr.Read Then
                        Select Case dr.Item("Type").ToString
                            Case "D"
                                strData = dr.Item("LogicalName").ToString
                            Case "L"
                                strLog = dr.Item("LogicalName").ToString
                        End Select
                    End If
                End Using

                ' The logical names from the file list are moved to files named after the new
                ' database. For example, database Sales with path D:\Db\ gives D:\Db\Sales.mdf and
                ' D:\Db\Sales.ldf. REPLACE lets the restore overwrite an existing database of that
                ' name.
                strSql = "RESTORE DATABASE " & SqlName(strDatabaseName) & " FROM DISK ='" & SqlText(strBaseDbName.Trim) & "' WITH MOVE '" & SqlText(strData.Trim) & "' TO '" & SqlText(strPath & strDatabaseName.Trim) & ".mdf', MOVE '" & SqlText(strLog.Trim) & "' TO '" & SqlText(strPath & strDatabaseName.Trim) & ".ldf', Replace "
                ' After the restore, the server info's database name is set to the new one before
                ' GetConnectString is read. The project and operator DALs below are created from
                ' that string, with YtData's type and provider.
                YtData.ExecuteNonQuery(strSql, CommandType.Text)

                '更新服务器信息中的数据库名称
                My.Application.ServerInfo.DatabaseName = strDatabaseName

                '更新设计方案
                Dim projectDAL As New DataDesign.DAL.ProjectDAL(My.Application.ServerInfo.GetConnectString, YtData.DatabaseType, YtData.DataProvider)
                ' The project row with ProjectId 1 gets the caller's project name and the current
                ' time. The Finally disposes projectDAL even when the early Return is taken.
                Try
                    Dim projectInfo As New ProjectInfo
                    With projectInfo
                        .ProjectId = 1
                        .ProjectName = strProjectName
                        .ProjectTime = Now
                    End With

                    ' A failed update returns False, but the restored database stays in place;
                    ' nothing here undoes the restore.
                    If Not projectDAL.Update(projectInfo) Then
                        MsgBox("更新设计方案记录失败！", MsgBoxStyle.Exclamation, "出错了")
                        Return isOK
                    End If
                Finally
                    projectDAL.Dispose()
                End Try

                Dim operatorDAL As New DataDesign.DAL.OperatorDAL(My.Application.ServerInfo.GetConnectString, YtData.DatabaseType, YtData.DataProvider)
                ' UpdatePWD receives the new administrator password with 1 as its second argument,
                ' and operatorDAL is disposed in Finally on every path.
                Try
                    If Not operatorDAL.UpdatePWD(strOperatorPWD, 1) Then
                        MsgBox("更新管理员密码失败！", MsgBoxStyle.Exclamation, "出错了")
                        Return isOK
                    End If
                Finally
                    operatorDAL.Dispose()
                End Try

                isOK = True

            Catch ex As Exception
                isOK = False
                Throw New Exception(ex.Message, ex)
            End Try

            Return isOK
        End Function

        ''' <summary>
        ''' 恢复数据库
        ''' </summary>
        ''' <param name="strBackupFileName">备份文件名称</param>
        ''' <param name="strOldDatabaseName">原数据库名</param>
        ''' <param name="strNewDatabaseName">新数据库名</param>
        ''' <param name="strSavePath">保存路径</param>
        Public Function RestoreDatabase(ByVal strBackupFileName As String, ByVal strOldDatabaseName As String, ByVal strNewDatabaseName As String, ByVal strSavePath As String) As Boolean
            ' Follows the same flow as BuildDatabase without the project and password updates:
            ' read the backup's logical file names, refuse if the target name already exists, then
            ' restore. Returns False when the name exists and True after the restore; errors are
            ' rewrapped and rethrown.
            Dim isOK As Boolean = False
            Dim strSql As String = ""
            Dim strSqlExec As String = "USE master "
            Dim strSqlInfo As String = ""
            Dim strData As String = ""
            Dim strLog As String = ""
            Dim command As SqlClient.SqlParameter() = Nothing

            ' Same trailing-backslash normalization as in BuildDatabase.
            If Strings.Right(strSavePath.Trim, 1).Contains("\") Then
                strSavePath = strSavePath.Trim
            Else
                strSavePath = strSavePath.Trim & "\"
            End If

            strSqlInfo = "RESTORE FILELISTONLY FROM DISK ='" & SqlText(strBackupFileName) & "' "

            Try
                Using dr As SqlClient.SqlDataReader = YtData.ExecuteReader(strSqlInfo, CommandType.Text, command)
                    ' As in BuildDatabase, the first two file-list rows supply the data and log
                    ' logical names.
                    If dr.Read Then
                        Select Case dr.Item("Type").ToString
                            Case "D"
                                strData = dr.Item("LogicalName").ToString
                            Case "L"
                                strLog = dr.Item("LogicalName").ToString
                        End Select
                    End If
                    If dr.Read Then
                        Select Case dr.Item("Type").ToString
                            Case "D"
                                strData = dr.Item("LogicalName").ToString
                            Case "L"
                                strLog = dr.Item("LogicalName").ToString
                        End Select
                    End If
                End Using

                ' File names here get _Data.mdf and _Log.ldf suffixes, unlike BuildDatabase. For
                ' example, NewDb under E:\Bak\ becomes E:\Bak\NewDb_Data.mdf and
                ' E:\Bak\NewDb_Log.ldf.
                strSql = "RESTORE DATABASE " & SqlName(strNewDatabaseName) & " FROM DISK ='" & SqlText(strBackupFileName.Trim) & "' WITH MOVE '" & SqlText(strData.Trim) & "' TO '" & SqlText(strSavePath & strNewDatabaseName.Trim) & "_Data.mdf', MOVE '" & SqlText(strLog.Trim) & "' TO '" & SqlText(strSavePath & strNewDatabaseName.Trim) & "_Log.ldf', Replace "

                ' The existence check runs after the file list is read, so an unreadable backup
                ' throws even when the name is taken. When the name exists, Exit Try skips the
                ' restore and isOK stays False, so the REPLACE option never overwrites an existing
                ' database on this path.
                If CheckDatabaseName(strNewDatabaseName) Then
                    MsgBox("服务器已经存在 " & strNewDatabaseName & "。", MsgBoxStyle.Information, "信息提示")
                    Exit Try
                End If

                ' USE master is sent as its own command before the restore statement.
                YtData.ExecuteNonQuery(strSqlExec, CommandType.Text)

                YtData.ExecuteNonQuery(strSql, CommandType.Text)

                isOK = True

            Catch ex As Exception
                isOK = False
                Throw New Exception(ex.Message, ex)
            End Try

            Return isOK
        End Function

        ''' <summary>
        ''' 备份数据库
        ''' </summary>
        ''' <param name="strDatabaseName">数据库名称</param>
        ''' <param name="strSavePath">备份后保存路径</param>
        Public Function BackupDatabase(ByVal strDatabaseName As String, ByVal strSavePath As String) As Boolean
            ' strSavePath is the full backup file path, not a folder: it is trimmed and used as-is
            ' in TO DISK, so "D:\Bak\Sales.bak" writes that file. Returns True after both commands
            ' run; errors are rewrapped and rethrown.
            Dim isOK As Boolean = False
            Dim strSql As String = ""
            Dim strSqlExec As String = "USE master "

            strSql = "BACKUP DATABASE " & SqlName(strDatabaseName) & " TO DISK='" & SqlText(strSavePath.Trim) & "' "

            Try
                ' Sends the same separate USE master command as RestoreDatabase, before the BACKUP
                ' statement.
                YtData.ExecuteNonQuery(strSqlExec, CommandType.Text)

                YtData.ExecuteNonQuery(strSql, CommandType.Text)

                isOK = True

            Catch ex As Exception
                isOK = False
                Throw New Exception(ex.Message, ex)
            End Try

            Return isOK
        End Function
#End Region

#Region "获取数据库信息"
        ''' <summary>
        ''' 从系统表中获取数据库信息
        ''' </summary>
        Public Function GetDatabaseList() As List(Of String)
            ' Names come from master.dbo.sysdatabases. For any provider other than sqlClient the
            ' list is returned empty. On error the exception is rewrapped and thrown, so the
            ' caller never receives Nothing.
            Dim dbList As New List(Of String)
            Dim strSql As String = ""
            Dim str As String = Nothing

            Try
                Select Case ProviderType
                    Case DataProvider.sqlClient
                        strSql = "SELECT name FROM master.dbo.sysdatabases "
                        Using myidr As SqlClient.SqlDataReader = YtData.ExecuteIDateReader(strSql, CommandType.Text)
                            While myidr.Read
                                dbList.Add(myidr.GetString(0))
                            End While
                        End Using
                    Case DataProvider.OleDB
                    Case DataProvider.ODBC
                    Case DataProvider.Oracle
                    Case DataProvider.SQLite
                End Select
            Catch ex As Exception
                dbList = Nothing
                Throw New Exception(ex.Message, ex)
            End Try

            Return dbList
        End Function

        ''' <summary>
        ''' 获取指定数据库所有用户表
        ''' </summary>
        ''' <param name="strDatabaseName">数据库名称</param>
        Public Function GetTableList(ByVal strDatabaseName As String) As List(Of String)
            ' User tables are the sysobjects rows with xtype 'U'. They are read from the named
            ' database through a three-part name, so the connection's current database does not
            ' matter. Other providers yield an empty list.
            Dim tName As New List(Of String)
            Dim strSql As String = ""
            Dim str As String = Nothing

            Try
                Select Case ProviderType
                    Case DataProvider.sqlClient
                        strSql = "SELECT name FROM " & SqlName(strDatabaseName) & ".dbo.sysobjects WHERE (xtype = 'U') "
                        Using myidr As SqlClient.SqlDataReader = YtData.ExecuteIDateReader(strSql, CommandType.Text)
                            While myidr.Read
                                tName.Add(myidr.GetString(0))
                            End While
                        End Using
                    Case DataProvider.OleDB
                    Case DataProvider.ODBC
                    Case DataProvider.Oracle
                    Case DataProvider.SQLite
                End Select
            Catch ex As Exception
                tName = Nothing
                Throw New Exception(ex.Message, ex)
            End Try

            Return tName
        End Function

        ''' <summary>
        ''' 获取指定数据库中指定表列属性
        ''' </summary>
        ''' <param name="strTableName">表名称</param>
        Public Function GetColumnList(ByVal strTableName As String, ByVal strDatabaseName As String) As List(Of ColumnInfo)
            ' Produces one ColumnInfo per column of the named user table, ordered by colorder. The
            ' reader is read by position, so the SELECT list order and the drd indexes 0 to 10
            ' must change together.
            Dim columnList As New List(Of ColumnInfo)
            Dim strSql As New StringBuilder
            Dim str As String = Nothing
            Dim column As ColumnInfo = Nothing

            Try
                Select Case ProviderType
                    Case DataProvider.sqlClient
                        With strSql
                            .Append("SELECT ")
                            .Append("ColumnId=a.colorder, ")
                            .Append("ColumnName=a.name, ")
                            ' The flags come back as '1' or '0' strings, and CType turns "1" into
                            ' True and "0" into False when they are read below.
                            .Append("IsIdentity=case when COLUMNPROPERTY( a.id,a.name,'IsIdentity')=1 then '1'else '0' end, ")
                            ' A column counts as a key when some index containing it has the same
                            ' name as a PK object in sysobjects. That matches how SQL Server names
                            ' the index behind a primary key constraint.
                            .Append("IsKey=case when exists(SELECT 1 FROM " & SqlName(strDatabaseName) & ".dbo.sysobjects where xtype='PK' and name in ( ")
                            .Append("SELECT name FROM " & SqlName(strDatabaseName) & ".dbo.sysindexes WHERE id = a.id AND indid in( ")
                            .Append("SELECT indid FROM " & SqlName(strDatabaseName) & ".dbo.sysindexkeys WHERE id = a.id AND colid=a.colid ")
                            .Append("))) then '1' else '0' end, ")
                            .Append("DataType=b.name, ")
                            .Append("DataLen=a.length, ")
                            ' prec and scale can be null; isnull turns that into 0 so the Integer
                            ' casts into DataPLen and DataDecLen succeed.
                            .Append("isnull(a.prec,0) AS prec, ")
                            .Append("isnull(a.scale,0) AS scale, ")
                            .Append("AllowNull=case when a.isnullable=1 then '1'else '0' end, ")
                            ' The default text comes from syscomments through cdefault, and the
                            ' description comes from sysproperties matched on table id and column
                            ' id. Both fall back to an empty string, so the String casts below
                            ' never meet DBNull.
                            .Append("DefaultValue=isnull(e.text,''), ")
                            .Append("ColumnDesc=isnull(g.[value],'') ")
                            .Append("FROM " & SqlName(strDatabaseName) & ".dbo.syscolumns a ")
                            .Append("left join " & SqlName(strDatabaseName) & ".dbo.systypes b on a.xusertype=b.xusertype ")
                            ' The inner join keeps only user tables and skips dtproperties. An
                            ' unknown table name produces an empty list, not an error.
                            .Append("inner join " & SqlName(strDatabaseName) & ".dbo.sysobjects d on a.id=d.id  and d.xtype='U' and  d.name<>'dtproperties' ")
                            .Append("left join " & SqlName(strDatabaseName) & ".dbo.syscomments e on a.cdefault=e.id ")
                            .Append("left join " & SqlName(strDatabaseName) & ".dbo.sysproperties g on a.id=g.id and a.colid=g.smallid  ")
                            .Append("left join " & SqlName(strDatabaseName) & ".dbo.sysproperties f on d.id=f.id and f.smallid=0 ")
                            ' Matches the table by name only, quoted through SqlText.
                            .Append("where d.name='" & SqlText(strTableName) & "' ")
                            .Append("order by a.id,a.colorder ")
                        End With

                        Using drd As IDataReader = YtData.ExecuteIDateReader(strSql.ToString, CommandType.Text)
                            While drd.Read
                                ' Fields the catalog does not supply get fixed values: TableId -1,
                                ' IdStart and StepLen 1, and IsIndex, IsNew and IsUnIQue False.
                                ' Note copies the description just read.
                                column = New ColumnInfo
                                With column
                                    .ColumnId = CType(drd(0), Integer)
                                    .ColumnName = CType(drd(1), String)
                                    .IsIdentity = CType(drd(2), Boolean)
                                    .IsKey = CType(drd(3), Boolean)
                                    .DataType = CType(drd(4), String)
                                    .DataLen = CType(drd(5), Integer)
                                    .DataPLen = CType(drd(6), Integer)
                                    .DataDecLen = CType(drd(7), Integer)
                                    .AllowNull = CType(drd(8), Boolean)
                                    .DefaultValue = CType(drd(9), String)
                                    .ColumnDesc = CType(drd(10), String)
                                    .TableId = -1
                                    .IdStart = 1
                                    .IsIndex = False
                                    .IsNew = False
                                    .IsUnIQue = False
                                    .Note = column.ColumnDesc
                                    .StepLen = 1
                                    .TableId = -1
                                End With

                                columnList.Add(column)
                            End While
                        End Using
                    Case DataProvider.OleDB
                    Case DataProvider.ODBC
                    Case DataProvider.Oracle
                    Case DataProvider.SQLite
                End Select

            Catch ex As Exception
                columnList = Nothing
                Throw New Exception(ex.Message, ex)
            End Try

            Return columnList
        End Function
#End Region

#Region "获取设计方案所在数据库列表"
        ''' <summary>
        ''' 获取所有设计方案所在的数据库列表
        ''' </summary>
        ''' <returns>键为数据库名，值为设计方案名称</returns>
        Public Function GetProjectDatabaseList() As SortedList
            ' The result is keyed by database name, so SortedList returns entries in name order. A
            ' database appears only if CheckDatabase finds its ProjectInfo table and AccountName
            ' returns a non-null name.
            Dim dbList As New SortedList
            Dim strSql As String = ""
            Dim str As String = Nothing
            Dim ht As New List(Of String)

            Try
                Select Case ProviderType
                    Case DataProvider.sqlClient
                        strSql = "SELECT name FROM master.dbo.sysdatabases "
                        ' All names are collected and the reader is closed before the per-database
                        ' checks, which each run their own commands through YtData.
                        Using myidr As SqlClient.SqlDataReader = YtData.ExecuteIDateReader(strSql, CommandType.Text)
                            While myidr.Read
                                ht.Add(myidr.GetString(0))
                            End While
                        End Using

                        ' If there are no databases, an empty SortedList is returned.
                        If ht.Count <= 0 Then
                            Exit Try
                        End If

                        ' Each database costs up to three more queries (two in CheckDatabase, one
                        ' in AccountName). An exception from any of them aborts the whole list,
                        ' and the exception is rethrown.
                        For Each itm As String In ht
                            If CheckDatabase(itm) Then
                                str = AccountName(itm)
                                If str IsNot Nothing Then
                                    dbList.Add(itm, str)
                                End If
                            End If
                        Next

                    Case DataProvider.OleDB
                    Case DataProvider.ODBC
                    Case DataProvider.Oracle
                    Case DataProvider.SQLite
                End Select
            Catch ex As Exception
                dbList = Nothing
                Throw New Exception(ex.Message, ex)
            End Try

            Return dbList
        End Function
#End Region

#Region "检查指定数据库中是否已存在设计方案"
        ''' <summary>
        ''' 检查指定数据库中是否已存在设计方案
        ''' </summary>
        ''' <param name="strDatabaseName">数据库名称</param>
        Public Function CheckDatabase(ByVal strDatabaseName As String) As Boolean
            ' True when the database is listed in sysdatabases and has a user table named
            ' ProjectInfo. If either is missing, Exit Try skips the assignment of True after the
            ' Select and the result is False.
            Dim isOK As Boolean = True
            Dim strSql As String = ""
            Dim strSql2 As String = ""

            Try
                Select Case ProviderType
                    Case DataProvider.sqlClient
                        strSql = "SELECT name FROM master.dbo.sysdatabases WHERE name='" & SqlText(strDatabaseName.Trim) & "'"
                        strSql2 = "SELECT name FROM " & SqlName(strDatabaseName) & ".dbo.sysobjects WHERE xtype='U' and name='ProjectInfo'"
                        ' The second query is sent only after the first confirms the database
                        ' exists, so a missing database gives False rather than a query error on
                        ' its three-part name.
                        If YtData.ExecuteScalar(strSql, CommandType.Text) Is Nothing Then
                            isOK = False
                            Exit Try
                        End If

                        If YtData.ExecuteScalar(strSql2, CommandType.Text) Is Nothing Then
                            isOK = False
                            Exit Try
                        End If
                    Case DataProvider.OleDB
                    Case DataProvider.ODBC
                    Case DataProvider.SQLite
                End Select
                isOK = True
            Catch ex As Exception
                isOK = False
                Throw New Exception(ex.Message, ex)
            End Try

            Return isOK
        End Function
#End Region

#Region "检查数据库是否已存在"
        ''' <summary>
        ''' 检查数据库是否已存在
        ''' </summary>
        ''' <param name="strDatabaseName">数据库名称</param>
        ''' <returns>True:已存在；False:不存在</returns>
        Public Function CheckDatabaseName(ByVal strDatabaseName As String) As Boolean
            ' True when sysdatabases has a row with the trimmed name; a Nothing scalar means no
            ' such row and gives False.
            Dim isOK As Boolean = True
            Dim strSql As String = ""

            Try
                Select Case ProviderType
                    Case DataProvider.sqlClient
                        strSql = "SELECT name FROM master.dbo.sysdatabases WHERE name='" & SqlText(strDatabaseName.Trim) & "'"
                        If YtData.ExecuteScalar(strSql, CommandType.Text) Is Nothing Then
                            isOK = False
                            Exit Try
                        End If
                    Case DataProvider.OleDB
                    Case DataProvider.ODBC
                    Case DataProvider.SQLite
                End Select
                isOK = True
            Catch ex As Exception
                isOK = False
                Throw New Exception(ex.Message, ex)
            End Try

            Return isOK
        End Function
#End Region

#Region "获取指定数据库的设计方案名称"
        ''' <summary>
        ''' 获取指定数据库的设计方案名称
        ''' </summary>
        ''' <param name="strDatabaseName">数据库名称</param>
        Public Function AccountName(ByVal strDatabaseName As String) As String
            Dim accName As String = Nothing
            ' ExecuteScalar yields the first column of the first row, so with several ProjectInfo
            ' rows only one name is returned. When the query yields no row, Nothing is passed on,
            ' and GetProjectDatabaseList skips that database.
            Dim strSql As String = "SELECT ProjectName FROM " & SqlName(strDatabaseName) & ".dbo.ProjectInfo"
            Try
                accName = CType(YtData.ExecuteScalar(strSql, CommandType.Text), String)
            Catch ex As Exception
                accName = Nothing
                Throw New Exception(ex.Message, ex)
            End Try
            Return accName
        End Function
#End Region

    End Class
End Namespace
