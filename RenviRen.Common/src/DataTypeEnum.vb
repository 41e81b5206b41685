''' <summary>
''' 数据库类型列表
''' </summary>
Public Enum DataTypeEnum
    ''' <summary>
    ''' MicroSoft Office Access数据库
    ''' </summary>
    Access = 0
    ''' <summary>
    ''' SQLite数据库
    ''' </summary>
    SQLite = 1
    ''' <summary>
    ''' Oracle数据库
    ''' </summary>
    Oracle = 2
    ''' <summary>
    ''' MySQL数据库
    ''' </summary>
    MySQL = 3
    ''' <summary>
    ''' Microsoft SQL Server2000数据库
    ''' </summary>
    SQLServer2000 = 8
    ''' <summary>
    ''' Microsoft SQL Server2005数据库
    ''' </summary>
    SQLServer2005 = 9
    ''' <summary>
    ''' Microsoft SQL Server2008数据库
    ''' </summary>
    SQLServer2008 = 10
End Enum

''' <summary>
''' 数据库连接通道
''' </summary>
Public Enum DataProvider
    ''' <summary>
    ''' No explicit values, so members number 0 to 4 in declaration order: SqlClient is 0 and ODBC
    ''' is 4. Reordering or inserting a member changes any stored number, such as
    ''' ServerDataInfo.ProviderType.
    ''' </summary>
    SqlClient
    OleDB
    Oracle
    SQLite
    ODBC
End Enum

''' <summary>
''' 通讯协议枚举
''' </summary>
Public Enum CommProtocolEnum
    ''' <summary>
    ''' Implicit values 0 to 6 in this order; inserting a member shifts every later value.
    ''' </summary>
    dbnmpntw
    dbmsrpcn
    dbmsadsn
    dbmsgnet
    dbmslpcn
    dbmsspxn
    dbmssocn
End Enum

''' <summary>
''' 数据库地址信息
''' </summary>
Public Structure ServerDataInfo
    ''' <summary>
    ''' 连接字符串
    ''' </summary>
    Dim ConnectString As String
    ''' <summary>
    ''' 数据库类型
    ''' </summary>
    Dim DataType As DataTypeEnum
    ''' <summary>
    ''' 数据库供应程序
    ''' </summary>
    Dim ProviderType As DataProvider
End Structure
