''' <summary>
''' Holds a template type's id, name and note; FrmTempletTypeEdit fills it for the DAL's Insert and
''' Update calls.
''' </summary>
Public Class TempletType
    Public Property TypeId As Integer
    Public Property TypeName As String
    Public Property Note As String

    Public Property IsNew As Boolean = False
    Public Property IsSelect As Boolean = False
End Class
