''' <summary>
''' Declares Form32, which Form31_Closed closes, with no members written here.
''' </summary>
Public Class Form32


End Class
