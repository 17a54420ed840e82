''' <summary>
''' Reference screen: the product formulas.
''' </summary>
Public Class Form26

End Class
