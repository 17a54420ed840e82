' Routes keyboard and button input for answer entry on Form31, which has two entry layouts in the
' same place and switches between them by raising one set of controls over the other. The plain
' layout has a left side and a right side. The left side is TextBox5, or the pair
' TextBox6/TextBox7 with sign Label1; the right side is TextBox3, or TextBox8/TextBox9 with sign
' Label20. gamen says which side bunseikirikae and kotafugoatai act on, and the LostFocus handlers
' keep it in step with the last box used. The root layout uses TextBox15 and TextBox16 in one
' form, or TextBox17, TextBox18, TextBox19 and Label28 in the other, and bunseikirikae2 swaps
' these forms through uekaic. K and Button8 move between the layouts and empty all five root
' boxes, and gamenhan makes Button5 call the switch for whichever layout is up.
Partial Public Class Form31

    ''' <summary>
    ''' Command keys for TextBox15, the first box of the one-line root form. L, P, R and K act as
    ''' commands here, and the KeyPress filter on this box drops the typed letter, so only the
    ''' inserted sign or √ appears.
    ''' </summary>
    Private Sub TextBox15_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox15.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' Enter with hanc False only moves focus to Button1 and skips the rest of the handler.
            ' With hanc True kurikaito grades, and clears the flag once the entry is graded.
            If hanc = False Then
                Button1.Focus()
                Exit Sub
            Else
                kurikaito()
            End If
        End If

        ' L adds a leading ± only to an empty box, so the sign always sits before the digits. ppho
        ' = 25 then shifts the overline and TextBox16 right by 25 pixels in the layout formulas
        ' below and in TextBox15_LostFocus.
        If TextBox15.Text.Length = 0 And e.KeyCode = Keys.L Then
            TextBox15.Text = "±"
            ' A zero-length selection at the end puts the caret after the inserted sign, so the
            ' next digits follow it.
            TextBox15.Select(TextBox15.Text.Length, 0)
            ppho = 25


        End If

        ' P starts a second term and needs at least one character in TextBox15. It raises
        ' TextBox16, moves focus there and starts that box with ±. pdis = 27 widens the gap the
        ' overline formulas leave for that sign.
        If TextBox15.Text.Length > 0 And e.KeyCode = Keys.P Then
            TextBox16.BringToFront()
            TextBox16.Focus()
            TextBox16.Text = "±"
            TextBox16.Select(TextBox16.Text.Length, 0)
            pdis = 27
        End If

        ' R appends √ and redraws Label35 from the new length, so each further R moves the bar 29
        ' pixels right and makes it 29 pixels shorter.
        If e.KeyCode = Keys.R Then

            TextBox15.Text = TextBox15.Text + "√"
            TextBox15.Select(TextBox15.Text.Length, 0)
            ' Overline width and left edge assume 29 px per character. For "√" with pdis = ppho =
            ' 0: width = 200 - 29 + 12 = 183, left = 592 + 29 + 12 = 633. The sign offsets move
            ' the left edge right and take as much off the width, as for TextBox18.
            Label35.Width = 200 - TextBox15.Text.Length * 29 + 12 - pdis - ppho
            Label35.Height = 4
            Label35.Top = 129
            Label35.Left = 592 + TextBox15.Text.Length * 29 + 12 + pdis + ppho
            Label35.BringToFront()
        End If
        ' K leaves the root layout. It clears both signs (fukai and fukaib 1, kotafugoa and
        ' kotafugob 1) and puts both fraction pairs back at their unsigned x positions, 595 and
        ' 802. It then raises the plain boxes TextBox5 and TextBox3 with their labels and sets
        ' gamenhan True, so Button5 calls bunseikirikae. A near-identical block sits in the K
        ' branches of TextBox16 to TextBox19 and in the else branch of Button8_Click, so a change
        ' here has to be repeated there.
        If e.KeyCode = Keys.K Then

            ' PictureBox6 is raised first, so the labels and boxes raised after it end up on top
            ' of it.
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
            ' gamen True points bunseikirikae and kotafugoatai at the left side, the one TextBox5
            ' belongs to.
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
            ' Where a box held text, emptying it runs its TextChanged handler, which collapses the
            ' overline Label35 or Label36 for that box.
            TextBox15.Text = ""
            TextBox16.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox19.Text = ""
            ' Clearing a filled TextBox16 or TextBox19 raises its TextChanged, which moves focus
            ' to TextBox15 or TextBox18, so TextBox5 takes the focus after the clearing.
            TextBox5.Focus()
        End If


        ' Divide switches the root layout to its other form through bunseikirikae2, which empties
        ' all five root boxes. Focus is then set on TextBox17 whichever form comes up.
        If e.KeyCode = Keys.Divide Then
            bunseikirikae2()
            TextBox17.Focus()
        End If

        ' Numpad + and - start the second term the same way P does, but with a one-character sign
        ' and pdis = 0. TextBox15_TextChanged removes a + or - left at the end of a filled
        ' TextBox15, so the sign is kept only in TextBox16.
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

    ''' <summary>
    ''' Command keys for TextBox16, the second term of the one-line form. R here measures Label36
    ''' from the box's current Left rather than from a fixed origin.
    ''' </summary>
    Private Sub TextBox16_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox16.KeyDown
        If e.KeyCode = Keys.Enter Then
            If hanc = False Then
                Button1.Focus()
                Exit Sub
            Else
                kurikaito()
                ' After the Enter check, TextBox16 and Label36 return to x 518 and 630, replacing
                ' the position TextBox15_LostFocus gave TextBox16.
                TextBox16.Left = 518
                Label36.Left = 630
            End If
        End If
        If e.KeyCode = Keys.R Then

            TextBox16.Text = TextBox16.Text + "√"
            TextBox16.Select(TextBox16.Text.Length, 0)
            ' Example: TextBox16 = "±√" (pdis 27) at Left 700 gives width = 180 - 58 + 12 - 27 =
            ' 107 and left = 700 + 58 + 12 + 27 = 797. pdis moves the bar right and shortens it by
            ' the same amount.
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
        ' K returns to the plain layout with the same steps as the K branch of TextBox15_KeyDown.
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
            TextBox15.Text = ""
            TextBox16.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox19.Text = ""
            TextBox5.Focus()
            Button7.Show()

        End If

    End Sub

    ''' <summary>
    ''' Command keys for TextBox17, the box of the fraction form whose KeyPress filter allows digits
    ''' only, so it has no sign or √ keys. Multiply and the arrow keys only hop between it and
    ''' TextBox18.
    ''' </summary>
    Private Sub TextBox17_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox17.KeyDown


        If e.KeyCode = Keys.Enter Then
            If hanc = False Then
                Button1.Focus()
                Exit Sub
            Else
                kurikaito()
            End If
        End If
        ' Unlike TextBox15 and TextBox16, this Divide branch sets no focus afterward, so focus
        ' ends where bunseikirikae2 puts it.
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
            TextBox15.Text = ""
            TextBox16.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox19.Text = ""
            TextBox5.Focus()
            Button7.Show()
        End If

        ' Either arrow jumps to TextBox18.
        If e.KeyCode = Keys.Left Or e.KeyCode = Keys.Right Then
            TextBox18.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Command keys for TextBox18. L, P, R, + and - mirror those of TextBox15, but the second term
    ''' is TextBox19 and the overline goes at Top 100.
    ''' </summary>
    Private Sub TextBox18_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox18.KeyDown

        If e.KeyCode = Keys.Enter Then
            If hanc = False Then
                Button1.Focus()
                Exit Sub
            Else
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
        ' P needs text in TextBox18 and starts TextBox19 with ±, setting pdis = 27 as for
        ' TextBox16.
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
        ' Example: "±√" with ppho 25 and pdis 0 gives width = 200 - 58 + 12 - 25 = 129 and left =
        ' 592 + 58 + 12 + 25 = 687.
        If e.KeyCode = Keys.R Then

            TextBox18.Text = TextBox18.Text + "√"
            TextBox18.Select(TextBox18.Text.Length, 0)
            Label35.Width = 200 - TextBox18.Text.Length * 29 + 12 - pdis - ppho
            Label35.Height = 4
            Label35.Top = 100
            Label35.Left = 592 + TextBox18.Text.Length * 29 + 12 + pdis + ppho
            Label35.BringToFront()
        End If

        ' + and - start TextBox19 with a one-character sign, so pdis drops back to 0.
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


        ' K returns to the plain layout, as in TextBox15_KeyDown.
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
            TextBox15.Text = ""
            TextBox16.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox19.Text = ""
            TextBox5.Focus()
            Button7.Show()
        End If

    End Sub
    ''' <summary>
    ''' Command keys for TextBox19, the second term beside TextBox18. The arrow keys and Multiply go
    ''' to TextBox17, and R draws Label36 at Top 100 from TextBox19's current Left.
    ''' </summary>
    Private Sub TextBox19_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox19.KeyDown

        If e.KeyCode = Keys.Enter Then
            If hanc = False Then
                Button1.Focus()
                Exit Sub
            Else
                kurikaito()
                ' After the Enter check, TextBox19 and Label36 return to x 518 and 630, replacing
                ' the position TextBox18_LostFocus gave TextBox19.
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
            ' Same formula as the R branch of TextBox16, with Top 100 instead of 129.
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
            TextBox15.Text = ""
            TextBox16.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox19.Text = ""
            TextBox5.Focus()
            Button7.Show()
        End If
    End Sub

    ''' <summary>
    ''' Runs on every change, including changes made by code. Each Text assignment below re-enters
    ''' this handler, and each pass removes at most one trailing sign.
    ''' </summary>
    Private Sub TextBox15_TextChanged(sender As Object, e As EventArgs) Handles TextBox15.TextChanged

        ' Without a √ there is nothing to overline, so Label35 collapses to width 0 and goes
        ' behind the other controls.
        If TextBox15.Text.IndexOf("√") = -1 Then
            Label35.Width = 0
            Label35.SendToBack()
        End If
        ' sierm keeps the text from before any removal, and both checks read the last character
        ' from it.
        Dim sierm As String = TextBox15.Text

        ' A lone "-" stays so a negative value can be started, but a sign after other characters
        ' is dropped: "-3" is kept and "3-" becomes "3".
        If TextBox15.Text <> "-" Or TextBox15.Text = "" Then
            If TextBox15.Text.Length > 1 Then
                If sierm.Substring(sierm.Length - 1, 1) = "-" Then
                    TextBox15.Text = sierm.Remove(sierm.Length - 1, 1)

                End If
            End If

        End If
        If TextBox15.Text <> "+" Or TextBox15.Text = "" Then
            If TextBox15.Text.Length > 1 Then
                If sierm.Substring(sierm.Length - 1, 1) = "+" Then
                    TextBox15.Text = sierm.Remove(sierm.Length - 1, 1)
                End If
            End If
        End If

        ' Button9 shows only while the box is empty and Button10 only once it has text.
        ' Button10_Click likewise needs text before it adds a ± term.
        If TextBox15.Text = "" Then
            Button9.Show()
            Button10.Hide()
        Else
            Button9.Hide()
            Button10.Show()
        End If

    End Sub

    ''' <summary>
    ''' Emptying the second term, by backspacing its sign or by code, sends focus back to the end of
    ''' TextBox15 so typing continues in the first term.
    ''' </summary>
    Private Sub TextBox16_TextChanged(sender As Object, e As EventArgs) Handles TextBox16.TextChanged


        If TextBox16.Text = "" Then
            TextBox15.Focus()
            TextBox15.Select(TextBox15.Text.Length, 0)
        End If


        ' With no √ in TextBox16, Label36 is collapsed and sent back, as Label35 is for TextBox15.
        If TextBox16.Text.IndexOf("√") = -1 Then
            Label36.Width = 0
            Label36.SendToBack()
        End If


    End Sub

    ''' <summary>
    ''' Same trailing-sign rule, overline collapse and Button9/Button10 switching as
    ''' TextBox15_TextChanged, applied to TextBox18.
    ''' </summary>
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

    ''' <summary>
    ''' Emptying TextBox19 returns focus to the end of TextBox18, as TextBox16 does for TextBox15.
    ''' </summary>
    Private Sub TextBox19_TextChanged(sender As Object, e As EventArgs) Handles TextBox19.TextChanged
        If TextBox19.Text = "" Then
            TextBox18.Focus()
            TextBox18.Select(TextBox18.Text.Length, 0)
        End If


        If TextBox19.Text.IndexOf("√") = -1 Then
            Label36.Width = 0
            Label36.SendToBack()


        End If
    End Sub


    ''' <summary>
    ''' When focus leaves TextBox15, TextBox16 is placed right after the finished text. Example:
    ''' "±12" with ppho 25 and no √ gives TextBox16.Left = 3*29 + 592 + 15 + 25 = 719.
    ''' </summary>
    Private Sub TextBox15_LostFocus(sender As Object, e As EventArgs) Handles TextBox15.LostFocus
        If TextBox15.Text.IndexOf("√") = -1 Then
            Label35.Width = 0
            Label35.SendToBack()
            TextBox16.Left = TextBox15.Text.Length * 29 + 592 + 15 + ppho
        Else

            ' Here the bar starts after the first √, not after the end. Example: "3√5" with pdis =
            ' ppho = 0 puts the √ at index 1, so width = 180 - 58 + 12 = 134 and left = 592 + 58 +
            ' 12 = 662. TextBox16.Left = 87 + 592 + 40 = 719, which is 25 pixels more than the
            ' no-root case leaves.
            Label35.Width = 180 - (TextBox15.Text.IndexOf("√") + 1) * 29 + 12 - pdis - ppho
            Label35.Height = 4
            Label35.Top = 129
            Label35.Left = 592 + ((TextBox15.Text.IndexOf("√") + 1) * 29 + 12 + pdis + ppho)
            TextBox16.Left = TextBox15.Text.Length * 29 + 592 + 40 + pdis + ppho


        End If

    End Sub


    ''' <summary>
    ''' When focus leaves TextBox18, the fraction form is fitted to its text. TextBox19 follows
    ''' TextBox18's last character, and TextBox17 and Label28 get the same width, grown with
    ''' TextBox18's length. Example without √: "12" gives a width of 58 + 10 + 229 = 297.
    ''' </summary>
    Private Sub TextBox18_LostFocus(sender As Object, e As EventArgs) Handles TextBox18.LostFocus
        If TextBox18.Text.IndexOf("√") = -1 Then
            Label37.Width = 0
            Label37.SendToBack()
            TextBox19.Left = TextBox18.Text.Length * 29 + 592 + 15 + ppho

            TextBox17.Width = TextBox18.Text.Length * 29 + 10 + 229
            Label28.Width = TextBox18.Text.Length * 29 + 10 + 229
        Else
            ' sdis2 adds 20 pixels when TextBox18 starts with ± and takes off 5 otherwise.
            ' Example: "2√" with pdis = ppho = 0 gives a TextBox17 width of 58 + 229 + 40 - 5 =
            ' 322. "±2√" with ppho 25 gives 87 + 229 - 25 + 40 + 20 = 351.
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
            ' The width is taken from the 224 that Button1_Click and the layout switches set, so
            ' each loss of focus gives the same width.
            TextBox19.Width = 224 - pdis - ppho
            TextBox19.Left = TextBox18.Text.Length * 29 + 592 + 40 + pdis + ppho
            TextBox17.Width = TextBox18.Text.Length * 29 + 229 - pdis - ppho + 40 + sdis2
            Label28.Width = TextBox18.Text.Length * 29 + 229 - pdis - ppho + 40 + sdis2

        End If
        ' Center alignment is set on every loss of focus, whichever branch ran.
        TextBox17.TextAlign = HorizontalAlignment.Center
    End Sub

    ''' <summary>
    ''' Switches layouts on rootkai. True enters the fraction form of the root layout and sets
    ''' rootkai False; False returns to the plain layout and sets it True. Both branches empty all
    ''' five root boxes, so nothing typed in the root layout survives the switch.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        If rootkai = True Then

            Button7.Hide()
            Button4.Hide()
            ' uekaic = 2 matches the fraction form shown here, so the next bunseikirikae2 call
            ' steps to 3 and shows the one-line form.
            uekaic = 2
            PictureBox6.BringToFront()
            TextBox15.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox16.Text = ""
            TextBox19.Text = ""
            Label28.BringToFront()
            ' These are the starting sizes of the fraction form. TextBox18_LostFocus later resizes
            ' TextBox17, Label28 and TextBox19 from the typed text.
            TextBox19.Width = 224
            TextBox17.Width = 365
            TextBox19.Left = 733
            Label28.Width = 365
            Button5.Text = "切替"
            TextBox17.BringToFront()
            TextBox19.BringToFront()
            TextBox18.BringToFront()
            TextBox17.Focus()
            ' gamenhan False routes Button5 to bunseikirikae2 while the root layout is up.
            gamenhan = False

            rootkai = False
            Button8.Text = "無root"

            Label27.Hide()
            Label29.Hide()

            Button9.Show()
            Button10.Hide()
            Button11.Show()

        Else
            ' Returns to the plain layout with both signs reset, using the same steps as the K
            ' handlers of the root boxes. It also sets rootkai True and hides Button12.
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
            Button5.BackColor = Color.Aquamarine
            Label25.BringToFront()
            Label24.BringToFront()
            Label15.BringToFront()
            Label14.BringToFront()
            TextBox5.BringToFront()
            TextBox3.BringToFront()
            TextBox15.Text = ""
            TextBox16.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox19.Text = ""
            TextBox5.Focus()

            Button7.Show()
            rootkai = True
            Button8.Text = "root解"

            Label27.Show()
            Label29.Show()

            Button9.Hide()
            Button10.Hide()
            Button11.Hide()
            Button12.Hide()
        End If
    End Sub

    ''' <summary>
    ''' And does not short-circuit, so TextBox15.Focus() runs on every click and focus moves to
    ''' TextBox15 even when it has text. The ± goes in only when the box is empty and the focus call
    ''' succeeded.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        If TextBox15.Text.Length = 0 And TextBox15.Focus() Then
            TextBox15.Text = "±"
            TextBox15.Select(TextBox15.Text.Length, 0)
            TextBox15.Focus()
            ppho = 25
        End If
    End Sub

    ''' <summary>
    ''' Both Ifs use And, so TextBox18.Focus() and then TextBox17.Focus() run on every click,
    ''' whatever the length test gives. The first If puts a leading ± in an empty TextBox18, and the
    ''' second can only do so if TextBox18 is still empty after the first.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        If TextBox18.Text.Length = 0 And TextBox18.Focus() Then
            TextBox18.Text = "±"
            TextBox18.Select(TextBox18.Text.Length, 0)
            ppho = 25
        End If
        If TextBox17.Focus() And TextBox18.Text.Length = 0 Then
            TextBox18.Text = "±"
            TextBox18.Select(TextBox18.Text.Length, 0)
            ppho = 25
            TextBox18.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Picks the term by Button5's caption. "分数" is the caption bunseikirikae2 gives the one-line
    ''' form, where a filled TextBox15 gets a ± term in TextBox16. "切替" is the caption of the
    ''' fraction form, where a filled TextBox18 gets one in TextBox19. Every Focus() call inside a
    ''' condition runs whenever evaluation reaches it, since And evaluates all operands.
    ''' </summary>
    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click

        If TextBox15.Text.Length > 0 And TextBox15.Focus() And Button5.Text = "分数" Then
            TextBox16.BringToFront()
            TextBox16.Focus()
            TextBox16.Text = "±"
            TextBox16.Select(TextBox16.Text.Length, 0)
            TextBox16.Focus()
            pdis = 27
        Else
            If TextBox17.Focus() Then TextBox18.Focus()
            If TextBox18.Text.Length > 0 And TextBox18.Focus() And Button5.Text = "切替" Then
                TextBox19.BringToFront()
                TextBox19.Focus()
                TextBox19.Text = "±"
                TextBox19.Select(TextBox19.Text.Length, 0)
                TextBox19.Focus()
                pdis = 27
            End If
        End If

    End Sub

    ''' <summary>
    ''' Command keys for TextBox3, the single box of the right side (uekaib 3). Keys here move
    ''' focus, switch layouts or call kurikaito and jyukon.
    ''' </summary>
    Private Sub TextBox3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox3.KeyDown

        ' While han is False (the problem is graded or given up), Enter only moves focus to
        ' Button1. When han is set, one press checks; kurikaito clears han once the entry is
        ' graded, so an entry it turns back can be fixed and checked with Enter again.
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
            Else
                kurikaito()
            End If
        End If

        ' gamen is set False first, so bunseikirikae switches the right side whichever box last
        ' lost focus.
        If e.KeyCode = Keys.Divide Then
            gamen = False
            bunseikirikae()
        End If

        ' Multiply and Left go to the left side's current entry: TextBox5 when uekai is 3,
        ' TextBox6 when it is 2.
        If e.KeyCode = Keys.Multiply Then
            If uekai = 3 Then TextBox5.Focus()
            If uekai = 2 Then TextBox6.Focus()
        End If

        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If

        If e.KeyCode = Keys.Left Then
            If uekai = 3 Then TextBox5.Focus()
            If uekai = 2 Then TextBox6.Focus()
        End If

        ' K enters the fraction form of the root layout with the steps of the True branch of
        ' Button8_Click. It shows Button8 with the "無root" caption but leaves rootkai as it is.
        If e.KeyCode = Keys.K Then
            Button7.Hide()
            Button4.Hide()
            Button9.Show()
            Button8.Show()
            Button8.Text = "無root"
            Button11.Show()
            Label27.Hide()
            Label29.Hide()
            Button5.Text = "切替"

            uekaic = 2
            PictureBox6.BringToFront()
            TextBox15.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox16.Text = ""
            TextBox19.Text = ""


            TextBox19.Width = 224
            TextBox17.Width = 365
            TextBox19.Left = 733
            Label28.Width = 365

            Label28.BringToFront()
            TextBox17.BringToFront()
            TextBox19.BringToFront()
            TextBox18.BringToFront()
            TextBox17.Focus()
            gamenhan = False
        End If

    End Sub

    ''' <summary>
    ''' Command keys for TextBox5, the single box of the left side (uekai 3).
    ''' </summary>
    Private Sub TextBox5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
            Else
                kurikaito()
            End If
        End If
        ' gamen is set True first, so bunseikirikae switches the left side.
        If e.KeyCode = Keys.Divide Then
            gamen = True
            bunseikirikae()
        End If

        If e.KeyCode = Keys.Multiply Then
            TextBox3.Focus()
        End If

        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If

        ' Right goes to the right side's current entry: TextBox3 when uekaib is 3, TextBox8 when
        ' it is 2.
        If e.KeyCode = Keys.Right Then
            If uekaib = 3 Then TextBox3.Focus()
            If uekaib = 2 Then TextBox8.Focus()
        End If

        If e.KeyCode = Keys.K Then
            Button7.Hide()
            Button4.Hide()
            Button9.Show()
            Button8.Show()
            Button8.Text = "無root"
            Button11.Show()
            Label27.Hide()
            Label29.Hide()
            Button5.Text = "切替"

            uekaic = 2
            PictureBox6.BringToFront()
            TextBox15.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox16.Text = ""
            TextBox19.Text = ""


            TextBox19.Width = 224
            TextBox17.Width = 365
            TextBox19.Left = 733
            Label28.Width = 365

            Label28.BringToFront()
            TextBox17.BringToFront()
            TextBox19.BringToFront()
            TextBox18.BringToFront()
            TextBox17.Focus()
            gamenhan = False
        End If

    End Sub

    ''' <summary>
    ''' Command keys for TextBox6, the box of the left pair that Up leaves for TextBox7. Its + and -
    ''' keys set the left side's sign.
    ''' </summary>
    Private Sub TextBox6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
            Else
                kurikaito()
            End If
        End If

        If e.KeyCode = Keys.Divide Then
            gamen = True
            bunseikirikae()
        End If

        If e.KeyCode = Keys.Multiply Then
            TextBox7.Focus()
        End If


        ' + toggles between an explicit plus and no sign through kotafugokai. Example: with
        ' kotafugokai True, + gives the sign "+" and fukai 3, and the pair moves from x 595 to 638
        ' to leave 43 pixels for Label1. A second + clears the sign, sets fukai 1 and moves the
        ' pair back to 595.
        If e.KeyCode = Keys.Add Then
            ' uekai = 2 records that the left side shows its pair, which the Left and Multiply
            ' navigation from the right side reads.
            uekai = 2
            If kotafugokai = True Then
                kotafugo = "+"
                kotafugoa = 1
                fukai = 3
                Label1.Text = kotafugo
                kotafugokai = False
                TextBox6.Left = 638
                TextBox7.Left = 638
                Label2.Left = 638
            Else
                kotafugo = ""
                kotafugoa = 1
                fukai = 1
                Label1.Text = kotafugo
                kotafugokai = True
                TextBox6.Left = 595
                TextBox7.Left = 595
                Label2.Left = 595
            End If
        End If
        ' - always sets minus with factor kotafugoa = -1 and leaves kotafugokai alone. The next +
        ' therefore takes whichever branch kotafugokai selects, so it may clear the sign rather
        ' than show +.
        If e.KeyCode = Keys.Subtract Then
            uekai = 2
            kotafugo = "-"
            kotafugoa = -1
            fukai = 2
            Label1.Text = kotafugo
            TextBox6.Left = 638
            TextBox7.Left = 638
            Label2.Left = 638
        End If

        If e.KeyCode = Keys.Up Then

            TextBox7.Focus()

        End If


        If e.KeyCode = Keys.Right Then
            If uekaib = 3 Then TextBox3.Focus()
            If uekaib = 2 Then TextBox8.Focus()
        End If

        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If

        If e.KeyCode = Keys.K Then
            Button7.Hide()
            Button4.Hide()
            Button9.Show()
            Button8.Show()
            Button8.Text = "無root"
            Button11.Show()
            Label27.Hide()
            Label29.Hide()
            Button5.Text = "切替"

            uekaic = 2
            PictureBox6.BringToFront()
            TextBox15.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox16.Text = ""
            TextBox19.Text = ""


            TextBox19.Width = 224
            TextBox17.Width = 365
            TextBox19.Left = 733
            Label28.Width = 365

            Label28.BringToFront()
            TextBox17.BringToFront()
            TextBox19.BringToFront()
            TextBox18.BringToFront()
            TextBox17.Focus()
            gamenhan = False
        End If

    End Sub

    ''' <summary>
    ''' Right-side counterpart of TextBox6. Signs go to kotafugo2, kotafugob, fukaib and Label20
    ''' under kotafugokaib, and the pair shifts between x 802 and 845.
    ''' </summary>
    Private Sub TextBox8_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
            Else
                kurikaito()
            End If
        End If

        If e.KeyCode = Keys.Divide Then
            gamen = False
            bunseikirikae()
        End If

        If e.KeyCode = Keys.Multiply Then
            TextBox9.Focus()
        End If


        ' uekaib = 2 lets Right from the left side land on TextBox8.
        If e.KeyCode = Keys.Add Then
            uekaib = 2

            If kotafugokaib = True Then
                kotafugo2 = "+"
                kotafugob = 1
                fukaib = 3
                Label20.Text = kotafugo2
                kotafugokaib = False
                TextBox8.Left = 845
                TextBox9.Left = 845
                Label21.Left = 845
            Else
                kotafugo2 = ""
                kotafugob = 1
                fukaib = 1
                Label20.Text = kotafugo2
                kotafugokaib = True
                TextBox8.Left = 802
                TextBox9.Left = 802
                Label21.Left = 802
            End If
        End If
        If e.KeyCode = Keys.Subtract Then
            uekaib = 2
            kotafugo2 = "-"
            kotafugob = -1
            fukaib = 2
            Label20.Text = kotafugo2
            TextBox8.Left = 845
            TextBox9.Left = 845
            Label21.Left = 845
        End If

        If e.KeyCode = Keys.Up Then
            TextBox9.Focus()
        End If

        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If

        ' Left goes to the left side's current entry, chosen by uekai.
        If e.KeyCode = Keys.Left Then
            If uekai = 3 Then TextBox5.Focus()
            If uekai = 2 Then TextBox6.Focus()
        End If

        If e.KeyCode = Keys.K Then
            Button7.Hide()
            Button4.Hide()
            Button9.Show()
            Button8.Show()
            Button8.Text = "無root"
            Button11.Show()
            Label27.Hide()
            Label29.Hide()
            Button5.Text = "切替"

            uekaic = 2
            PictureBox6.BringToFront()
            TextBox15.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox16.Text = ""
            TextBox19.Text = ""


            TextBox19.Width = 224
            TextBox17.Width = 365
            TextBox19.Left = 733
            Label28.Width = 365

            Label28.BringToFront()
            TextBox17.BringToFront()
            TextBox19.BringToFront()
            TextBox18.BringToFront()
            TextBox17.Focus()
            gamenhan = False
        End If

    End Sub

    ''' <summary>
    ''' Command keys for TextBox7, the other box of the left pair. Its sign keys act on the same
    ''' left-side sign as TextBox6, and Down returns to TextBox6.
    ''' </summary>
    Private Sub TextBox7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
            Else
                kurikaito()
            End If
        End If

        If e.KeyCode = Keys.Divide Then
            gamen = True
            bunseikirikae()
        End If


        If e.KeyCode = Keys.Multiply Then
            TextBox6.Focus()
        End If


        If e.KeyCode = Keys.Add Then
            uekai = 2
            If kotafugokai = True Then
                kotafugo = "+"
                kotafugoa = 1
                fukai = 3
                Label1.Text = kotafugo
                kotafugokai = False
                TextBox6.Left = 638
                TextBox7.Left = 638
                Label2.Left = 638
            Else
                kotafugo = ""
                kotafugoa = 1
                fukai = 1
                Label1.Text = kotafugo
                kotafugokai = True
                TextBox6.Left = 595
                TextBox7.Left = 595
                Label2.Left = 595
            End If
        End If
        If e.KeyCode = Keys.Subtract Then
            uekai = 2
            kotafugo = "-"
            kotafugoa = -1
            fukai = 2
            Label1.Text = kotafugo
            TextBox6.Left = 638
            TextBox7.Left = 638
            Label2.Left = 638
        End If

        If e.KeyCode = Keys.Down Then
            TextBox6.Focus()
        End If

        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If

        If e.KeyCode = Keys.Right Then
            If uekaib = 3 Then TextBox3.Focus()
            If uekaib = 2 Then TextBox8.Focus()
        End If

        If e.KeyCode = Keys.K Then
            Button7.Hide()
            Button4.Hide()

            Button9.Show()
            Button8.Show()
            Button8.Text = "無root"

            Button11.Show()
            Label27.Hide()
            Label29.Hide()
            Button5.Text = "切替"

            uekaic = 2
            PictureBox6.BringToFront()

            TextBox15.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox16.Text = ""
            TextBox19.Text = ""

            TextBox19.Width = 224
            TextBox17.Width = 365
            TextBox19.Left = 733
            Label28.Width = 365

            Label28.BringToFront()
            TextBox17.BringToFront()
            TextBox19.BringToFront()
            TextBox18.BringToFront()

            TextBox17.Focus()
            gamenhan = False
        End If


    End Sub

    ''' <summary>
    ''' Command keys for TextBox9, the other box of the right pair. Its sign keys act on the
    ''' right-side sign, and Down returns to TextBox8.
    ''' </summary>
    Private Sub TextBox9_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TextBox9.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
            Else
                kurikaito()
            End If
        End If


        If e.KeyCode = Keys.Divide Then
            gamen = False
            bunseikirikae()
        End If

        If e.KeyCode = Keys.Multiply Then
            TextBox8.Focus()
        End If

        If e.KeyCode = Keys.Add Then

            uekaib = 2

            If kotafugokaib = True Then
                kotafugo2 = "+"
                kotafugob = 1
                fukaib = 3
                Label20.Text = kotafugo2
                kotafugokaib = False
                TextBox8.Left = 845
                TextBox9.Left = 845
                Label21.Left = 845
            Else
                kotafugo2 = ""
                kotafugob = 1
                fukaib = 1
                Label20.Text = kotafugo2
                kotafugokaib = True
                TextBox8.Left = 802
                TextBox9.Left = 802
                Label21.Left = 802
            End If
        End If
        If e.KeyCode = Keys.Subtract Then
            uekaib = 2
            kotafugo2 = "-"
            kotafugob = -1
            fukaib = 2
            Label20.Text = kotafugo2
            TextBox8.Left = 845
            TextBox9.Left = 845
            Label21.Left = 845
        End If
        If e.KeyCode = Keys.Down Then
            TextBox8.Focus()
        End If

        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If

        If e.KeyCode = Keys.Left Then
            If uekai = 3 Then TextBox5.Focus()
            If uekai = 2 Then TextBox6.Focus()
        End If

        If e.KeyCode = Keys.K Then
            Button4.Hide()
            Button7.Hide()

            Button9.Show()
            Button8.Show()
            Button8.Text = "無root"

            Button11.Show()
            Label27.Hide()
            Label29.Hide()
            Button5.Text = "切替"

            uekaic = 2
            PictureBox6.BringToFront()
            TextBox15.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox16.Text = ""
            TextBox19.Text = ""


            TextBox19.Width = 224
            TextBox17.Width = 365
            TextBox19.Left = 733
            Label28.Width = 365

            Label28.BringToFront()
            TextBox17.BringToFront()
            TextBox19.BringToFront()
            TextBox18.BringToFront()
            TextBox17.Focus()
            gamenhan = False
        End If

    End Sub

    ''' <summary>
    ''' Steps the sign of the side gamen selects through none, minus, plus and back to none. fukai
    ''' goes 1, 2, 3, and 4 wraps to 1. Example: fukai 3 becomes 1, so the sign is "" with factor 1
    ''' and the pair moves back from 638 to 595. The pair's TextBox6 or TextBox8 then gets focus,
    ''' and the sign label shows the new value.
    ''' </summary>
    Public Sub kotafugoatai()

        If gamen = True Then
            fukai = fukai + 1

            If fukai > 3 Then fukai = 1
            If fukai = 1 Then
                kotafugo = ""
                kotafugoa = 1
                TextBox6.Left = 595
                TextBox7.Left = 595
                Label2.Left = 595
            End If
            If fukai = 2 Then
                kotafugo = "-"
                kotafugoa = -1
                TextBox6.Left = 638
                TextBox7.Left = 638
                Label2.Left = 638
            End If
            If fukai = 3 Then
                kotafugo = "+"
                kotafugoa = 1
                TextBox6.Left = 638
                TextBox7.Left = 638
                Label2.Left = 638
            End If
            TextBox6.Focus()
            Label1.Text = kotafugo
        End If


        ' Right side: the same cycle on fukaib, with x positions 802 and 845 and label Label20.
        If gamen = False Then
            fukaib = fukaib + 1

            If fukaib > 3 Then fukaib = 1
            If fukaib = 1 Then
                kotafugo2 = ""
                kotafugob = 1
                TextBox8.Left = 802
                TextBox9.Left = 802
                Label21.Left = 802
            End If
            If fukaib = 2 Then
                kotafugo2 = "-"
                kotafugob = -1
                TextBox8.Left = 845
                TextBox9.Left = 845
                Label21.Left = 845
            End If
            If fukaib = 3 Then
                kotafugo2 = "+"
                kotafugob = 1
                TextBox8.Left = 845
                TextBox9.Left = 845
                Label21.Left = 845
            End If
            TextBox8.Focus()
            Label20.Text = kotafugo2
        End If

    End Sub

    ''' <summary>
    ''' gamenhan picks the switch: bunseikirikae while the plain layout is up, bunseikirikae2 while
    ''' the root layout is up, after hiding Button4 and Button7.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click

        If gamenhan = True Then
            bunseikirikae()
        Else

            Button4.Hide()
            Button7.Hide()
            bunseikirikae2()
        End If
    End Sub

    ''' <summary>
    ''' Switches one side of the plain layout between its single box and its pair. The root controls
    ''' go to the back first, so they do not cover the plain controls raised below.
    ''' </summary>
    Public Sub bunseikirikae()


        PictureBox6.SendToBack()
        TextBox15.SendToBack()
        TextBox16.SendToBack()
        TextBox17.SendToBack()
        TextBox18.SendToBack()
        TextBox19.SendToBack()
        Label28.SendToBack()

        If gamen = True Then

            ' uekai alternates between 2 and 3, since 3 + 1 = 4 wraps to 2. A value below 2 only
            ' steps up by one, and if it lands on neither 2 nor 3, nothing is raised.
            uekai = uekai + 1
            If uekai > 3 Then uekai = 2

            ' 2 shows the pair with Label1, Label2 and Button4 and focuses TextBox6. 3 shows
            ' TextBox5 alone and hides Button4.
            If uekai = 2 Then
                PictureBox2.BringToFront()
                Label1.BringToFront()
                Label2.BringToFront()
                TextBox6.BringToFront()
                TextBox7.BringToFront()
                Button4.Show()

                Button5.Text = "整数"
                TextBox6.Focus()
            End If
            If uekai = 3 Then
                PictureBox2.BringToFront()
                TextBox5.BringToFront()

                Button4.Hide()

                Button5.Text = "分数"
                TextBox5.Focus()

            End If

        End If

        ' Right side: the same cycle on uekaib, raising PictureBox4 with TextBox8, TextBox9,
        ' Label20 and Label21, or with TextBox3 alone.
        If gamen = False Then


            uekaib = uekaib + 1
            If uekaib > 3 Then uekaib = 2

            If uekaib = 2 Then
                PictureBox4.BringToFront()
                Label20.BringToFront()
                Label21.BringToFront()
                TextBox8.BringToFront()
                TextBox9.BringToFront()

                Button4.Show()

                Button5.Text = "整数"
                TextBox8.Focus()
            End If
            If uekaib = 3 Then
                PictureBox4.BringToFront()
                TextBox3.BringToFront()

                Button4.Hide()

                Button5.Text = "分数"
                TextBox3.Focus()

            End If
        End If

    End Sub

    ''' <summary>
    ''' Lets through only digits, Backspace, '-' and '.'. Everything else, including the K command
    ''' letter, is marked handled and never reaches the text. Each character is checked on its own,
    ''' so "1-2" or "1..2" can still be typed.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
            e.KeyChar <> ControlChars.Back AndAlso _
            e.KeyChar <> "-"c AndAlso _
            e.KeyChar <> "."c Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Same character rule as TextBox3.
    ''' </summary>
    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress

        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
            e.KeyChar <> ControlChars.Back AndAlso _
            e.KeyChar <> "-"c AndAlso _
            e.KeyChar <> "."c Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Closing this form also closes the default instances of Form32 to Form37, Form16 and Form18.
    ''' </summary>
    Private Sub Form31_Closed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Closed

        Form32.Close()
        Form33.Close()
        Form34.Close()
        Form35.Close()
        Form36.Close()
        Form37.Close()
        Form16.Close()
        Form18.Close()

    End Sub

    ''' <summary>
    ''' Leaving a left-side box sets gamen True and colours Button5 Aquamarine, so Button5 and
    ''' kotafugoatai then act on the left side. The right-side handlers below set False and
    ''' PaleGreen. The LostFocus handlers of the root boxes leave gamen as it is.
    ''' </summary>
    Private Sub TextBox5_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox5.LostFocus

        gamen = True
        Button5.BackColor = Color.Aquamarine

    End Sub

    Private Sub TextBox6_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox6.LostFocus
        gamen = True
        Button5.BackColor = Color.Aquamarine

    End Sub

    Private Sub TextBox7_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox7.LostFocus
        gamen = True
        Button5.BackColor = Color.Aquamarine

    End Sub

    Private Sub TextBox3_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox3.LostFocus
        gamen = False
        Button5.BackColor = Color.PaleGreen

    End Sub

    Private Sub TextBox9_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox9.LostFocus
        gamen = False
        Button5.BackColor = Color.PaleGreen

    End Sub

    Private Sub TextBox8_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles TextBox8.LostFocus
        gamen = False
        Button5.BackColor = Color.PaleGreen

    End Sub
    ''' <summary>
    ''' Alternates the root layout between its fraction form and its one-line form, with the same 3
    ''' to 4 to 2 wrap as bunseikirikae. uekaic 2 is the fraction form: TextBox17, TextBox18,
    ''' TextBox19 and Label28, with Button9 shown. uekaic 3 is the one-line form: TextBox15 and
    ''' TextBox16, with Button12 shown. Focus is set last in each branch, so it wins over the focus
    ''' moves that the TextChanged handlers of TextBox16 and TextBox19 make when those boxes are
    ''' cleared.
    ''' </summary>
    Public Sub bunseikirikae2()

        ' The plain-layout boxes go to the back, so the root controls raised below end up on top.
        TextBox5.SendToBack()
        TextBox3.SendToBack()
        TextBox6.SendToBack()
        TextBox7.SendToBack()
        TextBox8.SendToBack()
        TextBox9.SendToBack()
        Label2.SendToBack()
        Label21.SendToBack()

        uekaic = uekaic + 1
        If uekaic > 3 Then uekaic = 2

        If uekaic = 2 Then

            PictureBox6.BringToFront()

            TextBox15.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox16.Text = ""
            TextBox19.Text = ""
            Label28.BringToFront()
            TextBox17.BringToFront()
            TextBox19.BringToFront()
            TextBox18.BringToFront()

            Button9.Show()
            Button12.Hide()

            TextBox17.Focus()
            Button5.Text = "切替"
        End If
        If uekaic = 3 Then
            TextBox15.Text = ""
            TextBox17.Text = ""
            TextBox18.Text = ""
            TextBox16.Text = ""
            TextBox19.Text = ""
            Button9.Hide()
            Button12.Show()
            PictureBox6.BringToFront()
            TextBox16.BringToFront()
            TextBox15.BringToFront()
            Button5.Text = "分数"
            TextBox15.Focus()

        End If
    End Sub
    ''' <summary>
    ''' Digits, Backspace, '+' and '-' only. ± and √ are never typed here; the KeyDown handlers
    ''' insert them, and the L, P, R and K letters that trigger those handlers are dropped.
    ''' </summary>
    Private Sub TextBox15_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox15.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
            e.KeyChar <> ControlChars.Back AndAlso _
            e.KeyChar <> "-"c AndAlso _
            e.KeyChar <> "+"c Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Same rule as TextBox15. The leading +, - or ± of this box is set by code when focus arrives.
    ''' </summary>
    Private Sub TextBox16_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox16.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
            e.KeyChar <> ControlChars.Back AndAlso _
            e.KeyChar <> "-"c AndAlso _
            e.KeyChar <> "+"c Then
            e.Handled = True
        End If

    End Sub

    ''' <summary>
    ''' Digits and Backspace only, so TextBox17 never holds a sign, ± or √.
    ''' </summary>
    Private Sub TextBox17_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox17.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
            e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Same rule as TextBox15, for the first term of the fraction form.
    ''' </summary>
    Private Sub TextBox18_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox18.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
            e.KeyChar <> ControlChars.Back AndAlso _
            e.KeyChar <> "-"c AndAlso _
            e.KeyChar <> "+"c Then
            e.Handled = True
        End If


    End Sub

    ''' <summary>
    ''' Same rule as TextBox16, for the second term of the fraction form.
    ''' </summary>
    Private Sub TextBox19_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox19.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
            e.KeyChar <> ControlChars.Back AndAlso _
            e.KeyChar <> "-"c AndAlso _
            e.KeyChar <> "+"c Then
            e.Handled = True
        End If


    End Sub

End Class
