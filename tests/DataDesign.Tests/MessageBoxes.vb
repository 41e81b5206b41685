Imports System.Reflection
Imports System.Windows.Forms

''' <summary>
''' Answers every message box that the code under test shows (first button, or the last one when
''' Agree is False) and keeps their texts. Mono's WinForms shows them as MessageBox+MessageBoxForm.
''' </summary>
Friend NotInheritable Class MessageBoxes
    Implements IDisposable

    Friend ReadOnly Texts As New List(Of String)
    Friend Agree As Boolean = True
    Private WithEvents Pump As New Timer With {.Interval = 50, .Enabled = True}

    Private Sub Pump_Tick(sender As Object, e As EventArgs) Handles Pump.Tick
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

    Public Sub Dispose() Implements IDisposable.Dispose
        Pump.Dispose()
    End Sub

End Class
