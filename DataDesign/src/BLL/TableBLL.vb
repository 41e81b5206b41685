' Declares the TableBLL class in the BLL namespace; it has no members.
Namespace BLL

    Public Class TableBLL

    End Class

End Namespace
