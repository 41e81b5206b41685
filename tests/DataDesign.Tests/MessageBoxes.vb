Imports System.IO
Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Runs an action on each tick of a timer while the code under test shows a modal window; not
''' re-entered. Every window a test answers is answered through one of these.
''' </summary>
Friend Class Ticker
    Implements IDisposable

    Private ReadOnly Act As Action
    Private Busy As Boolean
    Private WithEvents Pump As New Timer With {.Interval = 50, .Enabled = True}

    Friend Sub New(Optional a As Action = Nothing)
        Act = a
    End Sub

    Protected Overridable Sub Tick()
        Act()
    End Sub

    Private Sub Pump_Tick(sender As Object, e As EventArgs) Handles Pump.Tick
        If Busy Then Exit Sub
        Busy = True
        Try
            Tick()
        Finally
            Busy = False
        End Try
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Pump.Dispose()
    End Sub

    ''' <summary>
    ''' Answers a file dialog with a path once it is open (Mono's dialog keeps its window in private
    ''' fields); a folder alone keeps the file name that the program proposes
    ''' </summary>
    Friend Shared Function AnswerFile(dlg As FileDialog, strFile As String) As Ticker
        Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
        ' Mono's dialog otherwise opens on ~/Desktop and reports it missing on a machine without one.
        dlg.InitialDirectory = Path.GetDirectoryName(strFile)
        Return New Ticker(Sub()
                              Dim frm As Form = CType(GetType(FileDialog).GetField("form", flags).GetValue(dlg), Form)
                              If frm Is Nothing OrElse Not frm.Visible Then Exit Sub
                              If Path.GetFileName(strFile) <> "" Then CType(GetType(FileDialog).GetField("fileNameComboBox", flags).GetValue(dlg), ComboBox).Text = strFile
                              CType(GetType(FileDialog).GetField("openSaveButton", flags).GetValue(dlg), Button).PerformClick()
                          End Sub)
    End Function

End Class

''' <summary>
''' Answers every message box that the code under test shows (first button, or the last one when
''' Agree is False) and keeps their texts. Mono's WinForms shows them as MessageBox+MessageBoxForm.
''' </summary>
Friend NotInheritable Class MessageBoxes
    Inherits Ticker

    Friend ReadOnly Texts As New List(Of String)
    Friend Agree As Boolean = True

    Protected Overrides Sub Tick()
        For Each frm As Form In Application.OpenForms.Cast(Of Form)().ToList()
            If frm.GetType().Name <> "MessageBoxForm" OrElse Not frm.Visible Then Continue For
            Dim flags As BindingFlags = BindingFlags.NonPublic Or BindingFlags.Instance
            Texts.Add(CStr(frm.GetType().GetField("msgbox_text", flags).GetValue(frm)))
            Dim buttons() As Button = CType(frm.GetType().GetField("buttons", flags).GetValue(frm), Button())
            buttons = buttons.Where(Function(b) b IsNot Nothing).ToArray()
            If Agree Then buttons.First().PerformClick() Else buttons.Last().PerformClick()
        Next
    End Sub

    Friend ReadOnly Property All As String
        Get
            Return String.Join(" | ", Texts)
        End Get
    End Property

End Class
