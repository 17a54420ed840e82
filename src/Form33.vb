''' <summary>
''' Renders a step-by-step worked solution of a quadratic equation as an image, using coefficients
''' and derived values read from Form31's fields. Each step is one row of the 1000×400 canvas shown
''' in PictureBox1. To build a row, bun, rutokaisiki or rutokai draws one expression into the shared
''' scratch bitmap mgbb, copies it onto the row bitmap bunvas at a given x, and returns its pixel
''' width, so the caller can place the next piece to its right. Button1_Click then scales bunvas, or
''' a cropped band of it, onto canvas at a fixed y. Because every helper reuses the same Graphics
''' objects, each row must be cleared, built and copied before the next one starts. Which later rows
''' appear depends on whether h differs from dbun2 and on h being 1 or 0.
''' </summary>
Public Class Form33
    ''' <summary>
    ''' Final picture. Button1_Click draws every row onto it at half width and assigns it to
    ''' PictureBox1 at the end.
    ''' </summary>
    Public canvas As New Bitmap(1000, 400)
    Public gg As Graphics = Graphics.FromImage(canvas)
    ''' <summary>
    ''' Row bitmap: each step is assembled here at full size before being scaled onto canvas, and it
    ''' is whitened before each new row.
    ''' </summary>
    Dim bunvas As New Bitmap(1000, 400)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)
    ''' <summary>
    ''' Receives the 1000×100 band of bunvas that starts at y 25, used only for the first two rows.
    ''' </summary>
    Dim mgaa As New Bitmap(1000, 416)
    Dim g As Graphics = Graphics.FromImage(mgaa)
    ''' <summary>
    ''' Scratch bitmap for a single expression. bun, rutokaisiki, rutokai and bunkakko each clear
    ''' part of it, draw into it, then paste it whole onto bunvas, so its contents never outlive one
    ''' call.
    ''' </summary>
    Dim mgbb As New Bitmap(1000, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)
    ''' <summary>
    ''' Holds one parenthesis glyph, which bunkakko stretches vertically to the height of a
    ''' fraction.
    ''' </summary>
    Dim mgk As New Bitmap(500, 160)
    Dim gk As Graphics = Graphics.FromImage(mgk)
    Dim img13 As New Bitmap(350, 80)
    Dim g13 As Graphics = Graphics.FromImage(img13)
    ''' <summary>
    ''' Width-4 pen used for fraction bars in bun and bunkakko; rutopen draws the root overlines and
    ''' the bars in rutokaisiki and rutokai.
    ''' </summary>
    Dim bunpen As New Pen(Color.Black, 4)
    Dim rutopen As New Pen(Color.Black, 4)
    ''' <summary>
    ''' fnt draws numbers and signs, fnmoji the italic variable, fnt2 the sentences, and fntsisu the
    ''' small exponents.
    ''' </summary>
    Dim fnt As Font = New Font("ＭＳ Ｐゴシック", 40)
    Dim fnmoji As Font = New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    Dim fnt2 As Font = New Font("ＭＳ Ｐゴシック", 30)
    Dim fntsisu As Font = New Font("ＭＳ Ｐゴシック", 20, FontStyle.Bold)
    Dim rnd As New Random()

    Private Sub Form33_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The image is copied so the copy can be disposed right after scaling, while Form31's own
        ' picture stays in place.
        Dim im = New Bitmap(Form31.PictureBox1.Image)
        g13.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        ' The image is scaled to 400×80 into a 350-wide bitmap, so the rightmost 50 pixels of the
        ' scaled image fall outside img13.
        g13.DrawImage(im, 0, 0, 400, 80)
        im.Dispose()
        PictureBox2.Image = img13
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' Every input comes from Form31's fields; this handler only lays them out and computes
        ' nothing but signs, products and one quotient.
        Dim a As Integer = Form31.fa1
        Dim b As Integer = Form31.ba1
        Dim c, d, f, h As Integer
        Dim fbun As String = Form31.f1
        Dim bbun As String = Form31.b1
        Dim dbun, dbun2 As Integer
        dbun = Form31.da1
        dbun2 = Form31.da2
        Dim fbunzi, bbunzi As String
        fbunzi = Form31.d1
        bbunzi = Form31.d2
        ' c, d, f and h feed the simplified rows below: d and h appear as the coefficient and
        ' radicand of a root, c as the leading term and f as the denominator.
        c = Form31.ba1u
        d = Form31.da2u
        f = Form31.fa2s
        h = Form31.da2s
        Dim kota1, kota2, kota3, kota4 As Integer
        kota1 = Form31.kota1
        kota3 = Form31.kota3
        kota2 = Form31.kota2
        kota4 = Form31.kota4

        Dim aa2 As String
        Dim bb3 As String
        Dim cc4 As String
        Dim dd5 As String
        Dim aaa, bbb As Integer
        Dim haba As Integer
        Dim cx As Integer

        ' This band skips the top 25 pixels of bunvas, above the text drawn at y 15–25, so the
        ' first two rows can be scaled without that blank margin.
        Dim soruce_area As New Rectangle(0, 25, 1000, 100)
        Dim dest_area As New Rectangle(0, 0, soruce_area.Width, soruce_area.Height)

        cx = 10
        ' The canvas is wiped first, so no row of an earlier drawing is left below the new ones.
        gg.FillRectangle(Brushes.White, 0, 0, 1000, 400)
        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString(fbun, fnt, Brushes.Black, cx, 25)
        ' Text width is estimated at 30 pixels per character, so each later piece moves right by
        ' the length of what precedes it; e.g. fbun "12" gives aaa = 60, and the "x" lands at cx +
        ' 60 = 70.
        aaa = fbun.Length * 30
        ggb.DrawString("x", fnmoji, Brushes.Black, cx + aaa, 15)
        ' The small "2" is raised and placed 35 pixels after the x to read as x squared.
        ggb.DrawString("2", fntsisu, Brushes.Black, cx + aaa + 35, 23)
        ggb.DrawString(bbun, fnt, Brushes.Black, cx + aaa + 50, 25)
        bbb = bbun.Length * 30
        ggb.DrawString("x", fnmoji, Brushes.Black, cx + aaa + bbb + 50, 15)
        ggb.DrawString(fbunzi & "=0", fnt, Brushes.Black, cx + aaa + bbb + 80, 25)
        haba = (fbunzi & "=0").Length * 30
        ggb.DrawString("より", fnt2, Brushes.Black, cx + aaa + bbb + haba + 90, 30)
        g.DrawImage(bunvas, dest_area, soruce_area, GraphicsUnit.Pixel)
        ' mgaa is drawn at 500×260, which halves x and scales y by 0.625. Its rows below the
        ' copied band remain untouched by these calls.
        gg.DrawImage(mgaa, 0, 0, 500, 260)

        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString("2次方程式の解の公式に代入すると", fnt2, Brushes.Black, 10, 30)
        g.DrawImage(bunvas, dest_area, soruce_area, GraphicsUnit.Pixel)
        ' The sentence row is pasted 30 pixels lower, through the same crop as the first row.
        gg.DrawImage(mgaa, 0, 30, 500, 260)

        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString("x", fnmoji, Brushes.Black, 30 - 30, 15)
        ggb.DrawString("=", fnt, Brushes.Black, 30, 23)

        ' Values that are not positive are wrapped in parentheses so substitution reads correctly,
        ' e.g. b = -3 becomes "(-3)". Zero is wrapped too, since the test is > 0.
        If a > 0 Then
            aa2 = a.ToString
        Else
            aa2 = "(" & a.ToString & ")"
        End If
        If b > 0 Then
            bb3 = b.ToString
        Else
            bb3 = "(" & b.ToString & ")"
        End If
        If dbun > 0 Then
            cc4 = dbun.ToString
        Else
            cc4 = "(" & dbun.ToString & ")"
        End If

        ' Draws the full formula with a, b and c substituted; rutokaisiki uses the ")" in these
        ' strings to narrow its width estimates.
        rutokaisiki(60, 0, aa2, bb3, cc4)

        ' Here the whole bunvas is scaled to 500×260, not the cropped band, so this row keeps
        ' bunvas's top margin.
        gg.DrawImage(bunvas, 0, 60, 500, 260)

        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString("x", fnmoji, Brushes.Black, 30 - 30, 15)
        ggb.DrawString("=", fnt, Brushes.Black, 30, 23)

        ' -b ± √dbun2 over 2a. The empty coefficient makes rutokai draw only "√" before the
        ' radicand, because "" is not "1".
        aa2 = (b * -1).ToString
        cc4 = dbun2.ToString
        dd5 = (2 * a).ToString
        rutokai(60, 0, aa2, "", cc4, dd5, 1)
        gg.DrawImage(bunvas, 0, 130, 500, 260)

        ' When h differs from dbun2, an extra row at y 200 shows the root rewritten as (d·2a/f)√h
        ' over 2a.
        If dbun2 <> h Then

            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
            ggb.DrawString("x", fnmoji, Brushes.Black, 30 - 30, 15)
            ggb.DrawString("=", fnt, Brushes.Black, 30, 23)

            aa2 = (b * -1).ToString
            ' VB's / divides as Double, so a coefficient that is not whole is drawn with decimals.
            ' The sign test then chooses whether to add parentheses.
            If (d * 2 * a) / f > 0 Then
                bb3 = ((d * 2 * a) / f).ToString
            Else
                bb3 = "(" & ((d * 2 * a) / f).ToString & ")"
            End If
            cc4 = h.ToString
            dd5 = (2 * a).ToString
            ' The returned width positions "から" and the second expression after the first one.
            cx = rutokai(60, 0, aa2, bb3, cc4, dd5, 1)
            ' The form with denominator f is added only when f differs from 2a.
            If f <> 2 * a Then
                ggb.DrawString("から", fnt2, Brushes.Black, cx + 70, 30)
                ggb.DrawString("x", fnmoji, Brushes.Black, cx + 160, 15)
                ggb.DrawString("=", fnt, Brushes.Black, cx + 190, 23)

                aa2 = (c * -1).ToString
                bb3 = d.ToString
                ' A radicand of 1 is passed as "0", which makes rutokai drop the root and print
                ' only the coefficient d.
                If h = 1 Then
                    cc4 = "0"
                Else
                    cc4 = h.ToString
                End If
                ' dd5 is a String, so the Integer f is converted implicitly.
                dd5 = f

                rutokai(cx + 220, 0, aa2, bb3, cc4, dd5, 1)
            End If
            gg.DrawImage(bunvas, 0, 200, 500, 260)

        End If

        ' With h = 1 no root remains, so the two roots are written separately: fu 2 draws the
        ' minus form and fu 3 the plus form. The row at y 340 then gives them as the fractions
        ' kota2/kota4 and kota1/kota3.
        If h = 1 Then

            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
            ggb.DrawString("x", fnmoji, Brushes.Black, 30 - 30, 15)
            ggb.DrawString("=", fnt, Brushes.Black, 30, 23)

            aa2 = (c * -1).ToString
            bb3 = d.ToString
            If h = 1 Then
                cc4 = "0"
            Else
                cc4 = h.ToString
            End If
            dd5 = f
            ' cx is the width of the first root, used to place the second "x =" 100 pixels past
            ' it.
            cx = rutokai(60, 0, aa2, bb3, cc4, dd5, 2)
            ggb.DrawString("x", fnmoji, Brushes.Black, cx + 100, 15)
            ggb.DrawString("=", fnt, Brushes.Black, cx + 130, 23)
            rutokai(cx + 160, 0, aa2, bb3, cc4, dd5, 3)
            gg.DrawImage(bunvas, 0, 270, 500, 260)

            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
            ggb.DrawString("x", fnmoji, Brushes.Black, 30 - 30, 15)
            ggb.DrawString("=", fnt, Brushes.Black, 30, 23)
            ' fu 1 keeps a positive fraction free of a leading "+", and moji "0" means no variable
            ' is appended.
            cx = bun(60, 0, kota2, kota4, 1, "0")
            ggb.DrawString("x", fnmoji, Brushes.Black, cx + 100, 15)
            ggb.DrawString("=", fnt, Brushes.Black, cx + 130, 23)
            bun(cx + 160, 0, kota1, kota3, 1, "0")
            gg.DrawImage(bunvas, 0, 340, 500, 260)

        End If

        ' With h = 0 the rows from y 130 down are replaced. The canvas rectangle is whitened to
        ' cover the ±√ rows drawn earlier, then -b/2a and kota1/kota3 are drawn in their place.
        If h = 0 Then
            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 145)
            gg.FillRectangle(Brushes.White, 0, 130, 450, 400)
            ggb.DrawString("x", fnmoji, Brushes.Black, 30 - 30, 15)
            ggb.DrawString("=", fnt, Brushes.Black, 30, 23)
            aa2 = (b * -1).ToString
            bb3 = (2 * a).ToString
            ' aa2 and bb3 are Strings made from Integers, passed to bun's Integer parameters by
            ' implicit conversion.
            cx = bun(60, 0, aa2, bb3, 1, "0")
            gg.DrawImage(bunvas, 0, 130, 500, 260)

            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 145)
            ggb.DrawString("x", fnmoji, Brushes.Black, 30 - 30, 15)
            ggb.DrawString("=", fnt, Brushes.Black, 30, 23)
            aa2 = kota1.ToString
            bb3 = kota3.ToString
            cx = bun(60, 0, aa2, bb3, 1, "0")
            gg.DrawImage(bunvas, 0, 200, 500, 260)

        End If

        ' The same canvas object is reassigned on every click; its contents were redrawn in place
        ' above.
        PictureBox1.Image = canvas

    End Sub
    ''' <summary>
    ''' Draws buna/bunb as an integer or stacked fraction, optionally signed and followed by the
    ''' variable moji, into mgbb. It pastes the result onto bunvas at (xx, yy) and returns the width
    ''' used, measured from the pasted origin.
    ''' </summary>
    Function bun(xx As Integer, yy As Integer, buna As Integer, bunb As Integer, fu As Integer, moji As String) As Integer

        ' Only the top 120 rows of mgbb are cleared. This is enough for the numerator at y 0, the
        ' denominator at y 45 and the bar at y 50.
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 120)
        Dim kugi As Integer
        Dim buna2, bunb3 As String
        buna2 = Math.Abs(buna).ToString
        bunb3 = Math.Abs(bunb).ToString
        Dim bunsu As Integer

        ' A zero numerator counts as positive, so it never gets a "-".
        If buna * bunb >= 0 Then
            bunsu = 1
        Else
            bunsu = -1
        End If

        ' fu 0 draws no sign. For other values, a negative fraction always gets "-". A positive
        ' one gets no sign with fu 1 and "+" otherwise; each drawn sign reserves 35 pixels (kugi).
        If fu = 0 Then

            kugi = 0
        Else
            If bunsu = -1 Then
                gb.DrawString("-", fnt, Brushes.Black, 0, 23)
                kugi = 35
            Else
                If fu = 1 Then

                    kugi = 0
                Else
                    gb.DrawString("+", fnt, Brushes.Black, 0, 23)
                    kugi = 35
                End If
            End If
        End If

        Dim ma2 As Integer
        Dim max2 As Integer
        Dim mam As Integer


        ' buna2 is a String compared with the number 1 by implicit conversion. A coefficient of 1
        ' is left out before a variable but drawn when moji is "0".
        If Math.Abs(bunb) = 1 Then
            If buna2 = 1 Then
                If moji = "0" Then
                    gb.DrawString(buna2, fnt, Brushes.Black, kugi, 23)
                    max2 = buna2.Length * 30
                    mam = kugi + max2
                Else
                    mam = kugi
                End If
            Else
                gb.DrawString(buna2, fnt, Brushes.Black, kugi, 23)
                max2 = buna2.Length * 30
                mam = kugi + max2
            End If
        Else
            If buna = 0 Then
                gb.DrawString("0", fnt, Brushes.Black, kugi, 23)
                mam = 30
            Else
                ' ma2 centres the shorter number over the longer one, at half of 30 pixels per
                ' extra digit. E.g. 3/12 with no sign gives ma2 = 15: "3" at x 18, "12" at x 3,
                ' max2 = 73, bar from 5 to 73, mam = 69.
                ma2 = Math.Abs(bunb3.Length - buna2.Length) * 30 / 2
                If buna2.Length <= bunb3.Length Then
                    gb.DrawString(bunb3, fnt, Brushes.Black, 3 + kugi, 45)
                    gb.DrawString(buna2, fnt, Brushes.Black, 3 + ma2 + kugi, 0)
                    max2 = bunb3.Length * 30 + 13
                Else
                    gb.DrawString(bunb3, fnt, Brushes.Black, 3 + kugi + ma2, 45)
                    gb.DrawString(buna2, fnt, Brushes.Black, 3 + kugi, 0)
                    max2 = buna2.Length * 30 + 13
                End If
                gb.DrawLine(bunpen, 5 + kugi, 50, kugi + max2, 50)
                mam = kugi + max2 - 4
            End If
        End If

        ' moji "0" means no variable. Otherwise the variable is drawn at the current width, and
        ' mam grows by 30 per character plus a 10-pixel gap.
        If moji = "0" Then
        Else
            gb.DrawString(moji, fnmoji, Brushes.Black, mam, 15)
            mam = mam + (moji.Length * 30) + 10

        End If
        ' mgbb is pasted whole with transparency intact where it was never filled, so only its
        ' cleared band overwrites bunvas.
        ggb.DrawImage(mgbb, xx, yy)
        Return mam

    End Function
    ''' <summary>
    ''' Draws (-b ± √(b² - 4×a×c)) / (2×a) from already formatted strings and returns the full width
    ''' of the fraction bar. Width estimates use 27 pixels per character.
    ''' </summary>
    Function rutokaisiki(itix As Integer, itiy As Integer, a As String, b As String, c As String) As Integer

        gb.FillRectangle(Brushes.White, 0, 0, 1000, 160)

        Dim ma2, ma3, max2, ima1, ima2, ma8 As Integer
        Dim oi As Integer
        ' A ")" after index 0 marks a parenthesized value; its width estimate is reduced by 20
        ' because the brackets are narrower than digits.
        oi = b.IndexOf(")")
        If oi > 0 Then
            max2 = b.Length * 27 - 20
        Else
            max2 = b.Length * 27
        End If
        Dim oi2 As Integer
        oi2 = a.IndexOf(")")
        If oi2 > 0 Then
            ma2 = -20
        Else
            ma2 = 0
        End If
        Dim oi3 As Integer
        oi3 = c.IndexOf(")")
        If oi3 > 0 Then
            ma3 = -20
        Else
            ma3 = 0
        End If

        gb.DrawString("-" & b, fnt, Brushes.Black, 0 + 5, 0 + 1)
        gb.DrawString("+", fnt, Brushes.Black, max2 + 10 + 30, 0)
        ' The "+" and "-" are drawn 16 pixels apart at the same x so they stack into a ±.
        gb.DrawString("-", fnt, Brushes.Black, max2 + 10 + 30, 16)
        gb.DrawString("√", fnt, Brushes.Black, max2 + 40 + 30, 1)
        gb.DrawString(b, fnt, Brushes.Black, max2 + 75 + 30, 1)
        ' The exponent sits after the √ and a second copy of b, hence two times max2 in its x.
        gb.DrawString("2", fntsisu, Brushes.Black, max2 + max2 + 75 + 35, 5)

        Dim ac4 As String = "-4×" & a & "×" & c
        ima1 = ac4.Length * 27 + ma2 + ma3
        gb.DrawString(ac4, fnt, Brushes.Black, max2 + max2 + 75 + 30 + 20, 0 + 1)
        ' The root's overline runs from just after the √ to the end of the "-4×a×c" term.
        gb.DrawLine(rutopen, max2 + 70 + 35, 0 + 6, max2 + max2 + ima1 + 75 + 120, 0 + 6)

        gb.DrawLine(rutopen, 0 + 5, 0 + 53, max2 + max2 + ima1 + 75 + 120 + 5, 0 + 53)
        ma8 = max2 + max2 + ima1 + 75 + 120 + 5
        Dim bunbo As String = "2×" & a
        ima2 = bunbo.Length * 27
        ' Centres "2×a" under the bar. E.g. a "1", b "(-3)", c "2" gives max2 88 and ima1 162, so
        ' ma8 = 538. With ima2 81, the denominator starts at (538 - 81)/2 = 228.5, stored as 228.
        ima1 = (max2 + max2 + ima1 + 75 + 120 + 5 - ima2 + ma2) / 2
        gb.DrawString(bunbo, fnt, Brushes.Black, ima1, 0 + 56)

        ggb.DrawImage(mgbb, itix, itiy)
        Return ma8

    End Function

    ''' <summary>
    ''' Draws a ± c√b over d and returns its width. Note that the parameter order is a, c, b, d: c
    ''' is the root's coefficient and b its radicand. fu 1 draws ±, fu 2 "-" and fu 3 "+"; when a is
    ''' "0", fu 3 draws no sign at all.
    ''' </summary>
    Function rutokai(itix As Integer, itiy As Integer, a As String, c As String, b As String, d As String, fu As Integer) As Integer

        gb.FillRectangle(Brushes.White, 0, 0, 1000, 160)

        Dim ma2, ma3, max3 As Integer
        Dim i2 As Integer
        ' Widths are estimated at 27 pixels per character for the leading term (i2), radicand (i3)
        ' and coefficient (i4).
        i2 = a.Length * 27

        Dim ii As Integer
        Dim i3 As Integer
        i3 = b.Length * 27
        Dim i4 As Integer
        i4 = c.Length * 27

        ' A denominator of "1" puts everything on one line at y 25. Any other denominator builds a
        ' fraction with the numerator at y 1, the bar at y 53 and d at y 56.
        If d = "1" Then
            ' A leading term of "0" is omitted, and the sign or coefficient starts at x 0.
            If a = "0" Then
                If fu = 3 Then
                    ' A coefficient of "1" is not printed before a root. A radicand of "0" drops
                    ' the root entirely and leaves only the coefficient, 1 included.
                    If c = "1" And b <> "0" Then
                        gb.DrawString("√", fnt, Brushes.Black, 0, 25)
                        gb.DrawString(b, fnt, Brushes.Black, 0 + 35, 25)
                        gb.DrawLine(rutopen, 0 + 35, 0 + 30, 0 + 20 + 35 + i3, 0 + 30)
                        ma3 = i3 + 60 + 5
                    Else
                        If b = "0" Then
                            gb.DrawString(c, fnt, Brushes.Black, 0, 25)
                            ma3 = i4 + 5
                        Else
                            gb.DrawString(c & "√", fnt, Brushes.Black, 0, 25)
                            gb.DrawString(b, fnt, Brushes.Black, 0 + 35 + i4, 25)
                            gb.DrawLine(rutopen, 0 + 35 + i4, 0 + 30, 0 + 20 + 35 + i3 + i4, 0 + 30)
                            ma3 = i3 + i4 + 60 + 5
                        End If
                    End If
                Else
                    ' Without a leading term, fu 1 still shows ± and every other fu shows "-".
                    If fu = 1 Then
                        gb.DrawString("+", fnt, Brushes.Black, 0, 20)
                        gb.DrawString("-", fnt, Brushes.Black, 0, 36)
                    Else
                        gb.DrawString("-", fnt, Brushes.Black, 0, 25)
                    End If
                    If c = "1" Then
                        If b = "0" Then
                            gb.DrawString("1", fnt, Brushes.Black, 0 + 35, 25)
                            ma3 = 35 + 30
                        Else
                            gb.DrawString("√", fnt, Brushes.Black, 0 + 35, 25)
                            gb.DrawString(b, fnt, Brushes.Black, 0 + 35 + 35, 25)
                            gb.DrawLine(rutopen, 0 + 35 + 35, 0 + 30, 0 + 20 + 35 + i3 + 35, 0 + 30)
                            ma3 = i3 + 60 + 35 + 5
                        End If
                    Else
                        If b = "0" Then
                            gb.DrawString(c, fnt, Brushes.Black, 0 + 35, 25)
                            ma3 = i4 + 35 + 5
                        Else
                            gb.DrawString(c & "√", fnt, Brushes.Black, 0 + 35, 25)
                            gb.DrawString(b, fnt, Brushes.Black, 0 + 35 + i4 + 35, 25)
                            gb.DrawLine(rutopen, 0 + 35 + i4 + 35, 0 + 30, 0 + 20 + 35 + i3 + i4 + 35, 0 + 30)
                            ma3 = 20 + 35 + i3 + i4 + 35 + 5
                        End If
                    End If
                End If
            Else
                ' Each sign reserves 35 pixels after the leading term, so the root part starts at
                ' i2 + 35.
                gb.DrawString(a, fnt, Brushes.Black, 0, 25)

                If fu = 1 Then
                    gb.DrawString("+", fnt, Brushes.Black, 0 + i2 + 5, 0 + 24)
                    gb.DrawString("-", fnt, Brushes.Black, 0 + i2 + 5, 0 + 40)
                ElseIf fu = 2 Then
                    gb.DrawString("-", fnt, Brushes.Black, 0 + i2 + 5, 0 + 25)
                ElseIf fu = 3 Then
                    gb.DrawString("+", fnt, Brushes.Black, 0 + i2 + 5, 0 + 25)
                End If
                If c = "1" Then
                    If b = "0" Then
                        gb.DrawString(c, fnt, Brushes.Black, 0 + i2 + 35, 0 + 25)
                        ma3 = i2 + 35 + 30
                    Else
                        gb.DrawString("√", fnt, Brushes.Black, 0 + i2 + 35, 0 + 25)
                        gb.DrawString(b, fnt, Brushes.Black, 0 + i2 + 35 + 35, 0 + 25)
                        gb.DrawLine(rutopen, 0 + i2 + 35 + 35, 0 + 30, 0 + 20 + i2 + 35 + i3 + 35, 0 + 30)
                        ma3 = i2 + 20 + 35 + i3 + 45
                    End If

                Else
                    If b = "0" Then
                        gb.DrawString(c, fnt, Brushes.Black, 0 + i2 + 35, 0 + 25)
                        ma3 = i4 + 35 + i2 + 35
                    Else
                        gb.DrawString(c & "√", fnt, Brushes.Black, 0 + i2 + 35, 0 + 25)
                        gb.DrawString(b, fnt, Brushes.Black, 0 + 35 + i4 + i2 + 35, 0 + 25)
                        gb.DrawLine(rutopen, 0 + 35 + i4 + i2 + 35, 0 + 30, 0 + 20 + 35 + i3 + i4 + i2 + 35, 0 + 30)
                        ma3 = i3 + i4 + 60 + 5 + i2 + 35
                    End If

                End If
            End If
        Else
            ' The fraction branches mirror the single-line ones, but they also centre d under the
            ' bar or centre the numerator over d, whichever is shorter.
            If a = "0" Then
                If fu = 3 Then
                    If c = "1" Then
                        If b = "0" Then
                            ' Centres the "1" over d; e.g. d "2" gives (54 + 10 - 30)/2 = 17.
                            ii = (d.Length * 27 + 10 - 30) / 2
                            gb.DrawString("1", fnt, Brushes.Black, ii, 0 + 1)
                            gb.DrawString(d, fnt, Brushes.Black, 5, 0 + 56)
                            max3 = d.Length * 30 + 16
                            gb.DrawLine(rutopen, 0 + 5, 0 + 53, max3, 0 + 53)
                            ma3 = d.Length * 30 + 10
                        Else

                            gb.DrawString("√", fnt, Brushes.Black, 0, 0 + 1)
                            gb.DrawString(b, fnt, Brushes.Black, 0 + 3 + 32, 0 + 1)
                            gb.DrawLine(rutopen, 0 + 3 + 32, 0 + 5 + 1, 0 + 20 + 35 + i3, 0 + 5 + 1)
                            gb.DrawLine(rutopen, 0 + 5, 0 + 53, i3 + 60, 0 + 53)
                            ma3 = i3 + 60 + 5
                            ii = (i3 + 50 - d.Length * 27) / 2
                            gb.DrawString(d, fnt, Brushes.Black, ii, 56)
                        End If
                    Else
                        If b = "0" Then
                            ' When b is "0" only c remains, and the longer of c and d sets the bar
                            ' length at 30 pixels per character plus 16.
                            If d.Length > c.Length Then
                                Dim ah As Integer
                                ah = (d.Length * 27 + 10 - c.Length * 27) / 2
                                gb.DrawString(c, fnt, Brushes.Black, ah, 0 + 1)
                                gb.DrawString(d, fnt, Brushes.Black, 5, 0 + 56)
                                max3 = d.Length * 30 + 16
                                gb.DrawLine(rutopen, 0 + 5, 0 + 53, max3, 0 + 53)
                                ma3 = d.Length * 30 + 10
                            Else
                                Dim ah As Integer
                                ah = (c.Length * 27 + 10 - d.Length * 27) / 2
                                gb.DrawString(c, fnt, Brushes.Black, 5, 0 + 1)
                                gb.DrawString(d, fnt, Brushes.Black, ah, 0 + 56)
                                max3 = c.Length * 30 + 16
                                gb.DrawLine(rutopen, 0 + 5, 0 + 53, max3, 0 + 53)
                                ma3 = c.Length * 30 + 10
                            End If
                        Else

                            gb.DrawString(c & "√", fnt, Brushes.Black, 0, 0 + 1)
                            gb.DrawString(b, fnt, Brushes.Black, 0 + 35 + i4, 0 + 1)
                            gb.DrawLine(rutopen, 0 + 35 + i4, 0 + 5 + 1, 0 + 20 + 35 + i3 + i4, 0 + 5 + 1)
                            gb.DrawLine(rutopen, 0 + 5, 0 + 53, i3 + i4 + 60, 0 + 53)
                            ma3 = i3 + i4 + 60 + 5
                            ii = (i3 + i4 + 50 - d.Length * 27) / 2
                            gb.DrawString(d, fnt, Brushes.Black, ii, 56)
                        End If
                    End If
                Else

                    ' These branches shift everything 35 pixels right to make room for the sign
                    ' drawn at x 0.
                    If fu = 1 Then
                        gb.DrawString("+", fnt, Brushes.Black, 0, 20)
                        gb.DrawString("-", fnt, Brushes.Black, 0, 36)
                    Else
                        gb.DrawString("-", fnt, Brushes.Black, 0, 25)
                    End If
                    If c = "1" Then
                        If b = "0" Then
                            ii = (d.Length * 27 + 10 - 30) / 2
                            gb.DrawString("1", fnt, Brushes.Black, ii + 35, 0 + 1)
                            gb.DrawString(d, fnt, Brushes.Black, 5 + 35, 0 + 56)
                            max3 = d.Length * 30 + 16
                            gb.DrawLine(rutopen, 0 + 5 + 35, 0 + 53, max3 + 35, 0 + 53)
                            ma3 = d.Length * 30 + 10 + 35
                        Else

                            gb.DrawString("√", fnt, Brushes.Black, 35, 0 + 1)
                            gb.DrawString(b, fnt, Brushes.Black, 3 + 32 + 35, 0 + 1)
                            gb.DrawLine(rutopen, 3 + 32 + 35, 0 + 5 + 1, 0 + 20 + 35 + i3 + 35, 0 + 5 + 1)
                            gb.DrawLine(rutopen, 0 + 5 + 35, 0 + 53, i3 + 60 + 35, 0 + 53)
                            ma3 = i3 + 60 + 5 + 35
                            ii = (i3 + 50 - d.Length * 27) / 2
                            gb.DrawString(d, fnt, Brushes.Black, ii + 35, 56)
                        End If
                    Else
                        If b = "0" Then
                            If d.Length > c.Length Then
                                Dim ah As Integer
                                ah = (d.Length * 27 + 10 - c.Length * 27) / 2
                                gb.DrawString(c, fnt, Brushes.Black, ah + 35, 0 + 1)
                                gb.DrawString(d, fnt, Brushes.Black, 5 + 35, 0 + 56)
                                max3 = d.Length * 30 + 16
                                gb.DrawLine(rutopen, 0 + 5 + 35, 0 + 53, max3 + 35, 0 + 53)
                                ma3 = d.Length * 30 + 10 + 35
                            Else
                                Dim ah As Integer
                                ah = (c.Length * 27 + 10 - d.Length * 27) / 2
                                gb.DrawString(c, fnt, Brushes.Black, 5 + 35, 0 + 1)
                                gb.DrawString(d, fnt, Brushes.Black, ah + 35, 0 + 56)
                                max3 = c.Length * 30 + 16
                                gb.DrawLine(rutopen, 0 + 5 + 35, 0 + 53, max3 + 35, 0 + 53)
                                ma3 = c.Length * 30 + 10 + 35
                            End If
                        Else

                            gb.DrawString(c & "√", fnt, Brushes.Black, 0 + 35, 0 + 1)
                            gb.DrawString(b, fnt, Brushes.Black, 0 + 35 + i4 + 35, 0 + 1)
                            gb.DrawLine(rutopen, 0 + 35 + i4 + 35, 0 + 5 + 1, 0 + 20 + 35 + i3 + i4 + 35, 0 + 5 + 1)
                            gb.DrawLine(rutopen, 0 + 5 + 35, 0 + 53, i3 + i4 + 60 + 35, 0 + 53)
                            ma3 = 20 + 35 + i3 + i4 + 35 + 5
                            ii = (i3 + i4 + 50 - d.Length * 27) / 2 + 35
                            gb.DrawString(d, fnt, Brushes.Black, ii, 56)
                        End If
                    End If
                End If
            Else

                gb.DrawString(a, fnt, Brushes.Black, 0, 0 + 1)

                If fu = 1 Then
                    gb.DrawString("+", fnt, Brushes.Black, 0 + i2 + 5, 0)
                    gb.DrawString("-", fnt, Brushes.Black, 0 + i2 + 5, 16)
                ElseIf fu = 2 Then
                    gb.DrawString("-", fnt, Brushes.Black, 0 + i2 + 5, 0 + 1)
                ElseIf fu = 3 Then
                    gb.DrawString("+", fnt, Brushes.Black, 0 + i2 + 5, 0 + 1)
                End If
                If c = "1" Then
                    If b = "0" Then
                        gb.DrawString("1", fnt, Brushes.Black, 0 + i2 + 35, 0 + 1)
                        gb.DrawLine(rutopen, 0 + 5, 0 + 53, i2 + 35 + 40, 0 + 53)
                        ma3 = i2 + 35 + 45
                        ii = (i2 + 30 + 30 - d.Length * 27) / 2
                        gb.DrawString(d, fnt, Brushes.Black, ii, 56)
                    Else

                        gb.DrawString("√", fnt, Brushes.Black, 0 + i2 + 35, 0 + 1)
                        gb.DrawString(b, fnt, Brushes.Black, 0 + i2 + 35 + 35, 0 + 1)
                        gb.DrawLine(rutopen, 0 + i2 + 35 + 35, 0 + 5 + 1, 0 + i2 + 20 + 35 + i3 + 35, 0 + 5 + 1)
                        gb.DrawLine(rutopen, 0 + 5, 0 + 53, i2 + i3 + 55 + 40, 0 + 53)
                        ma3 = i2 + i3 + 55 + 45
                        ii = (i2 + i3 + 55 + 35 - d.Length * 27) / 2
                        gb.DrawString(d, fnt, Brushes.Black, ii, 56)
                    End If
                Else
                    If b = "0" Then
                        gb.DrawString(c, fnt, Brushes.Black, 0 + i2 + 35, 0 + 1)

                        gb.DrawLine(rutopen, 0 + 5, 0 + 53, i4 + i2 + 35 + 11, 0 + 53)
                        ma3 = i4 + i2 + 35 + 5
                        ii = (i4 + 5 + i2 + 30 - d.Length * 27) / 2
                        gb.DrawString(d, fnt, Brushes.Black, ii, 56)

                    Else
                        gb.DrawString(c & "√", fnt, Brushes.Black, 0 + i2 + 35, 0 + 1)
                        gb.DrawString(b, fnt, Brushes.Black, 0 + 35 + i4 + i2 + 35, 0 + 1)
                        gb.DrawLine(rutopen, 0 + 35 + i4 + i2 + 35, 0 + 5 + 1, 0 + 20 + 35 + i3 + i4 + i2 + 35, 0 + 5 + 1)
                        gb.DrawLine(rutopen, 0 + 5, 0 + 53, i3 + i4 + 60 + i2 + 35, 0 + 53)
                        ma3 = i3 + i4 + 60 + 5 + i2 + 35
                        ' E.g. a "3", c "", b "5", d "2", fu 1: the bar runs 5 to 149 and the
                        ' width returned is 154. The "2" is placed at (27 + 0 + 50 + 27 + 35 -
                        ' 54)/2 = 42.5, stored as 42.
                        ii = (i3 + i4 + 50 + i2 + 35 - d.Length * 27) / 2
                        gb.DrawString(d, fnt, Brushes.Black, ii, 56)
                    End If
                End If
            End If
        End If

        ' Pasted whole onto bunvas at (itix, itiy), so the caller must have whitened bunvas first.
        ggb.DrawImage(mgbb, itix, itiy)
        Return ma3

    End Function

    ''' <summary>
    ''' Like bun, but wraps the fraction in parentheses and raises it to the power sisu. It returns
    ''' the width including the closing bracket and exponent.
    ''' </summary>
    Function bunkakko(xx As Integer, yy As Integer, buna As Integer, bunb As Integer, fu As Integer, moji As String, sisu As Integer) As Integer

        gb.FillRectangle(Brushes.White, 0, 0, 1000, 100)
        Dim kugi As Integer
        Dim bunsu, ka2 As Integer
        Dim buna2 As String
        Dim bunb3 As String
        buna2 = Math.Abs(buna).ToString
        bunb3 = Math.Abs(bunb).ToString

        ' Only a denominator of exactly 1 uses an ordinary "(". Any other denominator, -1
        ' included, takes the stretched bracket, and ka2 shifts the contents past whichever
        ' bracket is used.
        If bunb = 1 Then
            gb.DrawString("(", fnt, Brushes.Black, 0, 23)
            ka2 = 20
        Else
            gk.FillRectangle(Brushes.White, 0, 0, 1000, 200)
            gk.DrawString("(", fnt, Brushes.Black, 0, 0)
            ' mgk is 160 high and drawn 300 high, so the bracket is stretched about 1.9 times to
            ' span a stacked fraction.
            gb.DrawImage(mgk, 0, 0, 500, 300)
            ka2 = 27
        End If

        If buna * bunb >= 0 Then
            bunsu = 1
        Else
            bunsu = -1
        End If

        If fu = 0 Then

            kugi = 0
        Else
            If bunsu = -1 Then
                gb.DrawString("-", fnt, Brushes.Black, 0 + ka2, 23)
                kugi = 35
            Else
                If fu = 1 Then

                    kugi = 0
                Else
                    gb.DrawString("+", fnt, Brushes.Black, 0 + ka2, 23)
                    kugi = 35
                End If
            End If
        End If

        Dim ma2 As Integer
        Dim max2 As Integer
        Dim mam As Integer


        If Math.Abs(bunb) = 1 Then
            If buna2 = 1 Then
                If moji = "0" Then
                    gb.DrawString(buna2, fnt, Brushes.Black, kugi + ka2, 23)
                    max2 = buna2.Length * 30
                    mam = kugi + max2
                Else
                    mam = kugi
                End If
            Else
                gb.DrawString(buna2, fnt, Brushes.Black, kugi + ka2, 23)
                max2 = buna2.Length * 30
                mam = kugi + max2
            End If
        Else
            If buna = 0 Then
                gb.DrawString("0", fnt, Brushes.Black, kugi + ka2, 23)
                mam = 30
            Else
                ma2 = Math.Abs(bunb3.Length - buna2.Length) * 30 / 2
                If buna2.Length <= bunb3.Length Then
                    gb.DrawString(bunb3, fnt, Brushes.Black, 3 + kugi + ka2, 45)
                    gb.DrawString(buna2, fnt, Brushes.Black, 3 + ma2 + kugi + ka2, 0)
                    max2 = bunb3.Length * 30 + 13
                Else
                    gb.DrawString(bunb3, fnt, Brushes.Black, 3 + kugi + ma2 + ka2, 45)
                    gb.DrawString(buna2, fnt, Brushes.Black, 3 + kugi + ka2, 0)
                    max2 = buna2.Length * 30 + 13
                End If
                mam = kugi + max2 - 4
            End If
        End If
        Dim ii As Integer
        ii = mam
        If moji = "0" Then
            ' "0".Length is 1, so with no variable this adds 10 + ka2. E.g. mam 30 with ka2 20
            ' becomes 60, and the ")" goes at 46.
            mam = mam + (moji.Length * 30) + 10 + ka2 - 30
        Else
            mam = mam + (moji.Length * 30) + 10 + ka2

        End If

        If bunb = 1 Then
            gb.DrawString(")", fnt, Brushes.Black, mam - 14, 23)
        Else
            gk.FillRectangle(Brushes.White, 0, 0, 1000, 200)
            gk.DrawString(")", fnt, Brushes.Black, 0, 0)
            gb.DrawImage(mgk, mam - 7, 0, 500, 300)
        End If

        ' The bar is drawn only for a true fraction with a nonzero numerator, after both brackets
        ' are in place.
        If Math.Abs(bunb) <> 1 Then
            If buna <> 0 Then
                gb.DrawLine(bunpen, 5 + kugi + ka2, 50, kugi + max2 + ka2, 50)
            End If
        End If

        If moji = "0" Then
        Else
            gb.DrawString(moji, fnmoji, Brushes.Black, ii + ka2, 15)
        End If
        ' sisu 1 draws no exponent. Otherwise the exponent is raised to y 21 beside an ordinary
        ' bracket or y 0 beside a stretched one, and 20 pixels are added.
        If sisu = 1 Then
        Else
            If bunb = 1 Then
                gb.DrawString(sisu.ToString, fntsisu, Brushes.Black, mam + ka2 - 13, 21)
            Else
                gb.DrawString(sisu.ToString, fntsisu, Brushes.Black, mam + ka2 - 13, 0)
            End If
            mam = mam + 20
        End If
        mam = mam + 5
        ggb.DrawImage(mgbb, xx, yy)
        Return mam

    End Function

    ''' <summary>
    ''' Opens Form16 and leaves this form open; the three handlers below do the same for Form18,
    ''' Form36 and Form37.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Form16.Show()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click

        Form18.Show()
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click

        Form36.Show()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click

        Form37.Show()
    End Sub

End Class
