''' <summary>
''' Reference screen: prime factorization, with one worked example.
''' </summary>
Public Class Form16

End Class
