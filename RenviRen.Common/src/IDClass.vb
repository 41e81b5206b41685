''' <summary>
''' Hands out sequential numbers from a counter row in IdTable and turns them into ID strings made
''' of an optional prefix, date, station code and zero-padded number. GetNewID asks GetMaxID for a
''' number. GetMaxID reads the stored MaxID, then has UpdateMaxID raise it by one, but only where
''' the row still holds the value read. When no row matches, CheckID and CreateID seed a new row and
''' the number 1 is handed out. The counter name, date parts, ID type and connection settings belong
''' to the instance and feed every query, and YtData builds its data-access object from those
''' settings on first use.
''' </summary>
Public Class IDClass
    '========================================================
    'IDClass
    '管理表单号或Id的计数器, 以下是一个标准的IdTable, ( 所有操作Id得地方都会先读取IdTable )

    '-- ----------------------------
    '-- Table structure for IdTable
    '-- ----------------------------
    'CREATE TABLE `idtable` (
    '  `RecId` int(11) NOT NULL AUTO_INCREMENT COMMENT '编号',
    '  `IdName` varchar(60) NOT NULL COMMENT 'ID名称',
    '  `IdType` tinyint(4) NOT NULL DEFAULT '1' COMMENT 'ID类型:1-纯数字,2-yyyy+AutoNum,3-前缀+yyyy+NUM,..., 设置之后一旦已经生成ID, 不建议人工更改ID类型',
    '  `MaxID` int(11) NOT NULL DEFAULT '1' COMMENT '当前的索引',
    '  `YYYY` int(11) NOT NULL DEFAULT '0' COMMENT '年',
    '  `MM` int(11) NOT NULL DEFAULT '0' COMMENT '月',
    '  `DD` int(11) NOT NULL DEFAULT '0' COMMENT '日',
    '  `LastTime` datetime NOT NULL COMMENT '上次修改时间',
    '  `StationId` varchar(60) NOT NULL DEFAULT '' COMMENT '站点Id, 多人协同时标示用户',
    '  `IsPublic` bit(1) NOT NULL DEFAULT b'1' COMMENT '是否公开, 1/True-本站单据, 0/False-只限本地登录用户使用',
    '  PRIMARY KEY (`RecId`),
    '  UNIQUE KEY `idx_idtyp` (`IdName`,`YYYY`,`MM`,`DD`),
    '  KEY `indl_idn` (`IdName`)
    ') ENGINE=MyISAM AUTO_INCREMENT=18 DEFAULT CHARSET=utf8 COMMENT='总Id表, 统一管理各种Id, 其中MaxID为当前的索引';

    Private _IdName As String
    ''' <summary>
    ''' Text placed in front of the ID for the prefix-bearing types. GetNewID concatenates it
    ''' unchanged, so an empty prefix simply disappears from the result and no separator is ever
    ''' inserted after it.
    ''' </summary>
    Private _IdPrefix As String = ""
    ''' <summary>
    ''' Minimum width of the numeric part of an ID. FillZero pads with leading zeros up to this
    ''' width. Zero or a negative value means the number is written with no padding at all.
    ''' </summary>
    Private _IdNumberLen As Integer = 0
    ''' <summary>
    ''' Decides two things. It sets the string layout chosen in GetNewID. Through IsDateId, it also
    ''' decides whether the counter row is found by name alone or by name plus YYYY, MM and DD.
    ''' </summary>
    Private _IdType As IdTypeEnum
    ''' <summary>
    ''' Station code placed between the date and the number for the two station-bearing ID types.
    ''' CreateID also writes it to the StationId column of a new counter row.
    ''' </summary>
    Private _StationId As String = ""
    ''' <summary>
    ''' No constructor assigns this, so it keeps the Boolean default of False unless the caller sets
    ''' IsPublic before CreateID writes the row.
    ''' </summary>
    Private _IsPublic As Boolean
    ''' <summary>
    ''' YYYY, MM and DD pick the counter row for date-based types and are written into the formatted
    ''' ID. They are plain integers with no range check. The third constructor leaves all three at
    ''' zero.
    ''' </summary>
    Private _YYYY As Integer
    Private _MM As Integer
    Private _DD As Integer
    ''' <summary>
    ''' ConnectionString, DataType and ProviderType are set only by the constructors, because their
    ''' public properties are read-only. The lazily built YtData helper is therefore always made
    ''' from the values given at construction.
    ''' </summary>
    Private _ConnectionString As String = ""
    ''' <summary>
    ''' Selects the database clock function used for LastTime in CreateID and UpdateMaxID: NOW() for
    ''' Access and MySQL, SYSDATE() for Oracle, DATETIME() for SQLite, and GETDATE() for every other
    ''' value, including this SQL Server default.
    ''' </summary>
    Private _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000
    ''' <summary>
    ''' Selects the placeholder style and which ADO.NET parameter class each method builds. It is
    ''' independent of DataType, so a MySQL database reached through ODBC gets ? markers together
    ''' with NOW().
    ''' </summary>
    Private _ProviderType As DataProvider = DataProvider.SqlClient
    ''' <summary>
    ''' Data-access helper shared by every query this instance runs. It is created on first read of
    ''' YtData, or supplied by the caller through the setter.
    ''' </summary>
    Private _YtData As PellaDor
    ''' <summary>
    ''' The counter's key. It is set only in the constructors and is bound as the first parameter of
    ''' every query, so changing which counter an instance uses means creating a new instance.
    ''' </summary>
    Public ReadOnly Property IdName() As String
        Get
            Return _IdName
        End Get
    End Property
    ''' <summary>
    ''' ID前缀
    ''' </summary>
    Public Property IdPrefix() As String
        Get
            Return _IdPrefix
        End Get
        Set(ByVal value As String)
            _IdPrefix = value
        End Set
    End Property
    ''' <summary>
    ''' Public face of the padding width used by FillZero. Changing it after numbers have been
    ''' issued changes only the formatting of later IDs, not the stored counter.
    ''' </summary>
    Public Property IdNumberLenght() As Integer
        Get
            Return _IdNumberLen
        End Get
        Set(ByVal value As Integer)
            _IdNumberLen = value
        End Set
    End Property
    ''' <summary>
    ''' ID类型(纯数字/日期+数字/前缀+日期+数字等等)
    ''' </summary>
    Public Property IdType() As IdTypeEnum
        Get
            Return _IdType
        End Get
        Set(ByVal value As IdTypeEnum)
            _IdType = value
        End Set
    End Property
    Public Property StationId() As String
        Get
            Return _StationId
        End Get
        Set(ByVal value As String)
            _StationId = value
        End Set
    End Property
    ''' <summary>
    ''' ID是否公开(本站单据/指定用户使用)
    ''' </summary>
    Public Property IsPublic() As Boolean
        Get
            Return _IsPublic
        End Get
        Set(ByVal value As Boolean)
            _IsPublic = value
        End Set
    End Property
    Public Property YYYY() As Integer
        Get
            Return _YYYY
        End Get
        Set(ByVal value As Integer)
            _YYYY = value
        End Set
    End Property
    Public Property MM() As Integer
        Get
            Return _MM
        End Get
        Set(ByVal value As Integer)
            _MM = value
        End Set
    End Property
    Public Property DD() As Integer
        Get
            Return _DD
        End Get
        Set(ByVal value As Integer)
            _DD = value
        End Set
    End Property
    ''' <summary>
    ''' Read-only after construction. YtData uses it when it builds its helper, and a helper
    ''' assigned through the YtData setter may have been built from another connection.
    ''' </summary>
    Public ReadOnly Property ConnectionString() As String
        Get
            Return _ConnectionString
        End Get
    End Property
    Public ReadOnly Property DataType() As DataTypeEnum
        Get
            Return _DataType
        End Get
    End Property
    Public ReadOnly Property ProviderType() As DataProvider
        Get
            Return _ProviderType
        End Get
    End Property
    Public ReadOnly Property IsDateId() As Boolean
        Get
            ' False only for NumOnly and PrefixNum. Every other IdType value counts as date-based,
            ' including DateNum, PrefixDataNum, PrefixStaDateNum and StaDateNum. For these,
            ' GetMaxID, UpdateMaxID and CheckID add YYYY, MM and DD to their WHERE clauses, so
            ' each date has its own counter row and numbering restarts for every new date.
            Return IIf(Me.IdType = IdTypeEnum.NumOnly OrElse Me.IdType = IdTypeEnum.PrefixNum, False, True)
        End Get
    End Property
    Public Property YtData() As PellaDor
        Get
            ' Built on first access from the three connection settings and reused afterwards. If a
            ' caller assigns YtData first, the getter returns that object and never builds its
            ' own.
            If _YtData Is Nothing Then
                _YtData = New PellaDor(Me.ConnectionString, Me.DataType, Me.ProviderType)
            End If
            Return _YtData
        End Get
        Set(ByVal value As PellaDor)
            _YtData = value
        End Set
    End Property
    ''' <summary>
    ''' Keeps only the year, month and day of dtDate; the time of day is dropped. Every ID this
    ''' instance produces is tied to that one date, even if the instance lives past midnight.
    ''' </summary>
    Public Sub New(ByVal strIdName As String, ByVal intIdLenght As Integer, ByVal emIdType As IdTypeEnum, ByVal strIdPrefix As String, ByVal strSationId As String, ByVal dtDate As Date, ByVal strConnectString As String, ByVal emDataType As DataTypeEnum, ByVal emProvider As DataProvider)
        _IdName = strIdName
        _IdNumberLen = intIdLenght
        _IdPrefix = strIdPrefix
        _StationId = strSationId
        _IdType = emIdType
        Me.YYYY = dtDate.Year
        Me.MM = dtDate.Month
        Me.DD = dtDate.Day
        _ConnectionString = strConnectString
        _DataType = emDataType
        _ProviderType = emProvider
    End Sub
    ''' <summary>
    ''' Same as the Date-taking constructor, but the date parts arrive as separate integers. They
    ''' are stored without checking, so values that form no real calendar date are accepted and used
    ''' as a row key.
    ''' </summary>
    Public Sub New(ByVal strIdName As String, ByVal intIdLenght As Integer, ByVal emIdType As IdTypeEnum, ByVal strIdPrefix As String, ByVal strSationId As String, ByVal intYYYY As Integer, ByVal intMM As Integer, ByVal intDD As Integer, ByVal strConnectString As String, ByVal emDataType As DataTypeEnum, ByVal emProvider As DataProvider)
        _IdName = strIdName
        _IdNumberLen = intIdLenght
        _IdPrefix = strIdPrefix
        _StationId = strSationId
        _IdType = emIdType
        Me.YYYY = intYYYY
        Me.MM = intMM
        Me.DD = intDD
        _ConnectionString = strConnectString
        _DataType = emDataType
        _ProviderType = emProvider
    End Sub
    ''' <summary>
    ''' 新建Id时,即传入Id长度, 传入ID名称, 传入创建ID时连接的数据库基本信息
    ''' </summary>
    Public Sub New(ByVal strIdName As String, ByVal intIdLenght As Integer, ByVal strConnectString As String, ByVal emDataType As DataTypeEnum, ByVal emProvider As DataProvider)
        ' Sets up a plain numeric counter: NumOnly type, empty prefix and station, and date parts
        ' of zero. Because NumOnly is not date-based, lookups match on IdName alone, and CreateID
        ' stores zeros in YYYY, MM and DD.
        _IdName = strIdName
        _IdNumberLen = intIdLenght
        _IdPrefix = ""
        _StationId = ""
        _IdType = IdTypeEnum.NumOnly
        Me.YYYY = 0
        Me.MM = 0
        Me.DD = 0
        _ConnectionString = strConnectString
        _DataType = emDataType
        _ProviderType = emProvider
    End Sub
    ''' <summary>
    ''' 创建一个ID记录, 成功插入则返回True
    ''' </summary>
    Public Function CreateID() As Boolean

        ' Inserts the counter row for this name and, for date types, this date. MaxID is stored as
        ' 2 because GetMaxID hands out 1 itself right after a successful insert, so the stored
        ' value is always the next number to give out. The method returns True when the helper
        ' reports more than zero affected rows.
        Dim strSql As New System.Text.StringBuilder
        Dim intCount As Integer = 0
        Try

            With strSql
                .Append("INSERT INTO IdTable (IdName, IdType, MaxID, YYYY, MM, DD, LastTime, StationId, IsPublic) ")
                ' The placeholder style follows ProviderType: OleDb and ODBC take ? markers, the
                ' others take named @ parameters. The timestamp function follows DataType. So LastTime
                ' comes from the database clock, while YYYY, MM and DD come from the date given to
                ' the constructor.
                If Me.ProviderType = DataProvider.OleDB OrElse Me.ProviderType = DataProvider.ODBC Then
                    Select Case Me.DataType
                        Case DataTypeEnum.Access
                            .Append("VALUES (?, ?, ?, ?, ?, ?, NOW(), ?, ?)")
                        Case DataTypeEnum.MySQL
                            .Append("VALUES (?, ?, ?, ?, ?, ?, NOW(), ?, ?)")
                        Case DataTypeEnum.Oracle
                            .Append("VALUES (?, ?, ?, ?, ?, ?, SYSDATE(), ?, ?)")
                        Case DataTypeEnum.SQLite
                            .Append("VALUES (?, ?, ?, ?, ?, ?, DATETIME(), ?, ?)")
                        Case Else
                            .Append("VALUES (?, ?, ?, ?, ?, ?, GETDATE(), ?, ?)")
                    End Select
                Else
                    Select Case Me.DataType
                        Case DataTypeEnum.Access
                            .Append("VALUES (@IdName, @IdType, @MaxID, @YYYY, @MM, @DD, NOW(), @StationId, @IsPublic) ")
                        Case DataTypeEnum.MySQL
                            .Append("VALUES (@IdName, @IdType, @MaxID, @YYYY, @MM, @DD, NOW(), @StationId, @IsPublic) ")
                        Case DataTypeEnum.Oracle
                            .Append("VALUES (@IdName, @IdType, @MaxID, @YYYY, @MM, @DD, SYSDATE(), @StationId, @IsPublic) ")
                        Case DataTypeEnum.SQLite
                            .Append("VALUES (@IdName, @IdType, @MaxID, @YYYY, @MM, @DD, DATETIME(), @StationId, @IsPublic) ")
                        Case Else
                            .Append("VALUES (@IdName, @IdType, @MaxID, @YYYY, @MM, @DD, GETDATE(), @StationId, @IsPublic) ")
                    End Select
                End If

                ' Each provider branch builds its own parameter class with the same eight values,
                ' in the same order as the column list. OleDb and ODBC bind ? markers by position,
                ' so this array order must stay aligned with the VALUES list; reordering either
                ' side silently shifts the values into the wrong columns.
                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim arrPs As System.Data.SqlClient.SqlParameter() = New System.Data.SqlClient.SqlParameter() { _
                         New System.Data.SqlClient.SqlParameter("@IdName", System.Data.SqlDbType.VarChar, 60), _
                         New System.Data.SqlClient.SqlParameter("@IdType", System.Data.SqlDbType.TinyInt, 1), _
                         New System.Data.SqlClient.SqlParameter("@MaxID", System.Data.SqlDbType.Int, 4), _
                         New System.Data.SqlClient.SqlParameter("@YYYY", System.Data.SqlDbType.Int, 4), _
                         New System.Data.SqlClient.SqlParameter("@MM", System.Data.SqlDbType.Int, 4), _
                         New System.Data.SqlClient.SqlParameter("@DD", System.Data.SqlDbType.Int, 4), _
                         New System.Data.SqlClient.SqlParameter("@StationId", System.Data.SqlDbType.VarChar, 60), _
                         New System.Data.SqlClient.SqlParameter("@IsPublic", System.Data.SqlDbType.Bit, 1) _
                         }
                        With arrPs(0)
                            .Value = Me.IdName
                        End With
                        With arrPs(1)
                            ' The enum value goes into a tinyint column, so the enum's numeric
                            ' values are what the table stores.
                            .Value = Me.IdType
                        End With
                        With arrPs(2)
                            ' Fixed at 2 rather than 1: the first number, 1, is returned by
                            ' GetMaxID directly after this insert, so the row already records the
                            ' next free number.
                            .Value = 2
                        End With
                        With arrPs(3)
                            .Value = Me.YYYY
                        End With
                        With arrPs(4)
                            .Value = Me.MM
                        End With
                        With arrPs(5)
                            .Value = Me.DD
                        End With
                        With arrPs(6)
                            .Value = Me.StationId
                        End With
                        With arrPs(7)
                            .Value = Me.IsPublic
                        End With
                        ' The transaction argument is a typed Nothing for this provider's
                        ' transaction class, so the insert runs on its own with no transaction.
                        intCount = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.SqlClient.SqlTransaction), arrPs)
                    Case DataProvider.OleDB
                        Dim arrPs As System.Data.OleDb.OleDbParameter() = New System.Data.OleDb.OleDbParameter() { _
                         New System.Data.OleDb.OleDbParameter("@IdName", System.Data.OleDb.OleDbType.VarChar, 60), _
                         New System.Data.OleDb.OleDbParameter("@IdType", System.Data.OleDb.OleDbType.TinyInt, 1), _
                         New System.Data.OleDb.OleDbParameter("@MaxID", System.Data.OleDb.OleDbType.Integer, 4), _
                         New System.Data.OleDb.OleDbParameter("@YYYY", System.Data.OleDb.OleDbType.Integer, 4), _
                         New System.Data.OleDb.OleDbParameter("@MM", System.Data.OleDb.OleDbType.Integer, 4), _
                         New System.Data.OleDb.OleDbParameter("@DD", System.Data.OleDb.OleDbType.Integer, 4), _
                         New System.Data.OleDb.OleDbParameter("@StationId", System.Data.OleDb.OleDbType.VarChar, 60), _
                         New System.Data.OleDb.OleDbParameter("@IsPublic", System.Data.OleDb.OleDbType.Boolean, 1) _
                         }
                        With arrPs(0)
                            .Value = Me.IdName
                        End With
                        With arrPs(1)
                            .Value = Me.IdType
                        End With
                        With arrPs(2)
                            .Value = 2
                        End With
                        With arrPs(3)
                            .Value = Me.YYYY
                        End With
                        With arrPs(4)
                            .Value = Me.MM
                        End With
                        With arrPs(5)
                            .Value = Me.DD
                        End With
                        With arrPs(6)
                            .Value = Me.StationId
                        End With
                        With arrPs(7)
                            .Value = Me.IsPublic
                        End With
                        ' Same eight values as the SqlClient branch, bound to the ? markers in
                        ' array order.
                        intCount = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.OleDb.OleDbTransaction), arrPs)
                    Case DataProvider.SQLite
                        Dim arrPs As System.Data.SQLite.SQLiteParameter() = New System.Data.SQLite.SQLiteParameter() { _
                         New System.Data.SQLite.SQLiteParameter("@IdName", System.Data.DbType.String, 60), _
                         New System.Data.SQLite.SQLiteParameter("@IdType", System.Data.DbType.Byte, 1), _
                         New System.Data.SQLite.SQLiteParameter("@MaxID", System.Data.DbType.Int32, 4), _
                         New System.Data.SQLite.SQLiteParameter("@YYYY", System.Data.DbType.Int32, 4), _
                         New System.Data.SQLite.SQLiteParameter("@MM", System.Data.DbType.Int32, 4), _
                         New System.Data.SQLite.SQLiteParameter("@DD", System.Data.DbType.Int32, 4), _
                         New System.Data.SQLite.SQLiteParameter("@StationId", System.Data.DbType.String, 60), _
                         New System.Data.SQLite.SQLiteParameter("@IsPublic", System.Data.DbType.Boolean, 1) _
                         }
                        With arrPs(0)
                            .Value = Me.IdName
                        End With
                        With arrPs(1)
                            .Value = Me.IdType
                        End With
                        With arrPs(2)
                            .Value = 2
                        End With
                        With arrPs(3)
                            .Value = Me.YYYY
                        End With
                        With arrPs(4)
                            .Value = Me.MM
                        End With
                        With arrPs(5)
                            .Value = Me.DD
                        End With
                        With arrPs(6)
                            .Value = Me.StationId
                        End With
                        With arrPs(7)
                            .Value = Me.IsPublic
                        End With
                        intCount = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.SQLite.SQLiteTransaction), arrPs)
                    Case DataProvider.Oracle
                        Dim arrPs As System.Data.OracleClient.OracleParameter() = New System.Data.OracleClient.OracleParameter() { _
                         New System.Data.OracleClient.OracleParameter("@IdName", System.Data.OracleClient.OracleType.VarChar, 60), _
                         New System.Data.OracleClient.OracleParameter("@IdType", System.Data.OracleClient.OracleType.Byte, 1), _
                         New System.Data.OracleClient.OracleParameter("@MaxID", System.Data.OracleClient.OracleType.Int32, 4), _
                         New System.Data.OracleClient.OracleParameter("@YYYY", System.Data.OracleClient.OracleType.Int32, 4), _
                         New System.Data.OracleClient.OracleParameter("@MM", System.Data.OracleClient.OracleType.Int32, 4), _
                         New System.Data.OracleClient.OracleParameter("@DD", System.Data.OracleClient.OracleType.Int32, 4), _
                         New System.Data.OracleClient.OracleParameter("@StationId", System.Data.OracleClient.OracleType.VarChar, 60), _
                         New System.Data.OracleClient.OracleParameter("@IsPublic", System.Data.OracleClient.OracleType.Number, 1) _
                         }
                        With arrPs(0)
                            .Value = Me.IdName
                        End With
                        With arrPs(1)
                            .Value = Me.IdType
                        End With
                        With arrPs(2)
                            .Value = 2
                        End With
                        With arrPs(3)
                            .Value = Me.YYYY
                        End With
                        With arrPs(4)
                            .Value = Me.MM
                        End With
                        With arrPs(5)
                            .Value = Me.DD
                        End With
                        With arrPs(6)
                            .Value = Me.StationId
                        End With
                        With arrPs(7)
                            ' Unlike the Bit or Boolean types of the other branches, OracleClient
                            ' declares this flag as a Number of size 1.
                            .Value = Me.IsPublic
                        End With
                        intCount = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.OracleClient.OracleTransaction), arrPs)
                    Case DataProvider.ODBC
                        Dim arrPs As System.Data.Odbc.OdbcParameter() = New System.Data.Odbc.OdbcParameter() { _
                         New System.Data.Odbc.OdbcParameter("@IdName", System.Data.Odbc.OdbcType.VarChar, 60), _
                         New System.Data.Odbc.OdbcParameter("@IdType", System.Data.Odbc.OdbcType.TinyInt, 1), _
                         New System.Data.Odbc.OdbcParameter("@MaxID", System.Data.Odbc.OdbcType.Int, 4), _
                         New System.Data.Odbc.OdbcParameter("@YYYY", System.Data.Odbc.OdbcType.Int, 4), _
                         New System.Data.Odbc.OdbcParameter("@MM", System.Data.Odbc.OdbcType.Int, 4), _
                         New System.Data.Odbc.OdbcParameter("@DD", System.Data.Odbc.OdbcType.Int, 4), _
                         New System.Data.Odbc.OdbcParameter("@StationId", System.Data.Odbc.OdbcType.VarChar, 60), _
                         New System.Data.Odbc.OdbcParameter("@IsPublic", System.Data.Odbc.OdbcType.Bit, 1) _
                         }
                        With arrPs(0)
                            .Value = Me.IdName
                        End With
                        With arrPs(1)
                            .Value = Me.IdType
                        End With
                        With arrPs(2)
                            .Value = 2
                        End With
                        With arrPs(3)
                            .Value = Me.YYYY
                        End With
                        With arrPs(4)
                            .Value = Me.MM
                        End With
                        With arrPs(5)
                            .Value = Me.DD
                        End With
                        With arrPs(6)
                            .Value = Me.StationId
                        End With
                        With arrPs(7)
                            .Value = Me.IsPublic
                        End With
                        intCount = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.Odbc.OdbcTransaction), arrPs)
                End Select

            End With
        Catch ex As Exception
            ' Any failure is rethrown as a new Exception with the same message and the original
            ' kept as the inner exception, so callers see the database error text unchanged.
            Throw New Exception(ex.Message, ex)
        End Try
        ' A ProviderType matching none of the five cases leaves intCount at zero, so the method
        ' returns False without touching the database.
        Return IIf(intCount > 0, True, False)
    End Function
    ''' <summary>
    ''' Raises MaxID by one, but only in the row whose MaxID still equals intMaxID; this acts as a
    ''' compare-and-set. If two callers both read 5, the first update turns 5 into 6 and affects one
    ''' row. The second finds no row holding 5, affects none and returns False, so the same number
    ''' is never issued twice. Date types also match YYYY, MM and DD.
    ''' </summary>
    Public Function UpdateMaxID(ByVal intMaxID As Integer) As Boolean
        Dim bolNewID As Boolean = False
        Dim strSql As New System.Text.StringBuilder
        Dim intCount As Integer = 0
        Try

            With strSql
                ' Uses the same placeholder and clock-function choices as CreateID. The date
                ' filter is added only when IsDateId is True, which keeps NumOnly and PrefixNum
                ' counters to a single row per name.
                If Me.ProviderType = DataProvider.OleDB OrElse Me.ProviderType = DataProvider.ODBC Then
                    If Me.IsDateId = True Then
                        Select Case Me.DataType
                            Case DataTypeEnum.Access
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=NOW() WHERE IdName=? AND MaxID=? AND YYYY=? AND MM=? AND DD=? ")
                            Case DataTypeEnum.MySQL
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=NOW() WHERE IdName=? AND MaxID=? AND YYYY=? AND MM=? AND DD=? ")
                            Case DataTypeEnum.Oracle
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=SYSDATE() WHERE IdName=? AND MaxID=? AND YYYY=? AND MM=? AND DD=? ")
                            Case DataTypeEnum.SQLite
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=DATETIME() WHERE IdName=? AND MaxID=? AND YYYY=? AND MM=? AND DD=? ")
                            Case Else
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=GETDATE() WHERE IdName=? AND MaxID=? AND YYYY=? AND MM=? AND DD=? ")
                        End Select
                    Else
                        Select Case Me.DataType
                            Case DataTypeEnum.Access
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=NOW() WHERE IdName=? AND MaxID=? ")
                            Case DataTypeEnum.MySQL
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=NOW() WHERE IdName=? AND MaxID=? ")
                            Case DataTypeEnum.Oracle
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=SYSDATE() WHERE IdName=? AND MaxID=? ")
                            Case DataTypeEnum.SQLite
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=DATETIME() WHERE IdName=? AND MaxID=? ")
                            Case Else
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=GETDATE() WHERE IdName=? AND MaxID=? ")
                        End Select
                    End If
                Else
                    If Me.IsDateId = True Then
                        Select Case Me.DataType
                            Case DataTypeEnum.Access
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=NOW() WHERE IdName=@IdName AND MaxID=@MaxID AND YYYY=@YYYY AND MM=@MM AND DD=@DD ")
                            Case DataTypeEnum.MySQL
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=NOW() WHERE IdName=@IdName AND MaxID=@MaxID AND YYYY=@YYYY AND MM=@MM AND DD=@DD ")
                            Case DataTypeEnum.Oracle
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=SYSDATE() WHERE IdName=@IdName AND MaxID=@MaxID AND YYYY=@YYYY AND MM=@MM AND DD=@DD ")
                            Case DataTypeEnum.SQLite
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=DATETIME() WHERE IdName=@IdName AND MaxID=@MaxID AND YYYY=@YYYY AND MM=@MM AND DD=@DD ")
                            Case Else
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=GETDATE() WHERE IdName=@IdName AND MaxID=@MaxID AND YYYY=@YYYY AND MM=@MM AND DD=@DD ")
                        End Select
                    Else
                        Select Case Me.DataType
                            Case DataTypeEnum.Access
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=NOW() WHERE IdName=@IdName AND MaxID=@MaxID ")
                            Case DataTypeEnum.MySQL
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=NOW() WHERE IdName=@IdName AND MaxID=@MaxID ")
                            Case DataTypeEnum.Oracle
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=SYSDATE() WHERE IdName=@IdName AND MaxID=@MaxID ")
                            Case DataTypeEnum.SQLite
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=DATETIME() WHERE IdName=@IdName AND MaxID=@MaxID ")
                            Case Else
                                .Append("UPDATE IdTable SET MaxID=MaxID+1, LastTime=GETDATE() WHERE IdName=@IdName AND MaxID=@MaxID ")
                        End Select
                    End If
                End If

                ' All five parameters are built even for non-date types, whose SQL refers only to
                ' IdName and MaxID. The array order IdName, MaxID, YYYY, MM, DD matches the marker
                ' order of the date-based statement.
                Select Case Me.ProviderType
                    Case DataProvider.SqlClient
                        Dim arrPs As System.Data.SqlClient.SqlParameter() = New System.Data.SqlClient.SqlParameter() { _
                         New System.Data.SqlClient.SqlParameter("@IdName", System.Data.SqlDbType.VarChar, 60), _
                         New System.Data.SqlClient.SqlParameter("@MaxID", System.Data.SqlDbType.Int, 4), _
                         New System.Data.SqlClient.SqlParameter("@YYYY", System.Data.SqlDbType.Int, 4), _
                         New System.Data.SqlClient.SqlParameter("@MM", System.Data.SqlDbType.Int, 4), _
                         New System.Data.SqlClient.SqlParameter("@DD", System.Data.SqlDbType.Int, 4) _
                         }
                        With arrPs(0)
                            .Value = Me.IdName
                        End With
                        With arrPs(1)
                            ' intMaxID is the value the caller has just read. It is used as the
                            ' expected current value in the WHERE clause, not as the new value;
                            ' the increment itself happens in SQL.
                            .Value = intMaxID
                        End With
                        With arrPs(2)
                            .Value = Me.YYYY
                        End With
                        With arrPs(3)
                            .Value = Me.MM
                        End With
                        With arrPs(4)
                            .Value = Me.DD
                        End With
                        intCount = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.SqlClient.SqlTransaction), arrPs)
                    Case DataProvider.OleDB
                        Dim arrPs As System.Data.OleDb.OleDbParameter() = New System.Data.OleDb.OleDbParameter() { _
                       New System.Data.OleDb.OleDbParameter("@IdName", System.Data.OleDb.OleDbType.VarChar, 60), _
                       New System.Data.OleDb.OleDbParameter("@MaxID", System.Data.OleDb.OleDbType.Integer, 4), _
                       New System.Data.OleDb.OleDbParameter("@YYYY", System.Data.OleDb.OleDbType.Integer, 4), _
                       New System.Data.OleDb.OleDbParameter("@MM", System.Data.OleDb.OleDbType.Integer, 4), _
                       New System.Data.OleDb.OleDbParameter("@DD", System.Data.OleDb.OleDbType.Integer, 4) _
                       }
                        With arrPs(0)
                            .Value = Me.IdName
                        End With
                        With arrPs(1)
                            .Value = intMaxID
                        End With
                        With arrPs(2)
                            .Value = Me.YYYY
                        End With
                        With arrPs(3)
                            .Value = Me.MM
                        End With
                        With arrPs(4)
                            .Value = Me.DD
                        End With
                        intCount = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.OleDb.OleDbTransaction), arrPs)
                    Case DataProvider.SQLite
                        Dim arrPs As System.Data.SQLite.SQLiteParameter() = New System.Data.SQLite.SQLiteParameter() { _
                          New System.Data.SQLite.SQLiteParameter("@IdName", System.Data.DbType.String, 60), _
                          New System.Data.SQLite.SQLiteParameter("@MaxID", System.Data.DbType.Int32, 4), _
                          New System.Data.SQLite.SQLiteParameter("@YYYY", System.Data.DbType.Int32, 4), _
                          New System.Data.SQLite.SQLiteParameter("@MM", System.Data.DbType.Int32, 4), _
                          New System.Data.SQLite.SQLiteParameter("@DD", System.Data.DbType.Int32, 4) _
                          }
                        With arrPs(0)
                            .Value = Me.IdName
                        End With
                        With arrPs(1)
                            .Value = intMaxID
                        End With
                        With arrPs(2)
                            .Value = Me.YYYY
                        End With
                        With arrPs(3)
                            .Value = Me.MM
                        End With
                        With arrPs(4)
                            .Value = Me.DD
                        End With
                        intCount = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.SQLite.SQLiteTransaction), arrPs)
                    Case DataProvider.Oracle
                        Dim arrPs As System.Data.OracleClient.OracleParameter() = New System.Data.OracleClient.OracleParameter() { _
                         New System.Data.OracleClient.OracleParameter("@IdName", System.Data.OracleClient.OracleType.VarChar, 60), _
                         New System.Data.OracleClient.OracleParameter("@MaxID", System.Data.OracleClient.OracleType.Int32, 4), _
                         New System.Data.OracleClient.OracleParameter("@YYYY", System.Data.OracleClient.OracleType.Int32, 4), _
                         New System.Data.OracleClient.OracleParameter("@MM", System.Data.OracleClient.OracleType.Int32, 4), _
                         New System.Data.OracleClient.OracleParameter("@DD", System.Data.OracleClient.OracleType.Int32, 4) _
                         }
                        With arrPs(0)
                            .Value = Me.IdName
                        End With
                        With arrPs(1)
                            .Value = intMaxID
                        End With
                        With arrPs(2)
                            .Value = Me.YYYY
                        End With
                        With arrPs(3)
                            .Value = Me.MM
                        End With
                        With arrPs(4)
                            .Value = Me.DD
                        End With
                        intCount = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.OracleClient.OracleTransaction), arrPs)
                    Case DataProvider.ODBC
                        Dim arrPs As System.Data.Odbc.OdbcParameter() = New System.Data.Odbc.OdbcParameter() { _
                          New System.Data.Odbc.OdbcParameter("@IdName", System.Data.Odbc.OdbcType.VarChar, 60), _
                          New System.Data.Odbc.OdbcParameter("@MaxID", System.Data.Odbc.OdbcType.Int, 4), _
                          New System.Data.Odbc.OdbcParameter("@YYYY", System.Data.Odbc.OdbcType.Int, 4), _
                          New System.Data.Odbc.OdbcParameter("@MM", System.Data.Odbc.OdbcType.Int, 4), _
                          New System.Data.Odbc.OdbcParameter("@DD", System.Data.Odbc.OdbcType.Int, 4) _
                          }
                        With arrPs(0)
                            .Value = Me.IdName
                        End With
                        With arrPs(1)
                            .Value = intMaxID
                        End With
                        With arrPs(2)
                            .Value = Me.YYYY
                        End With
                        With arrPs(3)
                            .Value = Me.MM
                        End With
                        With arrPs(4)
                            .Value = Me.DD
                        End With
                        intCount = Me.YtData.ExecuteNonQuery(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.Odbc.OdbcTransaction), arrPs)
                End Select

            End With
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        ' True means this caller won the increment; False means no row matched, either because the
        ' value moved on or because the row is missing.
        Return IIf(intCount > 0, True, False)
    End Function
    ''' <summary>
    ''' Returns the number to use next and reserves it in the same step: it reads MaxID, then calls
    ''' UpdateMaxID to advance it. For example, a row holding 7 yields 7 and is left at 8. The
    ''' result is -1 when the update affects no rows, when creating a missing row fails, or when a
    ''' row exists but gives no numeric MaxID.
    ''' </summary>
    Public Function GetMaxID() As Integer
        Dim strSql As New System.Text.StringBuilder
        Dim intID As Integer = -1
        ' Starts at -1 and is replaced only on success. A lost UpdateMaxID race therefore reaches
        ' the caller as -1, with no message shown.
        Dim intMaxID As Integer = -1
        Dim objTmp As Object = Nothing
        Try
            ' A plain SELECT needs no clock function, so only the provider's placeholder style and
            ' the date filter vary here.
            If Me.ProviderType = DataProvider.OleDB OrElse Me.ProviderType = DataProvider.ODBC Then
                If Me.IsDateId = True Then
                    strSql.Append("SELECT MaxID FROM IdTable WHERE IdName=? AND YYYY=? AND MM=? AND DD=? ")
                Else
                    strSql.Append("SELECT MaxID FROM IdTable WHERE IdName=? ")
                End If
            Else
                If Me.IsDateId = True Then
                    strSql.Append("SELECT MaxID FROM IdTable WHERE IdName=@IdName AND YYYY=@YYYY AND MM=@MM AND DD=@DD  ")

                Else
                    strSql.Append("SELECT MaxID FROM IdTable WHERE IdName=@IdName ")
                End If
            End If

            Select Case Me.ProviderType
                Case DataProvider.SqlClient
                    Dim arrPs As System.Data.SqlClient.SqlParameter() = New System.Data.SqlClient.SqlParameter() { _
                      New System.Data.SqlClient.SqlParameter("@IdName", System.Data.SqlDbType.VarChar, 60), _
                      New System.Data.SqlClient.SqlParameter("@YYYY", System.Data.SqlDbType.Int, 4), _
                      New System.Data.SqlClient.SqlParameter("@MM", System.Data.SqlDbType.Int, 4), _
                      New System.Data.SqlClient.SqlParameter("@DD", System.Data.SqlDbType.Int, 4) _
                      }
                    With arrPs(0)
                        .Value = Me.IdName
                    End With
                    With arrPs(1)
                        .Value = Me.YYYY
                    End With
                    With arrPs(2)
                        .Value = Me.MM
                    End With
                    With arrPs(3)
                        .Value = Me.DD
                    End With
                    objTmp = Me.YtData.ExecuteScalar(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.SqlClient.SqlTransaction), arrPs)
                    ' A missing row makes the scalar Nothing and sends control to the creation
                    ' path. A numeric result is taken as the counter's current value.
                    If Not objTmp Is Nothing AndAlso IsNumeric(objTmp) Then
                        ' An implicit Object-to-Integer conversion. A stored value outside the
                        ' Integer range would throw here and be rethrown by the Catch below.
                        intID = objTmp
                        ' Only a successful conditional increment makes the read value ours. If
                        ' another caller advanced the row first, intMaxID stays -1 and the number
                        ' is not reused.
                        If UpdateMaxID(intID) = True Then
                            intMaxID = intID
                        End If
                    Else
                        ' No usable value was read. CheckID separates a missing row, which is
                        ' created and yields 1, from a row that exists but held no numeric MaxID,
                        ' which is reported as a failure. For date types, the first call on a new
                        ' date always lands here, so each date's numbering starts at 1.
                        If CheckID() = False Then
                            If CreateID() = True Then
                                ' Returns 1 without calling UpdateMaxID, because CreateID has
                                ' already stored 2 as the next number.
                                intMaxID = 1
                            Else
                                intMaxID = -1
                                ' A modal message box on the failure paths ties this method to an
                                ' interactive desktop session. Callers still receive -1
                                ' afterwards.
                                MsgBox("创建[" + Me.IdName + "]的Id记录失败!", MsgBoxStyle.Exclamation, "出错了")
                            End If
                        Else
                            intMaxID = -1
                            MsgBox("获取[" + Me.IdName + "]的Id记录失败!", MsgBoxStyle.Exclamation, "出错了")
                        End If
                    End If
                Case DataProvider.OleDB
                    Dim arrPs As System.Data.OleDb.OleDbParameter() = New System.Data.OleDb.OleDbParameter() { _
                      New System.Data.OleDb.OleDbParameter("@IdName", System.Data.OleDb.OleDbType.VarChar, 60), _
                      New System.Data.OleDb.OleDbParameter("@YYYY", System.Data.OleDb.OleDbType.Integer, 4), _
                      New System.Data.OleDb.OleDbParameter("@MM", System.Data.OleDb.OleDbType.Integer, 4), _
                      New System.Data.OleDb.OleDbParameter("@DD", System.Data.OleDb.OleDbType.Integer, 4) _
                      }
                    With arrPs(0)
                        .Value = Me.IdName
                    End With
                    With arrPs(1)
                        .Value = Me.YYYY
                    End With
                    With arrPs(2)
                        .Value = Me.MM
                    End With
                    With arrPs(3)
                        .Value = Me.DD
                    End With
                    objTmp = Me.YtData.ExecuteScalar(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.OleDb.OleDbTransaction), arrPs)
                    ' Same read, reserve and create sequence as the SqlClient branch, with the
                    ' parameters bound to ? markers by position.
                    If Not objTmp Is Nothing AndAlso IsNumeric(objTmp) Then
                        intID = objTmp
                        If UpdateMaxID(intID) = True Then
                            intMaxID = intID
                        End If
                    Else
                        If CheckID() = False Then
                            If CreateID() = True Then
                                intMaxID = 1
                            Else
                                intMaxID = -1
                                MsgBox("创建[" + Me.IdName + "]的Id记录失败!", MsgBoxStyle.Exclamation, "出错了")
                            End If
                        Else
                            intMaxID = -1
                            MsgBox("获取[" + Me.IdName + "]的Id记录失败!", MsgBoxStyle.Exclamation, "出错了")
                        End If
                    End If
                Case DataProvider.SQLite
                    Dim arrPs As System.Data.SQLite.SQLiteParameter() = New System.Data.SQLite.SQLiteParameter() { _
                      New System.Data.SQLite.SQLiteParameter("@IdName", System.Data.DbType.String, 60), _
                      New System.Data.SQLite.SQLiteParameter("@YYYY", System.Data.DbType.Int32, 4), _
                      New System.Data.SQLite.SQLiteParameter("@MM", System.Data.DbType.Int32, 4), _
                      New System.Data.SQLite.SQLiteParameter("@DD", System.Data.DbType.Int32, 4) _
                      }
                    With arrPs(0)
                        .Value = Me.IdName
                    End With
                    With arrPs(1)
                        .Value = Me.YYYY
                    End With
                    With arrPs(2)
                        .Value = Me.MM
                    End With
                    With arrPs(3)
                        .Value = Me.DD
                    End With
                    objTmp = Me.YtData.ExecuteScalar(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.SQLite.SQLiteTransaction), arrPs)
                    ' Same read, reserve and create sequence as the SqlClient branch, using SQLite
                    ' parameter objects.
                    If Not objTmp Is Nothing AndAlso IsNumeric(objTmp) Then
                        intID = objTmp
                        If UpdateMaxID(intID) = True Then
                            intMaxID = intID
                        End If
                    Else
                        If CheckID() = False Then
                            If CreateID() = True Then
                                intMaxID = 1
                            Else
                                intMaxID = -1
                                MsgBox("创建[" + Me.IdName + "]的Id记录失败!", MsgBoxStyle.Exclamation, "出错了")
                            End If
                        Else
                            intMaxID = -1
                            MsgBox("获取[" + Me.IdName + "]的Id记录失败!", MsgBoxStyle.Exclamation, "出错了")
                        End If
                    End If
                Case DataProvider.Oracle
                    Dim arrPs As System.Data.OracleClient.OracleParameter() = New System.Data.OracleClient.OracleParameter() { _
                      New System.Data.OracleClient.OracleParameter("@IdName", System.Data.OracleClient.OracleType.VarChar, 60), _
                      New System.Data.OracleClient.OracleParameter("@YYYY", System.Data.OracleClient.OracleType.Int32, 4), _
                      New System.Data.OracleClient.OracleParameter("@MM", System.Data.OracleClient.OracleType.Int32, 4), _
                      New System.Data.OracleClient.OracleParameter("@DD", System.Data.OracleClient.OracleType.Int32, 4) _
                      }
                    With arrPs(0)
                        .Value = Me.IdName
                    End With
                    With arrPs(1)
                        .Value = Me.YYYY
                    End With
                    With arrPs(2)
                        .Value = Me.MM
                    End With
                    With arrPs(3)
                        .Value = Me.DD
                    End With
                    objTmp = Me.YtData.ExecuteScalar(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.OracleClient.OracleTransaction), arrPs)
                    ' Same read, reserve and create sequence as the SqlClient branch, using
                    ' OracleClient parameter objects.
                    If Not objTmp Is Nothing AndAlso IsNumeric(objTmp) Then
                        intID = objTmp
                        If UpdateMaxID(intID) = True Then
                            intMaxID = intID
                        End If
                    Else
                        If CheckID() = False Then
                            If CreateID() = True Then
                                intMaxID = 1
                            Else
                                intMaxID = -1
                                MsgBox("创建[" + Me.IdName + "]的Id记录失败!", MsgBoxStyle.Exclamation, "出错了")
                            End If
                        Else
                            intMaxID = -1
                            MsgBox("获取[" + Me.IdName + "]的Id记录失败!", MsgBoxStyle.Exclamation, "出错了")
                        End If
                    End If
                Case DataProvider.ODBC
                    Dim arrPs As System.Data.Odbc.OdbcParameter() = New System.Data.Odbc.OdbcParameter() { _
                      New System.Data.Odbc.OdbcParameter("@IdName", System.Data.Odbc.OdbcType.VarChar, 60), _
                      New System.Data.Odbc.OdbcParameter("@YYYY", System.Data.Odbc.OdbcType.Int, 4), _
                      New System.Data.Odbc.OdbcParameter("@MM", System.Data.Odbc.OdbcType.Int, 4), _
                      New System.Data.Odbc.OdbcParameter("@DD", System.Data.Odbc.OdbcType.Int, 4) _
                      }
                    With arrPs(0)
                        .Value = Me.IdName
                    End With
                    With arrPs(1)
                        .Value = Me.YYYY
                    End With
                    With arrPs(2)
                        .Value = Me.MM
                    End With
                    With arrPs(3)
                        .Value = Me.DD
                    End With
                    objTmp = Me.YtData.ExecuteScalar(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.Odbc.OdbcTransaction), arrPs)
                    ' Same read, reserve and create sequence as the SqlClient branch, with ODBC
                    ' parameters bound to ? markers by position.
                    If Not objTmp Is Nothing AndAlso IsNumeric(objTmp) Then
                        intID = objTmp
                        If UpdateMaxID(intID) = True Then
                            intMaxID = intID
                        End If
                    Else
                        If CheckID() = False Then
                            If CreateID() = True Then
                                intMaxID = 1
                            Else
                                intMaxID = -1
                                MsgBox("创建[" + Me.IdName + "]的Id记录失败!", MsgBoxStyle.Exclamation, "出错了")
                            End If
                        Else
                            intMaxID = -1
                            MsgBox("获取[" + Me.IdName + "]的Id记录失败!", MsgBoxStyle.Exclamation, "出错了")
                        End If
                    End If
            End Select

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        ' Either a reserved number of at least 1, or -1. GetNewID treats anything not above zero
        ' as failure.
        Return intMaxID
    End Function
    ''' <summary>
    ''' Reserves a number through GetMaxID and formats it by IdType. It returns Nothing when
    ''' GetMaxID gives -1 or when IdType matches none of the six cases. Every successful call
    ''' consumes a number from the table, even if the caller then throws the string away, so gaps
    ''' appear in the sequence.
    ''' </summary>
    Public Function GetNewID() As String
        Dim strNewID As String = Nothing
        Dim intID As Integer = 0
        Try
            intID = GetMaxID()
            If intID > 0 Then
                Select Case Me.IdType
                    Case IdTypeEnum.NumOnly
                        ' Number only. With IdNumberLenght 4, number 7 gives 0007.
                        strNewID = Me.FillZero(intID)
                    Case IdTypeEnum.DateNum
                        ' The year is written as CStr produces it, while month and day are padded
                        ' to two digits. With MM 3, DD 5, length 4 and number 7, the result is the
                        ' year digits followed by 0305 and then 0007.
                        strNewID = CStr(Me.YYYY) + Me.MM.ToString.PadLeft(2, "0"c) + Me.DD.ToString.PadLeft(2, "0"c) + Me.FillZero(intID)
                    Case IdTypeEnum.PrefixDataNum
                        ' Prefix, then the date block, then the number. Prefix PO, MM 3, DD 5,
                        ' length 3 and number 12 give PO, the year digits, 0305 and 012, joined
                        ' with no separators.
                        strNewID = Me.IdPrefix + CStr(Me.YYYY) + Me.MM.ToString.PadLeft(2, "0"c) + Me.DD.ToString.PadLeft(2, "0"c) + Me.FillZero(intID)
                    Case IdTypeEnum.PrefixNum
                        ' No date part. Prefix INV, length 5 and number 42 give INV00042. The
                        ' counter row for this type is keyed by name only, so numbering runs on
                        ' across dates.
                        strNewID = Me.IdPrefix + Me.FillZero(intID)
                    Case IdTypeEnum.PrefixStaDateNum
                        ' The station code sits between the date block and the padded number. With
                        ' station S1, MM 3, DD 5 and number 7 at length 4, the result is the
                        ' prefix, the year, 0305, S1 and 0007.
                        strNewID = Me.IdPrefix + CStr(Me.YYYY) + Me.MM.ToString.PadLeft(2, "0"c) + Me.DD.ToString.PadLeft(2, "0"c) + Me.StationId + Me.FillZero(intID)
                    Case IdTypeEnum.StaDateNum
                        ' Like PrefixStaDateNum without the prefix: the year, the padded month and
                        ' day, the station code, then the padded number.
                        strNewID = CStr(Me.YYYY) + Me.MM.ToString.PadLeft(2, "0"c) + Me.DD.ToString.PadLeft(2, "0"c) + Me.StationId + Me.FillZero(intID)
                End Select

            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        ' Stays Nothing on failure, so callers must check for Nothing instead of expecting an
        ' exception.
        Return strNewID
    End Function
    ''' <summary>
    ''' Same reservation and formatting as the other GetNewID overload, but success comes back as a
    ''' Boolean and the string through strNewID. On failure strNewID is left as the caller passed
    ''' it, not cleared.
    ''' </summary>
    Public Function GetNewID(ByRef strNewID As String) As Boolean
        Dim bolRet As Boolean = False
        Dim intID As Integer = 0
        Try
            intID = GetMaxID()
            If intID > 0 Then
                Select Case Me.IdType
                    Case IdTypeEnum.NumOnly
                        strNewID = Me.FillZero(intID)
                    Case IdTypeEnum.DateNum
                        strNewID = CStr(Me.YYYY) + Me.MM.ToString.PadLeft(2, "0"c) + Me.DD.ToString.PadLeft(2, "0"c) + Me.FillZero(intID)
                    Case IdTypeEnum.PrefixDataNum
                        strNewID = Me.IdPrefix + CStr(Me.YYYY) + Me.MM.ToString.PadLeft(2, "0"c) + Me.DD.ToString.PadLeft(2, "0"c) + Me.FillZero(intID)
                    Case IdTypeEnum.PrefixNum
                        strNewID = Me.IdPrefix + Me.FillZero(intID)
                    Case IdTypeEnum.PrefixStaDateNum
                        strNewID = Me.IdPrefix + CStr(Me.YYYY) + Me.MM.ToString.PadLeft(2, "0"c) + Me.DD.ToString.PadLeft(2, "0"c) + Me.StationId + Me.FillZero(intID)
                    Case IdTypeEnum.StaDateNum
                        strNewID = CStr(Me.YYYY) + Me.MM.ToString.PadLeft(2, "0"c) + Me.DD.ToString.PadLeft(2, "0"c) + Me.StationId + Me.FillZero(intID)
                End Select
                ' Set after the Select even when IdType matched no case. True therefore means a
                ' number was reserved, not that strNewID was assigned.
                bolRet = True

            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        Return bolRet
    End Function
    ''' <summary>
    ''' Reports whether a counter row exists for this name and, for date types, this date, by
    ''' fetching one RecId. GetMaxID uses it to tell a missing row from one that exists but gave no
    ''' number. The result is True whenever the helper returns any object other than Nothing.
    ''' </summary>
    Public Function CheckID() As Boolean
        Dim strSql As New System.Text.StringBuilder
        Dim objTmp As Object = Nothing
        Try
            ' The same TOP 1 form is built for every DataType, with only the placeholder style and
            ' the date filter varying.
            If Me.ProviderType = DataProvider.OleDB OrElse Me.ProviderType = DataProvider.ODBC Then
                If Me.IsDateId = True Then
                    strSql.Append("SELECT TOP 1 RecId FROM IdTable WHERE IdName=? AND YYYY=? AND MM=? AND DD=? ")
                Else
                    strSql.Append("SELECT TOP 1 RecId FROM IdTable WHERE IdName=? ")
                End If
            Else
                If Me.IsDateId = True Then
                    strSql.Append("SELECT TOP 1 RecId FROM IdTable WHERE IdName=@IdName AND YYYY=@YYYY AND MM=@MM AND DD=@DD ")
                Else
                    strSql.Append("SELECT TOP 1 RecId FROM IdTable WHERE IdName=@IdName ")
                End If
            End If

            ' Four parameters are always built in the order IdName, YYYY, MM, DD. For non-date
            ' types the SQL refers only to IdName.
            Select Case Me.ProviderType
                Case DataProvider.SqlClient
                    Dim arrPs As System.Data.SqlClient.SqlParameter() = New System.Data.SqlClient.SqlParameter() { _
                        New System.Data.SqlClient.SqlParameter("@IdName", System.Data.SqlDbType.VarChar, 60), _
                        New System.Data.SqlClient.SqlParameter("@YYYY", System.Data.SqlDbType.Int, 4), _
                        New System.Data.SqlClient.SqlParameter("@MM", System.Data.SqlDbType.Int, 4), _
                        New System.Data.SqlClient.SqlParameter("@DD", System.Data.SqlDbType.Int, 4) _
                        }
                    With arrPs(0)
                        .Value = Me.IdName
                    End With
                    With arrPs(1)
                        .Value = Me.YYYY
                    End With
                    With arrPs(2)
                        .Value = Me.MM
                    End With
                    With arrPs(3)
                        .Value = Me.DD
                    End With
                    objTmp = Me.YtData.ExecuteScalar(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.SqlClient.SqlTransaction), arrPs)
                Case DataProvider.OleDB
                    Dim arrPs As System.Data.OleDb.OleDbParameter() = New System.Data.OleDb.OleDbParameter() { _
                         New System.Data.OleDb.OleDbParameter("@IdName", System.Data.OleDb.OleDbType.VarChar, 60), _
                         New System.Data.OleDb.OleDbParameter("@YYYY", System.Data.OleDb.OleDbType.Integer, 4), _
                         New System.Data.OleDb.OleDbParameter("@MM", System.Data.OleDb.OleDbType.Integer, 4), _
                         New System.Data.OleDb.OleDbParameter("@DD", System.Data.OleDb.OleDbType.Integer, 4) _
                         }
                    With arrPs(0)
                        .Value = Me.IdName
                    End With
                    With arrPs(1)
                        .Value = Me.YYYY
                    End With
                    With arrPs(2)
                        .Value = Me.MM
                    End With
                    With arrPs(3)
                        .Value = Me.DD
                    End With
                    objTmp = Me.YtData.ExecuteScalar(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.OleDb.OleDbTransaction), arrPs)
                Case DataProvider.SQLite
                    Dim arrPs As System.Data.SQLite.SQLiteParameter() = New System.Data.SQLite.SQLiteParameter() { _
                         New System.Data.SQLite.SQLiteParameter("@IdName", System.Data.DbType.String, 60), _
                         New System.Data.SQLite.SQLiteParameter("@YYYY", System.Data.DbType.Int32, 4), _
                         New System.Data.SQLite.SQLiteParameter("@MM", System.Data.DbType.Int32, 4), _
                         New System.Data.SQLite.SQLiteParameter("@DD", System.Data.DbType.Int32, 4) _
                         }
                    With arrPs(0)
                        .Value = Me.IdName
                    End With
                    With arrPs(1)
                        .Value = Me.YYYY
                    End With
                    With arrPs(2)
                        .Value = Me.MM
                    End With
                    With arrPs(3)
                        .Value = Me.DD
                    End With
                    objTmp = Me.YtData.ExecuteScalar(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.SQLite.SQLiteTransaction), arrPs)
                Case DataProvider.Oracle
                    Dim arrPs As System.Data.OracleClient.OracleParameter() = New System.Data.OracleClient.OracleParameter() { _
                         New System.Data.OracleClient.OracleParameter("@IdName", System.Data.OracleClient.OracleType.VarChar, 60), _
                         New System.Data.OracleClient.OracleParameter("@YYYY", System.Data.OracleClient.OracleType.Int32, 4), _
                         New System.Data.OracleClient.OracleParameter("@MM", System.Data.OracleClient.OracleType.Int32, 4), _
                         New System.Data.OracleClient.OracleParameter("@DD", System.Data.OracleClient.OracleType.Int32, 4) _
                         }
                    With arrPs(0)
                        .Value = Me.IdName
                    End With
                    With arrPs(1)
                        .Value = Me.YYYY
                    End With
                    With arrPs(2)
                        .Value = Me.MM
                    End With
                    With arrPs(3)
                        .Value = Me.DD
                    End With
                    objTmp = Me.YtData.ExecuteScalar(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.OracleClient.OracleTransaction), arrPs)
                Case DataProvider.ODBC
                    Dim arrPs As System.Data.Odbc.OdbcParameter() = New System.Data.Odbc.OdbcParameter() { _
                         New System.Data.Odbc.OdbcParameter("@IdName", System.Data.Odbc.OdbcType.VarChar, 60), _
                         New System.Data.Odbc.OdbcParameter("@YYYY", System.Data.Odbc.OdbcType.Int, 4), _
                         New System.Data.Odbc.OdbcParameter("@MM", System.Data.Odbc.OdbcType.Int, 4), _
                         New System.Data.Odbc.OdbcParameter("@DD", System.Data.Odbc.OdbcType.Int, 4) _
                         }
                    With arrPs(0)
                        .Value = Me.IdName
                    End With
                    With arrPs(1)
                        .Value = Me.YYYY
                    End With
                    With arrPs(2)
                        .Value = Me.MM
                    End With
                    With arrPs(3)
                        .Value = Me.DD
                    End With
                    objTmp = Me.YtData.ExecuteScalar(strSql.ToString, CommandType.Text, CType(Nothing, System.Data.Odbc.OdbcTransaction), arrPs)
            End Select

        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try
        ' Nothing means no row was found. Any returned object, whatever its value, counts as an
        ' existing row.
        Return IIf(objTmp Is Nothing, False, True)
    End Function
    ''' <summary>
    ''' Left-pads the number with zeros to IdNumberLenght and never truncates. With length 4, 7
    ''' gives 0007, while 12345 is returned whole as 12345, so an ID grows longer once the counter
    ''' outgrows the width.
    ''' </summary>
    Private Function FillZero(ByVal intID As Integer) As String
        Dim strID As String = intID.ToString
        ' Zero or negative when the digits already fill the width or exceed it, and also when the
        ' width is zero. In all these cases the plain digits are returned.
        Dim intCount As Integer = Me.IdNumberLenght - strID.Length
        If intCount > 0 Then
            strID = strID.PadLeft(Me.IdNumberLenght, "0"c)
        End If
        Return strID
    End Function
End Class
