''' <summary>
''' Reference screen: other ways to solve the same equations.
''' </summary>
Public Class Form37

End Class
