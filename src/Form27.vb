''' <summary>
''' Reference screen: the factoring formulas, the product formulas read from right to left.
''' </summary>
Public Class Form27

End Class
