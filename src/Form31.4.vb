Partial Public Class Form31
    Inherits System.Windows.Forms.Form

    Private Sub TextBox15_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox15.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter with hanc False only moves focus to Button1 and skips the rest of the handler.
            ' With hanc True the flag is cleared before kurikaito runs.
            If hanc = False Then
                Button1.Focus()
                Exit Sub
            Else
                hanc = False
                kurikaito()
            End If
        End If

        ' "±" can only start an empty field. ppho = 25 then shifts the overline and the next field
        ' right.
        If TextBox15.Text.Length = 0 And e.KeyCode = Keys.L Then
            TextBox15.Text = "±"
            TextBox15.Select(TextBox15.Text.Length, 0)
            ppho = 25


        End If

        ' P begins the second term in TextBox16 with "±". pdis = 27 widens the offsets used for
        ' Label36 and TextBox16.
        If TextBox15.Text.Length > 0 And e.KeyCode = Keys.P Then
            TextBox16.BringToFront()
            TextBox16.Focus()
            TextBox16.Text = "±"
            TextBox16.Select(TextBox16.Text.Length, 0)
            pdis = 27
        End If

        If e.KeyCode = Keys.R Then

            TextBox15.Text = TextBox15.Text + "√"
            TextBox15.Select(TextBox15.Text.Length, 0)
            ' Overline width and left edge assume 29 px per character. For "√" with pdis = ppho =
            ' 0: width = 200 - 29 + 12 = 183, left = 592 + 29 + 12 = 633. A leading "±" (ppho =
            ' 25) adds 25 to both.
            Label35.Width = 200 - TextBox15.Text.Length * 29 + 12 - pdis + ppho
            Label35.Height = 4
            Label35.Top = 129
            Label35.Left = 592 + TextBox15.Text.Length * 29 + 12 - pdis + ppho
            Label35.BringToFront()
        End If
        ' K resets the screen. The same block is repeated in each KeyDown handler, differing only
        ' in Button5's text and color, so change them together.
        If e.KeyCode = Keys.K Then

            PictureBox6.BringToFront()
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
            gamenhan = True
            gamen = True
            Button5.Text = "分数"
            Button9.Hide()
            Button10.Hide()
            Button11.Hide()

            Button8.Text = "root解"
            Button7.Show()
            Label27.Show()
            Label29.Show()


            Button5.BackColor = Color.Aquamarine
            Label25.BringToFront()
            Label24.BringToFront()
            Label15.BringToFront()
            Label14.BringToFront()
            TextBox5.BringToFront()
            TextBox3.BringToFront()
            ' Clearing a filled TextBox16 or TextBox19 below raises its TextChanged, which moves
            ' focus again.
            TextBox5.Focus()
            TextBox15.Text = ""
            TextBox16.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox19.Text = ""
        End If


        If e.KeyCode = Keys.Divide Then
            bunseikirikae2()
            TextBox17.Focus()
        End If

        ' Keypad + and - also begin the second term, with no extra offset (pdis = 0).
        If TextBox15.Text.Length > 0 And e.KeyCode = Keys.Add Then
            TextBox16.BringToFront()
            TextBox16.Focus()
            TextBox16.Text = "+"
            TextBox16.Select(TextBox16.Text.Length, 0)
            pdis = 0
        End If

        If TextBox15.Text.Length > 0 And e.KeyCode = Keys.Subtract Then
            TextBox16.BringToFront()
            TextBox16.Focus()
            TextBox16.Text = "-"
            TextBox16.Select(TextBox16.Text.Length, 0)
            pdis = 0
        End If

    End Sub

    Private Sub TextBox16_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox16.KeyDown
        If e.KeyCode = Keys.Enter Then
            If hanc = False Then
                Button1.Focus()
                Exit Sub
            Else
                hanc = False
                kurikaito()
                ' After kurikaito the second-term field and its overline return to fixed
                ' positions.
                TextBox16.Left = 518
                Label36.Left = 630
            End If
        End If
        If e.KeyCode = Keys.R Then

            TextBox16.Text = TextBox16.Text + "√"
            TextBox16.Select(TextBox16.Text.Length, 0)
            ' Same 29 px rule for the second term, from TextBox16's current left. For "+√" with
            ' pdis = 0: width = 180 - 58 + 12 = 134, left = TextBox16.Left + 70.
            Label36.Width = 180 - TextBox16.Text.Length * 29 + 12 - pdis
            Label36.Height = 4
            Label36.Top = 129
            Label36.Left = TextBox16.Left + TextBox16.Text.Length * 29 + 12 + pdis
            Label36.BringToFront()


        End If
        If e.KeyCode = Keys.Divide Then
            bunseikirikae2()
            TextBox17.Focus()
        End If
        If e.KeyCode = Keys.K Then

            PictureBox6.BringToFront()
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
            gamenhan = True
            gamen = True
            Button5.Text = "分数"
            Button9.Hide()
            Button10.Hide()
            Button11.Hide()
            Button8.Text = "root解"
            Button7.Show()
            Label27.Show()
            Label29.Show()
            Label25.BringToFront()
            Label24.BringToFront()
            Label15.BringToFront()
            Label14.BringToFront()
            TextBox5.BringToFront()
            TextBox3.BringToFront()
            TextBox5.Focus()
            TextBox15.Text = ""
            TextBox16.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox19.Text = ""
            Button7.Show()

        End If

    End Sub

    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown


        If e.KeyCode = Keys.Enter Then
            If hanc = False Then
                Button1.Focus()
                Exit Sub
            Else
                hanc = False
                kurikaito()
            End If
        End If
        If e.KeyCode = Keys.Divide Then
            bunseikirikae2()

        End If

        If e.KeyCode = Keys.Multiply Then
            TextBox18.Focus()
        End If

        If e.KeyCode = Keys.K Then
            PictureBox6.BringToFront()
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
            gamenhan = True
            gamen = True
            Button5.Text = "切替"
            Button5.BackColor = Color.Aquamarine
            Button9.Hide()
            Button10.Hide()
            Button11.Hide()
            Button8.Text = "root解"
            Button7.Show()
            Label27.Show()
            Label29.Show()
            Label25.BringToFront()
            Label24.BringToFront()
            Label15.BringToFront()
            Label14.BringToFront()
            TextBox5.BringToFront()
            TextBox3.BringToFront()
            TextBox5.Focus()
            TextBox15.Text = ""
            TextBox16.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox19.Text = ""
            Button7.Show()
        End If

        ' Left, Right and keypad * switch focus between TextBox17 and TextBox18.
        If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            TextBox18.Focus()
        End If
    End Sub

    Private Sub TextBox18_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyDown

        If e.KeyCode = Keys.Enter Then
            If hanc = False Then
                Button1.Focus()
                Exit Sub
            Else
                hanc = False
                kurikaito()
            End If

        End If

        If e.KeyCode = Keys.Divide Then
            bunseikirikae2()

        End If

        If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            TextBox17.Focus()
        End If

        If e.KeyCode = Keys.Multiply Then
            TextBox17.Focus()
        End If
        If TextBox18.Text.Length > 0 And e.KeyCode = Keys.P Then
            TextBox19.BringToFront()
            TextBox19.Focus()
            TextBox19.Text = "±"
            TextBox19.Select(TextBox19.Text.Length, 0)
            pdis = 27
        End If

        If TextBox18.Text.Length = 0 And e.KeyCode = Keys.L Then
            TextBox18.Text = "±"
            TextBox18.Select(TextBox18.Text.Length, 0)
            ppho = 25


        End If
        If e.KeyCode = Keys.R Then

            TextBox18.Text = TextBox18.Text + "√"
            TextBox18.Select(TextBox18.Text.Length, 0)
            Label35.Width = 200 - TextBox18.Text.Length * 29 + 12 - pdis - ppho
            Label35.Height = 4
            ' This row sits at Top 100; TextBox15's overline uses 129.
            Label35.Top = 100
            Label35.Left = 592 + TextBox18.Text.Length * 29 + 12 + pdis + ppho
            Label35.BringToFront()
        End If

        If TextBox18.Text.Length > 0 And e.KeyCode = Keys.Add Then
            TextBox19.BringToFront()
            TextBox19.Focus()
            TextBox19.Text = "+"
            TextBox19.Select(TextBox19.Text.Length, 0)
            pdis = 0
        End If

        If TextBox18.Text.Length > 0 And e.KeyCode = Keys.Subtract Then
            TextBox19.BringToFront()
            TextBox19.Focus()
            TextBox19.Text = "-"
            TextBox19.Select(TextBox19.Text.Length, 0)
            pdis = 0
        End If

        If e.KeyCode = Keys.Divide Then
            bunseikirikae2()
        End If


        If e.KeyCode = Keys.K Then

            PictureBox6.BringToFront()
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
            gamenhan = True
            gamen = True
            Button5.Text = "切替"
            Button5.BackColor = Color.Aquamarine
            Button9.Hide()
            Button10.Hide()
            Button11.Hide()
            Button8.Text = "root解"
            Button7.Show()
            Label27.Show()
            Label29.Show()

            Label25.BringToFront()
            Label24.BringToFront()
            Label15.BringToFront()
            Label14.BringToFront()
            TextBox5.BringToFront()
            TextBox3.BringToFront()
            TextBox5.Focus()
            TextBox15.Text = ""
            TextBox16.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox19.Text = ""
            Button7.Show()
        End If

    End Sub
    Private Sub TextBox19_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox19.KeyDown

        If e.KeyCode = Keys.Enter Then
            If hanc = False Then
                Button1.Focus()
                Exit Sub
            Else
                hanc = False
                kurikaito()
                TextBox19.Left = 518
                Label36.Left = 630
            End If
        End If
        If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            TextBox17.Focus()
        End If

        If e.KeyCode = Keys.Multiply Then
            TextBox17.Focus()
        End If
        If e.KeyCode = Keys.R Then

            TextBox19.Text = TextBox19.Text + "√"
            TextBox19.Select(TextBox19.Text.Length, 0)
            Label36.Width = 180 - TextBox19.Text.Length * 29 + 12 - pdis
            Label36.Height = 4
            Label36.Top = 100
            Label36.Left = TextBox19.Left + TextBox19.Text.Length * 29 + 12 + pdis
            Label36.BringToFront()


        End If
        If e.KeyCode = Keys.K Then

            PictureBox6.BringToFront()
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
            Button5.Text = "切替"
            Button5.BackColor = Color.Aquamarine
            Button9.Hide()
            Button10.Hide()
            Button11.Hide()
            Button8.Text = "root解"
            Button7.Show()
            Label27.Show()
            Label29.Show()
            Label25.BringToFront()
            Label24.BringToFront()
            Label15.BringToFront()
            Label14.BringToFront()
            TextBox5.BringToFront()
            TextBox3.BringToFront()
            TextBox5.Focus()
            TextBox15.Text = ""
            TextBox16.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox19.Text = ""
            Button7.Show()
        End If
    End Sub

    Private Sub TextBox15_TextChanged(sender As Object, e As EventArgs) Handles TextBox15.TextChanged

        ' With no "√" left, the overline is collapsed and sent behind the other controls.
        If TextBox15.Text.IndexOf("√") = -1 Then
            Label35.Width = 0
            Label35.SendToBack()
        End If
        Dim sierm As String = TextBox15.Text

        ' Drops a trailing "-" from any text longer than one character, so a lone "-" stays as a
        ' sign. Assigning Text raises this handler again, and each pass shortens the text, so the
        ' repeats end.
        If TextBox15.Text <> "-" Or TextBox15.Text = "" Then
            If TextBox15.Text.Length > 1 Then
                If sierm.Substring(sierm.Length - 1, 1) = "-" Then
                    TextBox15.Text = sierm.Remove(sierm.Length - 1, 1)

                End If
            End If

        End If
        ' Checks the text as it was on entry (sierm), so one pass removes at most one trailing
        ' sign.
        If TextBox15.Text <> "+" Or TextBox15.Text = "" Then
            If TextBox15.Text.Length > 1 Then
                If sierm.Substring(sierm.Length - 1, 1) = "+" Then
                    TextBox15.Text = sierm.Remove(sierm.Length - 1, 1)
                End If
            End If
        End If

        ' Exactly one of Button9 and Button10 is visible: Button9 for an empty field, Button10
        ' otherwise.
        If TextBox15.Text = "" Then
            Button9.Show()
            Button10.Hide()
        Else
            Button9.Hide()
            Button10.Show()
        End If

    End Sub

    Private Sub TextBox16_TextChanged(sender As Object, e As EventArgs) Handles TextBox16.TextChanged


        ' Emptying the second term returns the caret to the end of TextBox15.
        If TextBox16.Text = "" Then
            TextBox15.Focus()
            TextBox15.Select(TextBox15.Text.Length, 0)
        End If


        If TextBox16.Text.IndexOf("√") = -1 Then
            Label36.Width = 0
            Label36.SendToBack()
        End If


    End Sub

    Private Sub TextBox18_TextChanged(sender As Object, e As EventArgs) Handles TextBox18.TextChanged


        If TextBox18.Text.IndexOf("√") = -1 Then
            Label35.Width = 0
            Label35.SendToBack()
        End If
        Dim sierm As String = TextBox18.Text

        If TextBox18.Text <> "-" Or TextBox18.Text = "" Then
            If TextBox18.Text.Length > 1 Then
                If sierm.Substring(sierm.Length - 1, 1) = "-" Then
                    TextBox18.Text = sierm.Remove(sierm.Length - 1, 1)

                End If
            End If

        End If
        If TextBox18.Text <> "+" Or TextBox18.Text = "" Then
            If TextBox18.Text.Length > 1 Then
                If sierm.Substring(sierm.Length - 1, 1) = "+" Then
                    TextBox18.Text = sierm.Remove(sierm.Length - 1, 1)
                End If
            End If
        End If

        If TextBox18.Text = "" Then
            Button9.Show()
            Button10.Hide()
        Else
            Button9.Hide()
            Button10.Show()
        End If

    End Sub

    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged
        ' Emptying TextBox19 returns the caret to the end of TextBox18.
        If TextBox19.Text = "" Then
            TextBox18.Focus()
            TextBox18.Select(TextBox18.Text.Length, 0)
        End If


        If TextBox19.Text.IndexOf("√") = -1 Then
            Label36.Width = 0
            Label36.SendToBack()


        End If
    End Sub


    Private Sub TextBox15_LostFocus(sender As Object, e As EventArgs) Handles TextBox15.LostFocus
        If TextBox15.Text.IndexOf("√") = -1 Then
            Label35.Width = 0
            Label35.SendToBack()
            TextBox16.Left = TextBox15.Text.Length * 29 + 592 + 15 + ppho
        Else

            ' On leaving the field the overline is measured from the first "√", not from the end
            ' of the text. For "2√3" with no offsets: (1 + 1) * 29 = 58, so width = 180 - 58 + 12
            ' = 134 and left = 592 + 58 + 12 = 662.
            Label35.Width = 180 - (TextBox15.Text.IndexOf("√") + 1) * 29 + 12 - pdis - ppho
            Label35.Height = 4
            Label35.Top = 129
            Label35.Left = 592 + ((TextBox15.Text.IndexOf("√") + 1) * 29 + 12 + pdis + ppho)
            ' TextBox16 follows TextBox15 at 29 px per character. A radical adds 25 px more than
            ' plain text (40 vs 15), plus the sign offsets. For "3" without a radical: 29 + 592 +
            ' 15 = 636.
            TextBox16.Left = TextBox15.Text.Length * 29 + 592 + 40 + pdis + ppho


        End If

    End Sub


    Private Sub TextBox18_LostFocus(sender As Object, e As EventArgs) Handles TextBox18.LostFocus
        If TextBox18.Text.IndexOf("√") = -1 Then
            Label37.Width = 0
            Label37.SendToBack()
            TextBox19.Left = TextBox18.Text.Length * 29 + 592 + 15 + ppho

            ' TextBox17 and Label28 widths follow the length of TextBox18. For two characters: 2 *
            ' 29 + 10 + 229 = 297.
            TextBox17.Width = TextBox18.Text.Length * 29 + 10 + 229
            Label28.Width = TextBox18.Text.Length * 29 + 10 + 229
        Else
            ' sdis2 is recomputed here only when a radical is present: 20 if the text starts with
            ' "±", otherwise -5. It feeds the TextBox17 and Label28 widths below.
            sdis2 = 0

            If TextBox18.Text.IndexOf("±") = 0 Then
                sdis2 = 20
            Else
                sdis2 = -5
            End If

            Label35.Width = 180 - (TextBox18.Text.IndexOf("√") + 1) * 29 + 12 - pdis - ppho
            Label35.Height = 4
            Label35.Top = 100
            Label35.Left = 592 + ((TextBox18.Text.IndexOf("√") + 1) * 29 + 12 + pdis + ppho)
            ' This subtracts from the current width rather than setting it, so each loss of focus
            ' with a radical present applies pdis + ppho again.
            TextBox19.Width = TextBox19.Width - pdis - ppho
            TextBox19.Left = TextBox18.Text.Length * 29 + 592 + 40 + pdis + ppho
            ' With a radical the width adds 40 and sdis2 and subtracts the sign offsets. For "√5",
            ' no offsets, sdis2 = -5: 58 + 229 + 40 - 5 = 322.
            TextBox17.Width = TextBox18.Text.Length * 29 + 229 - pdis - ppho + 40 + sdis2
            Label28.Width = TextBox18.Text.Length * 29 + 229 - pdis - ppho + 40 + sdis2

        End If
        ' Centering is reapplied on every loss of focus.
        TextBox17.TextAlign = HorizontalAlignment.Center
    End Sub


End Class
