''' <summary>
''' Reference screen: the quadratic formula.
''' </summary>
Public Class Form36

End Class
