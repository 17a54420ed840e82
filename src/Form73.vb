''' <summary>
''' Draws the worked square-root solution for the problem Form71 has set up, reading its strings f1,
''' d2 and b1 and its numbers fa1, ba1, da1, kota1 and kota2. Button1_Click composes each row on the
''' bunvas strip, calls rutokai to stamp root expressions into that strip, and scales the strip onto
''' canvas at a lower y for each row. Load shrinks Form71's problem picture into a thumbnail, and
''' the remaining buttons open reference screens.
''' </summary>
Public Class Form73
    ''' <summary>
    ''' canvas is the picture shown in PictureBox1, bunvas the strip where each row is
    ''' composed, mgaa takes the first row without its top 25 rows, and mgbb is where rutokai
    ''' builds one expression.
    ''' </summary>
    Public canvas As New Bitmap(1000, 400)
    Public gg As Graphics = Graphics.FromImage(canvas)
    Dim bunvas As New Bitmap(1000, 400)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)
    Dim mgaa As New Bitmap(1000, 416)
    Dim g As Graphics = Graphics.FromImage(mgaa)
    Dim mgbb As New Bitmap(1000, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)
    Dim img13 As New Bitmap(350, 80)
    Dim g13 As Graphics = Graphics.FromImage(img13)
    Dim rutopen As New Pen(Color.Black, 4)
    Dim fnt As Font = New Font("ＭＳ Ｐゴシック", 40)
    Dim fnmoji As Font = New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    Dim fnt2 As Font = New Font("ＭＳ Ｐゴシック", 30)
    Dim fntsisu As Font = New Font("ＭＳ Ｐゴシック", 20, FontStyle.Bold)

    ''' <summary>
    ''' Form71.PictureBox1 must hold an image when this form loads. Drawing it 400 px wide into the
    ''' 350 px img13 cuts off the right eighth.
    ''' </summary>
    Private Sub Form73_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The problem picture of Form71 is scaled into an 80 px high strip for PictureBox2.
        Dim im = New Bitmap(Form71.PictureBox1.Image)
        g13.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        g13.DrawImage(im, 0, 0, 400, 80)
        PictureBox2.Image = img13
    End Sub

    ''' <summary>
    ''' Draws the square-root steps of (x f1)² = d2: x f1 = ±√d2, then √d2 = b1√da1 when ba1 > 1,
    ''' then x = fa1 ± ba1√da1, and when da1 is 1 the two roots. Rows are 70 apart from y=60.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' f1 and d2 arrive from Form71 as finished text. Positions below allow 30 px per character
        ' of them, so longer strings push the later pieces to the right.
        Dim f1 As String = Form71.f1
        Dim d2 As String = Form71.d2
        Dim aaa, y As Integer
        ' A radicand of "0" makes rutokai leave the root out, so with da1 = 1 only ba1 is drawn.
        Dim rb As String = Form71.da1.ToString
        If Form71.da1 = 1 Then
            rb = "0"
        End If

        Dim soruce_area As New Rectangle(0, 25, 1000, 100)
        Dim dest_area As New Rectangle(0, 0, soruce_area.Width, soruce_area.Height)

        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString("(", fnt, Brushes.Black, 10, 25)
        ggb.DrawString("x", fnmoji, Brushes.Black, 30, 15)
        ggb.DrawString(f1, fnt, Brushes.Black, 60, 25)
        aaa = f1.Length * 30
        ggb.DrawString(")", fnt, Brushes.Black, aaa + 60, 25)
        ggb.DrawString("2", fntsisu, Brushes.Black, aaa + 80, 23)
        ggb.DrawString("=" & d2, fnt, Brushes.Black, aaa + 100, 25)
        ' For example, f1 "-3" makes aaa 60, and d2 "12" then puts より at 60 + 100 + 90 + 10 = 260.
        ggb.DrawString("より", fnt2, Brushes.Black, aaa + 100 + (d2.Length + 1) * 30 + 10, 30)
        g.DrawImage(bunvas, dest_area, soruce_area, GraphicsUnit.Pixel)
        ' mgaa is drawn halved across and at 260/416 = 0.625 down. The later rows draw bunvas
        ' directly at 0.65 down.
        gg.DrawImage(mgaa, 0, 0, 500, 260)

        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString("x", fnmoji, Brushes.Black, 0, 15)
        ggb.DrawString(f1, fnt, Brushes.Black, 30, 23)
        aaa = f1.Length * 30 + 30
        ggb.DrawString("=", fnt, Brushes.Black, aaa, 23)
        ' With a "0" and fu 1, rutokai has no leading term. It stacks + over - to make ±, then
        ' draws √ and d2 with a bar over d2.
        rutokai(aaa + 30, 0, "0", "1", d2, 1)
        ' rutokai's stamp leaves rows 0 to 159 of bunvas opaque white, a 104 px band at the 0.65
        ' scale. Because rows are drawn top to bottom, each lower row covers the tail of the band
        ' above it.
        gg.DrawImage(bunvas, 0, 60, 500, 260)
        y = 130

        If Form71.ba1 > 1 Then
            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
            ' This stamp whitens bunvas from x 0 across 1000 px, so it must come before the "="
            ' and the second stamp. aaa takes its width, i3 + 65, which is 119 for d2 "12".
            aaa = rutokai(0, 0, "0", "1", d2, 3)
            ggb.DrawString("=", fnt, Brushes.Black, aaa, 23)
            ' For example, d2 "12", b1 "2" and da1 3 read √12=2√3. When da1 is 1, rb is "0" and
            ' only b1 follows the "=".
            rutokai(aaa + 30, 0, "0", Form71.b1, rb, 3)
            gg.DrawImage(bunvas, 0, y, 500, 260)
            y = y + 70
        End If

        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString("x", fnmoji, Brushes.Black, 0, 15)
        ggb.DrawString("=", fnt, Brushes.Black, 30, 23)
        ' fa1 leads and fu 1 puts ± after it, then ba1 and the root of rb. So fa1 3, ba1 2 and da1
        ' 3 give 3±2√3, and da1 1 gives 3±2. A fa1 of 0 takes rutokai's branch with no leading
        ' term.
        rutokai(60, 0, Form71.fa1.ToString, Form71.ba1.ToString, rb, 1)
        gg.DrawImage(bunvas, 0, y, 500, 260)

        ' With da1 = 1 the roots are whole, and the two are written out, each after its own "x =".
        If Form71.da1 = 1 Then
            y = y + 70
            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
            ggb.DrawString("x", fnmoji, Brushes.Black, 0, 15)
            ggb.DrawString("=" & Form71.kota1.ToString, fnt, Brushes.Black, 30, 23)
            ' This is the estimated width of "x=" and kota1: (digits + 1) × 30 + 30. So kota1 5
            ' gives 90, and the second x sits at 130.
            aaa = (Form71.kota1.ToString.Length + 1) * 30 + 30
            ggb.DrawString("x", fnmoji, Brushes.Black, aaa + 40, 15)
            ggb.DrawString("=" & Form71.kota2.ToString, fnt, Brushes.Black, aaa + 70, 23)
            gg.DrawImage(bunvas, 0, y, 500, 260)
        End If

        PictureBox1.Image = canvas

    End Sub

    ''' <summary>
    ''' For a denominator of 1: draws one root expression on one line at y=25 onto
    ''' gb and copies it to ggb at (itix, itiy). a is the leading term, c the coefficient in front of
    ''' the root and b the radicand. The return value is the drawn width, used to place whatever
    ''' follows.
    ''' </summary>
    Function rutokai(itix As Integer, itiy As Integer, a As String, c As String, b As String, fu As Integer) As Integer

        ' Whitening all of mgbb makes the final stamp an opaque 1000×160 block. It erases whatever
        ' bunvas held to the right of and below (itix, itiy), so callers place pieces left to
        ' right.
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 160)

        Dim ma3 As Integer
        Dim i2 As Integer
        ' Widths allow 27 px per character, i2 for a, i3 for b and i4 for c. ma3 collects the
        ' total width that is returned.
        i2 = a.Length * 27

        Dim i3 As Integer
        i3 = b.Length * 27
        Dim i4 As Integer
        i4 = c.Length * 27

        ' fu picks the sign. With a leading term, 1 gives ±, 2 gives - and 3 gives +. Without one,
        ' 3 gives no sign and any value but 1 gives -.
        If a = "0" Then
            If fu = 3 Then
                If c = "1" Then
                    gb.DrawString("√", fnt, Brushes.Black, 0, 25)
                    gb.DrawString(b, fnt, Brushes.Black, 0 + 35, 25)
                    ' The bar is a line at y 30. It starts where b starts and ends 20 px past b's
                    ' estimated width.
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
                If fu = 1 Then
                    ' ± is made by drawing + at y 20 and - at y 36 at the same x.
                    gb.DrawString("+", fnt, Brushes.Black, 0, 20)
                    gb.DrawString("-", fnt, Brushes.Black, 0, 36)
                Else
                    gb.DrawString("-", fnt, Brushes.Black, 0, 25)
                End If
                If c = "1" Then
                    If b = "0" Then
                        gb.DrawString("1", fnt, Brushes.Black, 0, 25)
                        ma3 = 35
                    Else
                        gb.DrawString("√", fnt, Brushes.Black, 0 + 35, 25)
                        gb.DrawString(b, fnt, Brushes.Black, 0 + 35 + 35, 25)
                        gb.DrawLine(rutopen, 0 + 35 + 35, 0 + 30, 0 + 20 + 35 + i3 + 35, 0 + 30)
                        ma3 = i3 + 60 + 35 + 5
                    End If
                Else
                    If b = "0" Then
                        gb.DrawString(c, fnt, Brushes.Black, 0, 25)
                        ma3 = i4 + 5
                    Else
                        gb.DrawString(c & "√", fnt, Brushes.Black, 0 + 35, 25)
                        gb.DrawString(b, fnt, Brushes.Black, 0 + 35 + i4 + 35, 25)
                        gb.DrawLine(rutopen, 0 + 35 + i4 + 35, 0 + 30, 0 + 20 + 35 + i3 + i4 + 35, 0 + 30)
                        ma3 = 20 + 35 + i3 + i4 + 35 + 5
                    End If
                End If
            End If
        Else
            gb.DrawString(a, fnt, Brushes.Black, 0, 25)

            ' After a leading term the sign sits at i2 + 5, and the coefficient or root starts at
            ' i2 + 35.
            If fu = 1 Then
                gb.DrawString("+", fnt, Brushes.Black, 0 + i2 + 5, 0 + 24)
                gb.DrawString("-", fnt, Brushes.Black, 0 + i2 + 5, 0 + 40)
            ElseIf fu = 2 Then
                gb.DrawString("-", fnt, Brushes.Black, 0 + i2 + 5, 0 + 25)
            ElseIf fu = 3 Then
                gb.DrawString("+", fnt, Brushes.Black, 0 + i2 + 5, 0 + 25)
            End If
            If c = "1" Then
                ' A radicand of "0" drops the root, so a coefficient of 1 is printed itself, since
                ' otherwise nothing would follow the sign.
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

        ' Callers in this form always pass itiy 0, so every stamp covers the top 160 rows of
        ' bunvas.
        ggb.DrawImage(mgbb, itix, itiy)
        Return ma3

    End Function

    ''' <summary>
    ''' Buttons 6, 7 and 2 open the reference screens on prime factorization, the squares worth
    ''' remembering and the quadratic formula, each through that form's default instance.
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

End Class
