Imports System.Data.SQLite
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Data.Sql


''' <summary>
''' 索引类型枚举
''' </summary>
Public Enum IdTypeEnum
    ''' <summary>纯数字</summary>
    NumOnly
    ''' <summary>日期+数字</summary>
    DateNum
    ''' <summary>前缀+日期+数字</summary>
    PrefixDataNum
    ''' <summary>站号+日期+数字</summary>
    StaDateNum
    ''' <summary>前缀+站号+日期+数字</summary>
    PrefixStaDateNum
    ''' <summary>前缀+数字</summary>
    PrefixNum
End Enum

''' <summary>
''' 索引信息结构
''' </summary>
Public Structure IdInfo
    ''' <summary>记录ID</summary>
    Dim RecID As Integer
    ''' <summary>索引名称</summary>
    Dim IdName As String
    ''' <summary>索引类型</summary>
    Dim IdType As IdTypeEnum
    ''' <summary>最大编号</summary>
    Dim MaxId As Integer
    ''' <summary>年</summary>
    Dim YYYY As Integer
    ''' <summary>月</summary>
    Dim MM As Integer
    ''' <summary>日</summary>
    Dim DD As Integer
    ''' <summary>更新时间</summary>
    Dim LastTime As Date
    ''' <summary>站号</summary>
    Dim StationId As String
    ''' <summary>是否公用</summary>
    Dim IsPublic As Boolean
End Structure
