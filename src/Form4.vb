''' <summary>
''' Reference screen: how the roots and the factors go together.
''' </summary>
Public Class Form4

End Class
