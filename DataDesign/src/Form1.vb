' Empty Windows Forms form class with no members or behavior.
Imports System.Windows.Forms
Imports RenviRen.Common
Imports RenviRen.Common.Utils

Public Class Form1

End Class
