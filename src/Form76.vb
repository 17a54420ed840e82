Public Class Form76
    Public Declare Function timeGetTime Lib "winmm.dll" () As UInteger

    Public canvas As New Bitmap(700, 600)
    Public gg As Graphics = Graphics.FromImage(canvas)
    Public canvas2 As New Bitmap(700, 600)
    Public gg2 As Graphics = Graphics.FromImage(canvas2)
    Dim bunvas As New Bitmap(700, 400)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)
    Dim mgaa As New Bitmap(700, 80)
    Dim g As Graphics = Graphics.FromImage(mgaa)
    Dim mgbb As New Bitmap(700, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)
    Dim img13 As New Bitmap(214, 120)
    Dim g13 As Graphics = Graphics.FromImage(img13)
    Dim fnbig As New Font("Times New Roman", 40, FontStyle.Bold)
    Dim fntmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    Dim pen As New Pen(Color.Black, 4)
    Dim fnt As New Font("ＭＳ Ｐゴシック", 40)
    Dim fnt2 As New Font("ＭＳ Ｐゴシック", 20)
    Dim fnt3 As New Font("ＭＳ Ｐゴシック", 28)
    Dim rnd As New Random
    Dim fatai As Integer
    Dim bunpen As Pen = New Pen(Color.Black, 4)
    Dim mypen1 As New Pen(Color.Black, 1)
    Dim mypen2 As New Pen(Color.Black, 3)
    Dim mypen3 As New Pen(Color.Blue, 3)
    Dim mypen4 As New Pen(Color.Red, 3)

    Dim rutopen As Pen = New Pen(Color.Black, 3)
    Dim fntz As New Font("ＭＳ　Ｐ明朝", 10)
    Dim s As String
    ''' <summary>
    ''' The plot bitmap matches the 420x420 PictureBox3.
    ''' </summary>
    Dim zahyou As New Bitmap(420, 420)
    Dim g3 As Graphics = Graphics.FromImage(zahyou)

    Dim slope1, interceput1, slope2, interceput2 As Single
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        TextBox1.Show()
        TextBox2.Show()

        TextBox1.Left = 128
        TextBox2.Left = 219
        Label14.Show()
        '---------------------------------------
        If TextBox1.Text = "" Then
            ' An empty coefficient means x with coefficient 1, and a lone "-" means -x.
            TextBox1.Text = "1"
        End If
        If TextBox1.Text = "-" Then
            TextBox1.Text = "-1"
        End If

        ' An empty constant term is taken as 0.
        If TextBox2.Text = "" Then
            TextBox2.Text = "0"
        End If

        Dim x, y, z1, b1, b2, b4, c1, c2, c4, ichi, kari, adxd As Integer
        Dim s1, s2, s3 As String

        If Int32.TryParse(TextBox1.Text, b1) Then
            ' At b = ±20 the vertex pixel 210 - b2 is 10 or 410, the first and last grid lines, so
            ' this range keeps the vertex inside the plot.
            If b1 <= 20 And b1 >= -20 Then
                b2 = b1 * 10
            Else
                MessageBox.Show("入力値は-20以上，20以下")
                ' A following click reads the emptied box as 1.
                TextBox1.Text = ""
                Exit Sub
            End If
        Else
            MessageBox.Show("入力の仕方が違います")
            Exit Sub
        End If

        If Int32.TryParse(TextBox2.Text, c1) Then
            If c1 <= 99 And c1 >= -99 Then

            Else
                MessageBox.Show("入力値は-99以上，99以下")
                TextBox2.Text = ""
                Exit Sub
            End If
        Else
            MessageBox.Show("入力の仕方が違います")
            Exit Sub
        End If

        '------------------------------------------
        If TextBox1.Text = "0" Or TextBox1.Text = "+0" Or TextBox1.Text = "-0" Then
            ' Only the spellings 0, +0 and -0 drop the x term. A text such as 00 parses to 0 but
            ' leaves the box shown.
            Label14.Hide()
            TextBox1.Hide()
            TextBox2.Show()
            TextBox2.Left = 128
        End If
        If TextBox2.Text = "0" Or TextBox2.Text = "+0" Or TextBox2.Text = "-0" Then
            TextBox2.Hide()
            s3 = ""
        End If
        If b2 > 0 Then
            s2 = "+" + (b2 / 10).ToString
        Else
            s2 = (b2 / 10).ToString
        End If
        ' A coefficient of ±1 shows as a bare sign before x, and 0 drops the term.
        If b2 = 10 Then s2 = "+"
        If b2 = -10 Then s2 = "-"
        If b2 = 0 Then s2 = ""

        If c1 > 0 Then
            s3 = "+" + c1.ToString
        Else
            s3 = c1.ToString
        End If
        If c1 = 0 Then s3 = ""

        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString("y", fntmoji, Brushes.Black, 0, 0)
        ggb.DrawString("=", fnt, Brushes.Black, 30, 8)
        ggb.DrawString("x", fntmoji, Brushes.Black, 60, 0)
        ggb.DrawString("2", fnt2, Brushes.Black, 95, 8)
        If s2 = "" Then
            z1 = 0
        Else
            ggb.DrawString(s2, fnt, Brushes.Black, 110, 8)
            ' Widths are estimated at 30 px per character of the 40-pt font, plus 30 for the x.
            z1 = s2.Length * 30
            ggb.DrawString("x", fntmoji, Brushes.Black, z1 + 110, 0)
            z1 = s2.Length * 30 + 30
        End If

        ggb.DrawString(s3, fnt, Brushes.Black, z1 + 110, 8)
        c2 = s3.Length * 30

        ggb.DrawString("のグラフは", fnt3, Brushes.Black, z1 + c2 + 120, 20)
        ' Each line is drawn into bunvas, then shrunk from 700x400 to 450x300 into the next 50-px
        ' row of canvas.
        gg.DrawImage(bunvas, 10, 0, 450, 300)
        '-----------------------------------------
        adxd = c1 * 100 - b2 * b2 / 4
        ' adxd is 100 times the minimum value c - b²/4, kept whole: b2 = 10b, so b2²/4 = 25b²
        ' exactly. For b=-2, c=-5 it gives -500 - 100 = -600, a minimum of -6 and the form
        ' (x-1)²-6.
        If adxd > 0 Then
            s3 = "+" + (adxd / 100).ToString
        Else
            s3 = (adxd / 100).ToString
        End If
        If adxd = 0 Then s3 = ""
        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString("y", fntmoji, Brushes.Black, 0, 0)
        If b2 = 0 Then
            ggb.DrawString("=", fnt, Brushes.Black, 30, 8)
            ggb.DrawString("x", fntmoji, Brushes.Black, 60, 0)
            ggb.DrawString("2", fnt2, Brushes.Black, 100, 8)
            ggb.DrawString(s3, fnt, Brushes.Black, 120, 8)
        Else
            ggb.DrawString("=(", fnt, Brushes.Black, 30, 8)
            ggb.DrawString("x", fntmoji, Brushes.Black, 80, 0)
            If b2 > 0 Then
                s2 = "+" + (Math.Abs(b2) / 20).ToString
            Else
                s2 = "-" + (Math.Abs(b2) / 20).ToString
            End If
            ggb.DrawString(s2, fnt, Brushes.Black, 110, 8)
            ' For odd b the text ends in .5, and the narrow period takes 20 px less. For b=-3,
            ' "-1.5" gives z1 = 100.
            If s2.IndexOf(".") >= 0 Then
                z1 = s2.Length * 30 - 20
            Else
                z1 = s2.Length * 30
            End If
            ggb.DrawString(")", fnt, Brushes.Black, z1 + 110, 8)
            ggb.DrawString("2", fnt2, Brushes.Black, z1 + 130, 8)
            ggb.DrawString(s3, fnt, Brushes.Black, z1 + 150, 8)
        End If

        gg.DrawImage(bunvas, 10, 50, 450, 300)
        '-----------------------------------------
        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString("x", fntmoji, Brushes.Black, 50, 0)
        ggb.DrawString("=", fnt, Brushes.Black, 80, 8)

        ' The vertex x is -b/2, so a negative b gives a positive value without a sign.
        If b2 * -1 > 0 Then
            s2 = (Math.Abs(b2) / 20).ToString
        Else
            s2 = "-" + (Math.Abs(b2) / 20).ToString
        End If
        If b2 = 0 Then s2 = "0"
        ' With no x term, z1 is still 0 from the first line; "0" takes 30 px.
        If b2 = 0 Then z1 = 30
        ggb.DrawString(s2, fnt, Brushes.Black, 110, 8)
        ggb.DrawString("のとき", fnt3, Brushes.Black, z1 + 120, 20)
        gg.DrawImage(bunvas, 10, 100, 450, 300)
        '--------------------------------------
        If adxd > 0 Then
            s3 = (adxd / 100).ToString
        Else
            s3 = (adxd / 100).ToString
        End If
        If s3 = "" Then s3 = "0"
        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString("最小値", fnt3, Brushes.Black, 50, 20)
        ggb.DrawString("y", fntmoji, Brushes.Black, 200, 0)
        ggb.DrawString("=", fnt, Brushes.Black, 230, 8)
        ggb.DrawString(s3, fnt, Brushes.Black, 260, 8)

        gg.DrawImage(bunvas, 10, 150, 450, 300)

        '-------------------
        PictureBox1.Image = canvas
        '----PictureBox2の設定------------------
        autokai(10, 0, 1, b2 / 10, c1)
        ' autokai leaves the solution in mgbb, which is shrunk from 700x160 to 300x100 into
        ' canvas2.
        gg2.DrawImage(mgbb, 10, 0, 300, 100)

        PictureBox2.Image = canvas2
        '--------------------------------

        memori()

        Dim dx As Integer
        Dim px, py As Single
        Dim sx, sy As Integer
        '------------
        sy = 210 - adxd / 5
        ' The plot uses 20 px per unit with the origin at pixel 210 (see memori). The vertex x is
        ' -b/2 units, which is -10b = -b2 px. The vertex y is adxd/100 units, so sy above moves up
        ' by adxd/5 px. For b=-2, c=-5 the vertex (1,-6) lands at pixel (230, 330).
        sx = 210 - b2
        dx = 20  'x軸メモリ
        'グラフの表示
        memori()
        ' Samples lie at whole units from -6 to +6 around the vertex, each k² units (k²·dx px)
        ' higher. Points above the top fall outside the bitmap and are not drawn.
        Dim pPoints As Point() = {
      New Point(-120 + sx, sy - 36 * dx),
      New Point(-100 + sx, sy - 25 * dx),
      New Point(-80 + sx, sy - 16 * dx),
      New Point(-60 + sx, sy - 9 * dx),
      New Point(-40 + sx, sy - 4 * dx),
      New Point(-20 + sx, sy - 1 * dx),
      New Point(0 + sx, sy - 0 * dx),
      New Point(+20 + sx, sy - 1 * dx),
      New Point(+40 + sx, sy - 4 * dx),
      New Point(+60 + sx, sy - 9 * dx),
      New Point(+80 + sx, sy - 16 * dx),
      New Point(+100 + sx, sy - 25 * dx),
      New Point(120 + sx, sy - 36 * dx)
          }
        ' A cardinal spline with tension 0.5 through the 13 samples draws the parabola.
        g3.DrawCurve(mypen3, pPoints, 0.5)
        '-----------------
        graphwrite()
        '---------------
        PictureBox3.Image = zahyou
        Dim st As String
        st = "=0のとき接する。>0のとき交わる。"
        hyouji(st, Label32)
        Wait(200)
        PictureBox4.Show()
        st = "グラフが交わるとき解がある。"
        hyouji(st, Label6)
    End Sub

    Private Sub Wait(ByVal waittime As Long)
        'waittimeはミリ秒単位
        Dim nokori As Long = timeGetTime()
        ' DoEvents lets clicks run inside this loop, so Button2_Click or Button1_Click can run
        ' again before the caller resumes.
        Do While timeGetTime() - nokori < waittime
            Application.DoEvents() 'これがないとフリーズする
        Loop
    End Sub
    ''' <summary>
    ''' This shows ss one character more every 70 ms, then holds for 700 ms. The 17-character
    ''' Label32 text takes about 1.9 s.
    ''' </summary>
    Private Sub hyouji(ss As String, lab As Label)
        Dim hoize As Integer = 7
        For i As Integer = 1 To ss.Length
            lab.Text = Microsoft.VisualBasic.Left(ss, i)
            Wait(hoize * 10)
        Next i
        Wait(hoize * 100)
    End Sub
    ''' <summary>
    ''' Grid lines sit at 10 + 20i, so i = 10 falls on pixel 210, where the axes are drawn. Labels
    ''' appear every 2 units, and one-digit labels are padded with two spaces.
    ''' </summary>
    Sub memori()
        g3.FillRectangle(Brushes.White, 0, 0, 420, 420)
        g3.DrawRectangle(mypen2, 0, 0, 418, 418)
        For i As Integer = 0 To 21
            g3.DrawLine(mypen1, i * 20 + 10, 0, i * 20 + 10, 420) '縦線
        Next
        For i As Integer = 0 To 21
            g3.DrawLine(mypen1, 0, i * 20 + 10, 420, i * 20 + 10) 'よこ線
        Next
        'x ,y中心
        g3.DrawLine(mypen2, 210, 0, 210, 420)
        g3.DrawLine(mypen2, 0, 210, 420, 210)
        '目盛（ｘ座標）
        For i As Integer = 0 To 20 Step 2
            s = (i - 10).ToString
            If s.Length = 1 Then s = "  " + s
            g3.DrawString(s, fntz, Brushes.Black, i * 20, 211)
        Next

        For i As Integer = 2 To 10 Step 2
            s = i.ToString
            s = "-" + s
            If s.Length = 2 Then s = "  " + s
            ' Negative y labels -2..-10 go below the x axis, 20 px per unit.
            g3.DrawString(s, fntz, Brushes.Black, 186, 204 + i * 20)
        Next i

        For i As Integer = 0 To 8 Step 2
            s = (10 - i).ToString
            If s.Length = 1 Then s = "  " + s
            g3.DrawString(s, fntz, Brushes.Black, 188, 2 + i * 20)
        Next
    End Sub

    ''' <summary>
    ''' This draws buna/bunb followed by moji into gb, then copies it to ggb at xx,yy, and returns
    ''' the x where drawing ended. fu = 0 draws no sign, fu = 1 draws only a minus, and other values
    ''' draw + or -. moji "0" means no trailing letter.
    ''' </summary>
    Function bun(xx As Integer, yy As Integer, buna As Integer, bunb As Integer, fu As Integer, moji As String) As Integer
        'buna/bunb         xx,yy:書き込む座標
        'a/b+moji
        '----gbに書き込む--------------------------------------
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 100)
        Dim x, y, z, n As Integer
        Dim s1 As String = Math.Abs(buna).ToString
        Dim s2 As String = Math.Abs(bunb).ToString
        If buna * bunb > 0 Then
            n = 1
        Else
            n = -1
        End If

        Dim sx As Integer
        If fu = 0 Then
            sx = 0
        Else
            If n = -1 Then
                gb.DrawString("-", fnt, Brushes.Black, 0, 23)
                sx = 35
            Else
                If fu = 1 Then
                    sx = 0
                Else
                    gb.DrawString("+", fnt, Brushes.Black, 0, 23)
                    sx = 35
                End If
            End If
        End If
        If Math.Abs(bunb) = 1 Then
            ' This is true when |buna| is 1. With a letter following, the 1 is left out, as in x
            ' rather than 1x.
            If s1 = 1 Then
                If moji = "0" Then
                    gb.DrawString(s1, fnt, Brushes.Black, sx, 23)
                    z = s1.Length * 30
                    x = sx + z
                Else
                    x = sx
                End If
            Else
                gb.DrawString(s1, fnt, Brushes.Black, sx, 23)
                z = s1.Length * 30
                x = sx + z
            End If
        Else
            ' The shorter of numerator and denominator is shifted by half the digit difference at
            ' 30 px per digit. For 3/12 the shift is 15.
            y = Math.Abs(s2.Length - s1.Length) * 30 / 2
            If s1.Length <= s2.Length Then
                gb.DrawString(s2, fnt, Brushes.Black, 3 + sx, 45)
                gb.DrawString(s1, fnt, Brushes.Black, 3 + y + sx, 0)
                z = s2.Length * 30 + 13
            Else
                gb.DrawString(s2, fnt, Brushes.Black, 3 + sx + y, 45)
                gb.DrawString(s1, fnt, Brushes.Black, 3 + sx, 0)
                z = s1.Length * 30 + 13
            End If
            gb.DrawLine(bunpen, 5 + sx, 50, sx + z, 50)
            x = sx + z - 4
        End If
        If moji = "0" Then
        Else
            gb.DrawString(moji, fntmoji, Brushes.Black, x, 15)
            x = x + moji.Length * 30 + 10
        End If

        ggb.DrawImage(mgbb, xx, yy)
        bun = x
    End Function

    ''' <summary>
    ''' This draws the red line y = 0 from pixel -10 to 430, wider than the bitmap so the whole row
    ''' is covered.
    ''' </summary>
    Sub graphwrite()
        Dim x0, y0 As Object
        x0 = 210
        y0 = 210
        '------------------------
        Dim pPoints10 As Point() = {
          New Point(-220 + x0, y0),
          New Point(0 + x0, y0),
          New Point(+220 + x0, y0)
          }
        g3.DrawCurve(mypen4, pPoints10, 0.5)
        PictureBox3.Image = zahyou
    End Sub

    ''' <summary>
    ''' This resets the inputs, the plot and the messages. canvas and canvas2 keep the previous
    ''' formulas.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        TextBox1.Show()
        TextBox2.Show()
        TextBox1.Text = ""
        TextBox2.Text = ""
        TextBox1.Left = 128
        TextBox2.Left = 219
        Label14.Show()
        g3.FillRectangle(Brushes.White, 0, 0, 420, 420)
        memori()
        PictureBox3.Image = zahyou
        Label32.Text = ""
        Label6.Text = ""
        PictureBox4.Hide()
    End Sub

    Private Sub Form76_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        TextBox1.Show()
        TextBox2.Show()

        TextBox1.Left = 128
        TextBox2.Left = 219
        Label14.Show()
        Label32.Text = ""
        Label6.Text = ""
        PictureBox4.Hide()
        memori()
        PictureBox3.Image = zahyou
    End Sub
    ''' <summary>
    ''' This draws √sn with an overline into mgaa, copies it to ggb, and returns the width 48 + 27
    ''' per character. For "12" the width is 102. An empty sn draws nothing and returns 0.
    ''' </summary>
    Function ruto(itix As Integer, itiy As Integer, sn As String) As Integer
        '√ をかく
        If sn = "" Then
            ruto = 0
            Exit Function
        End If
        g.FillRectangle(Brushes.White, 0, 0, 350, 80)
        g.DrawString("√", fnbig, Brushes.Black, 0, 0)
        g.DrawString(sn, fnbig, Brushes.Black, 38, 0)
        g.DrawLine(rutopen, 38, 5, 27 * sn.Length + 20 + 38, 5)
        ggb.DrawImage(mgaa, itix, itiy)
        ruto = 38 + 27 * sn.Length + 10
    End Function

    ''' <summary>
    ''' This writes the roots of ax²+bx+c=0 into mgbb, reduced to lowest terms with simplified
    ''' square roots.
    ''' </summary>
    Public Function autokai(itix As Integer, itiy As Integer, a As Integer, b As Integer, c As Integer) As Integer
        'ax^2+bx+c      a>0
        Dim n As Integer

        Dim s2 As String
        Dim c1, c2, c3, c4 As Integer
        n = 2 * a
        '判別式
        Dim d As Integer = b * b - 4 * a * c
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
        Dim gett As Integer
        Dim i1, iluit, iduit, ia, ib As Integer
        Dim an, zan, bn, kuri, kotae As Integer
        Dim n1, n2, i, j, k, k2, zz, zz1, knum, nka As Integer
        Dim n3, d3, z3, m3, m31, m32, cn1, cn2, s3 As Integer
        Dim s11, s12 As String
        Dim sz As String
        Dim ichi As Integer

        Dim nn, gonzon As Integer
        ' With the caller's a = 1, b in -20..20 and c in -99..99, d stays in -396..796. So every
        ' divisor search below, up to 100, covers all inputs.
        Select Case d
            Case < 0
                gb.DrawString("は解無し", fnt3, Brushes.Black, 30, 34)
                gb.DrawString("x", fntmoji, Brushes.Black, 0, 17)
            Case = 0
                '-----------------
                '1.解の公式
                'x = -b / ( 2 * a )
                gb.DrawString("x", fntmoji, Brushes.Black, 0, 17)
                gb.DrawString("=", fnt, Brushes.Black, 30, 26)
                n1 = 2 * a
                n2 = b
                i = 1
                ' This keeps the largest j up to 100 dividing both numbers. When n2 is 0 every j
                ' divides it, so n1 is divided by its own largest divisor.
                For j = 1 To 100
                    If n1 Mod j = 0 And n2 Mod j = 0 Then
                        i = j
                    End If
                Next
                n1 = n1 / i
                n2 = n2 / i
                If n2 = 0 Then
                    gb.DrawString("0", fnt, Brushes.Black, 62, 26)
                    zz1 = 62 + 30
                Else
                    If n1 = 1 Then
                        gb.DrawString((-n2).ToString, fnt, Brushes.Black, 62, 26)
                        zz1 = 62 + (-n2).ToString.Length * 30
                    Else
                        s11 = n1.ToString
                        s12 = Math.Abs(n2).ToString
                        ' The value shown is -n2/n1, so the minus is drawn when n2 is positive.
                        If n2 > 0 Then
                            gb.DrawString("-", fnt, Brushes.Black, 62, 26)
                            gonzon = 30
                        Else
                            gonzon = 0
                        End If
                        If s12.Length > s11.Length Then
                            cn1 = (s12.Length - s11.Length) * 27 / 2
                            gb.DrawString(s12, fnt, Brushes.Black, 66 + gonzon, 1)
                            gb.DrawString(s11, fnt, Brushes.Black, 66 + gonzon + cn1, 56)
                            gb.DrawLine(rutopen, 72 + gonzon, 53, 66 + gonzon + s12.Length * 27 + 10, 53)
                            zz1 = 66 + gonzon + s12.Length * 27 + 10
                        Else
                            cn1 = (s11.Length - s12.Length) * 27 / 2
                            gb.DrawString(s12, fnt, Brushes.Black, 66 + gonzon + cn1, 1)
                            gb.DrawString(s11, fnt, Brushes.Black, 66 + gonzon, 56)
                            gb.DrawLine(rutopen, 72 + gonzon, 53, 66 + gonzon + s11.Length * 27 + 10, 53)
                            zz1 = 66 + gonzon + s11.Length * 27 + 10
                        End If

                    End If
                End If
            Case > 0
                Dim zannn As Integer

                '1解の公式
                'dの中の{k*k}のkが一番大きいnの求める
                n = 1
                ' This finds the largest n up to 100 with n² dividing d, so d3 is the square-free
                ' rest. For d=24, n=2 and d3=6.
                For i = 1 To 100
                    If d Mod (i * i) = 0 Then
                        n = i
                    End If
                Next i
                '-----------------
                knum = n
                d3 = d / n / n
                ' d3 = 1 means d is a perfect square, so both roots are rational: (-b ±
                ' knum)/(2a). For x²-5x+6, d=1 and the roots reduce from 6/2 and 4/2 to 3 and 2.
                If d3 = 1 Then
                    bn = -1 * b + knum '-------------------------------------
                    n2 = 2 * a
                    n = 1
                    For i = 1 To 100
                        If bn Mod i = 0 And n2 Mod i = 0 Then
                            n = i
                        End If
                    Next

                    bn = bn / n
                    n2 = n2 / n

                    s11 = n2.ToString
                    s12 = Math.Abs(bn).ToString


                    gb.DrawString("x", fntmoji, Brushes.Black, 0, 17)
                    gb.DrawString("=", fnt, Brushes.Black, 30, 26)
                    If n2 = 1 Then

                        gb.DrawString(bn.ToString, fnt, Brushes.Black, 62, 26)
                        zz1 = 62 + bn.ToString.Length * 30

                    Else
                        If bn = 0 Then
                            gb.DrawString("0", fnt, Brushes.Black, 62, 26)
                            zz1 = 62 + 30
                        Else
                            ' Here the fraction is bn/n2 itself, so the minus is drawn when bn <
                            ' 0. In the d = 0 branch the sign is flipped instead.
                            If bn < 0 Then
                                gb.DrawString("-", fnt, Brushes.Black, 62, 26)
                                gonzon = 30
                            Else
                                gonzon = 0
                            End If
                            If s12.Length > s11.Length Then
                                cn1 = (s12.Length - s11.Length) * 27 / 2
                                gb.DrawString(s12, fnt, Brushes.Black, 66 + gonzon, 1)
                                gb.DrawString(s11, fnt, Brushes.Black, 66 + gonzon + cn1, 56)
                                gb.DrawLine(rutopen, 72 + gonzon, 53, 66 + gonzon + s12.Length * 27 + 10, 53)
                                zz1 = 66 + gonzon + s12.Length * 27 + 10
                            Else
                                cn1 = (s11.Length - s12.Length) * 27 / 2
                                gb.DrawString(s12, fnt, Brushes.Black, 66 + gonzon + cn1, 1)
                                gb.DrawString(s11, fnt, Brushes.Black, 66 + gonzon, 56)
                                gb.DrawLine(rutopen, 72 + gonzon, 53, 66 + gonzon + s11.Length * 27 + 10, 53)
                                zz1 = 66 + gonzon + s11.Length * 27 + 10
                            End If

                        End If
                    End If

                    kuri = -1 * b - knum '------------------

                    n2 = 2 * a
                    ' The second root goes on the same row, 200 px right of the first.
                    ichi = 200

                    n = 1
                    For i = 1 To 100
                        If kuri Mod i = 0 And n2 Mod i = 0 Then
                            n = i
                        End If
                    Next

                    kuri = kuri / n
                    n2 = n2 / n

                    s11 = n2.ToString
                    s12 = Math.Abs(kuri).ToString

                    gb.DrawString("x", fntmoji, Brushes.Black, ichi, 17)
                    gb.DrawString("=", fnt, Brushes.Black, ichi + 30, 26)
                    If n2 = 1 Then
                        gb.DrawString(kuri.ToString, fnt, Brushes.Black, ichi + 62, 26)
                        zz1 = ichi + 62 + kuri.ToString.Length * 30
                    Else
                        If kuri = 0 Then
                            gb.DrawString("0", fnt, Brushes.Black, ichi + 62, 26)
                            zz1 = 62 + 30
                        Else
                            If kuri < 0 Then
                                gb.DrawString("-", fnt, Brushes.Black, ichi + 62, 26)
                                gonzon = 30
                            Else
                                gonzon = 0
                            End If
                            If s12.Length > s11.Length Then
                                cn1 = (s12.Length - s11.Length) * 27 / 2
                                gb.DrawString(s12, fnt, Brushes.Black, ichi + 66 + gonzon, 1)
                                gb.DrawString(s11, fnt, Brushes.Black, ichi + 66 + gonzon + cn1, 56)
                                gb.DrawLine(rutopen, ichi + 72 + gonzon, 53, ichi + 66 + gonzon + s12.Length * 27 + 10, 53)
                                zz1 = ichi + 66 + gonzon + s12.Length * 27 + 10
                            Else
                                cn1 = (s11.Length - s12.Length) * 27 / 2
                                gb.DrawString(s12, fnt, Brushes.Black, ichi + 66 + gonzon + cn1, 1)
                                gb.DrawString(s11, fnt, Brushes.Black, ichi + 66 + gonzon, 56)
                                gb.DrawLine(rutopen, ichi + 72 + gonzon, 53, ichi + 66 + gonzon + s11.Length * 27 + 10, 53)
                                zz1 = ichi + 66 + gonzon + s11.Length * 27 + 10
                            End If
                        End If
                    End If



                Else

                    n2 = 2 * a
                    n = 1
                    For i = 1 To 100
                        ' Dividing b, knum and 2a by their common divisor puts (-b ± knum√d3)/(2a)
                        ' in lowest terms. For b=-2, c=-5: d=24, knum=2, d3=6, and dividing by 2
                        ' gives 1 ± √6.
                        If b Mod i = 0 And knum Mod i = 0 And n2 Mod i = 0 Then
                            n = i
                        End If
                    Next
                    b = b / n
                    knum = knum / n
                    n2 = n2 / n


                    s11 = n2.ToString

                    gb.DrawString("x", fntmoji, Brushes.Black, 0, 17)
                    gb.DrawString("=", fnt, Brushes.Black, 30, 26)
                    '---------------------
                    If b * -1 = 0 Then
                        sz = ""
                    Else
                        ' sz holds -b as text. (-1).ToString is "-1", which is turned back into a
                        ' number before multiplying by b.
                        sz = b * (-1).ToString
                    End If
                    If n2 = 1 Then
                        gb.DrawString(sz, fnt, Brushes.Black, 62, 26)

                        gonzon = sz.Length * 30
                        ' The ± sign is a "-" drawn just below a "+" at the same x.
                        gb.DrawString("-", fnt, Brushes.Black, gonzon + 62, 36)
                        gb.DrawString("+", fnt, Brushes.Black, gonzon + 62, 20)
                        If knum = 1 Then
                            gb.DrawString("√", fnt, Brushes.Black, gonzon + 92, 26)
                            gb.DrawString(d3.ToString, fnt, Brushes.Black, gonzon + 123, 26)
                            nka = d3.ToString.Length * 27
                            gb.DrawLine(rutopen, gonzon + 130, 31, gonzon + 130 + nka + 10, 31)
                            zz1 = gonzon + 130 + nka + 10
                        Else
                            gb.DrawString(knum.ToString, fnt, Brushes.Black, gonzon + 92, 26)
                            zz = knum.ToString.Length * 30
                            gb.DrawString("√", fnt, Brushes.Black, gonzon + zz + 92, 26)
                            gb.DrawString(d3.ToString, fnt, Brushes.Black, gonzon + zz + 123, 26)
                            nka = d3.ToString.Length * 27
                            gb.DrawLine(rutopen, gonzon + zz + 130, 31, gonzon + zz + 130 + nka + 10, 31)
                            zz1 = gonzon + zz + 130 + nka + 10
                        End If
                    Else
                        ' With b reduced to 0 the numerator is only ±knum√d3, drawn on the top row
                        ' over the bar at y 53.
                        If b = 0 Then
                            gb.DrawString("-", fnt, Brushes.Black, 62, 36)
                            gb.DrawString("+", fnt, Brushes.Black, 62, 20)
                            If knum = 1 Then
                                gb.DrawString("√", fnt, Brushes.Black, 92, 1)
                                gb.DrawString(d3.ToString, fnt, Brushes.Black, 123, 1)
                                nka = d3.ToString.Length * 27
                                gb.DrawLine(rutopen, 130, 6, 130 + nka + 10, 6)
                                gb.DrawLine(rutopen, 105, 53, 130 + nka + 15, 53)
                                cn1 = (25 + nka + 20 - s11.Length * 27) / 2
                                gb.DrawString(s11, fnt, Brushes.Black, 92 + cn1, 56)
                                zz1 = gonzon + 130 + nka + 10
                            Else
                                gb.DrawString(knum.ToString, fnt, Brushes.Black, 97, 1)
                                zz = knum.ToString.Length * 30
                                gb.DrawString("√", fnt, Brushes.Black, zz + 97, 1)
                                gb.DrawString(d3.ToString, fnt, Brushes.Black, zz + 128, 1)

                                nka = d3.ToString.Length * 27

                                gb.DrawLine(rutopen, zz + 135, 6, zz + 135 + nka + 10, 6)
                                gb.DrawLine(rutopen, 105, 53, zz + 130 + nka + 15, 53)
                                cn1 = (zz + 25 + nka + 20 - s11.Length * 27) / 2
                                gb.DrawString(s11, fnt, Brushes.Black, 92 + cn1, 56)
                                zz1 = zz + 135 + nka + 10
                            End If
                        Else
                            gb.DrawString(sz, fnt, Brushes.Black, 65, 1)
                            gonzon = sz.Length * 30
                            gb.DrawString("-", fnt, Brushes.Black, gonzon + 65, 11)
                            gb.DrawString("+", fnt, Brushes.Black, gonzon + 65, -5)
                            If knum = 1 Then
                                gb.DrawString("√", fnt, Brushes.Black, gonzon + 95, 1)
                                gb.DrawString(d3.ToString, fnt, Brushes.Black, gonzon + 126, 1)


                                nka = d3.ToString.Length * 27
                                gb.DrawLine(rutopen, gonzon + 133, 6, gonzon + 133 + nka + 10, 6)
                                gb.DrawLine(rutopen, 75, 53, gonzon + 133 + nka + 15, 53)
                                cn1 = (gonzon + 25 + nka + 20 + 30 - s11.Length * 27) / 2
                                gb.DrawString(s11, fnt, Brushes.Black, 65 + cn1, 56)
                                zz1 = gonzon + 130 + nka + 10
                            Else
                                gb.DrawString(knum.ToString, fnt, Brushes.Black, gonzon + 97, 1)
                                zz = knum.ToString.Length * 30
                                gb.DrawString("√", fnt, Brushes.Black, gonzon + zz + 97, 1)
                                gb.DrawString(d3.ToString, fnt, Brushes.Black, gonzon + zz + 128, 1)
                                nka = d3.ToString.Length * 27
                                gb.DrawLine(rutopen, gonzon + zz + 135, 6, gonzon + zz + 135 + nka + 10, 6)
                                gb.DrawLine(rutopen, 75, 53, gonzon + zz + 130 + nka + 15, 53)
                                cn1 = (gonzon + zz + 15 + nka - s11.Length * 27) / 2
                                gb.DrawString(s11, fnt, Brushes.Black, 92 + cn1, 56)
                                zz1 = gonzon + zz + 135 + nka + 10
                            End If
                        End If
                    End If

                End If

        End Select
        ' autokai therefore always returns 1, whatever width zz1 reached above.
        zz1 = 1
        ggb.DrawImage(mgbb, itix, itiy)
        autokai = zz1
    End Function
End Class
