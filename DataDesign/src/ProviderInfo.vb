''' <summary>
''' Holds a provider record's id, name and note, with IsNew and IsSelect defaulting to False.
''' </summary>
Public Class ProviderInfo
    Public Property RecordId As Integer
    Public Property ProviderName As String
    Public Property Note As String

    Public Property IsNew As Boolean = False
    Public Property IsSelect As Boolean = False
End Class
