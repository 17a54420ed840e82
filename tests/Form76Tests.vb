''' <summary>
''' The graph of y = x² + bx + c (Form76) as the start menu opens it.
''' </summary>
Public Class Form76Tests
    ''' <summary>
    ''' Opens Form76 through the menu's Button7, types b and c into TextBox1 and TextBox2, draws
    ''' with Button2 and returns the form for checks.
    ''' </summary>
    Private Shared Function Graph(b As String, c As String) As Form76
        Forms.Form1.Show()
        Forms.Form1.Button7.PerformClick()
        Dim f = Forms.Form76
        f.TextBox1.Text = b
        f.TextBox2.Text = c
        f.Button2.PerformClick()
        Return f
    End Function

    ''' <summary>
    ''' y = x² − 2x − 3 = (x + 1)(x − 3), so the curve meets y = 0 at x = −1 and x = 3.
    ''' </summary>
    <Fact>
    Public Sub GraphCrossesAxisAtRootsAndShowsThem()
        Ui.Run(Sub()
                   Dim f = Graph("-2", "-3")
                   Dim plot = f.PictureBox3.Image
                   ' 20 px per unit from pixel 210: x = -1 and 3 are pixels 190 and 270, the vertex (1,-4) is (230, 290).
                   Assert.True(Holds(plot, New Rectangle(186, 200, 9, 9), Color.Blue))
                   Assert.True(Holds(plot, New Rectangle(266, 200, 9, 9), Color.Blue))
                   Assert.True(Holds(plot, New Rectangle(226, 286, 9, 9), Color.Blue))
                   ' At x = −2 the curve is at y = 5, pixel 110, so no blue may lie on the axis
                   ' rows at pixel 170.
                   Assert.False(Holds(plot, New Rectangle(166, 200, 9, 9), Color.Blue))
                   ' Red must run across the whole 420-pixel width on rows 209–211, the height of
                   ' y = 0.
                   Assert.True(Holds(plot, New Rectangle(0, 209, 420, 3), Color.Red))
                   Assert.True(Holds(f.PictureBox2.Image, New Rectangle(10, 0, 80, 100), Color.Black))
                   Assert.True(Holds(f.PictureBox2.Image, New Rectangle(96, 0, 80, 100), Color.Black))
                   Assert.True(f.TextBox1.Visible)
                   Assert.True(f.PictureBox4.Visible)
                   Assert.Equal("グラフが交わるとき解がある。", f.Label6.Text)
               End Sub)
    End Sub

    ''' <summary>
    ''' Button1 must empty both boxes, erase every blue and red pixel, clear both labels, hide
    ''' PictureBox4 and move TextBox2 back to x 219.
    ''' </summary>
    <Fact>
    Public Sub ResetEmptiesBoxesPlotAndMessages()
        Ui.Run(Sub()
                   Dim f = Graph("0", "-4")
                   f.Button1.PerformClick()
                   Assert.Equal("", f.TextBox1.Text)
                   Assert.Equal("", f.TextBox2.Text)
                   Assert.True(f.TextBox1.Visible)
                   Assert.Equal(219, f.TextBox2.Left)
                   Assert.False(Holds(f.PictureBox3.Image, New Rectangle(0, 0, 420, 420), Color.Blue))
                   Assert.False(Holds(f.PictureBox3.Image, New Rectangle(0, 0, 420, 420), Color.Red))
                   Assert.Equal("", f.Label32.Text)
                   Assert.Equal("", f.Label6.Text)
                   Assert.False(f.PictureBox4.Visible)
               End Sub)
    End Sub

    ''' <summary>
    ''' Every spelling of zero must hide the x term (TextBox1 and Label14) and move TextBox2 left
    ''' from 219 to 128.
    ''' </summary>
    <Fact>
    Public Sub ZeroSpellingsOfBDropTheXTerm()
        Ui.Run(Sub()
                   For Each b In {"0", "+0", "-0"}
                       Dim f = Graph(b, "-4")
                       Assert.False(f.TextBox1.Visible)
                       Assert.False(f.Label14.Visible)
                       Assert.Equal(128, f.TextBox2.Left)
                   Next
               End Sub)
    End Sub

    ''' <summary>
    ''' An empty b reads as 1, and an empty c reads as 0 and hides TextBox2. A lone "-" for b reads
    ''' as −1.
    ''' </summary>
    <Fact>
    Public Sub EmptyOrSignOnlyBoxesReadAsOneMinusOneAndZero()
        Ui.Run(Sub()
                   Dim f = Graph("", "")
                   Assert.Equal("1", f.TextBox1.Text)
                   Assert.Equal("0", f.TextBox2.Text)
                   Assert.False(f.TextBox2.Visible)
                   f = Graph("-", "-2")
                   Assert.Equal("-1", f.TextBox1.Text)
               End Sub)
    End Sub
End Class
