''' <summary>
''' Shows a Yes/No prompt on load: Yes clears Form32's picture to solid pink and sets Form31.monsu
''' to 1, No closes Form31, and the form closes itself either way.
''' </summary>
Public Class Form34
    Private Sub form34_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim r As System.Windows.Forms.DialogResult

        r = MessageBox.Show("・続ける時は，「はい」を" & vbLf &
            "　ただし，記録は消去されます。" & vbLf & vbLf &
            "・終了するときは「いいえ」を" & vbLf &
            "　ただし，関係のフォームは全てクローズされます。", "",
            MessageBoxButtons.YesNo, MessageBoxIcon.Information)

        If r = System.Windows.Forms.DialogResult.Yes Then
            Form32.Show()

            ' Sized to the picture box so the pink fill replaces the whole previous image.
            Dim bit As New Bitmap(Form32.PictureBox1.Width, Form32.PictureBox1.Height)
            Dim g As Graphics = Graphics.FromImage(bit)
            g.FillRectangle(Brushes.Pink, 0, 0, Form32.PictureBox1.Width, Form32.PictureBox1.Height)
            Form32.PictureBox1.Image = bit
            g.Dispose()
            Form31.monsu = 1
        ElseIf r = System.Windows.Forms.DialogResult.No Then  'Noが選択された時
            Form31.Close()
        End If
        Me.Close()
    End Sub
End Class
