''' <summary>
''' Reference screen: how to enter a root answer.
''' </summary>
Public Class Form2

End Class
