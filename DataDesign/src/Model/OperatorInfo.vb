' Holds an operator's id, name, password and rights string, and reads the first two characters of
' that string as boolean flags.
Namespace Model
Public Class OperatorInfo
    Public Property OperatorId As Integer 'operatorid 
    Public Property OperatorName As String 'operatorname 
    Public Property OperatorPWD As String 'operatorpwd 
    Public Property OperatorRight As String 'operatorright 

    Public ReadOnly Property Right0 As Boolean
        Get
            If OperatorRight Is Nothing OrElse OperatorRight.Length < 1 Then
                Return False
            End If
            ' True only when the first character is "1", so a rights string of "10" gives Right0
            ' True, while Nothing or an empty string gives False.
            Right0 = IIf(OperatorRight.Substring(0, 1) = "1", True, False)
        End Get
    End Property

    Public ReadOnly Property Right1 As Boolean
        Get
            If OperatorRight Is Nothing OrElse OperatorRight.Length < 2 Then
                Return False
            End If
            ' Reads the second character and returns False when the string is shorter than two
            ' characters.
            Right1 = IIf(OperatorRight.Substring(1, 1) = "1", True, False)
        End Get
    End Property

    Private _TableInfo As TableInfo
    Private _DataSet As DataSet
    Public Property IsNew As Boolean = False
    Public Property IsSelect As Boolean = False
    Private _DataTableName As String
End Class
End Namespace
