''' <summary>
''' Builds the worked solution for the equation set up on Form51 and opens the reference screens.
''' </summary>
Public Class Form53
    ''' <summary>
    ''' The finished solution shown in PictureBox1. Rows reach it only through mgaa, scaled.
    ''' </summary>
    Public canvas As New Bitmap(1000, 400)
    Public gg As Graphics = Graphics.FromImage(canvas)
    ''' <summary>
    ''' Full-size scratch for a single row. It is whitened before each row is drawn.
    ''' </summary>
    Dim bunvas As New Bitmap(1000, 400)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)
    ''' <summary>
    ''' Staging bitmap whose size sets the scale onto canvas: 1000 x 416 drawn as 500 x 260.
    ''' </summary>
    Dim mgaa As New Bitmap(1000, 416)
    Dim g As Graphics = Graphics.FromImage(mgaa)
    ''' <summary>
    ''' Scratch for one fraction drawn by bun.
    ''' </summary>
    Dim mgbb As New Bitmap(350, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)
    ''' <summary>
    ''' Thumbnail of Form51's problem image.
    ''' </summary>
    Dim img13 As New Bitmap(350, 80)
    Dim g13 As Graphics = Graphics.FromImage(img13)
    Dim bunpen As New Pen(Color.Black, 4)
    Dim fnt As New Font("ＭＳ Ｐゴシック", 40)
    Dim fnmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    Dim fnt2 As New Font("ＭＳ Ｐゴシック", 30)
    Dim fntsisu As New Font("ＭＳ Ｐゴシック", 20, FontStyle.Bold)

    ''' <summary>
    ''' Builds the thumbnail of the problem from Form51's picture, which Form51 sets before it shows
    ''' this form.
    ''' </summary>
    Private Sub Form53_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim ff13 As New Bitmap(Form51.PictureBox1.Image)
        g13.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        ' The equation fills the left half of Form51's picture, so the 217 px that PictureBox2
        ' shows hold all of it.
        g13.DrawImage(ff13, 0, 0, 400, 80)
        PictureBox2.Image = img13
    End Sub

    ''' <summary>
    ''' Reads the current problem from Form51's fields and draws the steps into canvas: the
    ''' equation, dividing by its x² coefficient or clearing its fractions, x²+px+q=0, the
    ''' factors, each factor set to 0, and the roots.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim rect2 As New Rectangle(0, 25, 1000, 100)
        Dim rect As New Rectangle(0, 0, 1000, 100)
        Dim rect3 As New Rectangle(0, 0, rect2.Width, rect2.Height)
        Dim iii, 文字数, nn, kai1, kai2, xa, xb, ka, kb, ta, tb As Integer
        Dim f1, b1, wari As String

        ' The equation is (xa/xb)x² + (ka/kb)x + ta/tb = 0, read back from the fields each kind
        ' sets, and its roots are kai1 and kai2. The roots come from fa1 and ba1, since kurikaito
        ' swaps kota1 and kota2 to the order they were typed in.
        Select Case Form51.moncase
            Case 0, 2
                xa = Form51.fa2 : xb = 1
                ka = Form51.fa2 * Form51.da1 : kb = 1
                ta = Form51.fa2 * Form51.da2 : tb = 1
            Case 1
                xa = Form51.ba1 : xb = 1
                ka = Form51.da1 : kb = 1
                ta = 0 : tb = 1
            Case 3
                xa = 1 : xb = Form51.fa2
                ka = Form51.da1 : kb = Form51.fa2u
                ta = Form51.da2 : tb = Form51.fa2s
            Case 4
                xa = Form51.ba1 : xb = Form51.fa2
                ka = Form51.fa2u : kb = Form51.fa2s
                ta = 0 : tb = 1
            Case 5
                ' Here ba1 and ba2 hold the constant term, not a root.
                xa = 1 : xb = Form51.fa2
                ka = Form51.fa2u : kb = Form51.fa2s
                ta = Form51.ba1 : tb = Form51.ba2
        End Select
        Select Case Form51.moncase
            Case 0, 3
                kai1 = Form51.fa1
                kai2 = Form51.ba1
            Case 1, 4
                kai1 = 0
                kai2 = Form51.fa1
            Case 2, 5
                kai1 = Form51.fa1
                kai2 = Form51.fa1
        End Select

        ' The equation as Form51 shows it. Each bun call paints over bunvas from its x rightward,
        ' so the terms go left to right. The row is copied from the top of bunvas (rect), because a
        ' numerator starts at y 0.
        iii = 10
        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        文字数 = bun(iii, 0, xa, xb, 1, "0")
        ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数, 15)
        ggb.DrawString("2", fntsisu, Brushes.Black, iii + 文字数 + 35, 23)
        iii = iii + 文字数 + 55
        If ka <> 0 Then
            iii = iii + bun(iii, 0, ka, kb, 3, "x")
        End If
        If ta <> 0 Then
            iii = iii + bun(iii, 0, ta, tb, 3, "0")
        End If
        ggb.DrawString("=0", fnt, Brushes.Black, iii, 25)
        g.DrawImage(bunvas, rect3, rect, GraphicsUnit.Pixel)
        gg.DrawImage(mgaa, 0, 10, 500, 260)

        ' A whole x² coefficient is divided out. A fractional one is ±1 over xb, so both sides
        ' are multiplied by xa·xb, which is xb/xa.
        If xb = 1 Then
            wari = "両辺を" & xa.ToString & "でわると"
        Else
            wari = "両辺に" & (xa * xb).ToString & "をかけると"
        End If
        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString(wari, fnt2, Brushes.Black, 60, 30)
        g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
        gg.DrawImage(mgaa, 0, 70, 500, 260)

        ' x²+px+q=0 with p = -(kai1 + kai2) and q = kai1·kai2; a term that is 0 is left out.
        iii = 150
        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
        ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
        ggb.DrawString("2", fntsisu, Brushes.Black, iii + 35, 23)
        iii = iii + 55
        If kai1 + kai2 <> 0 Then
            iii = iii + bun(iii, 0, -(kai1 + kai2), 1, 3, "x")
        End If
        If kai1 * kai2 <> 0 Then
            iii = iii + bun(iii, 0, kai1 * kai2, 1, 3, "0")
        End If
        ggb.DrawString("=0", fnt, Brushes.Black, iii, 25)
        g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
        gg.DrawImage(mgaa, 0, 110, 500, 260)

        ' f1 and b1 are the negated roots, with an explicit "+" when positive, so "(x" & f1 &
        ' ")" reads (x-2) for a root of 2.
        If kai1 * -1 > 0 Then
            f1 = "+" & (kai1 * -1).ToString
        Else
            f1 = (kai1 * -1).ToString
        End If
        If kai2 * -1 > 0 Then
            b1 = "+" & (kai2 * -1).ToString
        Else
            b1 = (kai2 * -1).ToString
        End If
        Select Case Form51.moncase
            Case 0, 3
                iii = 150
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(f1 & ")(", fnt, Brushes.Black, iii + 50, 25)
                文字数 = f1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 80, 15)
                ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, iii + 文字数 + 110, 25)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 150, 500, 260)

                iii = 80
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(f1 & ")=0 ,  (", fnt, Brushes.Black, iii + 50, 25)
                文字数 = (f1 & ")=0 ,  (").Length * 30 - 45
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数, 15)
                ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, iii + 文字数 + 30, 25)
                nn = (b1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, iii + 文字数 + nn + 50, 30)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 190, 500, 260)
            Case 1, 4
                ' The root 0 gives the common factor x.
                iii = 150
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("(", fnt, Brushes.Black, iii + 35, 25)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 55, 15)
                ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, iii + 85, 25)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 150, 500, 260)

                iii = 80
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("=0 ,  (", fnt, Brushes.Black, iii + 30, 25)
                ' 185 is a fixed offset sized to the fixed text "=0 ,  (".
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 185, 15)
                ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, iii + 215, 25)
                nn = (b1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, iii + nn + 235, 30)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 190, 500, 260)
            Case 2, 5
                ' A double root gives a square and a single answer.
                iii = 150
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(f1 & ")", fnt, Brushes.Black, iii + 50, 25)
                文字数 = f1.Length * 30
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 文字数 + 65, 25)
                ggb.DrawString("=0", fnt, Brushes.Black, iii + 文字数 + 85, 25)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 150, 500, 260)

                iii = 80
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, iii + 50, 25)
                nn = (f1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, iii + nn + 70, 30)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 190, 500, 260)
        End Select

        ' Whitens mgaa down to row 160, so the root row paints an opaque band on canvas. The
        ' comma at bunvas x 300 lands at canvas x 150, just left of the second root at 160.
        iii = 160
        g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
        ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
        ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
        ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
        ggb.DrawString(kai1.ToString, fnt, Brushes.Black, iii + 60, 23)
        If kai1 <> kai2 Then
            ggb.DrawString(",", fnt, Brushes.Black, 300, 20)
        End If
        g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
        gg.DrawImage(mgaa, 0, 230, 500, 260)
        If kai1 <> kai2 Then
            iii = 0
            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
            ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
            ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
            ggb.DrawString(kai2.ToString, fnt, Brushes.Black, iii + 60, 23)
            g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
            gg.DrawImage(mgaa, 160, 230, 500, 260)
        End If

        PictureBox1.Image = canvas
    End Sub

    ''' <summary>
    ''' Draws the signed fraction buna/bunb, or a whole number when |bunb| is 1, followed by moji,
    ''' into mgbb and stamps it onto bunvas at (xx, yy). Returns the width used. fu = 1 shows only
    ''' a minus, any other value always shows "+" or "-"; moji = "0" means nothing follows, and a
    ''' whole 1 before moji is left out.
    ''' </summary>
    Function bun(xx As Integer, yy As Integer, buna As Integer, bunb As Integer, fu As Integer, moji As String) As Integer
        ' This white fill makes the top 100 rows of mgbb opaque, so the stamp covers bunvas from
        ' xx to xx + 350 across those rows.
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 100)
        Dim stra, strb As String
        Dim i1, i2, s1, sizesuu As Integer
        stra = Math.Abs(buna).ToString
        strb = Math.Abs(bunb).ToString
        If buna * bunb < 0 Then
            gb.DrawString("-", fnt, Brushes.Black, 0, 23)
            s1 = 35
        Else
            If fu = 1 Then
                s1 = 0
            Else
                gb.DrawString("+", fnt, Brushes.Black, 0, 23)
                s1 = 35
            End If
        End If
        If Math.Abs(bunb) = 1 Then
            If stra = "1" And moji <> "0" Then
                i1 = s1
            Else
                gb.DrawString(stra, fnt, Brushes.Black, s1, 23)
                sizesuu = stra.Length * 30
                i1 = s1 + sizesuu
            End If
        Else
            ' The shorter of numerator and denominator is centred: "3" over "12" shifts the 3 by
            ' 15 px.
            i2 = Math.Abs(strb.Length - stra.Length) * 30 / 2
            If stra.Length <= strb.Length Then
                gb.DrawString(strb, fnt, Brushes.Black, 3 + s1, 45)
                gb.DrawString(stra, fnt, Brushes.Black, 3 + i2 + s1, 0)
                sizesuu = strb.Length * 30 + 13
            Else
                gb.DrawString(strb, fnt, Brushes.Black, 3 + s1 + i2, 45)
                gb.DrawString(stra, fnt, Brushes.Black, 3 + s1, 0)
                sizesuu = stra.Length * 30 + 13
            End If
            ' The bar at y 50 sits between the numerator at y 0 and the denominator at y 45.
            gb.DrawLine(bunpen, 5 + s1, 50, s1 + sizesuu, 50)
            i1 = s1 + sizesuu - 4
        End If
        If moji <> "0" Then
            gb.DrawString(moji, fnmoji, Brushes.Black, i1, 15)
            i1 = i1 + moji.Length * 30 + 10
        End If
        ggb.DrawImage(mgbb, xx, yy)
        Return i1
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form26.Show()
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Form27.Show()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Form28.Show()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Form29.Show()
    End Sub

    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Form16.Show()
    End Sub

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        Form18.Show()
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Form4.Show()
    End Sub
End Class
