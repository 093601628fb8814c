''' <summary>
''' Declares the form class, which holds no members or logic here.
''' </summary>
Public Class frmValues

End Class
