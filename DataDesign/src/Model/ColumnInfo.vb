' Holds one column's definition: name, data type and lengths, identity seed and step, key, index
' and unique flags, foreign table and column as integer ids, default value and nullability, plus
' IsNew and IsSelect flags.
Namespace Model
Public Class ColumnInfo
    Public Property ColumnId As Integer
    Public Property ColumnName As String
    Public Property ColumnDesc As String
    Public Property DataType As String
    Public Property DataTypeName As String
    Public Property DataLen As Integer
    Public Property DataPLen As Integer
    Public Property DataDecLen As Integer
    Public Property IsIdentity As Boolean
    Public Property IdStart As Integer
    Public Property StepLen As Integer
    Public Property IsKey As Boolean
    Public Property IsFKey As Boolean
    Public Property ForeignColumn As Integer
    Public Property ForeignTable As Integer
    Public Property TableId As Integer
    Public Property IsIndex As Boolean
    Public Property IsUnIQue As Boolean
    Public Property DefaultValue As String
    Public Property AllowNull As Boolean
    Public Property Note As String

    Private _TableInfo As TableInfo
    ''' <summary>
    ''' Creates its instance on first read and has no setter, so it never returns Nothing and
    ''' callers fill the returned object in place.
    ''' </summary>
    Public ReadOnly Property TableInfo As TableInfo
        Get
            If _TableInfo Is Nothing Then
                _TableInfo = New TableInfo
            End If
            Return _TableInfo
        End Get
    End Property

    Public Property IsNew As Boolean = False
    Public Property IsSelect As Boolean = False
End Class
End Namespace
