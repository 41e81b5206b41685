' Holds the settings for reaching a SQL Server or Access database and turns them into a connection
' string. GetConnectString uses the OleDb builder when DataType is Access and the SqlClient
' builder for every other DataType, supplying default user names when UserID is empty. The
' TestSQLConnection overloads try to open a SqlConnection with that string or with one they are
' given, and report the outcome as an integer code. GetSQLServer lists the SQL Server instances
' that answer on the network.
Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Data.SqlClient

''' <summary>
''' 连接server的信息
''' </summary>
''' <remarks></remarks>
Public Class ServerInfo
    ''' <summary>
    ''' Defaults are SQL Server 2000, the dbmssocn protocol, no port, SQL login, pooling on and
    ''' application name "RenviRen".
    ''' </summary>
    Private _DataType As DataTypeEnum = DataTypeEnum.SQLServer2000
    Private _ServerName As String = ""
    Private _UserID As String = ""
    Private _UserPWD As String = ""
    Private _DatabaseName As String = ""
    Private _CommProtocol As CommProtocolEnum = CommProtocolEnum.dbmssocn
    ''' <summary>
    ''' 0 means no port, so Data Source is then the bare server name.
    ''' </summary>
    Private _TcpPort As Integer = 0
    ''' <summary>
    ''' 访问数据库需要的权限信息文件
    ''' </summary>
    ''' <remarks></remarks>
    Private _MdwFile As String = ""
    ''' <summary>
    ''' 是否使用windows安全认证
    ''' </summary>
    ''' <remarks></remarks>
    Private _SecurityMode As Boolean = False

    ''' <summary>
    ''' 当前使用这个程序的名称
    ''' </summary>
    ''' <remarks></remarks>
    Private _ApplicationName As String = "RenviRen"

    ''' <summary>
    ''' 是否使用连接池
    ''' </summary>
    ''' <remarks></remarks>
    Private _UseConnectPool As Boolean = True

    ''' <summary>
    ''' Access selects the OleDb branch of GetConnectString; any other value selects SqlClient, and
    ''' each of the three SQL Server values also sets the matching type system version.
    ''' </summary>
    Public Property DataType() As DataTypeEnum
        Set(ByVal value As DataTypeEnum)
            _DataType = value
        End Set
        Get
            Return _DataType
        End Get
    End Property

    ''' <summary>
    ''' 服务器名称
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ServerName() As String
        Get
            Return _ServerName
        End Get
        Set(ByVal value As String)
            _ServerName = value
        End Set
    End Property

    ''' <summary>
    ''' 连接的username
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UserID() As String
        Get
            Return _UserID
        End Get
        Set(ByVal value As String)
            _UserID = value
        End Set
    End Property

    ''' <summary>
    ''' 连接的密码
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UserPWD() As String
        Get
            Return _UserPWD
        End Get
        Set(ByVal value As String)
            _UserPWD = value
        End Set
    End Property

    ''' <summary>
    ''' 打开数据库名称
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property DatabaseName() As String
        Get
            Return _DatabaseName
        End Get
        Set(ByVal value As String)
            _DatabaseName = value
        End Set
    End Property

    Public Property CommProtocol() As CommProtocolEnum
        Get
            Return _CommProtocol
        End Get
        Set(ByVal value As CommProtocolEnum)
            _CommProtocol = value
        End Set
    End Property

    Public Property TcpPort() As Integer
        Get
            Return _TcpPort
        End Get
        Set(ByVal value As Integer)
            _TcpPort = value
        End Set
    End Property

    ''' <summary>
    ''' 访问数据库需要的权限信息文件
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property MdwFile() As String
        Get
            Return _MdwFile
        End Get
        Set(ByVal value As String)
            _MdwFile = value
        End Set
    End Property

    ''' <summary>
    ''' 是否使用windows安全认证
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property SecurityMode() As Boolean
        Get
            Return _SecurityMode
        End Get
        Set(ByVal value As Boolean)
            _SecurityMode = value
        End Set
    End Property

    ''' <summary>
    ''' 当前使用这个程序的名称
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ApplicationName() As String
        Get
            Return _ApplicationName
        End Get
        Set(ByVal value As String)
            _ApplicationName = value
        End Set
    End Property

    ''' <summary>
    ''' 使用数据库连接池，默认使用，如果设置 Pooling=false ，这设置缓冲池无效
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property UseConnectPool() As Boolean
        Get
            Return _UseConnectPool
        End Get
        Set(ByVal value As Boolean)
            _UseConnectPool = value
        End Set
    End Property

    ''' <summary>
    ''' 获取数据库连接字符串
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetConnectString() As String
        Dim strConnectString As String = Nothing
        Dim sqlStrConnectBuilder As SqlConnectionStringBuilder = Nothing
        Dim oleStrConnectBuilder As OleDbConnectionStringBuilder = Nothing


        Try

            ' Without a database name, Exit Try jumps straight to Return, so the method gives
            ' Nothing for both Access and SQL Server settings.
            If DatabaseName Is Nothing OrElse DatabaseName.Length < 1 Then Exit Try

            If DataType = DataTypeEnum.Access Then
                oleStrConnectBuilder = New OleDbConnectionStringBuilder
                oleStrConnectBuilder.Clear()
                oleStrConnectBuilder.Add("Provider", "Microsoft.Jet.OLEDB.4.0")
                ' For Access, DatabaseName holds the database file path and ServerName is not
                ' used.
                oleStrConnectBuilder.Add("Data Source", DatabaseName)
                ' The workgroup information file is added only when one is set.
                If MdwFile <> "" Then
                    oleStrConnectBuilder.Add("Jet OLEDB:System Database", MdwFile)
                End If
                ' An empty UserID falls back to the Admin account; the password is always added,
                ' even when it is empty.
                If UserID = "" Then
                    oleStrConnectBuilder.Add("User ID", "Admin")
                Else
                    oleStrConnectBuilder.Add("User ID", UserID)
                End If
                oleStrConnectBuilder.Add("Password", UserPWD)
                strConnectString = oleStrConnectBuilder.ConnectionString
            Else
                sqlStrConnectBuilder = New SqlConnectionStringBuilder
                sqlStrConnectBuilder.Clear()
                Select Case DataType
                    Case DataTypeEnum.SQLServer2000
                        sqlStrConnectBuilder.TypeSystemVersion = "SQL Server 2000"
                    Case DataTypeEnum.SQLServer2005
                        sqlStrConnectBuilder.TypeSystemVersion = "SQL Server 2005"
                    Case DataTypeEnum.SQLServer2008
                        sqlStrConnectBuilder.TypeSystemVersion = "SQL Server 2008"
                End Select


                '只使用Persist Security Info，返回的就不会包含密码了，防止密码外泄
                sqlStrConnectBuilder.Add("Persist Security Info", False)
                ' With Windows authentication, UserID and UserPWD are left out of the string
                ' altogether.
                If SecurityMode Then
                    sqlStrConnectBuilder.Add("Integrated Security", True)
                Else
                    sqlStrConnectBuilder.Add("Integrated Security", False)

                    ' An empty UserID falls back to sa for SQL Server authentication.
                    If UserID = "" Then
                        sqlStrConnectBuilder.Add("User ID", "sa")
                    Else
                        sqlStrConnectBuilder.Add("User ID", UserID)
                    End If

                    sqlStrConnectBuilder.Add("Password", UserPWD)
                End If

                ' Worked example: ServerName " db1 " with TcpPort 1433 gives Data Source
                ' "tcp:db1,1433", an empty ServerName gives "tcp:(local),1433", and TcpPort 0
                ' gives just "db1".
                If TcpPort > 0 Then
                    If ServerName = "" Then
                        sqlStrConnectBuilder.Add("Data Source", "tcp:(local)," & TcpPort.ToString)
                    Else
                        sqlStrConnectBuilder.Add("Data Source", "tcp:" & ServerName.Trim & "," & TcpPort.ToString)
                    End If
                Else
                    ' ServerName must not be Nothing here because Trim is called on it; the
                    ' default "" passes.
                    sqlStrConnectBuilder.Add("Data Source", ServerName.Trim)
                End If
                sqlStrConnectBuilder.Add("Initial Catalog", DatabaseName)

                ' An empty ApplicationName leaves the builder's own default application name in
                ' place.
                If Not (ApplicationName Is Nothing) AndAlso ApplicationName.Length > 0 Then
                    sqlStrConnectBuilder.ApplicationName = ApplicationName
                End If

                ' Only False changes the string, by adding Pooling=False; True keeps the builder's
                ' default of pooling on.
                If Not UseConnectPool Then
                    sqlStrConnectBuilder.Pooling = False
                End If

                strConnectString = sqlStrConnectBuilder.ConnectionString
            End If
        Catch ex As Exception
            Throw New Exception(ex.Message, ex)
        End Try

        Return strConnectString
    End Function

    ''' <summary>
    ''' 测试网络连接通不通
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function TestSQLConnection() As Integer
        ' Codes: 1 when the connection opens, -1 for InvalidOperationException, for example when
        ' GetConnectString returned Nothing, and -2 for SqlException; any other exception,
        ' including one raised while building the SqlConnection outside the Try, reaches the
        ' caller.
        Dim intRes As Integer = 1

        ' The Using block closes the test connection straight away, so a successful test leaves
        ' nothing open.
        Using conn As New SqlConnection(GetConnectString())
            Try
                conn.Open()
            Catch ResultException As InvalidOperationException
                intRes = -1
            Catch ResultException2 As SqlException
                intRes = -2
            End Try
        End Using

        Return intRes

    End Function

    Public Function TestSQLConnection(ByVal strConnectString As String) As Integer
        ' Success gives 0 here but 1 in the parameterless overload; the negative codes mean the
        ' same in both.
        Dim intRes As Integer = 0

        Using conn As New SqlConnection(strConnectString)
            Try
                conn.Open()
            Catch ResultException As InvalidOperationException
                intRes = -1
            Catch ResultException2 As SqlException
                intRes = -2
            End Try
        End Using

        Return intRes

    End Function

    Public Function GetSQLServer() As ArrayList
        Dim ServerList As ArrayList = New ArrayList
        Dim sqlDataSource As SqlDataSourceEnumerator = Nothing
        Dim datatabe As DataTable = Nothing
        Dim serverNameItems As String = ""

        Try
            ' The enumerator collects the instances that answer a network query, so the list
            ' depends on which servers reply and may be empty.
            sqlDataSource = SqlDataSourceEnumerator.Instance
            datatabe = sqlDataSource.GetDataSources()
            For Each row As DataRow In datatabe.Rows
                ' A DBNull or blank InstanceName becomes "" and is listed as the server name
                ' alone; otherwise the entry is server\instance, so ServerName HOST with
                ' InstanceName INST1 gives "HOST\INST1".
                If row("InstanceName") IsNot Nothing AndAlso row("InstanceName").ToString.Trim.Length > 0 Then
                    serverNameItems = row("ServerName") & "\" & row("InstanceName").ToString.Trim
                Else : serverNameItems = row("ServerName")
                End If
                ServerList.Add(serverNameItems)
            Next
        Catch ex As Exception
            ' Errors show a message box instead of propagating, and the servers gathered before
            ' the error are still returned.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, "出错了")
        Finally
            If datatabe IsNot Nothing Then
                datatabe.Dispose()
            End If
        End Try

        Return ServerList

    End Function
End Class
