''' <summary>
''' Asks on load whether to continue the unit or stop. Yes clears Form72's sheet and sets
''' Form71.monsu back to 1, No closes Form71, and either answer closes this form.
''' </summary>
Public Class Form74

    Private Sub form74_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim result As DialogResult
        result = MessageBox.Show("・続ける時は，「はい」を" + Chr(10) + "　ただし，記録は消去されます。" + Chr(10) +
            Chr(10) + "・終了するときは「いいえ」を" + Chr(10) + "　ただし，関係のフォームは全てクローズされます。", "",
            MessageBoxButtons.YesNo, MessageBoxIcon.Information)
        If result = DialogResult.Yes Then
            Form72.Show()        '図形等のフォーム
            '画面クリア
            Dim canvas As New Bitmap(Form72.PictureBox1.Width, Form72.PictureBox1.Height)
            Dim g As Graphics = Graphics.FromImage(canvas)
            ' The blank is a new bitmap the size of PictureBox1, filled pink; disposing g
            ' afterwards leaves that image in place on the sheet.
            g.FillRectangle(Brushes.Pink, 0, 0, Form72.PictureBox1.Width, Form72.PictureBox1.Height)
            Form72.PictureBox1.Image = canvas
            g.Dispose()
            Form71.monsu = 1
        ElseIf result = DialogResult.No Then
            Form71.Close()
        End If
        Close()     '自分を閉じる
    End Sub
End Class
