''' <summary>
''' Unit 応用1 (Form51) as the start menu opens it.
''' </summary>
Public Class Applied1Tests
    ''' <summary>
    ''' Shows the start menu, opens the unit with Button4 and poses a problem with Button1.
    ''' CheckBeforeFirstProblemIsIgnored repeats the first two steps without the third, to test the
    ''' state before any problem.
    ''' </summary>
    Private Shared Sub OpenAndAsk()
        Forms.Form1.Show()
        Forms.Form1.Button4.PerformClick()
        Forms.Form51.Button1.PerformClick()
    End Sub

    ''' <summary>
    ''' Types the roots into TextBox5 and TextBox3 and grades them with Button2. Tests pass kota1
    ''' and kota2 for a right answer, and add 100 to one of them for a wrong one.
    ''' </summary>
    Private Shared Sub Answer(left As String, right As String)
        Forms.Form51.TextBox5.Text = left
        Forms.Form51.TextBox3.Text = right
        Forms.Form51.Button2.PerformClick()
    End Sub

    ''' <summary>
    ''' A right first answer and a wrong second one must each add one to their own counter, Label8
    ''' and Label13, and fill cells on Form52's sheet.
    ''' </summary>
    <Fact>
    Public Sub AnswersMoveScoreAndRecordSheetTakesProblem()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim f = Forms.Form51
                   Answer(f.kota1.ToString, f.kota2.ToString)
                   f.Button1.PerformClick()
                   Answer((f.kota1 + 100).ToString, f.kota2.ToString)
                   Assert.Equal("1", f.Label8.Text)
                   Assert.Equal("1", f.Label13.Text)
                   ' The column is 600 × 200 over the width of Form51's PictureBox1, so a width of
                   ' 600 gives x 200. The first problem's cell is sought in rows 5–44 and the
                   ' second's in rows 65–104.
                   Dim cellX = CInt(600 * 200 / f.PictureBox1.Width)
                   Assert.True(Holds(Forms.Form52.PictureBox1.Image, New Rectangle(cellX - 5, 5, 10, 40), Color.LightCyan))
                   Assert.True(Holds(Forms.Form52.PictureBox1.Image, New Rectangle(cellX - 5, 65, 10, 40), Color.Yellow))
                   ' Button3 must hide the sheet and then show it again.
                   f.Button3.PerformClick()
                   Assert.False(Forms.Form52.Visible)
                   f.Button3.PerformClick()
                   Assert.True(Forms.Form52.Visible)
               End Sub)
    End Sub

    ''' <summary>
    ''' Enter in an answer box grades nothing once the problem was graded with 答え合わせ or given
    ''' up in the worked solution.
    ''' </summary>
    <Fact>
    Public Sub EnterAfterGradingOrSolutionGradesNothing()
        ' After Button2 has graded, Enter must neither score nor take a record slot, so monsu
        ' stays at slot. After Button6 on the next problem, Enter with its right roots typed must
        ' leave both counters as they were.
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim f = Forms.Form51
                   Answer(f.kota1.ToString, f.kota2.ToString)
                   Dim slot = f.monsu
                   Ui.Press(f.TextBox5, Keys.Enter)
                   Assert.Equal("1", f.Label8.Text)
                   Assert.Equal("0", f.Label13.Text)
                   Assert.Equal(slot, f.monsu)
                   f.Button1.PerformClick()
                   f.TextBox5.Text = f.kota1.ToString
                   f.TextBox3.Text = f.kota2.ToString
                   f.Button6.PerformClick()
                   Ui.Press(f.TextBox3, Keys.Enter)
                   Assert.Equal("1", f.Label8.Text)
                   Assert.Equal("0", f.Label13.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Each new kind is explained; others are answered to reach the next problem. The unit is
    ''' reopened from the menu before its sheet of 24 fills, so the sheet-full prompt never shows.
    ''' </summary>
    <Fact>
    Public Sub WorkedSolutionOfEveryKindEndsInItsRoots()
        ' Up to 500 problems are gone through. The first problem of each moncase is explained with
        ' Button6 and drawn with Form53's Button1; repeats are answered so that Button1 can pose
        ' the next. The loop stops once six kinds are seen.
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim seen As New HashSet(Of Integer)
                   For i = 1 To 500
                       Dim f = Forms.Form51
                       If seen.Add(f.moncase) Then
                           f.Button6.PerformClick()
                           Assert.True(Forms.Form53.Visible)
                           Forms.Form53.Button1.PerformClick()
                           Dim canvas = Forms.Form53.PictureBox1.Image
                           Assert.True(Holds(canvas, New Rectangle(0, 10, 500, 60), Color.Black))
                           Assert.True(Holds(canvas, New Rectangle(80, 232, 70, 30), Color.Black))
                           ' The root row holds the first root left of x 160 and a second one from 160.
                           Dim twoRoots = f.moncase <> 2 And f.moncase <> 5
                           ' Kinds 2 and 5 must end in a single root, so for them the band from x
                           ' 165 stays free of black.
                           Assert.Equal(twoRoots, Holds(canvas, New Rectangle(165, 232, 80, 30), Color.Black))
                           If seen.Count = 6 Then Exit For
                       Else
                           Answer(f.kota1.ToString, f.kota2.ToString)
                       End If
                       If f.monsu > 20 Then
                           f.Close()
                           OpenAndAsk()
                       Else
                           f.Button1.PerformClick()
                       End If
                   Next
                   Assert.Equal(6, seen.Count)
                   ' Once every kind is drawn, Form53's Button3 must open Form27.
                   Forms.Form53.Button3.PerformClick()
                   Assert.True(Forms.Form27.Visible)
               End Sub)
    End Sub

    ''' <summary>
    ''' Roots typed smaller first make kurikaito swap kota1 and kota2; the worked solution's root
    ''' row stays as it is with Button1's order.
    ''' </summary>
    <Fact>
    Public Sub RootRowDoesNotFollowTypedOrder()
        ' Looks for a problem with two different roots, within 20 problems, answering each equal
        ' pair and moving on.
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim f = Forms.Form51
                   For i = 1 To 20
                       If f.kota1 <> f.kota2 Then Exit For
                       Answer(f.kota1.ToString, f.kota2.ToString)
                       f.Button1.PerformClick()
                   Next
                   Dim big = f.kota1
                   Dim small = f.kota2
                   ' The smaller root typed on the left must end up in kota1, which swaps kota1
                   ' and kota2 from Button1's order.
                   Answer(small.ToString, big.ToString)
                   Assert.Equal(small, f.kota1)
                   f.Button6.PerformClick()
                   Forms.Form53.Button1.PerformClick()
                   ' Copied into a new Bitmap, so this drawing is kept even if the next draw
                   ' paints over PictureBox1's image.
                   Dim typed As New Bitmap(Forms.Form53.PictureBox1.Image)
                   ' Restores Button1's order and redraws. Every pixel in the root row, x 0–400
                   ' and y 232–262, must match the drawing made after the swap.
                   f.kota1 = big
                   f.kota2 = small
                   Forms.Form53.Button1.PerformClick()
                   Dim ordered As New Bitmap(Forms.Form53.PictureBox1.Image)
                   For x = 0 To 400
                       For y = 232 To 262
                           Assert.Equal(ordered.GetPixel(x, y), typed.GetPixel(x, y))
                       Next
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' With no problem posed, Button2 must leave both counters at 0.
    ''' </summary>
    <Fact>
    Public Sub CheckBeforeFirstProblemIsIgnored()
        Ui.Run(Sub()
                   Forms.Form1.Show()
                   Forms.Form1.Button4.PerformClick()
                   Forms.Form51.TextBox5.Text = "1"
                   Forms.Form51.TextBox3.Text = "2"
                   Forms.Form51.Button2.PerformClick()
                   Assert.Equal("0", Forms.Form51.Label8.Text)
                   Assert.Equal("0", Forms.Form51.Label13.Text)
               End Sub)
    End Sub
End Class
