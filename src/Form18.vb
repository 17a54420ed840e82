''' <summary>
''' Reference screen: the squares worth remembering.
''' </summary>
Public Class Form18

End Class
