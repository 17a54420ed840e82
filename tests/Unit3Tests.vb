''' <summary>
''' Unit 3 (Form31, the quadratic formula) as the start menu opens it.
''' </summary>
Public Class Unit3Tests
    ''' <summary>
    ''' Same start as Unit 2, but through the menu's Button3, with Form31.Button1 asking the first
    ''' problem.
    ''' </summary>
    Private Shared Sub Open()
        Forms.Form1.Show()
        Forms.Form1.Button3.PerformClick()
        Forms.Form31.Button1.PerformClick()
    End Sub

    ''' <summary>
    ''' Moves on (解き方, then 次の問題) until the problem fits; the unit is closed and opened again
    ''' from the menu before its record sheet is full.
    ''' </summary>
    Private Shared Function Ask(fits As Func(Of Form31, Boolean)) As Form31
        ' Giving up with Button6 leaves both tallies untouched, so callers can read Label8 after
        ' Ask and expect exactly one more right answer; 300 problems without a fit fail the test.
        For i = 1 To 300
            If fits(Forms.Form31) Then Return Forms.Form31
            If Forms.Form31.monsu > 20 Then
                Forms.Form31.Close()
                Open()
            Else
                Forms.Form31.Button6.PerformClick()
                Forms.Form31.Button1.PerformClick()
            End If
        Next
        Throw New Exception("no such problem")
    End Function

    Private Shared Function Rational(p As Form31) As Boolean
        ' When da2s is above 1, kota1st ends in √da2s (see GeneralProblemsAskForRootAnswers); a
        ' da2s of 0 or 1 is taken here as a problem whose roots need no root box.
        Return p.da2s = 0 Or p.da2s = 1
    End Function

    <Fact>
    Public Sub StartButtonOpensUnitAndInputGuide()
        Ui.Run(Sub()
                   Forms.Form1.Show()
                   Forms.Form1.Button3.PerformClick()
                   Assert.True(Forms.Form31.Visible)
                   ' Opening the unit also shows Form2, the input guide, which the root test
                   ' closes and brings back with Button11.
                   Assert.True(Forms.Form2.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub WholeRootsTypedWithArrowAndEnterAreRight()
        Ui.Run(Sub()
                   Open()
                   ' kota3 and kota4 are the denominators typed for kota1 and kota2 in the
                   ' fraction test, so both equal to 1 means whole roots.
                   Dim f = Ask(Function(p) Rational(p) And p.kota3 = 1 And p.kota4 = 1)
                   Dim right = CInt(f.Label8.Text)
                   f.TextBox5.Text = f.kota1.ToString
                   ' The keys stand in for the mouse: Right after the left answer, and Enter
                   ' instead of Button2 to grade.
                   Press(f.TextBox5, Keys.Right)
                   f.TextBox3.Text = f.kota2.ToString
                   Press(f.TextBox3, Keys.Enter)
                   Assert.Equal(right + 1, CInt(f.Label8.Text))
               End Sub)
    End Sub

    <Fact>
    Public Sub FractionsThroughButtonsAndKeysAreRight()
        Ui.Run(Sub()
                   Open()
                   Dim f = Ask(Function(p) Rational(p) And p.kota3 <> 1 And p.kota4 <> 1)
                   Dim right = CInt(f.Label8.Text)
                   ' Button5 puts the left side in fraction form (uekai 2) and Button4 adds its
                   ' minus sign; the right side is switched by the Divide key in TextBox3 (uekaib
                   ' 2) and signed by Subtract in TextBox8.
                   f.Button5.PerformClick()
                   Assert.Equal(2, f.uekai)
                   If f.kota1 < 0 Then f.Button4.PerformClick()
                   f.TextBox7.Text = Math.Abs(f.kota1).ToString
                   f.TextBox6.Text = f.kota3.ToString
                   Press(f.TextBox3, Keys.Divide)
                   Assert.Equal(2, f.uekaib)
                   If f.kota2 < 0 Then Press(f.TextBox8, Keys.Subtract)
                   f.TextBox9.Text = Math.Abs(f.kota2).ToString
                   f.TextBox8.Text = f.kota4.ToString
                   Press(f.TextBox8, Keys.Enter)
                   Assert.Equal(right + 1, CInt(f.Label8.Text))
               End Sub)
    End Sub

    <Fact>
    Public Sub RootAnswersThroughRootKaiAreRightWithAndWithoutDenominator()
        Ui.Run(Sub()
                   Open()
                   ' (p ± q√s) / d, typed as ±q√s + p over d.
                   Dim f = Ask(Function(p) p.moncase = 0 And p.da2s > 1 And p.kota5 > 1)
                   Dim right = CInt(f.Label8.Text)
                   ' Clicking Button8 switches to root input, after which its caption reads 無root.
                   f.Button8.PerformClick()
                   Assert.Equal("無root", f.Button8.Text)
                   Forms.Form2.Close()
                   f.Button11.PerformClick()
                   Assert.True(Forms.Form2.Visible)
                   Dim st = f.kota2st
                   f.Button9.PerformClick()
                   ' kota2st is cut into typed pieces, with its first character left out; for
                   ' "-3√5+1", TextBox18 gets "3", R adds the root sign and then "5", the +
                   ' becomes the Add key, TextBox19 gets "1", and TextBox17 gets the denominator
                   ' kota5.
                   f.TextBox18.Text &= st.Substring(1, st.IndexOf("√") - 1)
                   Press(f.TextBox18, Keys.R)
                   Dim tail = st.Substring(st.IndexOf("√") + 1)
                   Dim signAt = tail.IndexOfAny({"+"c, "-"c})
                   f.TextBox18.Text &= tail.Substring(0, signAt)
                   Press(f.TextBox18, If(tail(signAt) = "+"c, Keys.Add, Keys.Subtract))
                   f.TextBox19.Text &= tail.Substring(signAt + 1)
                   f.TextBox17.Text = f.kota5.ToString
                   Press(f.TextBox17, Keys.Enter)
                   Assert.Equal(right + 1, CInt(f.Label8.Text))

                   ' p ± q√s, typed with no denominator after 切替.
                   f.Button1.PerformClick()
                   f = Ask(Function(p) p.moncase = 0 And p.da2s > 1 And p.kota5 = 1)
                   right = CInt(f.Label8.Text)
                   f.Button8.PerformClick()
                   f.Button5.PerformClick()
                   st = f.kota1st
                   ' kota1st is split at ± and √; for "2±3√5", TextBox15 gets "2", Button10
                   ' follows, then TextBox16 gets "3", R inserts the root sign, and "5" completes
                   ' it.
                   f.TextBox15.Text = st.Substring(0, st.IndexOf("±"))
                   f.Button10.PerformClick()
                   f.TextBox16.Text &= st.Substring(st.IndexOf("±") + 1, st.IndexOf("√") - st.IndexOf("±") - 1)
                   Press(f.TextBox16, Keys.R)
                   f.TextBox16.Text &= st.Substring(st.IndexOf("√") + 1)
                   Press(f.TextBox16, Keys.Enter)
                   Assert.Equal(right + 1, CInt(f.Label8.Text))
               End Sub)
    End Sub

    <Fact>
    Public Sub WrongAnswerIsMarkedWrongOnTheRecordSheet()
        Ui.Run(Sub()
                   Open()
                   Dim f = Forms.Form31
                   f.TextBox5.Text = "1000"
                   f.TextBox3.Text = "1000"
                   f.Button2.PerformClick()
                   Assert.Equal("0", f.Label8.Text)
                   Assert.Equal("1", f.Label13.Text)
                   ' Only one problem has been graded, so its Yellow cell sits in the first row of
                   ' Form32's sheet, with cellX found as in Unit 2.
                   Dim cellX = CInt(600 * 200 / f.PictureBox1.Width)
                   Assert.True(Holds(Forms.Form32.PictureBox1.Image, New Rectangle(cellX - 5, 5, 10, 40), Color.Yellow))
               End Sub)
    End Sub

    <Fact>
    Public Sub WorkedSolutionDrawsStepsOpensReferencesAndClosesWithUnit()
        Ui.Run(Sub()
                   Open()
                   ' Button6 shows the worked solution on Form33, and its Button1 draws the steps
                   ' in black.
                   Forms.Form31.Button6.PerformClick()
                   Dim s = Forms.Form33
                   Assert.True(s.Visible)
                   s.Button1.PerformClick()
                   Assert.True(Holds(s.PictureBox1.Image, New Rectangle(0, 0, 500, 200), Color.Black))
                   ' Buttons 6, 7, 2 and 3 open the four reference forms; closing the unit must
                   ' then hide them and the solution form too.
                   For Each b In {s.Button6, s.Button7, s.Button2, s.Button3}
                       b.PerformClick()
                   Next
                   Dim shown As Form() = {s, Forms.Form16, Forms.Form18, Forms.Form36, Forms.Form37}
                   For Each r In shown
                       Assert.True(r.Visible)
                   Next
                   Forms.Form31.Close()
                   For Each r In shown
                       Assert.False(r.Visible)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub GeneralProblemsAskForRootAnswers()
        Ui.Run(Sub()
                   Open()
                   Dim general = 0
                   ' The predicate runs once for each problem met, so it counts moncase 0 problems
                   ' and stops Ask at the 60th; each must end kota1st with √da2s, and fewer than
                   ' 60 in 300 problems make Ask throw.
                   Ask(Function(p)
                           If p.moncase = 0 Then
                               Assert.True(p.da2s > 1)
                               Assert.EndsWith("√" & p.da2s, p.kota1st)
                               general += 1
                           End If
                           Return general = 60
                       End Function)
               End Sub)
    End Sub

    <Fact>
    Public Sub OneSolutionIsTakenFromTheLeftSideInEveryForm()
        Ui.Run(Sub()
                   Open()
                   ' Left whole number, right side in fraction form.
                   Dim f = Ask(Function(p) p.moncase = 2 And p.kota3 = 1)
                   Dim right = CInt(f.Label8.Text)
                   Press(f.TextBox3, Keys.Divide)
                   f.Button7.PerformClick()
                   f.TextBox5.Text = f.kota1.ToString
                   Press(f.TextBox5, Keys.Enter)
                   Assert.Equal(right + 1, CInt(f.Label8.Text))

                   ' Both sides in fraction form, a negative root.
                   f.Button1.PerformClick()
                   f = Ask(Function(p) p.moncase = 2 And p.kota3 <> 1 And p.kota1 < 0)
                   right = CInt(f.Label8.Text)
                   f.Button5.PerformClick()
                   ' Button4 signs the left fraction here, while the third case uses the Subtract
                   ' key in TextBox6 instead.
                   f.Button4.PerformClick()
                   Press(f.TextBox3, Keys.Divide)
                   f.Button7.PerformClick()
                   f.TextBox7.Text = Math.Abs(f.kota1).ToString
                   f.TextBox6.Text = f.kota3.ToString
                   Press(f.TextBox6, Keys.Enter)
                   Assert.Equal(right + 1, CInt(f.Label8.Text))

                   ' Left fraction, right whole number.
                   f.Button1.PerformClick()
                   f = Ask(Function(p) p.moncase = 2 And p.kota3 <> 1)
                   right = CInt(f.Label8.Text)
                   f.Button5.PerformClick()
                   ' The predicate leaves the sign open, so the minus is added only for a negative
                   ' kota1, and Button2 grades instead of Enter.
                   If f.kota1 < 0 Then Press(f.TextBox6, Keys.Subtract)
                   f.Button7.PerformClick()
                   f.TextBox7.Text = Math.Abs(f.kota1).ToString
                   f.TextBox6.Text = f.kota3.ToString
                   f.Button2.PerformClick()
                   Assert.Equal(right + 1, CInt(f.Label8.Text))
               End Sub)
    End Sub

    <Fact>
    Public Sub DecimalNumeratorIsMarkedWrong()
        Ui.Run(Sub()
                   Open()
                   Dim f = Forms.Form31
                   f.Button5.PerformClick()
                   ' A decimal numerator is graded and counted wrong rather than refused, so
                   ' Label13 rises to 1.
                   f.TextBox7.Text = "1.5"
                   f.TextBox6.Text = "2"
                   f.TextBox3.Text = "1000"
                   f.Button2.PerformClick()
                   Assert.Equal("0", f.Label8.Text)
                   Assert.Equal("1", f.Label13.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub RootBoxesKeepTheirWidthAndResetReturnsToTheLeftBox()
        Ui.Run(Sub()
                   Open()
                   Dim f = Forms.Form31
                   ' The K, L and R keys build a root term in TextBox18 before its loss of focus
                   ' is simulated.
                   Press(f.TextBox5, Keys.K)
                   Press(f.TextBox18, Keys.L)
                   f.TextBox18.Text &= "3"
                   Press(f.TextBox18, Keys.R)
                   f.TextBox18.Text &= "5"
                   ' OnLostFocus is protected on Control, so it is reached by reflection;
                   ' TextBox19's width after the first call must stay the same through two more
                   ' calls.
                   Dim lostFocus = GetType(Control).GetMethod("OnLostFocus", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                   lostFocus.Invoke(f.TextBox18, {EventArgs.Empty})
                   Dim width = f.TextBox19.Width
                   lostFocus.Invoke(f.TextBox18, {EventArgs.Empty})
                   lostFocus.Invoke(f.TextBox18, {EventArgs.Empty})
                   Assert.Equal(width, f.TextBox19.Width)

                   Press(f.TextBox18, Keys.Add)
                   f.TextBox19.Text &= "1"
                   ' After Add moves input on to TextBox19, K there resets it, and focus must
                   ' return to TextBox5.
                   Press(f.TextBox19, Keys.K)
                   Assert.Same(f.TextBox5, f.ActiveControl)
               End Sub)
    End Sub

    <Fact>
    Public Sub GradedOrGivenUpProblemIsNotGradedAgainByEnter()
        Ui.Run(Sub()
                   Open()
                   Dim f = Forms.Form31
                   f.TextBox5.Text = "1000"
                   f.TextBox3.Text = "1000"
                   f.Button2.PerformClick()
                   ' Enter after Button2 has graded must not count the same problem again, so the
                   ' wrong tally stays at 1.
                   Press(f.TextBox3, Keys.Enter)
                   Assert.Equal("1", f.Label13.Text)

                   f.Button1.PerformClick()
                   ' Giving the new problem up with Button6 likewise keeps Enter from grading it.
                   f.Button6.PerformClick()
                   f.TextBox5.Text = "1000"
                   f.TextBox3.Text = "1000"
                   Press(f.TextBox3, Keys.Enter)
                   Assert.Equal("1", f.Label13.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CheckBeforeFirstProblemIsIgnored()
        Ui.Run(Sub()
                   Forms.Form1.Show()
                   Forms.Form1.Button3.PerformClick()
                   Forms.Form31.TextBox5.Text = "1"
                   Forms.Form31.TextBox3.Text = "2"
                   ' Form31.Button1 is never clicked, so no problem exists, and Button2 must leave
                   ' both tallies at 0.
                   Forms.Form31.Button2.PerformClick()
                   Assert.Equal("0", Forms.Form31.Label8.Text)
                   Assert.Equal("0", Forms.Form31.Label13.Text)
               End Sub)
    End Sub
End Class
