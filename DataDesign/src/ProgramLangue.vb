''' <summary>
''' Holds a language record's id, name and note, plus IsNew and IsSelect flags.
''' </summary>
Public Class ProgramLangue
    Public Property RecordId As Integer
    Public Property LangueName As String
    Public Property Note As String
    Public Property IsNew As Boolean = False
    Public Property IsSelect As Boolean = False
End Class
