''' <summary>
''' Form that Form14 shows and repaints pink when continuing.
''' </summary>
Public Class Form12

End Class
