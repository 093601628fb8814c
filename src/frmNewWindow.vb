Public Class frmNewWindow
Inherits Form
End Class
