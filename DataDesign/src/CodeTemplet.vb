''' <summary>
''' Holds a template record's id, name, file, type id and IsNew flag.
''' </summary>
Public Class CodeTemplet
    Public Property RecordId As Integer
    Public Property TempletName As String
    Public Property TempletFile As String
    Public Property TypeId As Integer
    Public Property IsNew As Boolean
End Class
