' Runs a drill of equations of the form (x+a)² = d. Button1 draws a new random problem into
' PictureBox1, puts its answers into hidden text boxes, resets the input boxes, and copies the
' problem into a cell of the shared record image canvasall shown on Form72. Button6 opens the
' explanation on Form73 and sets kaisetu. On the next Button1 click, that flag decides whether
' monsu moves on to a new record cell. The record holds 24 cells, eight rows by three columns, and
' once monsu passes 24 Form74 is shown instead of a new problem. Small helper methods repaint
' PictureBox3 as a status panel for each stage.
Partial Public Class Form71

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        jyukon()
    End Sub
    ''' <summary>
    ''' Toggles PictureBox5 using p5 as its state. With p5 True the picture is raised and TextBox3,
    ''' TextBox8 and TextBox9 are emptied; the next call lowers it and raises Label15. Form71_Load
    ''' and Button1 both set p5 to True, so the first call after a new problem always raises it.
    ''' </summary>
    Sub jyukon()
        If p5 = True Then

            PictureBox5.BringToFront()
            TextBox3.Text = ""
            TextBox8.Text = ""
            TextBox9.Text = ""
            p5 = False
        Else
            PictureBox5.SendToBack()
            Label15.BringToFront()
            p5 = True
        End If
    End Sub


    ''' <summary>
    ''' Ends the current problem: Button1 comes back in place of Button2, han and hanc are cleared,
    ''' and PictureBox3 shows the move-on panel. Form73 opens only once a problem has been drawn,
    ''' and setting kaisetu there is what lets the next Button1 click advance monsu.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Button1.Show()
        Button2.Hide()
        han = False
        hanc = False
        tokikata()
        If PictureBox1.Image Is Nothing = True Then
            Exit Sub
        End If
        Form73.Show()
        kaisetu = True
        Form73.Focus()

    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        kotafugoatai()
    End Sub

    ''' <summary>
    ''' Many of these starting values are set again by Button1 for every problem, such as the input
    ''' box positions 595 and 802 and the fukai and kotafugo values, so a change here usually needs
    ''' the same change there.
    ''' </summary>
    Private Sub Form71_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Form2.Show()
        Form2.TopMost = True
        kirokuhyouji = True
        Button3.Text = "記録非表示"
        ' monsu is the record cell index from 1 to 24, read by monde and checked by Button1.
        monsu = 1
        fukai = 1
        fukaib = 1
        uekai = 3
        uekaib = 3
        uekaic = 3
        kotafugoa = 1
        kotafugob = 1
        Button4.Hide()
        Button1.Text = "問題表示"
        ' TextBox1, TextBox2, TextBox4 and TextBox10 receive each problem's answers and stay
        ' hidden.
        TextBox1.Hide()
        TextBox2.Hide()
        TextBox4.Hide()
        TextBox10.Hide()
        sspeed = 0
        kaitohan = False
        kaisetu = False
        TextBox6.Left = 595
        TextBox7.Left = 595
        Label2.Left = 595
        TextBox8.Left = 802
        TextBox9.Left = 802
        Label21.Left = 802
        Label27.Show()
        Label29.Show()
        Button9.Hide()
        Button10.Hide()
        Button11.Hide()
        Button12.Hide()
        PictureBox5.SendToBack()
        p5 = True
        gamen = True
        gamenhan = True
    End Sub

    ''' <summary>
    ''' The caption names what the next click does: 記録非表示 is shown while the record is visible.
    ''' Showing the record hands Form72 the canvasall image again.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If kirokuhyouji = False Then
            kirokuhyouji = True
            Button3.Text = "記録非表示"
        Else
            kirokuhyouji = False
            Button3.Text = "記録表示"
            Form72.Hide()

        End If
        If kirokuhyouji = True Then
            Form72.Show()
            Form72.PictureBox1.Image = canvasall
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Nothing is graded before the first problem is drawn.
        If PictureBox1.Image Is Nothing Then Exit Sub
        kurikaito()
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' monsu picks the record cell and advances only when the explanation was opened and
        ' kaitohan is still False. Otherwise the next problem is drawn over the same cell. Both
        ' flags are cleared with it, so after Form74 restarts the sheet it does not advance again.
        If kaitohan = False And kaisetu = True Then
            monsu = monsu + 1
        End If
        kaitohan = False
        kaisetu = False
        ' With all 24 cells used, Form74 is shown and no problem is drawn; while monsu stays above
        ' 24, every click ends here.
        If monsu > 24 Then
            Form74.Show()
            Form74.BringToFront()
            Exit Sub
        End If
        p5 = True
        han = True
        hanc = True
        Button2.Show()
        ' Counts the problems drawn; Integer.Parse throws if Label6 does not hold an integer.
        Label6.Text = (Integer.Parse(Label6.Text) + 1).ToString()
        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox3.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        TextBox17.Text = ""
        TextBox18.Text = ""
        TextBox19.Text = ""
        Label27.Show()
        Label29.Show()
        Button9.Hide()
        Button10.Hide()
        Button11.Hide()
        Button12.Hide()
        TextBox19.Width = 224
        TextBox17.Width = 365
        TextBox19.Left = 733
        Label28.Width = 365
        pdis = 0
        ppho = 0
        rootkai = True
        Button1.Text = "次の問題"
        Button1.Hide()
        ' Closes the explanation window of the previous problem, which Button6 opened.
        Form73.Close()
        Button8.Text = "root解"
        fukai = 1
        kotafugo = ""
        kotafugoa = 1
        fukaib = 1
        kotafugo2 = ""
        kotafugob = 1
        Label1.Text = kotafugo
        Label20.Text = kotafugo2
        PictureBox1.BringToFront()

        uekai = 1
        uekaib = 1
        Dim monkon As New Bitmap(800, 100)
        Dim msp As Graphics = Graphics.FromImage(monkon)
        msp.FillRectangle(Brushes.White, 0, 0, 800, 114)
        Dim fnmoji2 As Font = New Font("Times New Roman", 40, FontStyle.Bold)
        PictureBox1.Image = monkon
        Dim monkonb As New Bitmap(PictureBox1.Image)

        ' canvasb takes PictureBox1's size. The white 800×100 canvas is stretched to 510×370 as its
        ' background.
        Dim canvasb As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim g1 As Graphics = Graphics.FromImage(canvasb)
        g1.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g1.DrawImage(monkonb, 0, 0, 510, 370)

        Dim p As Pen = New Pen(Color.Black)
        p.Width = 5

        Dim rnd As New Random()


        ' Table of da1 candidates. Larger ba1 values draw only from a shorter head of the table,
        ' which keeps da2 = ba1²·da1 at most 425 (ba1 = 5 with da1 = 17).
        Dim randumkos(31) As Integer
        randumkos(0) = 1
        randumkos(1) = 2
        randumkos(2) = 3
        randumkos(3) = 5
        randumkos(4) = 6
        randumkos(5) = 7
        randumkos(6) = 10
        randumkos(7) = 11
        randumkos(8) = 13
        randumkos(9) = 14
        randumkos(10) = 15
        randumkos(11) = 17
        randumkos(12) = 19
        randumkos(13) = 21
        randumkos(14) = 22
        randumkos(15) = 23
        randumkos(16) = 26
        randumkos(17) = 29
        randumkos(18) = 30
        randumkos(19) = 31
        randumkos(20) = 33
        randumkos(21) = 34
        randumkos(22) = 35
        randumkos(23) = 37
        randumkos(24) = 38
        randumkos(25) = 39
        randumkos(26) = 41
        randumkos(27) = 42
        randumkos(28) = 43
        randumkos(29) = 44
        randumkos(30) = 46
        randumkos(31) = 47

        ' rnd.Next(0, 4) returns 0 to 3, so the test passes half the time. fa1 is therefore 1 to
        ' 10 or -1 to -10 with even odds, and is never zero.
        If rnd.Next(0, 4) < 2 Then
            fa1 = rnd.Next(1, 11)
        Else
            fa1 = rnd.Next(1, 11) * -1
        End If
        ' ba1 is 1 to 20, and 8 to 20 force da1 = 1. For example, ba1 = 5 picks an index from 0 to
        ' 10, so da1 is at most 17.
        ba1 = rnd.Next(1, 21)
        Select Case ba1
            Case 1 To 2
                da1 = randumkos(rnd.Next(0, 32))
            Case 3
                da1 = randumkos(rnd.Next(0, 19))
            Case 4 To 5
                da1 = randumkos(rnd.Next(0, 11))
            Case 6 To 7
                da1 = randumkos(rnd.Next(0, 6))
            Case 8 To 20
                da1 = 1
        End Select
        ' With da2 = ba1²·da1, the square root of da2 simplifies to ba1√da1. For example, ba1 = 3
        ' and da1 = 2 give da2 = 18 = 9·2, so √18 = 3√2.
        da2 = ba1 * ba1 * da1

        ' f1 is fa1 with its sign flipped and an explicit plus, so the drawn (x f1)² is centred on
        ' fa1. fa1 = -4 gives "+4"; fa1 = 3 gives "-3".
        If (fa1 * -1) > 0 Then
            f1 = "+" & (fa1 * -1).ToString()
        Else
            f1 = (fa1 * -1).ToString()
        End If
        d2 = da2.ToString()

        ' A coefficient of 1 is left unwritten, so ba1 = 1 with da1 = 2 reads as ±√2.
        If ba1 = 1 Then
            b1 = ""
        Else
            b1 = ba1.ToString()
        End If
        ' With da1 = 1 the roots are integers. Example: fa1 = -4, ba1 = 9 gives (x+4)² = 81 with
        ' roots 5 and -13. Only the fields of the branch taken are updated, and the others keep
        ' the previous problem's values; moncase records which branch was taken.
        If da1 = 1 Then
            moncase = 1
            kota1 = fa1 + ba1
            kota2 = fa1 - ba1
            kota3 = 1
            kota4 = 1
        Else
            moncase = 0
            ' Example: fa1 = 3, ba1 = 2, da1 = 5 gives "3±2√5" and "±2√5+3". For a negative fa1
            ' the minus comes from ToString, as in "±2√5-3".
            kota1st = fa1.ToString() & "±" & b1 & "√" & da1.ToString()
            If fa1 > 0 Then
                kota2st = "±" & b1 & "√" & da1.ToString() & "+" & fa1.ToString()
            Else
                kota2st = "±" & b1 & "√" & da1.ToString() & fa1.ToString()
            End If
            kota5 = 1
        End If



        ' Picks one of two layouts with even odds: (x+4)²=81, or the same equation moved to one
        ' side as (x+4)²-81=0.
        If rnd.Next(0, 4) < 2 Then
            sdis1 = 70
            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
            ggb.DrawString("(", fnt, Brushes.Black, sdis1, 25)
            ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + 20, 15)
            ggb.DrawString(f1, fnt, Brushes.Black, sdis1 + 50, 25)
            ' Text after f1 shifts right by 30 pixels per character of f1, so "+4" moves the
            ' closing bracket 60 and "-10" moves it 90. sdis3 does the same for the constant in
            ' the second layout.
            sdis2 = f1.Length * 30
            ggb.DrawString(")", fnt, Brushes.Black, sdis1 + sdis2 + 50, 25)
            ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + sdis2 + 70, 23)
            ggb.DrawString("=" & d2, fnt, Brushes.Black, sdis1 + sdis2 + 90, 25)

        Else
            sdis1 = 70
            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
            ggb.DrawString("(", fnt, Brushes.Black, sdis1, 25)
            ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + 20, 15)
            ggb.DrawString(f1, fnt, Brushes.Black, sdis1 + 50, 25)
            sdis2 = f1.Length * 30
            ggb.DrawString(")", fnt, Brushes.Black, sdis1 + sdis2 + 50, 25)
            ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + sdis2 + 70, 23)
            ggb.DrawString((da2 * -1).ToString(), fnt, Brushes.Black, sdis1 + sdis2 + 90, 25)
            sdis3 = (da2 * -1).ToString().Length * 30
            ggb.DrawString("=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis3 + 90, 25)
        End If


        ' The bunvas image is scaled into canvasb at (20, 8), 490 by 160.
        g1.DrawImage(bunvas, 20, 8, 490, 160)

        PictureBox1.Image = canvasb
        ' moncase, set with the roots above, decides which answer set is put into the boxes.
        If moncase = 0 Then
            TextBox1.Text = kota1st
            TextBox2.Text = kota2st
            TextBox4.Text = kota5
        Else
            TextBox1.Text = kota1
            TextBox2.Text = kota2
            TextBox4.Text = kota3
            TextBox10.Text = kota4
        End If
        uekai = 3
        uekaib = 3
        fukai = 1
        kotafugo = ""
        kotafugoa = 1
        fukaib = 1
        kotafugo2 = ""
        kotafugob = 1
        Label1.Text = kotafugo
        Label20.Text = kotafugo2
        TextBox6.Left = 595
        TextBox7.Left = 595
        Label2.Left = 595
        TextBox8.Left = 802
        TextBox9.Left = 802
        Label21.Left = 802

        gamen = True
        gamenhan = True

        Button5.Text = "分数"
        Button5.BackColor = Color.Aquamarine

        Label25.BringToFront()
        Label24.BringToFront()
        Label15.BringToFront()
        Label14.BringToFront()
        TextBox5.BringToFront()
        TextBox3.BringToFront()
        TextBox5.Focus()

        ' kaitomae restores the answer prompt. monde copies PictureBox1.Image into the cell for
        ' monsu, so it must run after canvasb has been assigned above.
        kaitomae()
        monde()
        Me.BringToFront()
        Label16.BringToFront()
        Label17.BringToFront()
        Label18.BringToFront()
        Label19.BringToFront()
        If kaitohan = False And kaisetu = True Then
            monsu = monsu + 1
        End If
        kaitohan = False
        kaisetu = False
        msp.Dispose()
        fnmoji2.Dispose()
        monkonb.Dispose()
        g1.Dispose()
        p.Dispose()
    End Sub
    Private Sub Button11_Click(sender As Object, e As EventArgs) Handles Button11.Click
        Form2.Show()
    End Sub

    ''' <summary>
    ''' Accepts only the digits 0 to 9 and backspace, so a minus sign, decimal point or any other
    ''' typed character is discarded; TextBox7, TextBox8 and TextBox9 use the same test.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            'ボタン・バックスペースキー以外の場合
            ' イベント・ハンドラでKeyPressイベントをキャンセル
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            'ボタン・バックスペースキー以外の場合
            ' イベント・ハンドラでKeyPressイベントをキャンセル
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            'ボタン・バックスペースキー以外の場合
            ' イベント・ハンドラでKeyPressイベントをキャンセル
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress

        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            'ボタン・バックスペースキー以外の場合
            ' イベント・ハンドラでKeyPressイベントをキャンセル
            e.Handled = True
        End If
    End Sub

    Private Sub PictureBox4_Click(sender As Object, e As EventArgs) Handles PictureBox4.Click

    End Sub

    Private Sub Label28_Click(sender As Object, e As EventArgs) Handles Label28.Click

    End Sub

    Private Sub TextBox17_TextChanged(sender As Object, e As EventArgs) Handles TextBox17.TextChanged

    End Sub
    ''' <summary>
    ''' kaitomae, kaitogosei, kaitogomati and tokikata each make a new bitmap of PictureBox3's size
    ''' and paint a fixed 170 by 124 panel on it. This one asks for an answer to be entered and then
    ''' clicked.
    ''' </summary>
    Sub kaitomae()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As Font = New Font("Arial", 20)
        mspbb.FillRectangle(Brushes.PaleTurquoise, 0, 0, 170, 124)
        mspbb.DrawString("答えを入れ", fnmoji3, Brushes.SlateGray, 13, 25)
        mspbb.DrawString("解答クリック", fnmoji3, Brushes.DimGray, 10, 65)
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub
    ''' <summary>
    ''' Panel shown for a correct answer: an ellipse with 正解.
    ''' </summary>
    Sub kaitogosei()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As Font = New Font("Arial", 40, FontStyle.Bold)
        mspbb.FillEllipse(Brushes.LightCyan, 0, 0, 170, 124)
        mspbb.DrawString("正解", fnmoji3, Brushes.Violet, 16, 36)
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub

    ''' <summary>
    ''' Panel shown for a wrong answer. The rectangle drawn inside the ellipse squares off its
    ''' middle.
    ''' </summary>
    Sub kaitogomati()

        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As Font = New Font("Arial", 30)
        mspbb.FillEllipse(Brushes.Yellow, 0, 0, 170, 124)
        mspbb.FillRectangle(Brushes.Yellow, 10, 10, 150, 104)
        mspbb.DrawString("間違い", fnmoji3, Brushes.Gray, 16, 39)
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub
    ''' <summary>
    ''' Panel asking for a click on the next problem, which Button6 shows.
    ''' </summary>
    Sub tokikata()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As Font = New Font("Arial", 20)
        mspbb.FillRectangle(Brushes.Moccasin, 0, 0, 170, 124)
        mspbb.DrawString("次の問題を", fnmoji3, Brushes.SlateGray, 13, 25)
        mspbb.DrawString("　クリック", fnmoji3, Brushes.DimGray, 20, 65)
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub

    ''' <summary>
    ''' Places the current problem into cell monsu of canvasall, filling rows down first, eight to a
    ''' column. monsu = 9 gives monsuy 1 and monsux 2, so x is 240 and y is 0. monsu = 16 gives 16
    ''' Mod 8 = 0, raised to 8, so x is 240 and y is 420.
    ''' </summary>
    Sub monde()
        If kirokuhyouji = True Then
            Form72.Show()

        End If

        monsuy = monsu Mod 8
        If monsuy = 0 Then
            monsuy = 8
        End If
        monsux = CInt(Math.Ceiling(monsu / 8))

        Dim canvasc As New Bitmap(PictureBox1.Image)
        Dim gb As Graphics = Graphics.FromImage(canvasall)
        gb.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

        ' After the first call, Form72.PictureBox1.Image is canvasall itself. Copying it into
        ' kiroku first keeps gb from reading the same bitmap it is writing to.
        If Form72.PictureBox1.Image IsNot Nothing Then
            Dim kiroku As New Bitmap(Form72.PictureBox1.Image)
            gb.DrawImage(kiroku, 0, 0, Form72.PictureBox1.Width, Form72.PictureBox1.Height)
            kiroku.Dispose()

        End If
        ' Each cell is 200 by 55 on a 240 by 60 pitch, leaving gaps between cells.
        gb.DrawImage(canvasc, (monsux - 1) * 240, (monsuy - 1) * 60, 200, 55) '手書き除く
        Form72.PictureBox1.Image = canvasall
        gb.Dispose()
        canvasc.Dispose()

    End Sub
    ''' <summary>
    ''' Same placement as monde, but monsu then advances, so the next call fills the following cell.
    ''' After monsu = 8 the next cell, 9, is the top of the second column.
    ''' </summary>
    Sub reportmondai()


        If kirokuhyouji = True Then
            Form72.Show()

        End If

        monsuy = monsu Mod 8
        If monsuy = 0 Then
            monsuy = 8
        End If
        monsux = CInt(Math.Ceiling(monsu / 8))

        Dim canvasc As New Bitmap(PictureBox1.Image)
        Dim gb As Graphics = Graphics.FromImage(canvasall)
        gb.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

        If Form72.PictureBox1.Image IsNot Nothing Then
            Dim kiroku As New Bitmap(Form72.PictureBox1.Image)
            gb.DrawImage(kiroku, 0, 0, Form72.PictureBox1.Width, Form72.PictureBox1.Height)
            kiroku.Dispose()

        End If
        gb.DrawImage(canvasc, (monsux - 1) * 240, (monsuy - 1) * 60, 200, 55) '手書き除く
        Form72.PictureBox1.Image = canvasall
        gb.Dispose()
        canvasc.Dispose()
        monsu += 1
    End Sub

End Class
