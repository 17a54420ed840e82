''' <summary>
''' Unit 2 (Form21) as the start menu opens it.
''' </summary>
Public Class Unit2Tests
    ''' <summary>
    ''' Shows the start menu, opens the unit from its Button2 and asks the first problem with
    ''' Form21.Button1; without that last click nothing is graded, as
    ''' CheckBeforeFirstProblemIsIgnored shows.
    ''' </summary>
    Private Shared Sub OpenAndAsk()
        Forms.Form1.Show()
        Forms.Form1.Button2.PerformClick()
        Forms.Form21.Button1.PerformClick()
    End Sub

    ''' <summary>
    ''' Passing kota1 and kota2 as text types the expected right answer into the left box (TextBox5)
    ''' and the right box (TextBox3), then Button2 grades it.
    ''' </summary>
    Private Shared Sub Answer(left As String, right As String)
        Forms.Form21.TextBox5.Text = left
        Forms.Form21.TextBox3.Text = right
        Forms.Form21.Button2.PerformClick()
    End Sub

    <Fact>
    Public Sub FractionOnLeftIsGradedWithItsIntegerBoxEmpty()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim f = Forms.Form21
                   ' Button5 switches the left side to fraction form, so the numerator goes in
                   ' TextBox7 and the denominator in TextBox6 while TextBox5 stays empty.
                   f.Button5.PerformClick()
                   f.TextBox7.Text = "1"
                   f.TextBox6.Text = "2"
                   Dismissing(Sub() Answer("", f.kota2.ToString))
                   ' Label13 counts wrong answers in these tests, so its rise to 1 shows the
                   ' fraction was graded rather than passed over for its empty integer box.
                   Assert.Equal("1", f.Label13.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub EnterAfterOpeningTheSolutionGradesNothing()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim f = Forms.Form21
                   ' Button6 opens the worked solution and gives the problem up, so the right
                   ' answer sent afterwards with Enter leaves both Label8 (right) and Label13
                   ' (wrong) at 0.
                   f.Button6.PerformClick()
                   f.TextBox5.Text = f.kota1.ToString
                   f.TextBox3.Text = f.kota2.ToString
                   Press(f.TextBox3, Keys.Enter)
                   Assert.Equal("0", f.Label8.Text)
                   Assert.Equal("0", f.Label13.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub AnswersMoveScoreAndRecordSheetTakesProblem()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim f = Forms.Form21
                   Answer(f.kota1.ToString, f.kota2.ToString)
                   f.Button1.PerformClick()
                   Answer((f.kota1 + 100).ToString, f.kota2.ToString)
                   Assert.Equal("1", f.Label8.Text)
                   Assert.Equal("1", f.Label13.Text)
                   ' cellX is where the first column of Form22's sheet is expected; with a
                   ' PictureBox1 600 wide it is 200, with one 400 wide it is 300.
                   Dim cellX = CInt(600 * 200 / f.PictureBox1.Width)
                   ' Each problem takes a row 60 pixels lower: the first, answered right, shows
                   ' LightCyan and the second, answered wrong, shows Yellow.
                   Assert.True(Holds(Forms.Form22.PictureBox1.Image, New Rectangle(cellX - 5, 5, 10, 40), Color.LightCyan))
                   Assert.True(Holds(Forms.Form22.PictureBox1.Image, New Rectangle(cellX - 5, 65, 10, 40), Color.Yellow))
                   ' Button3 toggles the record sheet: the first click hides Form22 and the second
                   ' shows it again.
                   f.Button3.PerformClick()
                   Assert.False(Forms.Form22.Visible)
                   f.Button3.PerformClick()
                   Assert.True(Forms.Form22.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub WorkedSolutionDrawsEveryKindAndOpensReferences()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim seen As New HashSet(Of Integer)
                   For i = 1 To 500
                       Dim f = Forms.Form21
                       ' Only the first problem of each moncase value has its solution opened and
                       ' drawn; the others are answered right just to move on.
                       If seen.Add(f.moncase) Then
                           f.Button6.PerformClick()
                           Assert.True(Forms.Form23.Visible)
                           Forms.Form23.Button1.PerformClick()
                           Assert.True(Holds(Forms.Form23.PictureBox1.Image, New Rectangle(0, 0, 500, 200), Color.Black))
                           If seen.Count = 3 Then Exit For
                       Else
                           Answer(f.kota1.ToString, f.kota2.ToString)
                       End If
                       ' Reopened before the sheet of 24 fills, so the sheet-full prompt never shows.
                       If f.monsu > 20 Then
                           f.Close()
                           OpenAndAsk()
                       Else
                           f.Button1.PerformClick()
                       End If
                   Next
                   Assert.Equal(3, seen.Count)
                   Dim s = Forms.Form23
                   ' Form23 still holds the last drawn solution, and its seven reference buttons
                   ' should open the seven forms checked below.
                   For Each b In {s.Button2, s.Button3, s.Button4, s.Button5, s.Button6, s.Button7, s.Button8}
                       b.PerformClick()
                   Next
                   For Each r As Form In {Forms.Form26, Forms.Form27, Forms.Form28, Forms.Form29, Forms.Form16, Forms.Form18, Forms.Form4}
                       Assert.True(r.Visible)
                   Next
               End Sub)
    End Sub

    <Fact>
    Public Sub CheckBeforeFirstProblemIsIgnored()
        Ui.Run(Sub()
                   Forms.Form1.Show()
                   Forms.Form1.Button2.PerformClick()
                   Forms.Form21.TextBox5.Text = "1"
                   Forms.Form21.TextBox3.Text = "2"
                   Forms.Form21.Button2.PerformClick()
                   ' Form21.Button1 was never clicked, so Button2 grades nothing.
                   Assert.Equal("0", Forms.Form21.Label8.Text)
                   Assert.Equal("0", Forms.Form21.Label13.Text)
               End Sub)
    End Sub
End Class
