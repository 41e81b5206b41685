' Defines four plain data holders: a parameter with name, value and description; a table type with
' id, name and note; and a table with id, name, description, type id, type name and note. They
' carry only IsNew, or IsNew and IsSelect, flags.
Namespace Model
Public Class SysParamater
    Public Property ParamaterId As Integer
    Public Property ParamaterName As String
    Public Property ParamaterValue As String
    Public Property ParamaterDesc As String
End Class

Public Class TableType
    ''' <summary>
    ''' TableType keeps its values in private backing fields behind accessors that store and return
    ''' them unchanged, with no checks.
    ''' </summary>
    Private _TypeId As Integer
    Private _TypeName As String
    Private _Note As String
    Public Property IsNew As Boolean = False

    Public Property TypeID As Integer
        Get
            Return _TypeId
        End Get
        Set(value As Integer)
            _TypeId = value
        End Set
    End Property

    Public Property TypeName As String
        Get
            Return _TypeName
        End Get
        Set(value As String)
            _TypeName = value
        End Set
    End Property

    Public Property Note As String
        Get
            Return _Note
        End Get
        Set(value As String)
            _Note = value
        End Set
    End Property

End Class

Public Class TableInfo
    Public Property TableID As Integer
    Public Property TableName As String
    Public Property TableDesc As String
    Public Property TypeID As Integer
    Public Property TypeName As String
    Public Property Note As String

    Public Property IsNew As Boolean = False
    Public Property IsSelect As Boolean = False
End Class

End Namespace
