''' <summary>
''' Unit 応用2 (Form61) as the start menu opens it.
''' </summary>
Public Class Applied2Tests
    Private Shared Sub OpenAndAsk()
        Forms.Form1.Show()
        Forms.Form1.Button5.PerformClick()
        Forms.Form61.Button1.PerformClick()
    End Sub

    ''' <summary>
    ''' 問題 is hidden until a problem is graded or explained, so a wanted first problem is found by
    ''' closing the unit and opening it anew.
    ''' </summary>
    Private Shared Sub AskUntil(wanted As Func(Of _2次方程式.Form61, Boolean))
        OpenAndAsk()
        Do Until wanted(Forms.Form61)
            Forms.Form61.Close()
            OpenAndAsk()
        Loop
    End Sub

    Private Shared Sub Answer(left As String, right As String)
        Forms.Form61.TextBox5.Text = left
        Forms.Form61.TextBox3.Text = right
        Forms.Form61.Button2.PerformClick()
    End Sub

    ''' <summary>
    ''' Types a root in the 分数 boxes of one side, as a user does: the side's box loses focus to
    ''' 分数, then to 符号 for a minus.
    ''' </summary>
    Private Shared Sub Fraction(left As Boolean, num As Integer, den As Integer)
        Dim f = Forms.Form61
        If left Then f.TextBox5.Focus() Else f.TextBox3.Focus()
        f.Button5.Focus()
        f.Button5.PerformClick()
        If num < 0 Then
            f.Button4.Focus()
            f.Button4.PerformClick()
        End If
        If left Then
            f.TextBox7.Text = Math.Abs(num).ToString
            f.TextBox6.Text = den.ToString
        Else
            f.TextBox9.Text = Math.Abs(num).ToString
            f.TextBox8.Text = den.ToString
        End If
    End Sub

    Private Shared Function Gcd(a As Integer, b As Integer) As Integer
        Return If(b = 0, Math.Abs(a), Gcd(b, a Mod b))
    End Function

    <Fact>
    Public Sub AnswersMoveScoreAndRecordSheetTakesProblem()
        Ui.Run(Sub()
                   AskUntil(Function(u) u.moncase <> 2)
                   Dim f = Forms.Form61
                   Answer(f.fa1.ToString, f.fa2.ToString)
                   f.Button1.PerformClick()
                   Answer((f.kota1 + 100).ToString, f.kota2.ToString)
                   Assert.Equal("1", f.Label8.Text)
                   Assert.Equal("1", f.Label13.Text)
                   Dim cellX = CInt(600 * 200 / f.PictureBox1.Width)
                   Assert.True(Holds(Forms.Form62.PictureBox1.Image, New Rectangle(cellX - 5, 5, 10, 40), Color.LightCyan))
                   Assert.True(Holds(Forms.Form62.PictureBox1.Image, New Rectangle(cellX - 5, 65, 10, 40), Color.Yellow))
               End Sub)
    End Sub

    <Fact>
    Public Sub WorkedSolutionDrawsEveryKind()
        Ui.Run(Sub()
                   OpenAndAsk()
                   Dim seen As New HashSet(Of Integer)
                   For i = 1 To 100
                       Dim f = Forms.Form61
                       f.Button6.PerformClick()
                       Assert.True(Forms.Form63.Visible)
                       Forms.Form63.Button1.PerformClick()
                       Assert.True(Holds(Forms.Form63.PictureBox1.Image, New Rectangle(0, 0, 500, 200), Color.Black))
                       seen.Add(f.moncase)
                       If seen.Count = 6 Then Exit For
                       ' Each guide opened takes a record slot; a new form starts a new sheet.
                       If f.monsu > 20 Then
                           f.Close()
                           OpenAndAsk()
                       Else
                           f.Button1.PerformClick()
                       End If
                   Next
                   Assert.Equal(6, seen.Count)
               End Sub)
    End Sub

    ''' <summary>
    ''' (ba1·x + ba2)² + … = 0 has roots fa1/ba1 and fa2/ba1. With one whole and one a fraction,
    ''' the whole root goes in the integer box and the other in lowest terms through 分数, the
    ''' smaller on the left so that the pairs of the key are swapped.
    ''' </summary>
    <Fact>
    Public Sub KindTwoTakesItsRootsOverBa1()
        Ui.Run(Sub()
                   AskUntil(Function(u) u.moncase = 2 AndAlso (u.fa1 Mod u.ba1 = 0) <> (u.fa2 Mod u.ba1 = 0))
                   Dim f = Forms.Form61
                   Dim w = If(f.fa1 Mod f.ba1 = 0, f.fa1, f.fa2)
                   Dim q = f.fa1 + f.fa2 - w
                   Dim g = Gcd(q, f.ba1)
                   If w < q Then
                       f.TextBox5.Text = (w / f.ba1).ToString
                       Fraction(False, q / g, f.ba1 / g)
                   Else
                       Fraction(True, q / g, f.ba1 / g)
                       f.TextBox3.Text = (w / f.ba1).ToString
                   End If
                   f.Button2.PerformClick()
                   Assert.Equal("1", f.Label8.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub KindFiveAsFirstProblemIsRight()
        Ui.Run(Sub()
                   AskUntil(Function(u) u.moncase = 5)
                   Answer(Forms.Form61.fa1.ToString, Forms.Form61.fa2.ToString)
                   Assert.Equal("1", Forms.Form61.Label8.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' A problem graded by 答え合わせ, or given up through 解き方, is not graded again by Enter in
    ''' an answer box.
    ''' </summary>
    <Fact>
    Public Sub EnterGradesNoProblemTwice()
        Ui.Run(Sub()
                   AskUntil(Function(u) u.moncase <> 2)
                   Dim f = Forms.Form61
                   Answer(f.fa1.ToString, f.fa2.ToString)
                   Ui.Press(f.TextBox5, Keys.Enter)
                   Assert.Equal("1", f.Label8.Text)
                   Assert.Equal("0", f.Label13.Text)
                   f.Button1.PerformClick()
                   f.Button6.PerformClick()
                   f.TextBox5.Text = f.fa1.ToString
                   f.TextBox3.Text = f.fa2.ToString
                   Ui.Press(f.TextBox3, Keys.Enter)
                   Assert.Equal("1", f.Label8.Text)
                   Assert.Equal("0", f.Label13.Text)
               End Sub)
    End Sub

    <Fact>
    Public Sub CheckBeforeFirstProblemIsIgnored()
        Ui.Run(Sub()
                   Forms.Form1.Show()
                   Forms.Form1.Button5.PerformClick()
                   Answer("1", "2")
                   Assert.Equal("0", Forms.Form61.Label8.Text)
                   Assert.Equal("0", Forms.Form61.Label13.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' A double root that is a fraction is entered once, through 解1個 and 分数.
    ''' </summary>
    <Fact>
    Public Sub OneFractionRootIsGraded()
        Ui.Run(Sub()
                   AskUntil(Function(u) u.moncase = 2 AndAlso u.fa1 = u.fa2 AndAlso u.fa1 Mod u.ba1 <> 0)
                   Dim f = Forms.Form61
                   Dim g = Gcd(f.fa1, f.ba1)
                   f.Button7.PerformClick()
                   Fraction(True, f.fa1 / g, f.ba1 / g)
                   f.Button2.PerformClick()
                   Assert.Equal("1", f.Label8.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' (x+b)² = -(x+b) moves over as (x+b)² + (x+b) = 0, so row 2 of 解き方確認 shows the "+" bar
    ''' just after the exponent.
    ''' </summary>
    <Fact>
    Public Sub KindOneGuideKeepsPlusOfMovedOne()
        Ui.Run(Sub()
                   AskUntil(Function(u) u.moncase = 1 AndAlso u.da1 = -1)
                   Dim f = Forms.Form61
                   f.Button6.PerformClick()
                   Forms.Form63.Button1.PerformClick()
                   Dim b As New Bitmap(Forms.Form63.PictureBox1.Image)
                   Dim x0 = (150 + f.b1.Length * 30 + 90) \ 2
                   Dim longest = 0
                   For y = 52 To 88
                       Dim run = 0
                       For x = x0 - 2 To x0 + 22
                           run = If(b.GetPixel(x, y).R < 128, run + 1, 0)
                           longest = Math.Max(longest, run)
                       Next
                   Next
                   Assert.True(longest >= 12, "no sign bar in row 2: " & longest)
               End Sub)
    End Sub
End Class
