''' <summary>
''' Unit 応用1's record sheet: Form12's sheet, kept by Form51.
''' </summary>
Public Class Form52
    Inherits Form12

End Class
