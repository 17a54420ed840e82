''' <summary>
''' Unit 1 (Form11) as the start menu opens it.
''' </summary>
Public Class Unit1Tests
    ''' <summary>
    ''' Shows the start menu, opens Form11 with the menu's Button1 and poses a problem with the
    ''' unit's Button1.
    ''' </summary>
    Private Shared Sub OpenAndAsk()
        Forms.Form1.Show()
        Forms.Form1.Button1.PerformClick()
        Forms.Form11.Button1.PerformClick()
    End Sub

    ''' <summary>
    ''' Types the roots into TextBox5 and TextBox3 and grades them with Button2.
    ''' </summary>
    Private Shared Sub Answer(left As String, right As String)
        Forms.Form11.TextBox5.Text = left
        Forms.Form11.TextBox3.Text = right
        Forms.Form11.Button2.PerformClick()
    End Sub

    ''' <summary>
    ''' The menu's Button1 alone must show Form11 and Form15, before any problem is posed.
    ''' </summary>
    <Fact>
    Public Sub StartButtonOpensUnitWithItsCaption()
        Ui.Run(Sub()
                   Forms.Form1.Show()
                   Forms.Form1.Button1.PerformClick()
                   Assert.True(Forms.Form11.Visible)
                   Assert.True(Forms.Form15.Visible)
               End Sub)
    End Sub

    ''' <summary>
    ''' After one right and one wrong answer, Label8 and Label13 must each read 1. Label10 must read
    ''' 50, for one right answer out of two graded.
    ''' </summary>
    <Fact>
    Public Sub RightRootsRaiseScoreAndWrongRootRaisesMisses()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim f = Forms.Form11
                   Answer(f.kota1.ToString, f.kota2.ToString)
                   Assert.Equal("1", f.Label8.Text)
                   Assert.Equal("0", f.Label13.Text)
                   f.Button1.PerformClick()
                   Answer((f.kota1 + 100).ToString, f.kota2.ToString)
                   Assert.Equal("1", f.Label8.Text)
                   Assert.Equal("1", f.Label13.Text)
                   Assert.Equal("50", f.Label10.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' The roots swapped between the two boxes must still count as right.
    ''' </summary>
    <Fact>
    Public Sub RootsTypedInEitherOrderAreRight()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim f = Forms.Form11
                   Answer(f.kota2.ToString, f.kota1.ToString)
                   Assert.Equal("1", f.Label8.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Answers and moves on until a moncase 2 problem comes up. Then only kota1 is entered, after
    ''' Button7. Label8 is compared with its earlier value, because the loop may already have
    ''' scored.
    ''' </summary>
    <Fact>
    Public Sub SingleRootModeTakesDoubleRootAlone()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Do While Forms.Form11.moncase <> 2
                       Answer(Forms.Form11.kota1.ToString, Forms.Form11.kota2.ToString)
                       ' Reopened before the sheet of 24 fills, so the sheet-full prompt never shows.
                       If Forms.Form11.monsu > 20 Then
                           Forms.Form11.Close()
                           OpenAndAsk()
                       Else
                           Forms.Form11.Button1.PerformClick()
                       End If
                   Loop
                   Dim f = Forms.Form11
                   Dim before = CInt(f.Label8.Text)
                   f.Button7.PerformClick()
                   f.TextBox5.Text = f.kota1.ToString
                   f.Button2.PerformClick()
                   Assert.Equal(before + 1, CInt(f.Label8.Text))
               End Sub)
    End Sub

    ''' <summary>
    ''' Button5 switches to fraction entry, and Button4 adds the minus sign for a negative root. The
    ''' numerator 2·|kota1| over 2 equals kota1 in value, so −3 is typed as −6/2. The answer must
    ''' still count as a miss, with uekai at 2.
    ''' </summary>
    <Fact>
    Public Sub WholeRootEnteredAsSignedFractionIsWrong()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim f = Forms.Form11
                   f.Button5.PerformClick()
                   If f.kota1 < 0 Then
                       f.Button4.PerformClick()
                   End If
                   f.TextBox7.Text = (Math.Abs(f.kota1) * 2).ToString
                   f.TextBox6.Text = "2"
                   Answer("0", f.kota2.ToString)
                   Assert.Equal(2, f.uekai)
                   Assert.Equal("1", f.Label13.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' A right answer must colour the first cell LightCyan. Button3 then hides Form12 and relabels
    ''' itself 記録表示, and a second click shows the sheet again.
    ''' </summary>
    <Fact>
    Public Sub RecordSheetHidesShowsAndTakesTheProblem()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim f = Forms.Form11
                   Answer(f.kota1.ToString, f.kota2.ToString)
                   Dim cellX = CInt(600 * 200 / f.PictureBox1.Width)
                   Assert.True(Holds(Forms.Form12.PictureBox1.Image, New Rectangle(cellX - 5, 5, 10, 40), Color.LightCyan))
                   f.Button3.PerformClick()
                   Assert.False(Forms.Form12.Visible)
                   Assert.Equal("記録表示", f.Button3.Text)
                   f.Button3.PerformClick()
                   Assert.True(Forms.Form12.Visible)
               End Sub)
    End Sub

    ''' <summary>
    ''' Form13's Button1 must draw black within its top 200 rows, and its Button2 must open Form4.
    ''' </summary>
    <Fact>
    Public Sub WorkedSolutionDrawsStepsAndOpensRootsAndFactors()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Forms.Form11.Button6.PerformClick()
                   Dim s = Forms.Form13
                   Assert.True(s.Visible)
                   s.Button1.PerformClick()
                   Assert.True(Holds(s.PictureBox1.Image, New Rectangle(0, 0, 500, 200), Color.Black))
                   s.Button2.PerformClick()
                   Assert.True(Forms.Form4.Visible)
               End Sub)
    End Sub

    ''' <summary>
    ''' 1/2, with TextBox5 left empty, is graded on Enter in TextBox7 and must count as a miss.
    ''' Dismissing closes any message box the grading raises, so the test does not wait on it.
    ''' </summary>
    <Fact>
    Public Sub FractionIsGradedWithItsIntegerBoxEmpty()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim f = Forms.Form11
                   f.Button5.PerformClick()
                   f.TextBox7.Text = "1"
                   f.TextBox6.Text = "2"
                   f.TextBox3.Text = f.kota2.ToString
                   Dismissing(Sub() Press(f.TextBox7, Keys.Enter))
                   Assert.Equal("1", f.Label13.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Once Button6 has opened the worked solution, Enter with the right roots typed must score
    ''' neither a hit nor a miss.
    ''' </summary>
    <Fact>
    Public Sub EnterAfterOpeningSolutionDoesNotScore()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim f = Forms.Form11
                   f.Button6.PerformClick()
                   f.TextBox5.Text = f.kota1.ToString
                   f.TextBox3.Text = f.kota2.ToString
                   Press(f.TextBox3, Keys.Enter)
                   Assert.Equal("0", f.Label8.Text)
                   Assert.Equal("0", f.Label13.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Button2 pressed before any problem is posed must leave both counters at 0.
    ''' </summary>
    <Fact>
    Public Sub CheckBeforeFirstProblemIsIgnored()
        Ui.Run(Sub()
                   Forms.Form1.Show()
                   Forms.Form1.Button1.PerformClick()
                   Forms.Form11.TextBox5.Text = "1"
                   Forms.Form11.TextBox3.Text = "2"
                   Forms.Form11.Button2.PerformClick()
                   Assert.Equal("0", Forms.Form11.Label8.Text)
                   Assert.Equal("0", Forms.Form11.Label13.Text)
               End Sub)
    End Sub
End Class
