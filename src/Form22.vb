''' <summary>
''' Unit 2's record sheet: Form12's sheet, kept by Form21.
''' </summary>
Public Class Form22
    Inherits Form12

End Class
