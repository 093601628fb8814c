''' <summary>
''' Declares the Splash class, whose body holds no members or behavior.
''' </summary>
Public Class Splash

End Class
