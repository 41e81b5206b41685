' Holds a project's id, name and time, with IsNew and IsSelect flags defaulting to False.
Namespace Model
Public Class ProjectInfo
    Public Property IsNew As Boolean = False
    Public Property ProjectId As Integer
    Public Property ProjectName As String
    Public Property ProjectTime As DateTime
    Public Property IsSelect As Boolean = False
End Class
End Namespace
