' Grades one answer entry on Form31 and redraws the answer area of PictureBox1 with what was
' typed. When gamenhan is True, kurikaito first makes sure the needed boxes parse as numbers. When
' p5 is False it copies the left entry onto the right side, switching uekaib if needed. It then
' reorders the kota1 to kota4 fields by the typed values, grades each side, and counts the entry
' as right only when both sides are right. Otherwise it joins the root-form boxes as text and
' compares them with kota1st, kota2st and kota5. Verdicts are painted as light cyan or yellow
' bands on a bitmap copy, Label8 or Label13 is incremented, kaitogosei or kaitogomati runs, the
' entry is drawn, and the bitmap and reportmondai follow only when every check passes.
Partial Public Class Form31

    ''' <summary>
    ''' Grades the current entry and draws it. It reads and writes form-level state (uekaib, kota1
    ''' to kota4, kotafugob, han, hanc, kaitohan) and, in the root form, strips characters from some
    ''' text boxes while drawing. A second call on the same problem therefore does not start from
    ''' the state the first call saw.
    ''' </summary>
    Sub kurikaito()
        ' p4 only receives the TryParse output. The parsed values are not kept, and the
        ' comparisons further down parse the text again.
        Dim p4 As Single
        ' These checks run before any button or picture change, so a bad number returns with the
        ' screen untouched. They also keep the Single.Parse calls and the text-to-number
        ' comparisons below from throwing on non-numeric text. An empty box fails TryParse too, so
        ' it is reported here as a bad value.
        If gamenhan = True Then
            If uekai = 3 Then
                If Single.TryParse(TextBox5.Text, p4) = False Then
                    MessageBox.Show("左の入力値が正しくありません")
                    Return
                End If
            End If
            If uekai = 2 Then
                If Single.TryParse(TextBox7.Text, p4) = False Then
                    MessageBox.Show("左の入力値が正しくありません")
                    Return
                End If
                If Single.TryParse(TextBox6.Text, p4) = False Then
                    MessageBox.Show("左の入力値が正しくありません")
                    Return
                End If
            End If
            ' Right-hand boxes are checked only when p5 is True. With p5 False, the first Select
            ' Case below overwrites them with copies of the left entry before anything reads them.
            If uekaib = 3 Then
                If p5 = True Then
                    If Single.TryParse(TextBox3.Text, p4) = False Then
                        MessageBox.Show("右の入力値が正しくありません")
                        Return
                    End If
                End If
            End If
            If uekaib = 2 Then
                If p5 = True Then
                    If Single.TryParse(TextBox9.Text, p4) = False Then
                        MessageBox.Show("右の入力値が正しくありません")
                        Return
                    End If
                    If Single.TryParse(TextBox8.Text, p4) = False Then
                        MessageBox.Show("右の入力値が正しくありません")
                        Return
                    End If
                End If
            End If
        End If
        ' Button1 replaces Button2 up front. Every early exit below reverses this swap, so the
        ' user can correct the entry and grade again.
        Button2.Hide()
        Button1.Show()
        ' All drawing goes onto a new Bitmap copied from the current image. The copy is assigned
        ' back to PictureBox1 only at the end, so an early exit leaves the displayed picture
        ' unchanged.
        Dim bmp As New Bitmap(PictureBox1.Image)
        Dim g As Graphics = Graphics.FromImage(bmp)
        ' pen draws the fraction bars, the bold italic font draws each "x", and fnt2 draws the
        ' note shown when p5 is False. fnt and rutopen are used below but are not created here, so
        ' they are not disposed at the end.
        Dim pen As Pen = New Pen(Color.Black, 5)
        Dim fnt2 As Font = New Font("ＭＳ Ｐゴシック", 20)
        Dim font As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
        ' ketrue and kebtrue record whether the left and right boxes are correct. Both must be
        ' True for the entry to count as right, and both start False.
        Dim ketrue As Boolean
        Dim kebtrue As Boolean
        Dim temp As Single
        ' gentencnt encodes the pair of entry forms. It is 0 for single value on both sides, 1 for
        ' single value then fraction, 2 for fraction on both sides, and 3 for fraction then single
        ' value. Any other uekai or uekaib value leaves it at its default of 0.
        Dim gentencnt As Integer

        If gamenhan = True Then
            If uekai = 3 And uekaib = 3 Then gentencnt = 0
            If uekai = 3 And uekaib = 2 Then gentencnt = 1
            If uekai = 2 And uekaib = 2 Then gentencnt = 2
            If uekai = 2 And uekaib = 3 Then gentencnt = 3

            ' Each case first makes sure every box it will read is filled. When p5 is False it
            ' then fills the right side from the left, so both sides are graded against the same
            ' typed value. For example, a left fraction of 3 over 4 makes TextBox9 "3" and
            ' TextBox8 "4".
            Select Case gentencnt
                Case 0
                    If p5 = False Then
                        If TextBox5.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub
                        End If
                    Else
                        If TextBox3.Text = "" Or TextBox5.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub
                        End If
                    End If
                    If p5 = False Then TextBox3.Text = TextBox5.Text
                Case 1
                    If p5 = False Then
                        If TextBox5.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub
                        End If
                    Else
                        If TextBox9.Text = "" Or TextBox8.Text = "" Or TextBox5.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub
                        End If
                    End If
                    If p5 = False Then
                        ' uekaib is not local. With one solution the right side is switched to the
                        ' single-value form for grading, and it stays switched after this call.
                        ' gentencnt follows it, so the order test below reads the copied box.
                        uekaib = 3
                        gentencnt = 0
                        TextBox3.Text = TextBox5.Text
                    End If
                Case 2
                    If p5 = False Then
                        If TextBox7.Text = "" Or TextBox6.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub
                        End If
                    Else
                        If TextBox9.Text = "" Or TextBox8.Text = "" Or TextBox7.Text = "" Or TextBox6.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub
                        End If
                    End If
                    If p5 = False Then
                        ' The right fraction is a copy of the left one, its sign included.
                        TextBox9.Text = TextBox7.Text
                        TextBox8.Text = TextBox6.Text
                        kotafugob = kotafugoa
                    End If
                Case 3
                    If p5 = False Then
                        If TextBox7.Text = "" Or TextBox6.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub
                        End If
                    Else
                        If TextBox3.Text = "" Or TextBox7.Text = "" Or TextBox6.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub
                        End If
                    End If
                    If p5 = False Then
                        ' uekaib is switched to the fraction form and stays that way after this
                        ' call; gentencnt follows it, and the left fraction is copied with its sign.
                        uekaib = 2
                        gentencnt = 2
                        TextBox9.Text = TextBox7.Text
                        TextBox8.Text = TextBox6.Text
                        kotafugob = kotafugoa
                    End If
            End Select

            ' The kota pairs are exchanged when the left entry's value is smaller than the right
            ' one. Which stored pair each box is graded against therefore follows the order of the
            ' typed values. Example for case 0: left "1" and right "2" give 1 < 2, so kota1 trades
            ' with kota2 and kota3 with kota4. Equal values leave the pairs in place. The exchange
            ' writes the fields, so it persists after this call.
            Select Case gentencnt
                Case 0
                    If Single.Parse(TextBox5.Text) < Single.Parse(TextBox3.Text) Then
                        ' temp is a Single, so each swapped value passes through Single and back
                        ' through CInt. Integers up to 16,777,216 in size come back unchanged.
                        temp = kota1
                        kota1 = kota2
                        kota2 = CInt(temp)
                        temp = kota3
                        kota3 = kota4
                        kota4 = CInt(temp)
                    Else
                        kota1 = kota1
                        kota2 = kota2
                        kota3 = kota3
                        kota4 = kota4
                    End If
                Case 1
                    ' A fraction side is valued as numerator times the sign factor divided by
                    ' denominator. A denominator typed as 0 does not throw: Single division gives
                    ' Infinity, or NaN for 0 over 0. Any comparison with NaN is False, so the
                    ' pairs are then left as they are.
                    If Single.Parse(TextBox5.Text) < Single.Parse(TextBox9.Text) * kotafugob / Single.Parse(TextBox8.Text) Then
                        temp = kota1
                        kota1 = kota2
                        kota2 = CInt(temp)
                        temp = kota3
                        kota3 = kota4
                        kota4 = CInt(temp)
                    Else
                        kota1 = kota1
                        kota2 = kota2
                        kota3 = kota3
                        kota4 = kota4
                    End If
                Case 2
                    If Single.Parse(TextBox7.Text) * kotafugoa / Single.Parse(TextBox6.Text) < Single.Parse(TextBox9.Text) * kotafugob / Single.Parse(TextBox8.Text) Then
                        temp = kota1
                        kota1 = kota2
                        kota2 = CInt(temp)
                        temp = kota3
                        kota3 = kota4
                        kota4 = CInt(temp)
                    Else
                        kota1 = kota1
                        kota2 = kota2
                        kota3 = kota3
                        kota4 = kota4
                    End If
                Case 3
                    If Single.Parse(TextBox7.Text) * kotafugoa / Single.Parse(TextBox6.Text) < Single.Parse(TextBox3.Text) Then
                        temp = kota1
                        kota1 = kota2
                        kota2 = CInt(temp)
                        temp = kota3
                        kota3 = kota4
                        kota4 = CInt(temp)
                    Else
                        kota1 = kota1
                        kota2 = kota2
                        kota3 = kota3
                        kota4 = kota4
                    End If
            End Select


            ' Worked example: with kota1 = -3 and kota3 = 4, typing 3 over 4 with kotafugoa = -1
            ' gives -3 and "4", so the side is right. Typing 6 over 8 is marked wrong because 8 is
            ' not kota3, so only the stored form of the fraction is accepted.
            If uekai = 2 Then
                If TextBox6.Text = "" Or TextBox7.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                End If

                ' The denominator text is compared as a number, so "04" matches kota3 = 4. A
                ' denominator of 1 is never accepted, so a whole-number root has to be typed in
                ' the single-value form. A numerator with a fraction part never equals the whole
                ' number kota1, so it is marked wrong.
                If kota1 = Single.Parse(TextBox7.Text) * kotafugoa And kota3 = TextBox6.Text And TextBox6.Text <> 1 Then
                    ' The left band spans x 495 to 709 and the right band starts at 709, so the
                    ' two bands sit side by side over the answer area. The answer text is drawn on
                    ' top of them further down.
                    g.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    ketrue = True
                    Button1.Focus()
                Else
                    g.FillRectangle(Brushes.Yellow, 495, 0, 214, 111)
                    ketrue = False
                    ' A wrong side opens Form33 only while CheckBox1 is checked. Each wrong side
                    ' makes this call, so with both sides wrong, Show and Focus run once per side.
                    If CheckBox1.Checked = True Then
                        Form33.Show()
                        Form33.Focus()
                    End If
                End If
            End If
            If uekai = 3 Then
                If TextBox5.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                End If

                ' A single value is accepted in three ways: the text equals kota1 while kota3 is
                ' 1; the text is 0 while kota1 is 0, whatever kota3 holds; or the text equals
                ' kota1 / kota3 as a Double. The comparison is numeric, so "0.5" and ".5" both
                ' match kota1 = 1 and kota3 = 2. A short decimal such as "0.333" does not match
                ' one third.
                If TextBox5.Text = kota1 And kota3 = 1 Then
                    g.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    ketrue = True
                    Button1.Focus()
                Else
                    If TextBox5.Text = 0 And kota1 = 0 Then
                        g.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                        ketrue = True
                        Button1.Focus()
                    ElseIf TextBox5.Text = kota1 / kota3 Then
                        g.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                        ketrue = True
                        Button1.Focus()
                    Else
                        g.FillRectangle(Brushes.Yellow, 495, 0, 214, 111)
                        ketrue = False
                        If CheckBox1.Checked = True Then
                            Form33.Show()
                            Form33.Focus()
                        End If
                    End If
                End If
            End If

            ' The right side follows the same rules as the left, using kota2, kota4 and kotafugob.
            ' When p5 was False these boxes are copies of the left ones, so the entry counts as
            ' right only if both stored pairs agree with the same typed value.
            If uekaib = 2 Then
                If TextBox8.Text = "" Or TextBox9.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                End If
                If kota2 = Single.Parse(TextBox9.Text) * kotafugob And kota4 = TextBox8.Text And TextBox8.Text <> 1 Then
                    g.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    kebtrue = True
                    Button1.Focus()
                Else
                    g.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                    kebtrue = False
                    If CheckBox1.Checked = True Then
                        Form33.Show()
                        Form33.Focus()
                    End If
                End If
            End If
            If uekaib = 3 Then
                If TextBox3.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                End If
                If TextBox3.Text = kota2 And kota4 = 1 Then
                    g.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    kebtrue = True
                    Button1.Focus()
                Else
                    If TextBox3.Text = 0 And kota2 = 0 Then
                        g.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                        kebtrue = True
                        Button1.Focus()
                    ElseIf TextBox3.Text = kota2 / kota4 Then
                        g.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                        kebtrue = True
                        Button1.Focus()
                    Else
                        g.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                        kebtrue = False
                        If CheckBox1.Checked = True Then
                            Form33.Show()
                            Form33.Focus()
                        End If
                    End If
                End If
            End If

            ' When both sides are wrong, each box is rechecked against the opposite stored pair:
            ' the left against kota2 and kota4, the right against kota1 and kota3. A box that
            ' matches is repainted light cyan. ketrue and kebtrue are not changed, so the entry is
            ' still counted as a miss.
            If ketrue = False And kebtrue = False Then
                If uekai = 2 Then
                    If kota2 = TextBox7.Text * kotafugoa And kota4 = TextBox6.Text And TextBox6.Text <> 1 Then g.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                End If
                If uekai = 3 Then
                    If TextBox5.Text = kota2 And kota4 = 1 Then g.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                End If

                If uekaib = 2 Then
                    If kota1 = TextBox9.Text * kotafugob And kota3 = TextBox8.Text And TextBox8.Text <> 1 Then
                        g.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    Else
                        g.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                    End If
                End If
                If uekaib = 3 Then
                    If TextBox3.Text = kota1 And kota3 = 1 Then g.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                End If
            End If


            ' Label8 and Label13 hold their counts as text, and each is parsed and rewritten on
            ' every grading. In this mode the label is updated before kaitogosei or kaitogomati
            ' runs.
            If ketrue = True And kebtrue = True Then
                Label8.Text = (Int32.Parse(Label8.Text) + 1).ToString
                kaitogosei()
            Else
                Label13.Text = (Int32.Parse(Label13.Text) + 1).ToString
                kaitogomati()
            End If
        Else
            ' This branch grades and counts inside each uekaic case. If uekaic is neither 2 nor 3,
            ' nothing is graded or counted, but the call still goes on to clear han and hanc and
            ' to draw.
            If uekaic = 3 Then
                If TextBox15.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                End If
                ' The two boxes are joined into one string with no separator, and the result may
                ' equal either kota1st or kota2st; kota5 must be 1. TextBox15 is required but
                ' TextBox16 may be empty. Here kaitogosei runs before Label8 is incremented, the
                ' reverse of the order in the other mode.
                If kota1st = TextBox15.Text + TextBox16.Text And kota5 = 1 Then
                    g.FillRectangle(Brushes.LightCyan, 495, 0, 428, 111)
                    kaitogosei()
                    Button1.Focus()
                    Label8.Text = (Int32.Parse(Label8.Text) + 1).ToString
                ElseIf kota2st = TextBox15.Text + TextBox16.Text And kota5 = 1 Then
                    g.FillRectangle(Brushes.LightCyan, 495, 0, 428, 111)
                    kaitogosei()
                    Button1.Focus()
                    Label8.Text = (Int32.Parse(Label8.Text) + 1).ToString
                Else
                    g.FillRectangle(Brushes.Yellow, 495, 0, 428, 111)
                    kaitogomati()
                    Label13.Text = (Int32.Parse(Label13.Text) + 1).ToString
                    If CheckBox1.Checked = True Then
                        Form33.Show()
                        Form33.Focus()
                    End If
                End If
            End If

            If uekaic = 2 Then
                ' Only TextBox17 and TextBox18 are required, so TextBox19 may be empty. TextBox17
                ' is drawn below the bar further down. It is rejected when it is the text "1", and
                ' otherwise must equal kota5.
                If TextBox17.Text = "" Or TextBox18.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                End If
                If kota1st = TextBox18.Text + TextBox19.Text And TextBox17.Text <> "1" And TextBox17.Text = kota5 Then
                    g.FillRectangle(Brushes.LightCyan, 495, 0, 428, 111)
                    kaitogosei()
                    Button1.Focus()
                    Label8.Text = (Int32.Parse(Label8.Text) + 1).ToString
                ElseIf kota2st = TextBox18.Text + TextBox19.Text And TextBox17.Text <> "1" And TextBox17.Text = kota5 Then
                    g.FillRectangle(Brushes.LightCyan, 495, 0, 428, 111)
                    kaitogosei()
                    Button1.Focus()
                    Label8.Text = (Int32.Parse(Label8.Text) + 1).ToString
                Else
                    g.FillRectangle(Brushes.Yellow, 495, 0, 428, 111)
                    kaitogomati()
                    Label13.Text = (Int32.Parse(Label13.Text) + 1).ToString
                    If CheckBox1.Checked = True Then
                        Form33.Show()
                        Form33.Focus()
                    End If
                End If
            End If
        End If
        ' The entry has passed every check that sends it back, and it is graded, so Enter no
        ' longer grades this problem.
        han = False
        hanc = False

        ' The remaining locals are layout values in pixels and pieces of the typed text. Widths
        ' are estimated as a fixed 27, 29 or 30 px per character rather than measured.
        Dim p1, p2, p3, n1, c1, c2, p6, p7, p8, gap, maxline As Integer
        Dim t1, t2 As String

        If gamenhan = True Then
            ' The ratio of Label8 to Label6 uses VB's "/" division, which returns a Double, so it
            ' is not rounded. Example: 2 right out of 3 gives 200 / 3, shown as 66.666…. A Label6
            ' of 0 gives Infinity, or NaN when Label8 is also 0, with no exception.
            Label10.Text = ((Int32.Parse(Label8.Text) * 100) / (Int32.Parse(Label6.Text))).ToString
            ' Each side gets its own "x =": the left at x 515 and 545, the right at x 720 and 750,
            ' with a comma at 698 between them.
            g.DrawString("x", font, Brushes.Black, 515, 21)
            g.DrawString("=", fnt, Brushes.Black, 545, 30)
            g.DrawString(",", fnt, Brushes.Black, 698, 42)
            g.DrawString("x", font, Brushes.Black, 720, 21)
            g.DrawString("=", fnt, Brushes.Black, 750, 30)

            If uekai = 3 Then g.DrawString(TextBox5.Text, fnt, Brushes.Black, 575, 30)
            If uekaib = 3 Then g.DrawString(TextBox3.Text, fnt, Brushes.Black, 780, 30)

            ' For a fraction, the bar runs from 590 to 600 plus 27 px per character of the longer
            ' part. The shorter part is moved right by half the width difference. Example:
            ' numerator "12" over "5" gives a bar from 590 to 654, and the denominator at 587 + 27
            ' / 2 = 600.5.
            If uekai = 2 And fukai = 1 Then

                p2 = TextBox7.TextLength
                p3 = TextBox6.TextLength
                g.DrawLine(pen, 590, 56, 600 + 27 * Math.Max(p2, p3), 56)
                If p2 > p3 Then
                    g.DrawString(TextBox7.Text, fnt, Brushes.Black, 587, 5)
                    g.DrawString(TextBox6.Text, fnt, Brushes.Black, 587 + (27 * (p2 - p3)) / 2, 52)
                Else
                    g.DrawString(TextBox7.Text, fnt, Brushes.Black, 587 + (27 * (p3 - p2)) / 2, 5)
                    g.DrawString(TextBox6.Text, fnt, Brushes.Black, 587, 52)
                End If
            End If

            ' fukai 2 draws "-" and fukai 3 draws "+" at x 575, and the fraction then shifts 30 px
            ' right to make room. fukai 1 draws no sign.
            If uekai = 2 And fukai = 2 Then
                p2 = TextBox7.TextLength
                p3 = TextBox6.TextLength
                g.DrawString("-", fnt, Brushes.Black, 575, 30)
                g.DrawLine(pen, 620, 56, 630 + 27 * Math.Max(p2, p3), 56)

                If p2 > p3 Then
                    g.DrawString(TextBox7.Text, fnt, Brushes.Black, 617, 5)
                    g.DrawString(TextBox6.Text, fnt, Brushes.Black, 617 + (27 * (p2 - p3)) / 2, 52)
                Else
                    g.DrawString(TextBox7.Text, fnt, Brushes.Black, 617 + (27 * (p3 - p2)) / 2, 5)
                    g.DrawString(TextBox6.Text, fnt, Brushes.Black, 617, 52)
                End If
            End If

            If uekai = 2 And fukai = 3 Then

                p2 = TextBox7.TextLength
                p3 = TextBox6.TextLength
                g.DrawString("+", fnt, Brushes.Black, 575, 30)
                g.DrawLine(pen, 620, 56, 630 + 27 * Math.Max(p2, p3), 56)

                If p2 > p3 Then
                    g.DrawString(TextBox7.Text, fnt, Brushes.Black, 617, 5)
                    g.DrawString(TextBox6.Text, fnt, Brushes.Black, 617 + (27 * (p2 - p3)) / 2, 52)
                Else
                    g.DrawString(TextBox7.Text, fnt, Brushes.Black, 617 + (27 * (p3 - p2)) / 2, 5)
                    g.DrawString(TextBox6.Text, fnt, Brushes.Black, 617, 52)
                End If
            End If

            ' The right-side layouts repeat the left ones 205 px further right, for example 587
            ' becomes 792 and 617 becomes 822, driven by fukaib.
            If uekaib = 2 And fukaib = 1 Then
                p2 = TextBox9.TextLength
                p3 = TextBox8.TextLength
                g.DrawLine(pen, 795, 56, 805 + 27 * Math.Max(p2, p3), 56)

                If p2 > p3 Then
                    g.DrawString(TextBox9.Text, fnt, Brushes.Black, 792, 5)
                    g.DrawString(TextBox8.Text, fnt, Brushes.Black, 792 + (27 * (p2 - p3)) / 2, 52)
                Else

                    g.DrawString(TextBox9.Text, fnt, Brushes.Black, 792 + (27 * (p3 - p2)) / 2, 5)
                    g.DrawString(TextBox8.Text, fnt, Brushes.Black, 792, 52)
                End If
            End If

            If uekaib = 2 And fukaib = 2 Then
                p2 = TextBox9.TextLength
                p3 = TextBox8.TextLength
                g.DrawString("-", fnt, Brushes.Black, 780, 30)
                g.DrawLine(pen, 825, 56, 835 + 27 * Math.Max(p2, p3), 56)

                If p2 > p3 Then
                    g.DrawString(TextBox9.Text, fnt, Brushes.Black, 822, 5)
                    g.DrawString(TextBox8.Text, fnt, Brushes.Black, 822 + (27 * (p2 - p3)) / 2, 52)
                Else
                    g.DrawString(TextBox9.Text, fnt, Brushes.Black, 822 + (27 * (p3 - p2)) / 2, 5)
                    g.DrawString(TextBox8.Text, fnt, Brushes.Black, 822, 52)
                End If
            End If
            If uekaib = 2 And fukaib = 3 Then
                p2 = TextBox9.TextLength
                p3 = TextBox8.TextLength
                g.DrawString("+", fnt, Brushes.Black, 780, 30)
                g.DrawLine(pen, 825, 56, 835 + 27 * Math.Max(p2, p3), 56)

                If p2 > p3 Then
                    g.DrawString(TextBox9.Text, fnt, Brushes.Black, 822, 5)
                    g.DrawString(TextBox8.Text, fnt, Brushes.Black, 822 + (27 * (p2 - p3)) / 2, 52)
                Else
                    g.DrawString(TextBox9.Text, fnt, Brushes.Black, 822 + (27 * (p3 - p2)) / 2, 5)
                    g.DrawString(TextBox8.Text, fnt, Brushes.Black, 822, 52)
                End If
            End If
            ' With p5 False, a light cyan box and a note are drawn over the right side starting at
            ' x 720. They cover whatever right-hand value was drawn there.
            If p5 = False Then
                g.FillRectangle(Brushes.LightCyan, 720, 35, 150, 50)
                g.DrawString(" (解は1つ)", fnt2, Brushes.Black, 720, 48)
            End If
        Else

            ' Only one "x =" is drawn in this mode. sdis2 and t2 are reset because the root
            ' layouts below read them as running offsets.
            g.DrawString("x", font, Brushes.Black, 515, 21)
            g.DrawString("=", fnt, Brushes.Black, 545, 30)

            sdis2 = 0
            t2 = ""

            ' A "±" at index 0 is drawn as "+" above "-" in two calls, at y 28 and 43, and the
            ' rest of the text starts 30 px further right. A "√" splits the text into t1, up to
            ' and including the sign, and t2 after it. A rutopen line is drawn over t2 at y 35.
            If uekaic = 3 Then
                p1 = TextBox15.Text.IndexOf("√")
                p2 = TextBox16.Text.IndexOf("√")
                p6 = TextBox15.Text.IndexOf("±")
                p7 = TextBox16.Text.IndexOf("±")
                c1 = p1 * 30 + 575 - 5
                If p1 = -1 Then
                    If p6 = 0 Then
                        g.DrawString("+", fnt, Brushes.Black, 575, 28)
                        g.DrawString("-", fnt, Brushes.Black, 575, 43)
                        c2 = 30
                        t1 = TextBox15.Text.Substring(1)
                    Else
                        t1 = TextBox15.Text
                        c2 = 0
                    End If
                    g.DrawString(t1, fnt, Brushes.Black, 575 + c2, 30)
                    ' TextBox16 starts after TextBox15 at 29 px per character. Example: "2" in
                    ' TextBox15 puts it at x 604.
                    c2 = TextBox15.Text.Length * 29 + 575
                    If p2 = -1 Then
                        If p7 = 0 Then
                            g.DrawString("+", fnt, Brushes.Black, c2, 28)
                            g.DrawString("-", fnt, Brushes.Black, c2, 43)
                            sdis2 = 30
                            g.DrawString(TextBox16.Text.Substring(1), fnt, Brushes.Black, c2 + sdis2, 30)
                        Else
                            sdis2 = 0
                            g.DrawString(TextBox16.Text, fnt, Brushes.Black, c2 + sdis2, 30)
                        End If
                    Else
                        If p7 = 0 Then

                            g.DrawString("+", fnt, Brushes.Black, c2, 28)
                            g.DrawString("-", fnt, Brushes.Black, c2, 43)
                            If p2 >= 0 Then
                                sdis2 = 30
                                ' This strips the leading "±" from TextBox16 itself, not from a
                                ' copy. Grading has already read the box, so the result is
                                ' unaffected, but afterwards the box no longer shows what was
                                ' typed. The same happens to TextBox15 and TextBox19 in other
                                ' branches.
                                TextBox16.Text = TextBox16.Text.Substring(1)
                                p2 = TextBox16.Text.IndexOf("√")
                                t1 = TextBox16.Text.Substring(0, p2 + 1)
                                t2 = TextBox16.Text.Substring(p2 + 1)
                                n1 = t2.Length * 27 - 10
                                p3 = t1.Length * 27 + c2 + sdis2
                                g.DrawString(t1, fnt, Brushes.Black, c2 + sdis2, 30)
                                g.DrawLine(rutopen, p3 + sdis2, 35, p3 + n1 + sdis2, 35)
                            Else
                                sdis2 = 0
                                TextBox16.Text = TextBox16.Text.Substring(1)
                                t1 = TextBox16.Text

                                p3 = t1.Length * 27 + c2 + sdis2
                                g.DrawString(t1, fnt, Brushes.Black, c2 + sdis2, 30)
                                g.DrawLine(rutopen, p3 + sdis2, 35, p3 + sdis2, 35)
                            End If
                        Else
                            t1 = TextBox16.Text.Substring(0, p2 + 1)
                            t2 = TextBox16.Text.Substring(p2 + 1)
                            n1 = t2.Length * 27 + 10
                            p3 = t1.Length * 27 + c2 + sdis2 + 10
                            g.DrawString(t1, fnt, Brushes.Black, c2 + sdis2, 30)
                            g.DrawLine(rutopen, p3 + sdis2, 35, p3 + n1 + sdis2, 35)
                        End If
                        If t1.Length > 2 Then
                            g.DrawString(t2, fnt, Brushes.Black, c2 + t1.Length * 29 + sdis2, 30)
                        Else
                            g.DrawString(t2, fnt, Brushes.Black, c2 + t1.Length * 29 + sdis2, 30)
                        End If
                    End If
                Else
                    If p6 = 0 Then
                        g.DrawString("+", fnt, Brushes.Black, 575, 28)
                        g.DrawString("-", fnt, Brushes.Black, 575, 43)
                        sdis2 = 30
                        TextBox15.Text = TextBox15.Text.Substring(1)
                        p1 = TextBox15.Text.IndexOf("√")
                        c1 = p1 * 30 + 575 + sdis2
                        t1 = TextBox15.Text.Substring(0, p1 + 1)
                        t2 = TextBox15.Text.Substring(p1 + 1)
                        n1 = t2.Length * 29
                    Else
                        c1 = p1 * 30 + 575 + sdis2 + 30
                        t1 = TextBox15.Text.Substring(0, p1 + 1)
                        t2 = TextBox15.Text.Substring(p1 + 1)
                        n1 = t2.Length * 29
                    End If
                    ' Worked example for "√5" with no "±": p1 is 0, so c1 = 605 and n1 = 29. "√"
                    ' is drawn at 575, the overbar runs from 615 to 644, "5" is drawn at 605, and
                    ' TextBox16 at 635.
                    g.DrawString(t1, fnt, Brushes.Black, 575 + sdis2, 30)
                    g.DrawLine(rutopen, c1 + sdis2 + 10, 35, c1 + n1 + sdis2 + 10, 35)
                    g.DrawString(t2, fnt, Brushes.Black, c1 + sdis2, 30)
                    g.DrawString(TextBox16.Text, fnt, Brushes.Black, c1 + sdis2 + t2.Length * 30, 30)
                End If
            End If

            ' Fraction root form: the numerator pieces TextBox18 and TextBox19 are drawn at y 5,
            ' or at y 1 and 17 for a stacked "±". The bar is drawn with rutopen at y 56, and
            ' TextBox17 is drawn under it, moved right by gap to centre it.
            If uekaic = 2 Then

                p1 = TextBox18.Text.IndexOf("√")
                p2 = TextBox19.Text.IndexOf("√")
                p6 = TextBox18.Text.IndexOf("±")
                p7 = TextBox19.Text.IndexOf("±")
                c1 = p1 * 30 + 585 - 5
                If p1 = -1 Then ' (√がない場合)
                    If p2 = -1 Then ' (前の分母にも後の分母にも√がない場合)
                        If p6 = 0 Then ' (前の分子の先頭が+や-の場合)
                            If TextBox19.Text = "" Then '(前の分子が1つだけの場合)
                                c2 = 575
                                g.DrawString("+", fnt, Brushes.Black, c2, 26)
                                g.DrawString("-", fnt, Brushes.Black, c2, 42)
                                t1 = TextBox18.Text.Substring(1)

                                ' Centring example: t1 "12" over "5" draws t1 at 615 and the bar
                                ' from 615 to 685. gap is (60 - 30) / 2 = 15, so the denominator
                                ' is drawn at 630.
                                If t1.Length >= TextBox17.Text.Length Then
                                    g.DrawString(t1, fnt, Brushes.Black, c2 + 40, 5)
                                    g.DrawLine(rutopen, c2 + 40, 56, c2 + 40 + t1.Length * 30 + 10, 56)
                                    gap = (t1.Length * 30 - TextBox17.Text.Length * 30) / 2
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, c2 + 40 + gap, 56)
                                Else
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, c2 + 40, 56)
                                    g.DrawLine(rutopen, c2 + 40, 56, c2 + 40 + TextBox17.Text.Length * 30 + 10, 56)
                                    gap = (TextBox17.Text.Length * 30 - t1.Length * 30) / 2
                                    g.DrawString(t1, fnt, Brushes.Black, c2 + 40 + gap, 5)

                                End If
                            Else
                                c2 = 575
                                g.DrawString("+", fnt, Brushes.Black, c2, 1)
                                g.DrawString("-", fnt, Brushes.Black, c2, 17)
                                t1 = TextBox18.Text.Substring(1)
                                g.DrawString(t1, fnt, Brushes.Black, c2 + 30, 5)
                                sdis2 = t1.Length * 30
                                If p7 = 0 Then '...+..+..の場合
                                    g.DrawString("+", fnt, Brushes.Black, c2 + 30 + sdis2, 1)
                                    g.DrawString("-", fnt, Brushes.Black, c2 + 30 + sdis2, 17)
                                    TextBox19.Text = TextBox19.Text.Substring(1)
                                    g.DrawString(TextBox19.Text, fnt, Brushes.Black, c2 + 30 + sdis2 + 30, 5)
                                    g.DrawLine(rutopen, 585, 56, 615 + sdis2 + 30 + TextBox19.Text.Length * 30, 56)
                                    gap = (40 + sdis2 + 30 + TextBox19.Text.Length * 30 - TextBox17.Text.Length * 30) / 2
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + gap, 56)
                                Else ' ..+..の場合
                                    g.DrawString(TextBox19.Text, fnt, Brushes.Black, c2 + 30 + 30, 5)
                                    g.DrawLine(rutopen, 585, 56, 645 + TextBox19.Text.Length * 30, 56)
                                    gap = (60 + TextBox19.Text.Length * 30 - TextBox17.Text.Length * 30) / 2
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + gap, 56)
                                End If
                            End If
                        Else ' (前の分子の先頭が+や-でない場合)
                            If TextBox19.Text = "" Then '(後の分子が1つだけの場合)
                                sdis2 = 0
                                c2 = 575
                                t1 = TextBox18.Text
                                ' A leading plain "+" or "-" is drawn alone at y 30, level with
                                ' the bar, and removed from t1, so the sign stands before the
                                ' whole fraction. A leading "±" was handled by the branch above.
                                If TextBox18.Text.IndexOf("+") = 0 Then
                                    g.DrawString("+", fnt, Brushes.Black, c2, 30)
                                    t1 = TextBox18.Text.Substring(1)
                                    sdis2 = 30
                                End If
                                If TextBox18.Text.IndexOf("-") = 0 Then
                                    g.DrawString("-", fnt, Brushes.Black, c2, 30)
                                    t1 = TextBox18.Text.Substring(1)
                                    sdis2 = 30
                                End If
                                If t1.Length >= TextBox17.Text.Length Then
                                    g.DrawString(t1, fnt, Brushes.Black, c2 + 40, 5)
                                    g.DrawLine(rutopen, c2 + 40, 56, c2 + 40 + t1.Length * 30 + 10, 56)
                                    gap = (t1.Length * 30 - TextBox17.Text.Length * 30) / 2
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, c2 + 40 + gap, 56)
                                Else
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, c2 + 40, 56)
                                    g.DrawLine(rutopen, c2 + 40, 56, c2 + 40 + TextBox17.Text.Length * 30 + 10, 56)
                                    gap = (TextBox17.Text.Length * 30 - t1.Length * 30) / 2
                                    g.DrawString(t1, fnt, Brushes.Black, c2 + 40 + gap, 5)

                                End If
                            Else
                                ' Because p1 is -1 here, c1 is 550, and the two text lengths
                                ' cancel in gap. TextBox18 is therefore always drawn at x (30 +
                                ' 550 + 585) / 2 = 582.5, stored as 582. c2 is where TextBox19
                                ' starts, 27 px per character after 585.
                                c2 = 585 + TextBox18.Text.Length * 27
                                p3 = TextBox18.Text.Length * 27 + TextBox19.Text.Length * 27 + 30
                                gap = (p3 + c1 + 585 - TextBox18.Text.Length * 27 - TextBox19.Text.Length * 27) / 2
                                g.DrawString(TextBox18.Text, fnt, Brushes.Black, gap, 5)

                                If p7 = 0 Then
                                    g.DrawString("+", fnt, Brushes.Black, c2, 1)
                                    g.DrawString("-", fnt, Brushes.Black, c2, 17)
                                    sdis2 = 30
                                    TextBox19.Text = TextBox19.Text.Substring(1)
                                    maxline = 20
                                    g.DrawString(TextBox19.Text, fnt, Brushes.Black, c2 + 30, 5)
                                    ' p3 was taken before the "±" was removed from TextBox19, so
                                    ' the bar still allows for the stacked sign. Example: "3" and
                                    ' "±2" over "5" give p3 = 111 and a bar from 585 to 681. gap
                                    ' is 34.5, which the Integer assignment rounds to the even 34,
                                    ' so "5" is drawn at 609.
                                    g.DrawLine(rutopen, 585, 56, p3 + c1 + maxline, 56)
                                    gap = (p3 + c1 - 585 - TextBox17.Text.Length * 27 + maxline) / 2
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + gap, 56)
                                Else
                                    t1 = TextBox19.Text.Substring(0, p2 + 1)
                                    t2 = TextBox19.Text.Substring(p2 + 1)
                                    maxline = 20
                                    g.DrawString(TextBox19.Text, fnt, Brushes.Black, c2, 5)
                                    g.DrawLine(rutopen, 585, 56, p3 + c1 + maxline, 56)
                                    gap = (p3 + c1 - 585 - TextBox17.Text.Length * 27 + maxline) / 2
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + gap, 56)
                                End If
                            End If
                        End If
                    Else '(後の分母だけに√がある場合)
                        If p6 = 0 Then '(前の分子の先頭が+や-の場合)
                            g.DrawString("+", fnt, Brushes.Black, 585, 1)
                            g.DrawString("-", fnt, Brushes.Black, 585, 17)
                            g.DrawString(TextBox18.Text.Substring(1), fnt, Brushes.Black, 585 + 30, 5)
                        Else
                            g.DrawString(TextBox18.Text, fnt, Brushes.Black, 585, 5)
                        End If
                        c2 = 585 + TextBox18.Text.Length * 29
                        If p7 = 0 Then
                            g.DrawString("+", fnt, Brushes.Black, c2, 1)
                            g.DrawString("-", fnt, Brushes.Black, c2, 17)
                            sdis2 = 30
                            TextBox19.Text = TextBox19.Text.Substring(1)
                            p2 = TextBox19.Text.IndexOf("√")
                            t1 = TextBox19.Text.Substring(0, p2 + 1)
                            t2 = TextBox19.Text.Substring(p2 + 1)
                            n1 = t2.Length * 27 - 10
                            p3 = t1.Length * 27 + c2 + sdis2
                            ' maxline is 30 when a "±" was removed from TextBox19 and 0 otherwise.
                            ' It moves the overbar and lengthens the fraction bar by that amount.
                            maxline = 30
                            g.DrawString(t1, fnt, Brushes.Black, c2 + 30, 5)
                            If t1.Length > 2 Then
                                g.DrawString(t2, fnt, Brushes.Black, c2 + t1.Length * 29 + 30, 5)
                            Else
                                g.DrawString(t2, fnt, Brushes.Black, c2 + t1.Length * 29 + 30, 5)
                            End If
                            p3 = t1.Length * 27 + c2 + 10
                            n1 = t2.Length * 27 + 5
                            g.DrawLine(rutopen, p3 + maxline, 10, p3 + n1 + maxline, 10)
                            ' p8 is the estimated numerator width, taken after any strip. Example
                            ' with "1" and "√3" over "2": p8 = 111, the bar runs from 585 to 691,
                            ' and gap = 39.5 rounds to the even 40, so "2" is drawn at 615.
                            p8 = TextBox18.Text.Length * 27 + TextBox19.Text.Length * 27 + 30
                            g.DrawLine(rutopen, 585, 56, c1 + p8 + maxline + 30, 56)
                            gap = (p8 + c1 - 585 - TextBox17.Text.Length * 27 + maxline + 30) / 2
                            g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + gap, 56)
                        Else
                            sdis2 = 0
                            t1 = TextBox19.Text.Substring(0, p2 + 1)
                            t2 = TextBox19.Text.Substring(p2 + 1)
                            n1 = t2.Length * 27 + 10
                            p3 = t1.Length * 27 + c2 + sdis2 + 10
                            maxline = 0
                            g.DrawString(t1, fnt, Brushes.Black, c2, 5)
                            If t1.Length > 2 Then
                                g.DrawString(t2, fnt, Brushes.Black, c2 + t1.Length * 29, 5)
                            Else
                                g.DrawString(t2, fnt, Brushes.Black, c2 + t1.Length * 29, 5)
                            End If
                            p3 = t1.Length * 27 + c2 + 10
                            n1 = t2.Length * 27 + 5
                            g.DrawLine(rutopen, p3 + maxline, 10, p3 + n1 + maxline, 10)
                            p8 = TextBox18.Text.Length * 27 + TextBox19.Text.Length * 27 + 30
                            g.DrawLine(rutopen, 585, 56, c1 + p8 + maxline + 30, 56)
                            gap = (p8 + c1 - 585 - TextBox17.Text.Length * 27 + maxline + 30) / 2
                            g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + gap, 56)
                        End If
                    End If
                Else
                    ' Unlike the other "±" branches, the sign is removed only from the local t1,
                    ' so TextBox18 keeps it. c1 is the x just after the "√". Example: "±√5" gives
                    ' c1 = 642 and n1 = 42. "√" is drawn at 610, the overbar runs from 647 to 684,
                    ' "5" is drawn at 642, and TextBox19 at 679.
                    If p6 = 0 Then
                        c2 = 575
                        g.DrawString("+", fnt, Brushes.Black, c2, 1)
                        g.DrawString("-", fnt, Brushes.Black, c2, 17)
                        t1 = TextBox18.Text.Substring(1)
                        p1 = t1.IndexOf("√")
                        t2 = t1.Substring(p1 + 1)
                        t1 = t1.Substring(0, p1 + 1)
                        c1 = (p1 + 1) * 27 + 585 + 30
                        n1 = t2.Length * 27 + 15
                        g.DrawString(t1, fnt, Brushes.Black, 575 + 35, 5)
                        g.DrawLine(rutopen, c1 + 5, 10, c1 + n1, 10)
                        g.DrawString(t2, fnt, Brushes.Black, c1, 5)
                        g.DrawString(TextBox19.Text, fnt, Brushes.Black, c1 + n1 - 5, 5)
                        ' sdis2 is reused here as TextBox19's width, at 27 px per character, and
                        ' lengthens the fraction bar by that much.
                        sdis2 = TextBox19.Text.Length * 27
                        maxline = 0
                        g.DrawLine(rutopen, 585, 56, c1 + n1 + maxline + 5 + sdis2, 56)
                        gap = (c1 + n1 + 5 - 585 - TextBox17.Text.Length * 27 + maxline + sdis2) / 2
                        g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + gap, 56)

                    Else
                        ' With a lone numerator, a leading "+" or "-" is drawn level with the bar
                        ' and removed from t1. maxline becomes -20, which pulls the overbar and
                        ' the fraction bar back by 20 px.
                        If TextBox19.Text = "" Then
                            maxline = 0
                            sdis2 = 0
                            c2 = 575
                            t1 = TextBox18.Text
                            If TextBox18.Text.IndexOf("+") = 0 Then
                                g.DrawString("+", fnt, Brushes.Black, c2, 30)
                                t1 = TextBox18.Text.Substring(1)
                                sdis2 = 30
                                maxline = -20
                            End If
                            If TextBox18.Text.IndexOf("-") = 0 Then
                                g.DrawString("-", fnt, Brushes.Black, c2, 30)
                                t1 = TextBox18.Text.Substring(1)
                                sdis2 = 30
                                maxline = -20
                            End If

                            p1 = t1.IndexOf("√")
                            t2 = t1.Substring(p1 + 1)
                            t1 = t1.Substring(0, p1 + 1)
                            c1 = (p1 + 1) * 27 + 575 + sdis2
                            n1 = t2.Length * 27
                            g.DrawString(t1, fnt, Brushes.Black, c2 + sdis2 + 5, 5)
                            g.DrawLine(rutopen, c1 + sdis2 + 15 + maxline, 10, c1 + n1 + sdis2 + 30 + maxline, 10)
                            g.DrawString(t2, fnt, Brushes.Black, c1 + 15, 5)

                            g.DrawLine(rutopen, 585 + sdis2, 56, c1 + n1 + maxline + sdis2 + 30, 56)
                            gap = (c1 + n1 - 575 - TextBox17.Text.Length * 30 + maxline + sdis2 + 30 + maxline) / 2
                            g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + gap + sdis2, 56)
                        Else
                            sdis2 = 0
                            c2 = 575
                            t1 = TextBox18.Text

                            p1 = t1.IndexOf("√")
                            t2 = t1.Substring(p1 + 1)
                            t1 = t1.Substring(0, p1 + 1)
                            c1 = (p1 + 1) * 27 + 585
                            n1 = t2.Length * 27 + 15
                            g.DrawString(t1, fnt, Brushes.Black, c2 + 5, 5)
                            g.DrawLine(rutopen, c1 + 5, 10, c1 + n1, 10)
                            g.DrawString(t2, fnt, Brushes.Black, c1, 5)
                            g.DrawString(TextBox19.Text, fnt, Brushes.Black, c1 + n1 - 5, 5)
                            sdis2 = TextBox19.Text.Length * 27
                            sdis2 = TextBox18.Text.Length * 27
                            maxline = -20
                            ' The bar ends past TextBox19's text by sdis2, which at this point
                            ' holds TextBox18's width at 27 px per character, less 20 from
                            ' maxline. The denominator is centred on that span.
                            g.DrawLine(rutopen, 585, 56, c1 + n1 + maxline + 5 + sdis2, 56)
                            gap = (c1 + n1 + 5 - 585 - TextBox17.Text.Length * 27 + maxline + sdis2) / 2
                            g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + gap, 56)
                        End If
                    End If
                End If
            End If
        End If
        ' The bitmap is assigned before g is disposed. Disposing a Graphics does not dispose the
        ' bitmap behind it, and bmp is not disposed here because PictureBox1 now shows it.
        ' kaitohan is set and reportmondai runs only on this full path, so every early exit skips
        ' both.
        PictureBox1.Image = bmp
        PictureBox1.BringToFront()
        kaitohan = True
        reportmondai()
        g.Dispose()
        pen.Dispose()
        fnt2.Dispose()
        font.Dispose()

    End Sub
End Class
