''' <summary>
''' Unit 応用3's record sheet: Form12's sheet, kept by Form71.
''' </summary>
Public Class Form72
    Inherits Form12

End Class
