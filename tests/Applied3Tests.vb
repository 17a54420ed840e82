''' <summary>
''' Unit 応用3 (Form71, (x − a)² = k) as the start menu opens it.
''' </summary>
Public Class Applied3Tests
    ''' <summary>
    ''' Shows the start menu, opens the unit with Button6 and poses the first problem with Button1.
    ''' </summary>
    Private Shared Sub Open()
        Forms.Form1.Show()
        Forms.Form1.Button6.PerformClick()
        Forms.Form71.Button1.PerformClick()
    End Sub

    ''' <summary>
    ''' Moves on (解き方, then 次の問題) until the problem fits; the unit is closed and opened again
    ''' from the menu before its record sheet is full.
    ''' </summary>
    Private Shared Function Ask(fits As Func(Of Form71, Boolean)) As Form71
        ' Forms.Form71 is read again on each pass, because closing a default instance makes the
        ' next My.Forms access create a fresh form. Each problem that doesn't fit is given up with
        ' Button6 and replaced with Button1. After 300 misses the test fails with an exception.
        For i = 1 To 300
            If fits(Forms.Form71) Then Return Forms.Form71
            If Forms.Form71.monsu > 20 Then
                Forms.Form71.Close()
                Open()
            Else
                Forms.Form71.Button6.PerformClick()
                Forms.Form71.Button1.PerformClick()
            End If
        Next
        Throw New Exception("no such problem")
    End Function

    ''' <summary>
    ''' The menu's Button6 alone must show both the unit and Form2, before any problem is posed.
    ''' </summary>
    <Fact>
    Public Sub StartButtonOpensUnitAndInputGuide()
        Ui.Run(Sub()
                   Forms.Form1.Show()
                   Forms.Form1.Button6.PerformClick()
                   Assert.True(Forms.Form71.Visible)
                   Assert.True(Forms.Form2.Visible)
               End Sub)
    End Sub

    ''' <summary>
    ''' With da1 = 1 the roots are whole numbers. The test presses Right in the left box before
    ''' filling the right one, and Enter in the right box must grade the pair as right.
    ''' </summary>
    <Fact>
    Public Sub WholeRootsAreRight()
        Ui.Run(Sub()
                   Open()
                   Dim f = Ask(Function(p) p.da1 = 1)
                   f.TextBox5.Text = f.kota1.ToString
                   Press(f.TextBox5, Keys.Right)
                   f.TextBox3.Text = f.kota2.ToString
                   Press(f.TextBox3, Keys.Enter)
                   Assert.Equal(1, CInt(f.Label8.Text))
               End Sub)
    End Sub

    ''' <summary>
    ''' For da1 &gt; 1 the answer goes through Button8's boxes. Divide in TextBox17 must set uekaic
    ''' to 3. Then fa1, the P key, b1, the R key and da1 follow in that order, and Enter grades them
    ''' as right.
    ''' </summary>
    <Fact>
    Public Sub RootAnswerTypedWithSlashPAndRIsRight()
        Ui.Run(Sub()
                   Open()
                   Dim f = Ask(Function(p) p.da1 > 1)
                   f.Button8.PerformClick()
                   Press(f.TextBox17, Keys.Divide)
                   Assert.Equal(3, f.uekaic)
                   f.TextBox15.Text = f.fa1.ToString
                   Press(f.TextBox15, Keys.P)
                   f.TextBox16.Text &= f.b1
                   Press(f.TextBox16, Keys.R)
                   f.TextBox16.Text &= f.da1.ToString
                   Press(f.TextBox16, Keys.Enter)
                   Assert.Equal(1, CInt(f.Label8.Text))
               End Sub)
    End Sub

    ''' <summary>
    ''' 1000 is used as a root of no posed problem. Button2 must then count a miss and colour the
    ''' first problem's cell Yellow on Form72's sheet.
    ''' </summary>
    <Fact>
    Public Sub WrongAnswerIsMarkedWrongOnTheRecordSheet()
        Ui.Run(Sub()
                   Open()
                   Dim f = Forms.Form71
                   f.TextBox5.Text = "1000"
                   f.TextBox3.Text = "1000"
                   f.Button2.PerformClick()
                   Assert.Equal("0", f.Label8.Text)
                   Assert.Equal("1", f.Label13.Text)
                   Dim cellX = CInt(600 * 200 / f.PictureBox1.Width)
                   Assert.True(Holds(Forms.Form72.PictureBox1.Image, New Rectangle(cellX - 5, 5, 10, 40), Color.Yellow))
               End Sub)
    End Sub

    ''' <summary>
    ''' Picks whole roots with ba1 &gt; 1, so the root row is the one the inner comment names.
    ''' Form73's Button6, Button7 and Button2 must together leave Form16, Form18 and Form36 open.
    ''' </summary>
    <Fact>
    Public Sub WorkedSolutionEndsInTheRootsAndOpensReferences()
        Ui.Run(Sub()
                   Open()
                   Ask(Function(p) p.da1 = 1 And p.ba1 > 1).Button6.PerformClick()
                   Dim s = Forms.Form73
                   Assert.True(s.Visible)
                   s.Button1.PerformClick()
                   ' Rows are 70 apart from y=60, so with ba1 > 1 the roots are the row at y=270.
                   Assert.True(Holds(s.PictureBox1.Image, New Rectangle(0, 275, 450, 40), Color.Black))
                   For Each b In {s.Button6, s.Button7, s.Button2}
                       b.PerformClick()
                   Next
                   For Each r As Form In {Forms.Form16, Forms.Form18, Forms.Form36}
                       Assert.True(r.Visible)
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' TextBox1 must hold kota1 as text while the problem is shown.
    ''' </summary>
    <Fact>
    Public Sub HiddenAnswerBoxesHoldTheShownProblemsRoots()
        Ui.Run(Sub()
                   Open()
                   Dim f = Ask(Function(p) p.da1 = 1)
                   Assert.Equal(f.kota1.ToString, f.TextBox1.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' With one solution (Delete) the right boxes are hidden and empty; the left answer is graded
    ''' whether each side is a plain number or a fraction.
    ''' </summary>
    <Fact>
    Public Sub OneSolutionIsGradedInEachForm()
        ' Three rounds cover a fraction on the left only, on both sides, and on the right only.
        ' Divide switches a side to its fraction boxes, and then Delete picks one solution.
        ' Whatever the verdict, each Enter must add exactly one to Label8 plus Label13, so after
        ' the second round the sum is 2.
        Ui.Run(Sub()
                   Open()
                   Dim f = Forms.Form71
                   Dim n = 0
                   For Each fractions In {({True, False}), ({True, True}), ({False, True})}
                       If fractions(1) Then Press(f.TextBox3, Keys.Divide)
                       If fractions(0) Then Press(f.TextBox5, Keys.Divide)
                       Press(f.TextBox5, Keys.Delete)
                       If fractions(0) Then
                           f.TextBox7.Text = "1"
                           f.TextBox6.Text = "2"
                           Press(f.TextBox6, Keys.Enter)
                       Else
                           f.TextBox5.Text = "1"
                           Press(f.TextBox5, Keys.Enter)
                       End If
                       n += 1
                       Assert.Equal(n, CInt(f.Label8.Text) + CInt(f.Label13.Text))
                       f.Button1.PerformClick()
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' A numerator of 1.5 is entered on the left and graded by Enter in TextBox6. On the next
    ''' problem it is entered on the right and graded by Enter in TextBox8. Each must count a miss,
    ''' taking Label13 from 1 to 2.
    ''' </summary>
    <Fact>
    Public Sub DecimalNumeratorIsMarkedWrong()
        Ui.Run(Sub()
                   Open()
                   Dim f = Forms.Form71
                   Press(f.TextBox5, Keys.Divide)
                   f.TextBox7.Text = "1.5"
                   f.TextBox6.Text = "2"
                   f.TextBox3.Text = "1"
                   Press(f.TextBox6, Keys.Enter)
                   Assert.Equal("1", f.Label13.Text)
                   f.Button1.PerformClick()
                   Press(f.TextBox3, Keys.Divide)
                   f.TextBox5.Text = "1"
                   f.TextBox9.Text = "1.5"
                   f.TextBox8.Text = "2"
                   Press(f.TextBox8, Keys.Enter)
                   Assert.Equal("2", f.Label13.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Once 答え合わせ has graded the problem, or 解き方 has given it up, Enter in a box counts
    ''' nothing.
    ''' </summary>
    <Fact>
    Public Sub EnterAfterGradingOrGivingUpCountsNothing()
        ' The first Enter follows grading by Button2, and the second follows Button6 on the next
        ' problem. Label13 must stay at the one miss from the first grading.
        Ui.Run(Sub()
                   Open()
                   Dim f = Forms.Form71
                   f.TextBox5.Text = "1000"
                   f.TextBox3.Text = "1000"
                   f.Button2.PerformClick()
                   Press(f.TextBox3, Keys.Enter)
                   Assert.Equal("1", f.Label13.Text)
                   f.Button1.PerformClick()
                   f.Button6.PerformClick()
                   f.TextBox5.Text = "1000"
                   f.TextBox3.Text = "1000"
                   Press(f.TextBox3, Keys.Enter)
                   Assert.Equal("1", f.Label13.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Button2 pressed before Button1 has posed a problem must leave both counters at 0.
    ''' </summary>
    <Fact>
    Public Sub CheckBeforeFirstProblemIsIgnored()
        Ui.Run(Sub()
                   Forms.Form1.Show()
                   Forms.Form1.Button6.PerformClick()
                   Forms.Form71.TextBox5.Text = "1"
                   Forms.Form71.TextBox3.Text = "2"
                   Forms.Form71.Button2.PerformClick()
                   Assert.Equal("0", Forms.Form71.Label8.Text)
                   Assert.Equal("0", Forms.Form71.Label13.Text)
               End Sub)
    End Sub
End Class
