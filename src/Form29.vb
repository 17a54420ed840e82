''' <summary>
''' Reference screen: the quick way to factor x²+px+q.
''' </summary>
Public Class Form29

End Class
