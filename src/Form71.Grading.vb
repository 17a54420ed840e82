' Grades the answer to the current problem, colours each answer cell on a copy of PictureBox1's
' image, and redraws the entered answer there as a formula. kurikaito has two modes, chosen by
' gamenhan. With gamenhan True, a left and a right answer are checked against the form-level pairs
' kota1/kota3 and kota2/kota4; each answer is a plain number or a fraction, set by uekai and
' uekaib. With gamenhan False, one answer built from two text boxes is compared as text with
' kota1st or kota2st, and its denominator with kota5. A result raises Label8 and calls kaitogosei,
' or raises Label13 and calls kaitogomati. A number that fails to parse stops the call with a
' message; an empty required field stops it with Button2 shown again; either way this happens
' before the image, the counts, han, hanc or kaitohan change.
Partial Public Class Form71

    ''' <summary>
    ''' Validation runs only in two-answer mode (gamenhan True): each field in use must parse as a
    ''' Single. Empty text also fails TryParse, so an empty left field is reported here by message.
    ''' Right fields are checked only when p5 is True; with p5 False they are overwritten from the
    ''' left field further down. A failed parse exits before the buttons or the image are touched.
    ''' </summary>
    Sub kurikaito()
        Dim iv As Single
        If gamenhan = True Then
            If uekai = 3 Then
                If Single.TryParse(TextBox5.Text, iv) = False Then
                    MessageBox.Show("左の入力値が正しくありません")
                    Exit Sub
                End If
            End If
            ' A left fraction needs both its numerator box TextBox7 and its denominator box
            ' TextBox6 to parse.
            If uekai = 2 Then
                If Single.TryParse(TextBox7.Text, iv) = False Then
                    MessageBox.Show("左の入力値が正しくありません")
                    Exit Sub
                End If
                If Single.TryParse(TextBox6.Text, iv) = False Then
                    MessageBox.Show("左の入力値が正しくありません")
                    Exit Sub
                End If
            End If
            If uekaib = 3 Then
                If p5 = True Then
                    If Single.TryParse(TextBox3.Text, iv) = False Then
                        MessageBox.Show("右の入力値が正しくありません")
                        Exit Sub
                    End If
                End If
            End If
            ' A right fraction is checked the same way through TextBox9 and TextBox8, but only
            ' when p5 is True.
            If uekaib = 2 Then
                If p5 = True Then
                    If Single.TryParse(TextBox9.Text, iv) = False Then
                        MessageBox.Show("右の入力値が正しくありません")
                        Exit Sub
                    End If
                    If Single.TryParse(TextBox8.Text, iv) = False Then
                        MessageBox.Show("右の入力値が正しくありません")
                        Exit Sub
                    End If
                End If
            End If
        End If
        ' Button1 replaces Button2 before grading starts. Every empty-field exit below swaps them
        ' back, so Button1 is left showing only when grading goes through.
        Button2.Hide()
        Button1.Show()
        ' Drawing goes onto a new bitmap copied from the current PictureBox1 image, which must
        ' already be set. The copy is shown only when it is assigned back near the end.
        Dim canvasb As New Bitmap(PictureBox1.Image)
        Dim g As Graphics = Graphics.FromImage(canvasb)
        ' Five-pixel black pen for the fraction bars of the two-answer layout; the one-answer
        ' layout draws its lines with rutopen instead.
        Dim pn As New Pen(Color.Black, 5)
        Dim fnt0 As New Font( _
        "ＭＳ Ｐゴシック", 20)

        ' Large bold italic font, used only for the drawn variable x; other text uses fnt or fnt0.
        Dim Font1 As New Font( _
            "Times New Roman", 40, _
            FontStyle.Bold Or FontStyle.Italic)

        ' kaito and kaito2 record whether the left and the right answer is correct. They start
        ' False and are set only in the two-answer branch.
        Dim kaito As Boolean
        Dim kaito2 As Boolean
        ' kantan encodes the pair of answer forms: 0 is plain/plain, 1 plain/fraction, 2
        ' fraction/fraction and 3 fraction/plain. An uekai or uekaib of 3 means a plain number in
        ' one box, and 2 means a numerator and denominator.
        Dim kantan As Integer

        ' The reset to 0 means any uekai/uekaib pair outside the four tested below is handled as
        ' case 0.
        kantan = 0
        If gamenhan = True Then
            If uekai = 3 And uekaib = 3 Then
                kantan = 0
            End If
            If uekai = 3 And uekaib = 2 Then
                kantan = 1
            End If
            If uekai = 2 And uekaib = 2 Then
                kantan = 2
            End If
            If uekai = 2 And uekaib = 3 Then
                kantan = 3
            End If

            ' First pass: every field the case needs must be filled. With p5 False only the left
            ' field is required, and its text is then copied into the right field so both sides
            ' grade the same entry.
            Select Case kantan
                Case 0
                    If p5 = False Then
                        If TextBox5.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub

                        End If
                    Else
                        ' With p5 True both plain boxes, TextBox3 and TextBox5, must be filled.
                        If TextBox3.Text = "" Or TextBox5.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub

                        End If
                    End If
                    ' Single-answer case: the right plain box gets the left value, so a TextBox5
                    ' of "4" makes TextBox3 "4".
                    If p5 = False Then
                        TextBox3.Text = TextBox5.Text
                    End If
                Case 1
                    If p5 = False Then
                        If TextBox5.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub

                        End If
                    Else
                        ' With a second answer in use, the right fraction boxes and the left plain
                        ' box are all required.
                        If TextBox9.Text = "" Or TextBox8.Text = "" Or TextBox5.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub

                        End If
                    End If
                    ' The right form is switched to plain to match the left field it now copies,
                    ' and kantan with it, so the Select below compares the copy, not the empty
                    ' right fraction.
                    If p5 = False Then
                        uekaib = 3
                        kantan = 0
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
                        ' Two fractions in use: all four boxes must be filled.
                        If TextBox9.Text = "" Or TextBox8.Text = "" Or TextBox7.Text = "" Or TextBox6.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub

                        End If
                    End If
                    ' Single-answer case: the left numerator and denominator are copied into the
                    ' right fraction boxes.
                    If p5 = False Then
                        TextBox9.Text = TextBox7.Text
                        TextBox8.Text = TextBox6.Text
                    End If
                Case 3
                    If p5 = False Then
                        If TextBox7.Text = "" Or TextBox6.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub

                        End If
                    Else
                        ' Left fraction plus right plain number: TextBox3, TextBox7 and TextBox6
                        ' are all required.
                        If TextBox3.Text = "" Or TextBox7.Text = "" Or TextBox6.Text = "" Then
                            Button1.Hide()
                            Button2.Show()
                            Exit Sub

                        End If
                    End If
                    ' The right form and kantan are switched to fraction to match the copied left
                    ' field.
                    If p5 = False Then
                        uekaib = 2
                        kantan = 2
                        TextBox9.Text = TextBox7.Text
                        TextBox8.Text = TextBox6.Text
                    End If
            End Select
            ' Second pass: compares the numeric values of the two entries. When the left one is
            ' smaller, the stored pairs kota1/kota3 and kota2/kota4 trade places, so the left
            ' entry is checked against the pair that was second. These are not locals, so the swap
            ' outlasts this call.
            Dim Q1, Q2 As Single
            Select Case kantan
                Case 0
                    ' Plain against plain: with a left of 1 and a right of 5, 1 < 5, so the pairs
                    ' trade places. When the left is at least as large, each kota is assigned to
                    ' itself and nothing changes.
                    If Single.Parse(TextBox5.Text) >= Single.Parse(TextBox3.Text) Then
                        kota1 = kota1
                        kota2 = kota2
                        kota3 = kota3
                        kota4 = kota4
                    Else
                        Q1 = kota1
                        kota1 = kota2
                        kota2 = Q1
                        Q2 = kota3
                        kota3 = kota4
                        kota4 = Q2
                    End If
                Case 1
                    ' A fraction's value is its numerator times its factor, divided by its
                    ' denominator. With TextBox9 "3", kotafugob -1 and TextBox8 "4", the right
                    ' value is -0.75, so a left entry of 2 keeps the pairs where they are.
                    If Single.Parse(TextBox5.Text) >= Single.Parse(TextBox9.Text) * kotafugob / Single.Parse(TextBox8.Text) Then
                        kota1 = kota1
                        kota2 = kota2
                        kota3 = kota3
                        kota4 = kota4
                    Else
                        Q1 = kota1
                        kota1 = kota2
                        kota2 = Q1
                        Q2 = kota3
                        kota3 = kota4
                        kota4 = Q2
                    End If
                Case 2
                    ' Both sides are fractions; each uses its own factor, kotafugoa on the left
                    ' and kotafugob on the right.
                    If Single.Parse(TextBox7.Text) * kotafugoa / Single.Parse(TextBox6.Text) >= Single.Parse(TextBox9.Text) * kotafugob / Single.Parse(TextBox8.Text) Then
                        kota1 = kota1
                        kota2 = kota2
                        kota3 = kota3
                        kota4 = kota4
                    Else
                        Q1 = kota1
                        kota1 = kota2
                        kota2 = Q1
                        Q2 = kota3
                        kota3 = kota4
                        kota4 = Q2
                    End If
                Case 3
                    ' Left fraction against right plain number; a tie counts as the left being
                    ' larger (>=), so the pairs stay in place.
                    If Single.Parse(TextBox7.Text) * kotafugoa / Single.Parse(TextBox6.Text) >= Single.Parse(TextBox3.Text) Then
                        kota1 = kota1
                        kota2 = kota2
                        kota3 = kota3
                        kota4 = kota4
                    Else
                        Q1 = kota1
                        kota1 = kota2
                        kota2 = Q1
                        Q2 = kota3
                        kota3 = kota4
                        kota4 = Q2
                    End If
            End Select
            ' An empty part of the left fraction ends grading here, with the buttons swapped back,
            ' before any count changes.
            If uekai = 2 Then
                If TextBox6.Text = "" Or TextBox7.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub

                End If

                ' A left fraction is correct only if kota1 equals the numerator times kotafugoa,
                ' kota3 equals the denominator, and the denominator is not 1. A whole number typed
                ' as n/1 is therefore refused. Example: kota1 -3, kota3 4 and kotafugoa -1 accept
                ' 3 over 4.
                If kota1 = Single.Parse(TextBox7.Text) * kotafugoa And kota3 = TextBox6.Text And TextBox6.Text <> 1 Then
                    ' The left answer cell runs from x 495 to 709 and the right cell from 709 to
                    ' 922, both 111 px high. Light cyan marks correct and yellow marks wrong.
                    g.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    kaito = True
                    ' Focus moves to Button1 after a correct answer.
                    Button1.Focus()

                Else
                    g.FillRectangle(Brushes.Yellow, 495, 0, 214, 111)
                    kaito = False
                    ' When CheckBox1 is ticked, a wrong answer also shows Form73 and brings it to
                    ' focus.
                    If CheckBox1.Checked = True Then
                        Form73.Show()
                        Form73.Focus()
                    End If
                End If
            End If
            If uekai = 3 Then
                If TextBox5.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub


                End If
                ' A left plain entry is accepted in three cases, tested in turn. It equals kota1
                ' while kota3 is 1; it is 0 while kota1 is 0, whatever kota3 is; or it equals
                ' kota1 / kota3, for example 0.5 for kota1 1 and kota3 2.
                If TextBox5.Text = kota1 And kota3 = 1 Then
                    g.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    kaito = True
                    Button1.Focus()

                Else
                    If TextBox5.Text = 0 And kota1 = 0 Then
                        g.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                        kaito = True
                        Button1.Focus()
                    Else
                        If TextBox5.Text = kota1 / kota3 Then
                            g.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                            kaito = True
                            Button1.Focus()
                        Else
                            g.FillRectangle(Brushes.Yellow, 495, 0, 214, 111)
                            kaito = False
                            If CheckBox1.Checked = True Then
                                Form73.Show()
                                Form73.Focus()
                            End If
                        End If
                    End If
                End If
            End If

            ' Right fraction grading mirrors the left one, using kota2, kota4 and kotafugob; here
            ' too a denominator of 1 is refused.
            If uekaib = 2 Then

                If TextBox8.Text = "" Or TextBox9.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub

                End If

                If kota2 = Single.Parse(TextBox9.Text) * kotafugob And kota4 = TextBox8.Text And TextBox8.Text <> 1 Then
                    g.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    kaito2 = True
                    Button1.Focus()

                Else
                    g.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                    kaito2 = False
                    If CheckBox1.Checked = True Then
                        Form73.Show()
                        Form73.Focus()
                    End If
                End If
            End If
            ' Right plain grading mirrors the left plain checks, using kota2 and kota4 and the
            ' right box TextBox3.
            If uekaib = 3 Then

                If TextBox3.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub

                End If

                If TextBox3.Text = kota2 And kota4 = 1 Then
                    g.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    kaito2 = True
                    Button1.Focus()

                Else
                    If TextBox3.Text = 0 And kota2 = 0 Then
                        g.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                        kaito2 = True
                        Button1.Focus()
                    Else
                        If TextBox3.Text = kota2 / kota4 Then
                            g.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                            kaito2 = True
                            Button1.Focus()
                        Else
                            g.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                            kaito2 = False
                            If CheckBox1.Checked = True Then
                                Form73.Show()
                                Form73.Focus()
                            End If
                        End If
                    End If
                End If
            End If
            ' When both sides fail, the crossed pairing is tried: left against kota2/kota4 and
            ' right against kota1/kota3. A cell that matches it is repainted light cyan. kaito and
            ' kaito2 stay False, so the attempt still counts as a miss below.
            If kaito = False And kaito2 = False Then
                If uekai = 2 Then
                    If kota2 = TextBox7.Text * kotafugoa And kota4 = TextBox6.Text And TextBox6.Text <> 1 Then
                        g.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    End If
                End If
                If uekai = 3 Then
                    If TextBox5.Text = kota2 And kota4 = 1 Then
                        g.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    End If
                End If
                If uekaib = 2 Then
                    ' For a right fraction the cell is repainted yellow when the crossed pair does
                    ' not match, which keeps the colour it already had.
                    If kota1 = TextBox9.Text * kotafugob And kota3 = TextBox8.Text And TextBox8.Text <> 1 Then
                        g.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    Else
                        g.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                    End If
                End If
                If uekaib = 3 Then
                    If TextBox3.Text = kota1 And kota3 = 1 Then
                        g.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    End If
                End If

            End If

            ' Only two correct sides count as a hit: Label8 rises by one and kaitogosei runs.
            ' Otherwise Label13 rises and kaitogomati runs. Both labels are read back with
            ' Integer.Parse, so they must hold whole-number text.
            If kaito = True And kaito2 = True Then
                Label8.Text = (Integer.Parse(Label8.Text) + 1).ToString
                kaitogosei()

            Else
                Label13.Text = (Integer.Parse(Label13.Text) + 1).ToString
                kaitogomati()
            End If
        Else
            ' One-answer mode, plain form. The two boxes are joined as text, so "1" and "+√2" give
            ' "1+√2", and the result must equal kota1st exactly while kota5 is 1. Unlike the
            ' two-answer mode, each outcome updates its count and calls kaitogosei or kaitogomati
            ' right here.
            If uekaic = 3 Then
                If TextBox15.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                End If
                If kota1st = TextBox15.Text + TextBox16.Text And kota5 = 1 Then
                    ' In this mode one cell spans 495 to 923, the width of both cells in the
                    ' two-answer layout.
                    g.FillRectangle(Brushes.LightCyan, 495, 0, 428, 111)
                    kaitogosei()

                    Button1.Focus()
                    Label8.Text = (Integer.Parse(Label8.Text) + 1).ToString
                Else
                    ' The second stored string is accepted as well, so either of the two stored
                    ' answers scores.
                    If kota2st = TextBox15.Text + TextBox16.Text And kota5 = 1 Then
                        g.FillRectangle(Brushes.LightCyan, 495, 0, 428, 111)
                        kaitogosei()

                        Button1.Focus()
                        Label8.Text = (Integer.Parse(Label8.Text) + 1).ToString
                    Else
                        g.FillRectangle(Brushes.Yellow, 495, 0, 428, 111)
                        kaitogomati()

                        Label13.Text = (Integer.Parse(Label13.Text) + 1).ToString
                        If CheckBox1.Checked = True Then
                            Form73.Show()
                            Form73.Focus()
                        End If
                    End If

                End If

            End If
            ' Fraction form: only the denominator box TextBox17 and the first numerator box
            ' TextBox18 are required; TextBox19 may stay empty.
            If uekaic = 2 Then
                If TextBox17.Text = "" Or TextBox18.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                End If
                ' TextBox18 and TextBox19 joined form the numerator, compared with kota1st or
                ' kota2st. TextBox17 must equal kota5 and must not be the text "1".
                If kota1st = TextBox18.Text + TextBox19.Text And TextBox17.Text <> "1" And TextBox17.Text = kota5 Then
                    g.FillRectangle(Brushes.LightCyan, 495, 0, 428, 111)
                    kaitogosei()
                    Button1.Focus()
                    Label8.Text = (Integer.Parse(Label8.Text) + 1).ToString
                Else
                    If kota2st = TextBox18.Text + TextBox19.Text And TextBox17.Text <> "1" And TextBox17.Text = kota5 Then
                        g.FillRectangle(Brushes.LightCyan, 495, 0, 428, 111)
                        kaitogosei()

                        Button1.Focus()
                        Label8.Text = (Integer.Parse(Label8.Text) + 1).ToString
                    Else
                        ' Neither stored string matched: the whole cell turns yellow, kaitogomati
                        ' runs and Label13 rises.
                        g.FillRectangle(Brushes.Yellow, 495, 0, 428, 111)
                        kaitogomati()

                        Label13.Text = (Integer.Parse(Label13.Text) + 1).ToString
                        If CheckBox1.Checked = True Then
                            Form73.Show()
                            Form73.Focus()
                        End If
                    End If
                End If

            End If
        End If
        ' The answer has been counted, so Enter no longer grades this problem. The exits above
        ' leave both flags set, so the learner can fix the entry and press Enter again.
        han = False
        hanc = False
        ' Integer locals for pixel offsets and widths. Double results stored in them, such as
        ' halved centring offsets, are rounded to the nearest integer, with .5 going to the even
        ' neighbour.
        Dim sdis, bunsi, kyori, kyori2, kyori3, kyori4, kyori5, p, p2, r, s As Integer
        Dim ruto As String
        Dim bunsin$
        ' Redrawing starts only after the counts have changed, so nothing drawn below affects the
        ' grading.
        If gamenhan = True Then
            ' Label10 shows Label8 as a percentage of Label6. Dividing two Integers with / gives a
            ' Double, so 1 of 3 yields 33.33… with all its decimals, and a Label6 of 0 gives a
            ' non-finite value rather than an exception.
            Label10.Text = (Integer.Parse(Label8.Text) * 100 / Integer.Parse(Label6.Text)).ToString

            ' Fixed layout of the two-answer line: "x =" for the left answer, a comma at 698, then
            ' "x =" for the right answer.
            g.DrawString("x", Font1, Brushes.Black, 515, 21)
            g.DrawString("=", fnt, Brushes.Black, 545, 30)
            g.DrawString(",", fnt, Brushes.Black, 698, 42)
            g.DrawString("x", Font1, Brushes.Black, 720, 21)
            g.DrawString("=", fnt, Brushes.Black, 750, 30)
            ' Plain answers are drawn as typed, at 575 on the left and 780 on the right.
            If uekai = 3 Then
                g.DrawString(TextBox5.Text, fnt, Brushes.Black, 575, 30)
            End If
            If uekaib = 3 Then
                g.DrawString(TextBox3.Text, fnt, Brushes.Black, 780, 30)
            End If
            ' Unsigned fraction (fukai 1): the bar starts at 590 and reaches 600 plus 27 px per
            ' character of the longer part. The longer part starts at 587, and the shorter part
            ' moves right by half the difference in width. Example: "12" over "5" gives a bar from
            ' 590 to 654, with the denominator at 600.5.
            If uekai = 2 And fukai = 1 Then
                ' Lengths count characters, so a minus sign typed in a part widens it by 27 px
                ' just like a digit.
                Dim bunsiLen As Integer = TextBox7.TextLength
                Dim bunboLen As Integer = TextBox6.TextLength
                g.DrawLine(pn, 590, 56, 600 + 27 * Math.Max(bunsiLen, bunboLen), 56)
                If bunsiLen > bunboLen Then
                    g.DrawString(TextBox7.Text, fnt, Brushes.Black, 587, 5)
                    g.DrawString(TextBox6.Text, fnt, Brushes.Black, 587 + (27 * (bunsiLen - bunboLen)) / 2, 52)
                Else
                    g.DrawString(TextBox7.Text, fnt, Brushes.Black, 587 + (27 * (bunboLen - bunsiLen)) / 2, 5)
                    g.DrawString(TextBox6.Text, fnt, Brushes.Black, 587, 52)
                End If

            End If
            ' fukai 2 draws a minus sign at 575 and shifts the whole fraction 30 px right, with
            ' the bar from 620 and the parts from 617. fukai 3 below does the same with a plus
            ' sign.
            If uekai = 2 And fukai = 2 Then
                Dim bunsiLen As Integer = TextBox7.TextLength
                Dim bunboLen As Integer = TextBox6.TextLength
                g.DrawString("-", fnt, Brushes.Black, 575, 30)
                g.DrawLine(pn, 620, 56, 630 + 27 * Math.Max(bunsiLen, bunboLen), 56)
                If bunsiLen > bunboLen Then
                    g.DrawString(TextBox7.Text, fnt, Brushes.Black, 617, 5)
                    g.DrawString(TextBox6.Text, fnt, Brushes.Black, 617 + (27 * (bunsiLen - bunboLen)) / 2, 52)
                Else
                    g.DrawString(TextBox7.Text, fnt, Brushes.Black, 617 + (27 * (bunboLen - bunsiLen)) / 2, 5)
                    g.DrawString(TextBox6.Text, fnt, Brushes.Black, 617, 52)

                End If
            End If
            If uekai = 2 And fukai = 3 Then
                Dim bunsiLen As Integer = TextBox7.TextLength
                Dim bunboLen As Integer = TextBox6.TextLength
                g.DrawString("+", fnt, Brushes.Black, 575, 30)
                g.DrawLine(pn, 620, 56, 630 + 27 * Math.Max(bunsiLen, bunboLen), 56)
                If bunsiLen > bunboLen Then
                    g.DrawString(TextBox7.Text, fnt, Brushes.Black, 617, 5)
                    g.DrawString(TextBox6.Text, fnt, Brushes.Black, 617 + (27 * (bunsiLen - bunboLen)) / 2, 52)
                Else
                    g.DrawString(TextBox7.Text, fnt, Brushes.Black, 617 + (27 * (bunboLen - bunsiLen)) / 2, 5)
                    g.DrawString(TextBox6.Text, fnt, Brushes.Black, 617, 52)
                End If
            End If
            ' Right-side fractions repeat the left layout, using fukaib, TextBox9 and TextBox8,
            ' with every position moved 205 px right (792 or 822).
            If uekaib = 2 And fukaib = 1 Then
                Dim bunsiLen As Integer = TextBox9.TextLength
                Dim bunboLen As Integer = TextBox8.TextLength
                g.DrawLine(pn, 795, 56, 805 + 27 * Math.Max(bunsiLen, bunboLen), 56)
                If bunsiLen > bunboLen Then
                    g.DrawString(TextBox9.Text, fnt, Brushes.Black, 792, 5)
                    g.DrawString(TextBox8.Text, fnt, Brushes.Black, 792 + (27 * (bunsiLen - bunboLen)) / 2, 52)
                Else
                    g.DrawString(TextBox9.Text, fnt, Brushes.Black, 792 + (27 * (bunboLen - bunsiLen)) / 2, 5)
                    g.DrawString(TextBox8.Text, fnt, Brushes.Black, 792, 52)
                End If
            End If
            If uekaib = 2 And fukaib = 2 Then
                Dim bunsiLen As Integer = TextBox9.TextLength
                Dim bunboLen As Integer = TextBox8.TextLength
                g.DrawString("-", fnt, Brushes.Black, 780, 30)
                g.DrawLine(pn, 825, 56, 835 + 27 * Math.Max(bunsiLen, bunboLen), 56)
                If bunsiLen > bunboLen Then
                    g.DrawString(TextBox9.Text, fnt, Brushes.Black, 822, 5)
                    g.DrawString(TextBox8.Text, fnt, Brushes.Black, 822 + (27 * (bunsiLen - bunboLen)) / 2, 52)
                Else
                    g.DrawString(TextBox9.Text, fnt, Brushes.Black, 822 + (27 * (bunboLen - bunsiLen)) / 2, 5)
                    g.DrawString(TextBox8.Text, fnt, Brushes.Black, 822, 52)
                End If
            End If
            If uekaib = 2 And fukaib = 3 Then
                Dim bunsiLen As Integer = TextBox9.TextLength
                Dim bunboLen As Integer = TextBox8.TextLength
                g.DrawString("+", fnt, Brushes.Black, 780, 30)
                g.DrawLine(pn, 825, 56, 835 + 27 * Math.Max(bunsiLen, bunboLen), 56)
                If bunsiLen > bunboLen Then
                    g.DrawString(TextBox9.Text, fnt, Brushes.Black, 822, 5)
                    g.DrawString(TextBox8.Text, fnt, Brushes.Black, 822 + (27 * (bunsiLen - bunboLen)) / 2, 52)
                Else
                    g.DrawString(TextBox9.Text, fnt, Brushes.Black, 822 + (27 * (bunboLen - bunsiLen)) / 2, 5)
                    g.DrawString(TextBox8.Text, fnt, Brushes.Black, 822, 52)
                End If
            End If
            ' With p5 False the right side was filled from the left entry. A light cyan block from
            ' x 720 to 870 paints over that area, and a note in fnt0 is written on it.
            If p5 = False Then
                g.FillRectangle(Brushes.LightCyan, 720, 35, 150, 50)
                g.DrawString(" (解は1つ)", fnt0, Brushes.Black, 720, 48)
            End If

        Else
            ' One-answer layout: a single "x =", followed by the entry from 575 on.
            g.DrawString("x", Font1, Brushes.Black, 515, 21)
            g.DrawString("=", fnt, Brushes.Black, 545, 30)
            ' sdis2 holds the extra x offset added after a drawn ± sign. It restarts at 0 for
            ' every redraw.
            sdis2 = 0
            ' bunsin holds the text after √ that gets an overline. It is cleared for each redraw,
            ' so the only value drawn is one set in this call.
            bunsin = ""
            ' Plain form: p and p2 are the positions of √ in TextBox15 and TextBox16, and s and r
            ' the positions of ±. -1 means absent, and only a ± at position 0 is drawn as a
            ' stacked sign.
            If uekaic = 3 Then
                p = TextBox15.Text.IndexOf("√")
                p2 = TextBox16.Text.IndexOf("√")
                s = TextBox15.Text.IndexOf("±")
                r = TextBox16.Text.IndexOf("±")
                ' Estimated x of the character after √, at 30 px per character; a √ at position 2
                ' gives 630.
                bunsi = (p * 30) + 575 - 5
                If p = -1 Then
                    ' A leading ± is drawn as a + at y 28 above a - at y 43, 30 px wide, and left
                    ' out of the text drawn after it.
                    If s = 0 Then
                        g.DrawString("+", fnt, Brushes.Black, 575, 28)
                        g.DrawString("-", fnt, Brushes.Black, 575, 43)
                        kyori = 30
                        ruto = TextBox15.Text.Substring(1)
                    Else
                        ruto = TextBox15.Text
                        kyori = 0
                    End If
                    g.DrawString(ruto, fnt, Brushes.Black, 575 + kyori, 30)
                    ' x where the second box starts, at 29 px per character of the first box with
                    ' any ± counted; "2" gives 604.
                    sdis = (TextBox15.Text.Length * 29) + 575

                    If p2 = -1 Then        '分子に√がないとき
                        If r = 0 Then        '（＋－）マークのケース
                            g.DrawString("+", fnt, Brushes.Black, sdis, 28)
                            g.DrawString("-", fnt, Brushes.Black, sdis, 43)
                            sdis2 = 30
                            g.DrawString(TextBox16.Text.Substring(1), fnt, Brushes.Black, sdis + sdis2, 30)
                        Else
                            sdis2 = 0
                            g.DrawString(TextBox16.Text, fnt, Brushes.Black, sdis + sdis2, 30)
                        End If

                    Else
                        If r = 0 Then        '（＋－）マークのケース
                            g.DrawString("+", fnt, Brushes.Black, sdis, 28)
                            g.DrawString("-", fnt, Brushes.Black, sdis, 43)
                            If p2 >= 0 Then
                                sdis2 = 30
                                ' Removing ± shifts the √ one place left, so p2 is looked up again
                                ' before the split: "±√3" becomes "√3", with p2 0, ruto "√" and
                                ' bunsin "3". TextBox16 keeps the shortened text, but grading
                                ' above already used the full text, and han and hanc are already
                                ' cleared.
                                TextBox16.Text = TextBox16.Text.Substring(1)
                                p2 = TextBox16.Text.IndexOf("√")
                                ruto = TextBox16.Text.Substring(0, p2 + 1)
                                bunsin = TextBox16.Text.Substring(p2 + 1)
                                kyori2 = bunsin.Length * 27 - 10
                                kyori = ruto.Length * 27 + sdis + sdis2
                                g.DrawString(ruto, fnt, Brushes.Black, sdis + sdis2, 30)
                                ' The overline runs at y 35 over the radicand. For TextBox15 "2"
                                ' and TextBox16 "±√3": sdis 604, kyori 27 + 604 + 30 = 661, and
                                ' the line goes from 691 to 708.
                                g.DrawLine(rutopen, kyori + sdis2, 35, kyori + kyori2 + sdis2, 35)
                            Else
                                sdis2 = 0
                                TextBox16.Text = TextBox16.Text.Substring(1)
                                ruto = TextBox16.Text
                                kyori = ruto.Length * 27 + sdis + sdis2
                                g.DrawString(ruto, fnt, Brushes.Black, sdis + sdis2, 30)
                                g.DrawLine(rutopen, kyori + sdis2, 35, kyori + sdis2, 35)

                            End If
                        Else
                            ' Without ±, the split on √ keeps the √ at the end of ruto, and kyori
                            ' and kyori2 each add 10 px of spacing.
                            ruto = TextBox16.Text.Substring(0, p2 + 1)
                            bunsin = TextBox16.Text.Substring(p2 + 1)
                            kyori2 = bunsin.Length * 27 + 10
                            kyori = ruto.Length * 27 + sdis + sdis2 + 10
                            g.DrawString(ruto, fnt, Brushes.Black, sdis + sdis2, 30)
                            g.DrawLine(rutopen, kyori + sdis2, 35, kyori + kyori2 + sdis2, 35)
                        End If
                        If ruto.Length > 2 Then
                            ' The radicand follows ruto at 29 px per ruto character.
                            g.DrawString(bunsin, fnt, Brushes.Black, sdis + (ruto.Length * 29) + sdis2, 30)
                        Else
                            g.DrawString(bunsin, fnt, Brushes.Black, sdis + (ruto.Length * 29) + sdis2, 30)
                        End If
                    End If
                Else         '分子に√マークがあるとき
                    ' √ in the first box after a leading ±: the sign is drawn and removed from
                    ' TextBox15 itself, p is found again in the shortened text, and the radicand
                    ' and TextBox16 are placed from bunsi.
                    If s = 0 Then        '分母に（＋－）マークがある時
                        g.DrawString("+", fnt, Brushes.Black, 575, 28)
                        g.DrawString("-", fnt, Brushes.Black, 575, 43)
                        sdis2 = 30
                        TextBox15.Text = TextBox15.Text.Substring(1)
                        p = TextBox15.Text.IndexOf("√")
                        bunsi = (p * 30) + 575 + sdis2
                        ruto = TextBox15.Text.Substring(0, p + 1)
                        bunsin = TextBox15.Text.Substring(p + 1)
                        ' The overline covers 29 px per radicand character and starts 10 px past
                        ' bunsi plus the sign width.
                        kyori = bunsin.Length * 29
                        g.DrawString(ruto, fnt, Brushes.Black, 575 + sdis2, 30)
                        g.DrawLine(rutopen, bunsi + sdis2 + 10, 35, bunsi + kyori + sdis2 + 10, 35)
                        g.DrawString(bunsin, fnt, Brushes.Black, bunsi + sdis2, 30)
                        g.DrawString(TextBox16.Text, fnt, Brushes.Black, bunsi + sdis2 + (bunsin.Length * 30), 30)
                    Else
                        ' Without ±, bunsi adds a fixed 30 px where the sign width would go.
                        bunsi = (p * 30) + 575 + sdis2 + 30
                        ruto = TextBox15.Text.Substring(0, p + 1)
                        bunsin = TextBox15.Text.Substring(p + 1)
                        kyori = bunsin.Length * 29
                        g.DrawString(ruto, fnt, Brushes.Black, 575 + sdis2, 30)
                        g.DrawLine(rutopen, bunsi + sdis2 + 10, 35, bunsi + kyori + sdis2 + 10, 35)
                        g.DrawString(bunsin, fnt, Brushes.Black, bunsi + sdis2, 30)
                        g.DrawString(TextBox16.Text, fnt, Brushes.Black, bunsi + sdis2 + (bunsin.Length * 30), 30)
                    End If
                End If
            End If
            ' Fraction form: the √ and ± positions come from the numerator boxes TextBox18 and
            ' TextBox19. TextBox17 is the denominator, drawn at y 56 below the bar, while
            ' numerator text sits at y 5.
            If uekaic = 2 Then
                p = TextBox18.Text.IndexOf("√")
                p2 = TextBox19.Text.IndexOf("√")
                s = TextBox18.Text.IndexOf("±")
                r = TextBox19.Text.IndexOf("±")
                ' bunsi is 550 when TextBox18 has no √; many of the bar ends below are measured
                ' from it.
                bunsi = (p * 30) + 585 - 5
                If p = -1 Then
                    If p2 = -1 Then
                        If s = 0 Then
                            ' Only TextBox18 holds the numerator, and it starts with ±, drawn as a
                            ' stacked sign at 575 with the rest 40 px further on.
                            If TextBox19.Text = "" Then
                                kyori = 575
                                g.DrawString("+", fnt, Brushes.Black, kyori, 26)
                                g.DrawString("-", fnt, Brushes.Black, kyori, 42)
                                ruto = TextBox18.Text.Substring(1)
                                ' The longer of ruto and TextBox17 is drawn at kyori + 40 and sets
                                ' the bar length, 30 px per character plus 10; the shorter is
                                ' centred, so "12" over "5" gives sdis 15.
                                If ruto.Length >= TextBox17.Text.Length Then
                                    g.DrawString(ruto, fnt, Brushes.Black, kyori + 40, 5)
                                    g.DrawLine(rutopen, kyori + 40, 56, kyori + 40 + ruto.Length * 30 + 10, 56)
                                    sdis = (ruto.Length * 30 - TextBox17.Text.Length * 30) / 2
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, kyori + 40 + sdis, 56)
                                Else
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, kyori + 40, 56)
                                    g.DrawLine(rutopen, kyori + 40, 56, kyori + 40 + TextBox17.Text.Length * 30 + 10, 56)
                                    sdis = (TextBox17.Text.Length * 30 - ruto.Length * 30) / 2
                                    g.DrawString(ruto, fnt, Brushes.Black, kyori + 40 + sdis, 5)

                                End If
                            Else
                                ' With a second numerator box, the stacked sign moves up to y 1
                                ' and 17 to sit on the numerator line.
                                kyori = 575
                                g.DrawString("+", fnt, Brushes.Black, kyori, 1)
                                g.DrawString("-", fnt, Brushes.Black, kyori, 17)
                                ruto = TextBox18.Text.Substring(1)
                                g.DrawString(ruto, fnt, Brushes.Black, kyori + 30, 5)
                                sdis2 = ruto.Length * 30
                                If r = 0 Then
                                    g.DrawString("+", fnt, Brushes.Black, kyori + 30 + sdis2, 1)
                                    g.DrawString("-", fnt, Brushes.Black, kyori + 30 + sdis2, 17)
                                    TextBox19.Text = TextBox19.Text.Substring(1)
                                    g.DrawString(TextBox19.Text, fnt, Brushes.Black, kyori + 30 + sdis2 + 30, 5)
                                    g.DrawLine(rutopen, 585, 56, 575 + 40 + sdis2 + 30 + TextBox19.Text.Length * 30, 56)

                                    ' The centring counts the 40 px before the numerator, 30 px
                                    ' for the second sign and 30 px per remaining TextBox19
                                    ' character, then subtracts the denominator width and halves
                                    ' the result.
                                    sdis = (40 + sdis2 + 30 + TextBox19.Text.Length * 30 - TextBox17.Text.Length * 30) / 2
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + sdis, 56)
                                Else
                                    g.DrawString(TextBox19.Text, fnt, Brushes.Black, kyori + 30 + 30, 5)
                                    g.DrawLine(rutopen, 585, 56, 585 + 60 + TextBox19.Text.Length * 30, 56)
                                    sdis = (60 + TextBox19.Text.Length * 30 - TextBox17.Text.Length * 30) / 2
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + sdis, 56)
                                End If
                            End If
                        Else
                            If TextBox19.Text = "" Then
                                sdis2 = 0
                                kyori = 575
                                ruto = TextBox18.Text
                                ' A leading + or - is drawn at y 30, beside the fraction rather
                                ' than inside the numerator, and removed from ruto so that only
                                ' the rest is centred.
                                If TextBox18.Text.IndexOf("+") = 0 Then
                                    g.DrawString("+", fnt, Brushes.Black, kyori, 30)
                                    ruto = TextBox18.Text.Substring(1)
                                    sdis2 = 30
                                End If
                                If TextBox18.Text.IndexOf("-") = 0 Then
                                    g.DrawString("-", fnt, Brushes.Black, kyori, 30)
                                    ruto = TextBox18.Text.Substring(1)
                                    sdis2 = 30
                                End If
                                If ruto.Length >= TextBox17.Text.Length Then
                                    g.DrawString(ruto, fnt, Brushes.Black, kyori + 40, 5)
                                    g.DrawLine(rutopen, kyori + 40, 56, kyori + 40 + ruto.Length * 30 + 10, 56)
                                    sdis = (ruto.Length * 30 - TextBox17.Text.Length * 30) / 2
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, kyori + 40 + sdis, 56)
                                Else
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, kyori + 40, 56)
                                    g.DrawLine(rutopen, kyori + 40, 56, kyori + 40 + TextBox17.Text.Length * 30 + 10, 56)
                                    sdis = (TextBox17.Text.Length * 30 - ruto.Length * 30) / 2
                                    g.DrawString(ruto, fnt, Brushes.Black, kyori + 40 + sdis, 5)

                                End If
                            Else
                                ' Both boxes share the numerator line at 27 px per character.
                                ' kyori is where the second box begins.
                                kyori = 585 + TextBox18.Text.Length * 27
                                kyori2 = TextBox18.Text.Length * 27 + TextBox19.Text.Length * 27 + 30
                                ' The length terms cancel, and bunsi is 550 in this branch, so
                                ' this is (550 + 30 + 585) / 2 = 582.5, stored as 582: TextBox18
                                ' starts at x 582 here whatever its length.
                                sdis = (bunsi + kyori2 + 585 - TextBox18.Text.Length * 27 - TextBox19.Text.Length * 27) / 2
                                g.DrawString(TextBox18.Text, fnt, Brushes.Black, sdis, 5)
                                If r = 0 Then
                                    g.DrawString("+", fnt, Brushes.Black, kyori, 1)
                                    g.DrawString("-", fnt, Brushes.Black, kyori, 17)
                                    sdis2 = 30
                                    ' TextBox19 loses its leading ± after the sign is drawn.
                                    ' kyori2 was measured before that, so the bar still counts the
                                    ' removed character.
                                    TextBox19.Text = TextBox19.Text.Substring(1)
                                    kyori3 = 20
                                    g.DrawString(TextBox19.Text, fnt, Brushes.Black, kyori + 30, 5)
                                    g.DrawLine(rutopen, 585, 56, bunsi + kyori2 + kyori3, 56)
                                    ' Denominator centred under the bar. With TextBox18 "1",
                                    ' TextBox19 "±3" and TextBox17 "2": kyori2 is 111, the bar
                                    ' runs from 585 to 681, and sdis = (550 + 111 - 585 - 27 + 20)
                                    ' / 2 = 34.5, stored as 34, so TextBox17 is drawn at 609.
                                    sdis = (bunsi + kyori2 - 585 - TextBox17.Text.Length * 27 + kyori3) / 2
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + sdis, 56)

                                Else
                                    ruto = TextBox19.Text.Substring(0, p2 + 1)
                                    bunsin = TextBox19.Text.Substring(p2 + 1)
                                    kyori3 = 20
                                    g.DrawString(TextBox19.Text, fnt, Brushes.Black, kyori, 5)
                                    g.DrawLine(rutopen, 585, 56, bunsi + kyori2 + kyori3, 56)
                                    sdis = (bunsi + kyori2 - 585 - TextBox17.Text.Length * 27 + kyori3) / 2
                                    g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + sdis, 56)

                                End If

                            End If
                        End If
                    Else
                        ' √ only in the second numerator box: TextBox18 is drawn as typed, with a
                        ' leading ± stacked at 585.
                        If s = 0 Then    '（＋－）マークがある場合
                            g.DrawString("+", fnt, Brushes.Black, 585, 1)
                            g.DrawString("-", fnt, Brushes.Black, 585, 17)
                            g.DrawString(TextBox18.Text.Substring(1), fnt, Brushes.Black, 615, 5)
                        Else
                            g.DrawString(TextBox18.Text, fnt, Brushes.Black, 585, 5)

                        End If
                        ' kyori marks where TextBox19 starts, at 585 plus 29 px per TextBox18
                        ' character.
                        kyori = TextBox18.Text.Length * 29 + 585
                        If r = 0 Then
                            g.DrawString("+", fnt, Brushes.Black, kyori, 1)
                            g.DrawString("-", fnt, Brushes.Black, kyori, 17)
                            sdis2 = 30
                            ' After the ± is stripped, p2 is found again and TextBox19 keeps the
                            ' shortened text.
                            TextBox19.Text = TextBox19.Text.Substring(1)
                            p2 = TextBox19.Text.IndexOf("√")
                            ruto = TextBox19.Text.Substring(0, p2 + 1)
                            bunsin = TextBox19.Text.Substring(p2 + 1)
                            kyori2 = bunsin.Length * 27 - 10
                            kyori4 = ruto.Length * 27 + kyori + sdis2
                            kyori3 = 30
                            g.DrawString(ruto, fnt, Brushes.Black, kyori + 30, 5)
                            If ruto.Length > 2 Then
                                g.DrawString(bunsin, fnt, Brushes.Black, kyori + 30 + (ruto.Length * 29), 5)
                            Else
                                g.DrawString(bunsin, fnt, Brushes.Black, kyori + 30 + (ruto.Length * 29), 5)
                            End If
                            kyori4 = ruto.Length * 27 + kyori + 10
                            kyori2 = bunsin.Length * 27 + 5
                            ' The overline over the radicand sits at y 10 and spans bunsin's width
                            ' plus 5, starting from kyori4 + kyori3.
                            g.DrawLine(rutopen, kyori4 + kyori3, 10, kyori4 + kyori2 + kyori3, 10)
                            ' kyori5 is the combined numerator width, measured after TextBox19
                            ' lost its ±; the bar and the denominator centring are built on it.
                            kyori5 = TextBox18.Text.Length * 27 + TextBox19.Text.Length * 27 + 30
                            g.DrawLine(rutopen, 585, 56, bunsi + kyori5 + kyori3 + 30, 56)

                            sdis = (bunsi + kyori5 - 585 - TextBox17.Text.Length * 27 + kyori3 + 30) / 2
                            g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + sdis, 56)
                        Else
                            ' Same layout without a sign: kyori3 of 0 removes the 30 px shift.
                            sdis2 = 0
                            ruto = TextBox19.Text.Substring(0, p2 + 1)
                            bunsin = TextBox19.Text.Substring(p2 + 1)
                            kyori2 = bunsin.Length * 27 + 10
                            kyori4 = ruto.Length * 27 + kyori + sdis2 + 10
                            kyori3 = 0
                            g.DrawString(ruto, fnt, Brushes.Black, kyori, 5)
                            If ruto.Length > 2 Then
                                g.DrawString(bunsin, fnt, Brushes.Black, kyori + (ruto.Length * 29), 5)
                            Else
                                g.DrawString(bunsin, fnt, Brushes.Black, kyori + (ruto.Length * 29), 5)
                            End If
                            kyori4 = ruto.Length * 27 + kyori + 10
                            kyori2 = bunsin.Length * 27 + 5
                            g.DrawLine(rutopen, kyori4 + kyori3, 10, kyori4 + kyori2 + kyori3, 10)
                            kyori5 = TextBox18.Text.Length * 27 + TextBox19.Text.Length * 27 + 30
                            g.DrawLine(rutopen, 585, 56, bunsi + kyori5 + kyori3 + 30, 56)
                            sdis = (bunsi + kyori5 - 585 - TextBox17.Text.Length * 27 + kyori3 + 30) / 2
                            g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + sdis, 56)
                        End If
                    End If
                Else    '分子に√マークがあるとき
                    ' √ in TextBox18 after a leading ±: the split works on a copy with the sign
                    ' removed, so TextBox18 itself is unchanged. "±√5" gives bunsi 27 + 615 = 642
                    ' and kyori2 42, an overline from 647 to 684, and TextBox19 drawn at 679.
                    If s = 0 Then        '分母に（＋－）マークがある時
                        kyori = 575
                        g.DrawString("+", fnt, Brushes.Black, kyori, 1)
                        g.DrawString("-", fnt, Brushes.Black, kyori, 17)
                        ruto = TextBox18.Text.Substring(1) '（＋－）つまり0番めをとった残り
                        p = ruto.IndexOf("√")
                        bunsin = ruto.Substring(p + 1)
                        ruto = ruto.Substring(0, p + 1)
                        bunsi = ((p + 1) * 27) + 585 + 30
                        kyori2 = bunsin.Length * 27 + 15
                        g.DrawString(ruto, fnt, Brushes.Black, kyori + 35, 5)
                        g.DrawLine(rutopen, bunsi + 5, 10, bunsi + kyori2, 10)
                        g.DrawString(bunsin, fnt, Brushes.Black, bunsi, 5)
                        g.DrawString(TextBox19.Text, fnt, Brushes.Black, bunsi + kyori2 - 5, 5)
                        ' The bar ends at bunsi + kyori2 + 5 plus TextBox19's width at 27 px per
                        ' character, and the denominator is centred under it.
                        sdis2 = TextBox19.Text.Length * 27
                        kyori = 0
                        g.DrawLine(rutopen, 585, 56, bunsi + kyori2 + kyori + 5 + sdis2, 56)
                        sdis = (bunsi + kyori2 + 5 - 585 - TextBox17.Text.Length * 27 + kyori + sdis2) / 2
                        g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + sdis, 56)

                    Else  '△分母に（＋－）マークあり『2/√8+√3』の時
                        If TextBox19.Text = "" Then '分母の（＋－）マークの後ろに分子がない場合
                            kyori3 = 0
                            sdis2 = 0
                            kyori = 575
                            ruto = TextBox18.Text
                            ' A leading + or - is drawn on its own and removed from ruto. kyori3 =
                            ' -20 pulls the overline and the fraction bar back to match.
                            If TextBox18.Text.IndexOf("+") = 0 Then
                                g.DrawString("+", fnt, Brushes.Black, kyori, 30)
                                ruto = TextBox18.Text.Substring(1)
                                sdis2 = 30
                                kyori3 = -20
                            End If
                            If TextBox18.Text.IndexOf("-") = 0 Then
                                g.DrawString("-", fnt, Brushes.Black, kyori, 30)
                                ruto = TextBox18.Text.Substring(1)
                                sdis2 = 30
                                kyori3 = -20
                            End If
                            ' p is taken from ruto after any sign is removed, so it indexes the
                            ' shortened text.
                            p = ruto.IndexOf("√")
                            bunsin = ruto.Substring(p + 1)
                            ruto = ruto.Substring(0, p + 1)
                            ' bunsi includes sdis2, so a removed sign moves the radicand 30 px
                            ' right.
                            bunsi = ((p + 1) * 27) + 575 + sdis2
                            kyori2 = bunsin.Length * 27
                            g.DrawString(ruto, fnt, Brushes.Black, kyori + sdis2 + 5, 5)
                            g.DrawLine(rutopen, bunsi + sdis2 + 15 + kyori3, 10, bunsi + kyori2 + sdis2 + 30 + kyori3, 10)
                            g.DrawString(bunsin, fnt, Brushes.Black, bunsi + 15, 5)

                            ' The bar starts after any sign, at 585 + sdis2, and its end and the
                            ' denominator centring both include the -20 of kyori3 when a sign was
                            ' removed.
                            g.DrawLine(rutopen, 585 + sdis2, 56, bunsi + kyori2 + kyori3 + sdis2 + 30, 56)
                            sdis = (bunsi + kyori2 - 575 - TextBox17.Text.Length * 30 + kyori3 + sdis2 + 30 + kyori3) / 2
                            g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + sdis + sdis2, 56)
                        Else
                            ' √ in TextBox18 with a filled TextBox19: the radicand gets its
                            ' overline, and TextBox19 follows at bunsi + kyori2 - 5.
                            sdis2 = 0
                            kyori = 575
                            ruto = TextBox18.Text
                            p = ruto.IndexOf("√")
                            bunsin = ruto.Substring(p + 1)
                            ruto = ruto.Substring(0, p + 1)
                            bunsi = ((p + 1) * 27) + 585
                            kyori2 = bunsin.Length * 27 + 15
                            g.DrawString(ruto, fnt, Brushes.Black, kyori + 5, 5)
                            g.DrawLine(rutopen, bunsi + 5, 10, bunsi + kyori2, 10)
                            g.DrawString(bunsin, fnt, Brushes.Black, bunsi, 5)
                            g.DrawString(TextBox19.Text, fnt, Brushes.Black, bunsi + kyori2 - 5, 5)
                            sdis2 = TextBox19.Text.Length * 27
                            sdis2 = TextBox18.Text.Length * 27
                            kyori = -20
                            ' kyori of -20 shortens the bar. sdis2 ends up as TextBox18's width,
                            ' and that sets how far the bar reaches.
                            g.DrawLine(rutopen, 585, 56, bunsi + kyori2 + kyori + 5 + sdis2, 56)
                            sdis = (bunsi + kyori2 + 5 - 585 - TextBox17.Text.Length * 27 + kyori + sdis2) / 2
                            g.DrawString(TextBox17.Text, fnt, Brushes.Black, 575 + sdis, 56)
                        End If
                    End If
                End If
            End If
        End If
        ' The finished copy replaces the image only here, so an early exit above leaves the old
        ' picture in place.
        PictureBox1.Image = canvasb
        PictureBox1.BringToFront()       '押しボタンじゃなteytも見えるようにする
        ' kaitohan is set only after grading and redrawing have both finished; every early exit
        ' above leaves it unchanged.
        kaitohan = True

        ' reportmondai runs once the new image is in place. The graphics, pen and fonts made here
        ' are disposed afterwards; canvasb is not, because PictureBox1 now shows it.
        Call reportmondai()
        g.Dispose()
        pn.Dispose()
        fnt0.Dispose()
        Font1.Dispose()

    End Sub
End Class
