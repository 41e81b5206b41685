''' <summary>
''' Pairs a LangueId and DataTypeId with LangueType and ProviderType strings and a ProviderId, plus
''' IsNew and IsSelect flags.
''' </summary>
Public Class DataTypeList
    Public Property RecordId As Integer
    Public Property LangueId As Integer
    Public Property DataTypeId As Integer
    Public Property LangueType As String
    Public Property ProviderType As String
    Public Property ProviderId As Integer
    Public Property IsNew As Boolean = False
    Public Property IsSelect As Boolean = False
End Class
