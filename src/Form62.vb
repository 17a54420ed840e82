''' <summary>
''' Unit 応用2's record sheet: Form12's sheet, kept by Form61.
''' </summary>
Public Class Form62
    Inherits Form12

End Class
