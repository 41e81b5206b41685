''' <summary>
''' Describes a data type. It holds flags for which column options it permits (key, index, identity,
''' null, unique, length, decimals). It also holds default, maximum and minimum values for Len,
''' DecLen and PLen, a default value and a note, with IsNew and IsSelect defaulting to False.
''' </summary>
Public Class DataType
    Public Property RecordId As Integer
    Public Property TypeName As String
    Public Property AllowKey As Boolean
    Public Property AllowIndex As Boolean
    Public Property AllowIdentity As Boolean
    Public Property AllowNull As Boolean
    Public Property AllowUnIQue As Boolean
    Public Property D_Len As Integer
    Public Property D_DecLen As Integer
    Public Property D_PLen As Integer
    Public Property D_Value As String
    Public Property AllowLen As Boolean
    Public Property AllowDec As Boolean
    Public Property Max_Len As Integer
    Public Property Max_DecLen As Integer
    Public Property Max_Plen As Integer
    Public Property Min_Len As Integer
    Public Property Min_DecLen As Integer
    Public Property Min_Plen As Integer
    Public Property Note As String
    Public Property IsNew As Boolean = False
    Public Property IsSelect As Boolean = False
End Class
