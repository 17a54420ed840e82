''' <summary>
''' Only closed by the practice forms; it has no content of its own.
''' </summary>
Public Class Form35
    Inherits System.Windows.Forms.Form

End Class
