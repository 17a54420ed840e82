' Runs a drill in solving quadratic equations ax² + bx + c = 0. Button1 draws random coefficients,
' works out the roots with the quadratic formula, draws the equation into PictureBox1 and keeps
' the expected answers in hidden text boxes. Button2 passes grading to kurikaito, and Button6
' gives the problem up and opens Form33. monde copies each new problem into the grid image
' canvasall shown on Form32. The counter monsu picks the grid cell and stops new problems once it
' passes 24; kaitohan and kaisetu decide whether it moves on when the next problem is asked for.
Partial Public Class Form31

    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        jyukon()
    End Sub
    ''' <summary>
    ''' Toggles PictureBox5 using p5 as the flag. When p5 is True the picture comes to the front and
    ''' TextBox3, TextBox8 and TextBox9 are emptied; otherwise it goes behind and Label15 is raised.
    ''' Form31_Load sends the picture back and sets p5 True so the two start in step.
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
    ''' Gives up the current problem: Button1 comes back so the next problem can be asked for, and
    ''' Button2 is hidden.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        Button1.Show()
        Button2.Hide()
        ' The problem is given up, so Enter in an answer box no longer grades it either.
        han = False
        hanc = False
        ' tokikata replaces the status picture with the prompt to go on to the next problem.
        tokikata()
        If PictureBox1.Image IsNot Nothing Then
            Form33.Show()
            ' kaisetu = True is what lets Button1 advance monsu, so the given-up problem keeps its
            ' own cell in the log. This happens only once a problem has been drawn.
            kaisetu = True
            Form33.Focus()
        End If

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        kotafugoatai()

    End Sub

    ''' <summary>
    ''' Sets the starting state: Form2 is shown on top, the record window is marked visible, and
    ''' monsu starts at 1 so the first problem lands in the top-left cell of canvasall.
    ''' </summary>
    Private Sub Form31_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Form2.Show()
        Form2.TopMost = True
        kirokuhyouji = True
        Button3.Text = "記録非表示"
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
        ' TextBox1, TextBox2, TextBox4 and TextBox10 receive the expected answers from Button1, so
        ' they stay hidden.
        TextBox1.Hide()
        TextBox2.Hide()
        TextBox4.Hide()
        TextBox10.Hide()
        sspeed = 0
        kaitohan = False
        kaisetu = False
        ' Button1 restores these same Left values for every new problem.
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
        ' p5 = True matches PictureBox5 being at the back, which jyukon relies on for its toggle.
        PictureBox5.SendToBack()
        p5 = True

        gamen = True
        gamenhan = True
    End Sub

    ''' <summary>
    ''' Flips kirokuhyouji and the button caption. Form32 is shown with the current log image only
    ''' when the flag ends up True; monde checks the same flag before showing Form32.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        If kirokuhyouji = False Then
            kirokuhyouji = True
            Button3.Text = "記録非表示"
        Else
            kirokuhyouji = False
            Button3.Text = "記録表示"
            Form32.Hide()
        End If
        If kirokuhyouji = True Then
            Form32.Show()
            Form32.PictureBox1.Image = canvasall
        End If
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Nothing is graded before the first problem is drawn.
        If PictureBox1.Image Is Nothing Then Exit Sub
        kurikaito()

    End Sub

    ''' <summary>
    ''' Starts the next problem, or shows Form34 instead once monsu has passed 24, the number of
    ''' cells in the 3-column, 8-row grid that monde fills.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        ' The log counter moves on only when the previous problem's explanation was opened
        ' while kaitohan was False. It moves before the limit below is checked.
        If kaitohan = False And kaisetu = True Then
            monsu = monsu + 1
        End If

        ' Both flags are cleared whether or not a new problem is drawn.
        kaitohan = False
        kaisetu = False
        If monsu > 24 Then
            Form34.Show()
            Form34.BringToFront()
        Else

            p5 = True

            ' han and hanc go back to True, undoing what Button6 did on a give-up.
            han = True
            hanc = True
            Button2.Show()
            ' Label6 counts the problems shown; its text must already be an integer or Parse
            ' throws.
            Label6.Text = (Integer.Parse(Label6.Text) + 1).ToString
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
            ' Button1 stays hidden until Button6 shows it again after a give-up.
            Button1.Hide()
            ' Closes any explanation still open from the previous problem.
            Form33.Close()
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
            ' A blank white 800 by 100 bitmap becomes PictureBox1.Image first, so the image is no
            ' longer Nothing. Its copy is scaled to 510 by 370 as the background of canvasb, which
            ' is sized to the picture box.
            Dim monkon As New Bitmap(800, 100)
            Dim msp As Graphics = Graphics.FromImage(monkon)
            msp.FillRectangle(Brushes.White, 0, 0, 800, 114)
            Dim fnmoji2 As New Font("Times New Roman", 40, FontStyle.Bold)
            PictureBox1.Image = monkon
            Dim monkonb As New Bitmap(PictureBox1.Image)


            Dim canvasb As New Bitmap(PictureBox1.Width, PictureBox1.Height)
            Dim g1 As Graphics = Graphics.FromImage(canvasb)
            g1.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g1.DrawImage(monkonb, 0, 0, 510, 370)
            Dim pent As New Pen(Color.Black, 5)
            Dim rnd As New System.Random()
            Dim ba As Integer = rnd.Next(0, 2)
            Dim ya1 As Integer

            ' Next(0, 6) picks the problem kind: 0 to 2 (half the time) give a general
            ' discriminant (fa2 > 1, so the roots hold a root sign), 3 to 4 (a third) a perfect
            ' square, and 5 (a sixth) a zero discriminant.
            Select Case rnd.Next(0, 6)
                Case 0 To 2
                    moncase = 0
                    Do
                        ' a runs from 1 to 9, and b and c from 1 to 20 and 1 to 25, each with a
                        ' coin-flip sign, since Next(0, 4) < 2 holds only for 0 and 1.
                        fa1 = rnd.Next(1, 10)
                        If rnd.Next(0, 4) < 2 Then
                            ba1 = rnd.Next(1, 21)
                        Else
                            ba1 = rnd.Next(1, 21) * -1
                        End If
                        If rnd.Next(0, 4) < 2 Then
                            da1 = rnd.Next(1, 26)
                        Else
                            da1 = rnd.Next(1, 26) * -1
                        End If
                        ' Divides a, b and c by the largest i up to 20 that divides all three; Mod
                        ' is zero for negative multiples too. Example: 2, 4, 2 becomes 1, 2, 1.
                        yaku = 1
                        For i As Integer = 1 To 20
                            If fa1 Mod i = 0 And ba1 Mod i = 0 And da1 Mod i = 0 Then
                                yaku = i
                            End If
                        Next
                        fa1 = fa1 / yaku
                        ba1 = ba1 / yaku
                        da1 = da1 / yaku

                        ' da2 is the discriminant b² − 4ac. yaku becomes the largest i up to 200
                        ' whose square divides it, so fa2 is its square-free part. Example: a=1,
                        ' b=2, c=−1 gives 8 = 2²·2, so fa2 = 2. Zero is divisible by every i²,
                        ' giving yaku 200 and fa2 0.
                        da2 = ba1 * ba1 - 4 * fa1 * da1
                        yaku = 1
                        For i As Integer = 1 To 200
                            If da2 Mod (i * i) = 0 Then
                                yaku = i
                            End If
                        Next
                        fa2 = da2 / yaku / yaku
                    Loop Until da2 >= 0 And da2 < 1000 And fa2 > 1
                Case 3 To 4

                    moncase = 1
                    Do
                        ' a starts at 2 here, but the common-divisor step can still reduce it to
                        ' 1.
                        fa1 = rnd.Next(2, 10)
                        If rnd.Next(0, 4) < 2 Then
                            ba1 = rnd.Next(1, 21)
                        Else
                            ba1 = rnd.Next(1, 21) * -1
                        End If
                        If rnd.Next(0, 4) < 2 Then
                            da1 = rnd.Next(1, 21)
                        Else
                            da1 = rnd.Next(1, 21) * -1
                        End If
                        yaku = 1
                        For i As Integer = 1 To 20
                            If fa1 Mod i = 0 And ba1 Mod i = 0 And da1 Mod i = 0 Then
                                yaku = i
                            End If
                        Next
                        fa1 = fa1 / yaku
                        ba1 = ba1 / yaku
                        da1 = da1 / yaku

                        da2 = ba1 * ba1 - 4 * fa1 * da1
                        yaku = 1
                        For i As Integer = 1 To 200
                            If da2 Mod (i * i) = 0 Then
                                yaku = i
                            End If
                        Next
                        fa2 = da2 / yaku / yaku
                    Loop Until fa2 = 1
                Case 5

                    moncase = 2
                    Do
                        fa1 = rnd.Next(2, 10)
                        If rnd.Next(0, 4) < 2 Then
                            ba1 = rnd.Next(1, 21)
                        Else
                            ba1 = rnd.Next(1, 21) * -1
                        End If
                        If rnd.Next(0, 4) < 2 Then
                            da1 = rnd.Next(1, 21)
                        Else
                            da1 = rnd.Next(1, 21) * -1
                        End If
                        yaku = 1
                        For i As Integer = 1 To 20
                            If fa1 Mod i = 0 And ba1 Mod i = 0 And da1 Mod i = 0 Then
                                yaku = i
                            End If
                        Next
                        fa1 = fa1 / yaku
                        ba1 = ba1 / yaku
                        da1 = da1 / yaku

                        da2 = ba1 * ba1 - 4 * fa1 * da1
                        yaku = 1
                        For i As Integer = 1 To 200
                            If da2 Mod (i * i) = 0 Then
                                yaku = i
                            End If
                        Next
                        fa2 = da2 / yaku / yaku
                    Loop Until fa2 = 0



            End Select



            ' Builds the coefficient text. An a of 1 is left out, b always carries its sign and
            ' shows as a bare + or − when it is ±1, and c carries its sign but keeps the digit 1.
            ' b is never 0 because it was drawn from 1 to 20.
            f1 = fa1.ToString
            If fa1 = 1 Then
                f1 = ""
            End If
            If ba1 > 0 Then
                b1 = "+" & ba1.ToString

            Else
                b1 = ba1.ToString

            End If

            If ba1 = 1 Then
                b1 = "+"
            End If
            If ba1 = -1 Then
                b1 = "-"
            End If

            If da1 > 0 Then
                d1 = "+" & da1.ToString
            Else
                d1 = da1.ToString
            End If

            ' Splits the discriminant as da2u²·da2s, with da2u outside the root and da2s inside;
            ' for 0 this gives da2u 200 and da2s 0.
            yaku = 1
            For i As Integer = 1 To 200
                If da2 Mod (i * i) = 0 Then
                    yaku = i
                End If
            Next
            da2u = yaku
            da2s = da2 / yaku / yaku

            ' fa2s is the denominator 2a of the quadratic formula (−b ± √D) / 2a.
            fa2s = fa1 * 2

            ' Reduces b, the root's outer factor and 2a by their largest common divisor up to 100.
            ' Example: x² + 2x − 1 has b=2, D=8=2²·2 and 2a=2, all divided by 2 to give b 1, outer
            ' factor 1 and denominator 1, so the roots read −1 ± √2.
            yaku = 1
            For i As Integer = 1 To 100
                If ba1 Mod i = 0 And da2u Mod i = 0 And fa2s Mod i = 0 Then
                    yaku = i
                End If
            Next
            ba1u = ba1 / yaku
            da2u = da2u / yaku
            fa2s = fa2s / yaku


            ' A perfect-square discriminant gives two fractions, kota1/kota3 and kota2/kota4, from
            ' (−b ± u) over the shared denominator. The larger numerator is put first, which is
            ' the larger root while the denominator is positive.
            If da2s = 1 Then
                If fa2s > 0 Then
                    kota1 = ba1u * -1 + Math.Abs(da2u)
                    kota3 = fa2s
                    kota2 = ba1u * -1 - Math.Abs(da2u)
                    kota4 = fa2s
                    If kota1 > kota2 Then
                        kota1 = kota1
                        kota2 = kota2
                        kota3 = kota3
                        kota4 = kota4
                    Else
                        ya1 = kota1
                        kota1 = kota2
                        kota2 = ya1
                        ya1 = kota3
                        kota3 = kota4
                        kota4 = ya1
                    End If

                    ' Each fraction is then reduced on its own. Example: 2x² − x − 1 gives D=9,
                    ' u=3, denominator 4 and numerators 4 and −2, so the roots are 1/1 and −1/2.
                    yaku = 1
                    For i As Integer = 1 To 100
                        If kota1 Mod i = 0 And kota3 Mod i = 0 Then
                            yaku = i
                        End If
                    Next
                    kota1 = kota1 / yaku
                    kota3 = kota3 / yaku
                    yaku = 1
                    For i As Integer = 1 To 100
                        If kota2 Mod i = 0 And kota4 Mod i = 0 Then
                            yaku = i
                        End If
                    Next
                    kota2 = kota2 / yaku
                    kota4 = kota4 / yaku


                End If
            Else
                ' A zero discriminant gives the single root −b/2a, stored twice. Example: for 4x²
                ' + 4x + 1, the divisor step above took b=4 and 2a=8 down to 1 and 2, so
                ' kota1/kota3 is −1/2.
                If da2s = 0 Then
                    kota1 = ba1u * -1
                    kota3 = fa2s
                    yaku = 1
                    For i As Integer = 1 To 100
                        If kota1 Mod i = 0 And kota3 Mod i = 0 Then
                            yaku = i
                        End If
                    Next
                    kota1 = kota1 / yaku
                    kota3 = kota3 / yaku


                    kota2 = kota1
                    kota4 = kota3
                Else
                    ' Irrational roots are kept as text. b2 is the outer factor, dropped when it
                    ' is 1. kota1st is the numerator with the rational term first, kota2st puts
                    ' the root term first and lets the rational term carry its own sign, and kota5
                    ' is the denominator. Example: −1 ± √2 gives "-1±√2" and "±√2-1".
                    b2 = Math.Abs(da2u).ToString
                    If b2 = "1" Then
                        b2 = ""
                    End If
                    If fa2s > 0 Then
                        kota1st = (ba1u * -1).ToString & "±" & b2 & "√" & da2s.ToString
                        If ba1u * -1 > 0 Then
                            kota2st = "±" & b2 & "√" & da2s.ToString & "+" & (ba1u * -1).ToString
                        Else
                            kota2st = "±" & b2 & "√" & da2s.ToString & (ba1u * -1).ToString
                        End If
                    Else
                        kota1st = ba1u.ToString & "±" & b2 & "√" & da2s.ToString
                        If ba1u > 0 Then
                            kota2st = "±" & b2 & "√" & da2s.ToString & "+" & ba1u.ToString
                        Else
                            kota2st = "±" & b2 & "√" & da2s.ToString & ba1u.ToString
                        End If
                    End If


                    kota5 = Math.Abs(fa2s)


                End If
            End If


            ' Draws the equation on ggb from x = 70, moving about 30 pixels per character of each
            ' coefficient. Example: f1 "2" and b1 "-3" put the first x at 100, the exponent at
            ' 135, b at 150, the second x at 210 and c with "=0" at 240.
            sdis1 = 70
            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
            ggb.DrawString(f1, fnt, Brushes.Black, sdis1, 25)
            sdis2 = f1.Length * 30
            ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2, 15)
            ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + sdis2 + 35, 23)
            ggb.DrawString(b1, fnt, Brushes.Black, sdis1 + sdis2 + 50, 25)
            sdis3 = b1.Length * 30
            ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2 + sdis3 + 50, 15)
            ggb.DrawString(d1 & "=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis3 + 80, 25)
            ' bunvas is scaled to 490 by 160 at (20, 8) onto canvasb, which then replaces the
            ' blank image in PictureBox1.
            g1.DrawImage(bunvas, 20, 8, 490, 160)
            PictureBox1.Image = canvasb
            ' Stores the expected answers in the hidden boxes. Irrational roots get their two text
            ' forms and the denominator. Otherwise TextBox1 and TextBox2 take the two numerators
            ' and TextBox4 and TextBox10 their denominators.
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
            ' monde copies PictureBox1's current image into the log, so it has to run after
            ' canvasb is assigned above.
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
            ' PictureBox1 now shows canvasb, so the blank bitmap and its copy are no longer
            ' displayed when they are disposed.
            msp.Dispose()
            g1.Dispose()
            fnmoji2.Dispose()
            pent.Dispose()
            monkonb.Dispose()
            monkon.Dispose()
        End If


    End Sub

    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Form2.Show()
    End Sub

    ''' <summary>
    ''' Accepts only the digits 0 to 9 and Backspace. Any other key, including a minus sign, is
    ''' swallowed by setting Handled. TextBox7, TextBox8 and TextBox9 use the same filter.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If

    End Sub

    Private Sub PictureBox4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PictureBox4.Click

    End Sub

    Private Sub Label28_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Label28.Click

    End Sub

    Private Sub TextBox17_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox17.TextChanged

    End Sub

    ''' <summary>
    ''' Paints a new status image for PictureBox3 asking for an answer and a click on the answer
    ''' button. Only a 170 by 124 area is filled, so any larger part of the bitmap stays
    ''' transparent.
    ''' </summary>
    Sub kaitomae()

        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height) ''楽のOKとNGの!マーク
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As New Font("Arial", 20)
        mspbb.FillRectangle(Brushes.PaleTurquoise, 0, 0, 170, 124)
        mspbb.DrawString("答えを入れ", fnmoji3, Brushes.SlateGray, 13, 25)
        mspbb.DrawString("解答クリック", fnmoji3, Brushes.DimGray, 10, 65)
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub
    ''' <summary>
    ''' Same layout as kaitomae, showing 正解 (correct) on a light cyan ellipse.
    ''' </summary>
    Sub kaitogosei()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height) ''楽のOKとNGの!マーク
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As New Font("Arial", 40, FontStyle.Bold)
        mspbb.FillEllipse(Brushes.LightCyan, 0, 0, 170, 124)
        mspbb.DrawString("正解", fnmoji3, Brushes.Violet, 16, 36)
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub
    ''' <summary>
    ''' Shows 間違い (wrong) on yellow, with a rectangle filling the middle of the ellipse.
    ''' </summary>
    Sub kaitogomati()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height) ''楽のOKとNGの!マーク
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As New Font("Arial", 30)
        mspbb.FillEllipse(Brushes.Yellow, 0, 0, 170, 124)
        mspbb.FillRectangle(Brushes.Yellow, 10, 10, 150, 104)
        mspbb.DrawString("間違い", fnmoji3, Brushes.Gray, 16, 39)
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub
    ''' <summary>
    ''' Status image telling the user to click for the next problem; Button6 paints it on a give-up.
    ''' </summary>
    Sub tokikata()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height) ''楽のOKとNGの!マーク
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As New Font("Arial", 20)
        mspbb.FillRectangle(Brushes.Moccasin, 0, 0, 170, 124)
        mspbb.DrawString("次の問題を", fnmoji3, Brushes.SlateGray, 13, 25)
        mspbb.DrawString("　クリック", fnmoji3, Brushes.DimGray, 20, 65)
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub

    ''' <summary>
    ''' Copies the current problem image into its cell of the log grid canvasall and shows the grid
    ''' on Form32. Cells are 240 wide and 60 tall, filled down a column of 8 before moving right.
    ''' </summary>
    Sub monde()


        If kirokuhyouji = True Then
            Form32.Show()
        End If

        ' Example: monsu 9 gives row 1 and column 2, so the problem is drawn 200 by 55 at (240,
        ' 0); monsu 8 gives row 8 and column 1.
        monsuy = monsu Mod 8
        If monsuy = 0 Then
            monsuy = 8
        End If
        monsux = Math.Ceiling(monsu / 8)

        ' canvasc is a copy, so a later change to PictureBox1's image does not affect the log.
        Dim canvasc As New Bitmap(PictureBox1.Image)
        Dim gz As Graphics = Graphics.FromImage(canvasall)
        gz.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

        ' After the first call Form32 shows canvasall itself, so its image is copied into kiroku
        ' before being drawn back onto canvasall.
        If Form32.PictureBox1.Image IsNot Nothing Then
            Dim kiroku As New Bitmap(Form32.PictureBox1.Image)
            gz.DrawImage(kiroku, 0, 0, Form32.PictureBox1.Width, Form32.PictureBox1.Height)
            kiroku.Dispose()
        End If

        gz.DrawImage(canvasc, (monsux - 1) * 240, (monsuy - 1) * 60, 200, 55)
        gz.Dispose()
        canvasc.Dispose()

        Form32.PictureBox1.Image = canvasall
    End Sub
    ''' <summary>
    ''' Draws exactly as monde does and then advances monsu, so a following call logs into the next
    ''' cell.
    ''' </summary>
    Sub reportmondai()
        If kirokuhyouji = True Then
            Form32.Show()
        End If
        monsuy = monsu Mod 8
        If monsuy = 0 Then
            monsuy = 8
        End If
        monsux = Math.Ceiling(monsu / 8)

        Dim canvasc As New Bitmap(PictureBox1.Image)
        Dim gz As Graphics = Graphics.FromImage(canvasall)
        gz.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic

        If Form32.PictureBox1.Image IsNot Nothing Then
            Dim kiroku As New Bitmap(Form32.PictureBox1.Image)
            gz.DrawImage(kiroku, 0, 0, Form32.PictureBox1.Width, Form32.PictureBox1.Height)
            kiroku.Dispose()
        End If

        gz.DrawImage(canvasc, (monsux - 1) * 240, (monsuy - 1) * 60, 200, 55)
        gz.Dispose()
        canvasc.Dispose()

        Form32.PictureBox1.Image = canvasall

        monsu = monsu + 1
    End Sub

End Class
