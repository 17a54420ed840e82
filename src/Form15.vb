''' <summary>
''' Moves itself to the desktop's top-left corner when first shown.
''' </summary>
Public Class Form15
    Private Sub Form15_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        Me.StartPosition = FormStartPosition.Manual
        Me.DesktopLocation = New Point(0, 0)
    End Sub
End Class
