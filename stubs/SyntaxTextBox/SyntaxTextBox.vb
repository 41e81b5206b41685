' Stand-in for the Kevin.SyntaxTextBox control, which no package registry serves: a RichTextBox
' that colours the words listed in a syntax-colour XML file. File format (vb.xml):
'   <Syntax><Words Color="Blue">Dim As If Then ...</Words><Comment Color="Green">'</Comment></Syntax>
' Each Words element lists words split by white space; Comment names the text that starts a
' comment running to the end of the line.
Imports System.Drawing
Imports System.IO
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports System.Xml

Namespace Kevin.SyntaxTextBox

    Public Class SyntaxTextBox
        Inherits RichTextBox

        Private _ConfigFile As String = ""
        Private ReadOnly _Words As New Dictionary(Of String, Color)(StringComparer.OrdinalIgnoreCase)
        Private _Comment As String = ""
        Private _CommentColor As Color = Color.Green
        Private _Painting As Boolean

        Public Property CaseSensitive As Boolean
        Public Property FilterAutoComplete As Boolean
        Public Property MaxUndoRedoSteps As Integer

        ''' <summary>语法着色文件；相对路径在程序目录中查找，文件不存在时不着色</summary>
        Public Property ConfigFile As String
            Get
                Return _ConfigFile
            End Get
            Set(value As String)
                _ConfigFile = If(value, "")
                LoadConfig()
                Colorize()
            End Set
        End Property

        Private Sub LoadConfig()
            _Words.Clear()
            _Comment = ""
            Dim strFile As String = _ConfigFile
            If strFile = "" Then Exit Sub
            If Not Path.IsPathRooted(strFile) Then strFile = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, strFile)
            If Not File.Exists(strFile) Then Exit Sub
            Try
                Dim doc As New XmlDocument
                doc.Load(strFile)
                For Each node As XmlElement In doc.DocumentElement.ChildNodes.OfType(Of XmlElement)()
                    Dim clr As Color = Color.FromName(node.GetAttribute("Color"))
                    If node.Name = "Comment" Then
                        _Comment = node.InnerText.Trim
                        _CommentColor = clr
                    Else
                        For Each strWord As String In node.InnerText.Split(New Char() {" "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf}, StringSplitOptions.RemoveEmptyEntries)
                            _Words(strWord) = clr
                        Next
                    End If
                Next
            Catch ex As XmlException
                _Words.Clear()
            End Try
        End Sub

        ''' <summary>Mono raises no TextChanged when RTF is set or loaded, so these colour afterwards</summary>
        Public Shadows Property Rtf As String
            Get
                Return MyBase.Rtf
            End Get
            Set(value As String)
                MyBase.Rtf = value
                Colorize()
            End Set
        End Property

        Public Shadows Sub LoadFile(path As String)
            MyBase.LoadFile(path)
            Colorize()
        End Sub

        Protected Overrides Sub OnTextChanged(e As EventArgs)
            Colorize()
            MyBase.OnTextChanged(e)
        End Sub

        ''' <summary>按配置文件中的关键字为全文着色</summary>
        Private Sub Colorize()
            If _Painting OrElse TextLength = 0 Then Exit Sub
            _Painting = True
            Dim intStart As Integer = SelectionStart, intLength As Integer = SelectionLength
            Try
                Dim strText As String = Text
                SelectAll()
                SelectionColor = ForeColor
                For Each m As Match In Regex.Matches(strText, "\w+")
                    Dim clr As Color
                    If _Words.TryGetValue(m.Value, clr) AndAlso (Not CaseSensitive OrElse _Words.Keys.Contains(m.Value, StringComparer.Ordinal)) Then
                        [Select](m.Index, m.Length)
                        SelectionColor = clr
                    End If
                Next
                If _Comment <> "" Then
                    For Each m As Match In Regex.Matches(strText, Regex.Escape(_Comment) & "[^\n]*")
                        [Select](m.Index, m.Length)
                        SelectionColor = _CommentColor
                    Next
                End If
            Finally
                [Select](intStart, intLength)
                _Painting = False
            End Try
        End Sub

    End Class

End Namespace
