' Stand-in for the data-connection dialog library (Microsoft.Data.ConnectionUI), which no package
' registry serves. It keeps only what the program calls: a small dialog that asks for a SQL Server
' (server, port, SQL login) and builds its SqlClient connection string.
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.Drawing
Imports System.Windows.Forms

Namespace Microsoft.Data.ConnectionUI

    ''' <summary>数据源</summary>
    Public Class DataSource
        Public Shared ReadOnly SqlDataSource As New DataSource
    End Class

    ''' <summary>数据提供程序，调用方按引用比较</summary>
    Public Class DataProvider
        Public Shared ReadOnly SqlDataProvider As New DataProvider
        Public Shared ReadOnly OleDBDataProvider As New DataProvider
        Public Shared ReadOnly OdbcDataProvider As New DataProvider
        Public Shared ReadOnly OracleDataProvider As New DataProvider
    End Class

    ''' <summary>SQL Server 连接对话框</summary>
    Public Class DataConnectionDialog
        Inherits Form

        ''' <summary>
        ''' DataSources and the Selected properties are never read in this stub, which always builds
        ''' a SqlClient string; the library's dialog lets the user choose the source and provider
        ''' and builds the string for that choice.
        ''' </summary>
        Public ReadOnly Property DataSources As New List(Of DataSource)
        Public Property SelectedDataSource As DataSource
        Public Property SelectedDataProvider As DataProvider

        Private ReadOnly txtServer As New TextBox With {.Text = "127.0.0.1"}
        Private ReadOnly txtPort As New TextBox
        Private ReadOnly txtUser As New TextBox With {.Text = "sa"}
        Private ReadOnly txtPWD As New TextBox With {.UseSystemPasswordChar = True}

        Public Sub New()
            Text = "连接数据库"
            FormBorderStyle = FormBorderStyle.FixedDialog
            StartPosition = FormStartPosition.CenterParent
            ClientSize = New Size(300, 170)
            Dim intTop As Integer = 10
            For Each item As KeyValuePair(Of String, TextBox) In New Dictionary(Of String, TextBox) From {
                    {"服务器", txtServer}, {"端口", txtPort}, {"用户名", txtUser}, {"密码", txtPWD}}
                Controls.Add(New Label With {.Text = item.Key, .Location = New Point(10, intTop + 3), .AutoSize = True})
                item.Value.SetBounds(80, intTop, 200, 20)
                Controls.Add(item.Value)
                intTop += 28
            Next
            Dim btnOK As New Button With {.Text = "确定", .DialogResult = DialogResult.OK, .Location = New Point(120, intTop + 5)}
            Dim btnCancel As New Button With {.Text = "取消", .DialogResult = DialogResult.Cancel, .Location = New Point(205, intTop + 5)}
            Controls.AddRange(New Control() {btnOK, btnCancel})
            AcceptButton = btnOK
            CancelButton = btnCancel
        End Sub

        ''' <summary>由输入的服务器、端口和登录名生成的 SqlClient 连接字符串</summary>
        Public ReadOnly Property ConnectionString As String
            Get
                Dim builder As New SqlConnectionStringBuilder
                builder.DataSource = If(txtPort.Text.Trim = "", txtServer.Text.Trim, "tcp:" & txtServer.Text.Trim & "," & txtPort.Text.Trim)
                builder.UserID = txtUser.Text.Trim
                builder.Password = txtPWD.Text
                Return builder.ConnectionString
            End Get
        End Property

        Public Overloads Shared Function Show(dialog As DataConnectionDialog) As DialogResult
            Return dialog.ShowDialog()
        End Function

    End Class

End Namespace
