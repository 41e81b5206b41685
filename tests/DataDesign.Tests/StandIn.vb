Imports System.IO
Imports DataDesign.DAL
Imports RenviRen.Common

<Assembly: Xunit.CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The SQL Server stand-in that tests/run.sh starts (SQL_PORT, SQL_PWD) with the schema script, and
''' a fresh design database for each test, made by the program's own backup and new-project code.
''' </summary>
Friend Module StandIn

    Friend ReadOnly Port As Integer = CInt(If(Environment.GetEnvironmentVariable("SQL_PORT"), "14333"))
    Friend ReadOnly Password As String = If(Environment.GetEnvironmentVariable("SQL_PWD"), "Test_Pwd1")
    Private Backup As String

    ''' <summary>The connection settings that frmLogin reads, for one database</summary>
    Friend Function Server(strDatabase As String) As ServerInfo
        Return New ServerInfo With {.ServerName = "127.0.0.1", .TcpPort = Port, .UserID = "sa", .UserPWD = Password, .DatabaseName = strDatabase}
    End Function

    ''' <summary>Saves the SQL Server page's settings and points the program at a database, as frmLogin does</summary>
    Friend Sub UseDatabase(strDatabase As String)
        With DataDesign.My.MySettings.Default
            .ServerName = "127.0.0.1"
            .UsePort = True
            .PortId = Port.ToString
            .UserId = "sa"
            .UserPWD = Password
            .LoginMode = False
            .DatabaseName = strDatabase
            .DataType = DataTypeEnum.SQLServer2000
            .ProvidType = DataProvider.SqlClient
            .SqlConnectString = Server(strDatabase).GetConnectString
        End With
        With DataDesign.My.MyProject.Application
            .ServerInfo = Server(strDatabase)
            .ServerDataInfo = New ServerDataInfo With {.ConnectString = Server(strDatabase).GetConnectString,
                .DataType = DataTypeEnum.SQLServer2000, .ProviderType = DataProvider.SqlClient}
        End With
    End Sub

    ''' <summary>A backup of the schema's database, made once by the program's backup code</summary>
    Friend Function BackupFile() As String
        If Backup Is Nothing Then
            UseDatabase("master")
            Backup = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() & ".bak")
            Call New DatabaseDAL(DataDesign.My.MyProject.Application.ServerDataInfo).BackupDatabase("DataDesign", Backup)
        End If
        Return Backup
    End Function

    ''' <summary>A new project database restored from a backup of the schema's database; the program then uses it</summary>
    Friend Function NewProject() As String
        Dim strBackup As String = BackupFile()
        UseDatabase("master")
        Dim strName As String = "T" & Guid.NewGuid().ToString("N").Substring(0, 10)
        Call New DatabaseDAL(DataDesign.My.MyProject.Application.ServerDataInfo).BuildDatabase(strBackup, strName, Path.GetTempPath(), "Project " & strName, "admin")
        UseDatabase(strName)
        Return strName
    End Function

    ''' <summary>The main window on the current project, after what My.Application's startup loads for the operator admin</summary>
    Friend Function OpenMainWindow() As DataDesign.FrmDataDesign
        With DataDesign.My.MyProject.Application
            .CurrentOperator = New DataDesign.Model.OperatorInfo With {.OperatorId = 1, .OperatorName = "admin", .OperatorRight = "|R0"}
            .CurrentProject = New DataDesign.Model.ProjectInfo With {.ProjectId = 1, .ProjectName = "P"}
            .ParametersRefresh("SysParamaters", .MainDS)
            .DataTypeListInit()
        End With
        Dim frm As New DataDesign.FrmDataDesign
        frm.Show()
        Windows.Forms.Application.DoEvents()
        Return frm
    End Function

End Module
