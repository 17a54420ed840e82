''' <summary>
''' Reference screen: factoring a quadratic whose leading coefficient is not 1.
''' </summary>
Public Class Form28

End Class
