' Renders a step-by-step solution of a quadratic equation solved by factoring onto the 1000x400
' bitmap canvas shown in PictureBox1, using values Form21 has already prepared. Each line is
' composed as text on the scratch bitmap bunvas. A 100-pixel band of it is cropped into mgaa, and
' that band is scaled into a fixed vertical slot on canvas; the next line then clears bunvas and
' repeats. On load the form also shows a reduced copy of Form21's picture, bun draws a signed
' fraction or integer term onto bunvas through mgbb, and the remaining buttons open other forms.
Imports System.Drawing.Drawing2D

Public Class Form23
    ''' <summary>
    ''' Final composite that Button1 assigns to PictureBox1; it is never cleared, so later strips
    ''' paint over earlier ones only where they reach.
    ''' </summary>
    Public canvas As New Bitmap(1000, 400)
    Public gg As Graphics = Graphics.FromImage(canvas)
    ''' <summary>
    ''' Scratch surface where one line of the solution is built before it is cropped or scaled onto
    ''' canvas.
    ''' </summary>
    Dim bunvas As New Bitmap(1000, 400)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)
    ''' <summary>
    ''' Receives the cropped 1000x100 band at its top; because it is 416 tall, pasting it into a
    ''' 500x260 area shrinks it by 0.5 across and 0.625 down.
    ''' </summary>
    Dim mgaa As New Bitmap(1000, 416)
    Dim g As Graphics = Graphics.FromImage(mgaa)
    ''' <summary>
    ''' Scratch image for one term drawn by bun, pasted onto bunvas afterwards.
    ''' </summary>
    Dim mgbb As New Bitmap(350, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)
    Dim img13 As New Bitmap(350, 80)
    Dim g13 As Graphics = Graphics.FromImage(img13)
    Dim bunpen As New Pen(Color.Black, 4)
    ''' <summary>
    ''' Layout arithmetic throughout assumes about 30 px per character of fnt; fnmoji is for the
    ''' variable x, fnt2 for the Japanese joining words, fntsisu for the exponent 2.
    ''' </summary>
    Dim fnt As New Font("ＭＳ Ｐゴシック", 40)
    Dim fnmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    Dim fnt2 As New Font("ＭＳ Ｐゴシック", 30)
    Dim fntsisu As New Font("ＭＳ Ｐゴシック", 20, FontStyle.Bold)
    Dim rnd As New Random()
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

    End Sub
    ''' <summary>
    ''' Requires Form21.PictureBox1 to hold an image. It is copied, drawn bicubically at 400x80 into
    ''' the 350-wide img13 so the right 50 px of the scaled copy fall outside it, and the copy is
    ''' disposed once drawn.
    ''' </summary>
    Private Sub Form23_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Dim takakeibun As Bitmap
        takakeibun = New Bitmap(Form21.PictureBox1.Image)

        g13.InterpolationMode = InterpolationMode.HighQualityBicubic
        g13.DrawImage(takakeibun, 0, 0, 400, 80)
        takakeibun.Dispose()
        PictureBox2.Image = img13

    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        Dim kota1, kota2, kota3, a, b, c, d, atama, sisu, pl, atamaka As Integer, fa1, fa2, moncase As Integer
        Dim f1, b1, d1, d2 As String

        ' All inputs come from Form21's default instance and must be set before this click; d1,
        ' d2, f1 and b1 are drawn verbatim.
        fa1 = Form21.fa1
        fa2 = Form21.fa2
        a = Form21.ba1

        f1 = Form21.f1
        b1 = Form21.b1

        c = Form21.da1
        d = Form21.da2

        d1 = Form21.d1
        d2 = Form21.d2
        moncase = Form21.moncase
        kota1 = Form21.kota1
        kota3 = Form21.kota3
        kota2 = Form21.kota2

        ' Rows 25 to 124 of bunvas form the band kept for a line; text drawn at y 15 to 30 lands
        ' near its top, and rectDst copies it unscaled to the top-left of mgaa.
        Dim rectSrc As New Rectangle(0, 25, 1000, 100)
        Dim rectDst As New Rectangle(0, 0, rectSrc.Width, rectSrc.Height)

        ' moncase selects the layout: 0 shows x² d1 x d2 = 0, then (x f1)(x b1) = 0, each factor =
        ' 0, then x = kota1 and x = kota2; 1 shows b1 x² d1 x = 0 factored as b1 x (x f1); 2 shows
        ' a perfect square (x f1)² = 0 with only kota1. The slots used are y 10, 60, 90, 155 and
        ' 190.
        Select Case moncase
            Case 0

                atama = 10
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("x", fnmoji, Brushes.Black, atama, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, atama + 35, 23)
                ' With d1 = "+5", sisu becomes 60, so the second x goes at 10+60+50 = 120 and d2
                ' at 150; when d1 is empty the middle x is dropped and d2 is drawn where d1 would
                ' start.
                ggb.DrawString(d1, fnt, Brushes.Black, atama + 50, 25)
                sisu = d1.Length * 30
                If d1 = "" Then
                    ggb.DrawString(d2 & "=0", fnt, Brushes.Black, atama + sisu + 50, 25)
                Else
                    ggb.DrawString("x", fnmoji, Brushes.Black, atama + sisu + 50, 15)
                    ggb.DrawString(d2 & "=0", fnt, Brushes.Black, atama + sisu + 80, 25)
                End If
                pl = d2.Length * 30
                ' The phrase starts at d2's position plus pl plus 60, leaving room for "=0", which
                ' pl does not count.
                ggb.DrawString("を因数分解すると", fnt2, Brushes.Black, atama + sisu + pl + 140, 30)
                g.DrawImage(bunvas, rectDst, rectSrc, GraphicsUnit.Pixel)
                ' Crop the band into mgaa, then scale mgaa into the slot at y 10.
                gg.DrawImage(mgaa, 0, 10, 500, 260)

                atama = 10
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, atama, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + 20, 15)
                ggb.DrawString(f1 & ")(", fnt, Brushes.Black, atama + 50, 25)
                sisu = f1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + sisu + 80, 15)
                ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, atama + sisu + 110, 25)
                ' pl measures b1 together with ")=0" so より follows the whole closing text.
                pl = (b1 & ")=0").Length * 30
                ggb.DrawString("より", fnt2, Brushes.Black, atama + sisu + pl + 110, 30)
                g.DrawImage(bunvas, rectDst, rectSrc, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 60, 500, 260)

                atama = 10
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, atama, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + 20, 15)
                ggb.DrawString(f1 & ")=0 ,  (", fnt, Brushes.Black, atama + 50, 25)
                ' For f1 = "+3" the string "+3)=0 ,  (" has 11 characters, so sisu = 330 - 45 =
                ' 285 and the second x goes at 295; the 45 pulls the x back from the
                ' 30-px-per-character estimate.
                sisu = (f1 & ")=0 ,  (").Length * 30 - 45
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + sisu, 15)
                ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, atama + sisu + 30, 25)
                pl = (b1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, atama + sisu + pl + 30, 30)
                ' This line is pasted from the whole bunvas without cropping, so it scales 0.5 by
                ' 0.65 and text drawn at bunvas y 25 appears about 16 px below the slot's y,
                ' unlike the cropped lines.
                gg.DrawImage(bunvas, 0, 90, 500, 260)

                ' Answer lines indent to x 160, and both bitmaps are cleared for 160 rows, so the
                ' white top of mgaa covers 100 canvas rows below the slot when pasted.
                atama = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)

                ggb.DrawString("x", fnmoji, Brushes.Black, atama, 15)
                ggb.DrawString("=", fnt, Brushes.Black, atama + 30, 23)
                ggb.DrawString(kota1.ToString, fnt, Brushes.Black, atama + 60, 23)
                g.DrawImage(bunvas, rectDst, rectSrc, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 155, 500, 260)

                atama = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)

                ggb.DrawString("x", fnmoji, Brushes.Black, atama, 15)
                ggb.DrawString("=", fnt, Brushes.Black, atama + 30, 23)
                ggb.DrawString(kota2.ToString, fnt, Brushes.Black, atama + 60, 23)
                g.DrawImage(bunvas, rectDst, rectSrc, GraphicsUnit.Pixel)
                ' Pasted 35 px below the previous answer, so its white band overlaps the lower
                ' part of that strip.
                gg.DrawImage(mgaa, 0, 190, 500, 260)

            Case 1

                ' b1 leads as the coefficient; for b1 = "2", sisu is 30, x² follows at 40 and d1
                ' at 90.
                atama = 10
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString(b1, fnt, Brushes.Black, atama, 23)
                sisu = b1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + sisu, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, atama + sisu + 35, 23)
                ggb.DrawString(d1, fnt, Brushes.Black, atama + sisu + 50, 25)
                pl = d1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + sisu + pl + 50, 15)
                ggb.DrawString("=0", fnt, Brushes.Black, atama + sisu + pl + 80, 25)
                ggb.DrawString("を因数分解すると", fnt2, Brushes.Black, atama + sisu + pl + 140, 30)
                g.DrawImage(bunvas, rectDst, rectSrc, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 10, 500, 260)

                atama = 10

                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString(b1, fnt, Brushes.Black, atama, 23)
                sisu = b1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + sisu, 15)
                ggb.DrawString("(", fnt, Brushes.Black, atama + sisu + 30, 25)
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + sisu + 50, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, atama + sisu + 80, 25)
                pl = (f1 & ")=0").Length * 30
                ggb.DrawString("より", fnt2, Brushes.Black, atama + sisu + pl + 80, 30)
                g.DrawImage(bunvas, rectDst, rectSrc, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 60, 500, 260)

                atama = 10
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString(b1, fnt, Brushes.Black, atama, 23)
                sisu = b1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + sisu, 15)
                ' The second x uses a fixed 165 offset after "=0 ,  (" instead of measuring that
                ' string.
                ggb.DrawString("=0 ,  (", fnt, Brushes.Black, atama + sisu + 30, 25)
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + sisu + 165, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, atama + sisu + 195, 25)
                pl = (f1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, atama + sisu + pl + 195, 30)
                gg.DrawImage(bunvas, 0, 90, 500, 260)

                atama = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)

                ggb.DrawString("x", fnmoji, Brushes.Black, atama, 15)
                ggb.DrawString("=", fnt, Brushes.Black, atama + 30, 23)
                ggb.DrawString(kota1.ToString, fnt, Brushes.Black, atama + 60, 23)
                g.DrawImage(bunvas, rectDst, rectSrc, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 155, 500, 260)

                atama = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)

                ggb.DrawString("x", fnmoji, Brushes.Black, atama, 15)
                ggb.DrawString("=", fnt, Brushes.Black, atama + 30, 23)
                ggb.DrawString(kota2.ToString, fnt, Brushes.Black, atama + 60, 23)
                g.DrawImage(bunvas, rectDst, rectSrc, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 190, 500, 260)

            Case 2
                atama = 10
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("x", fnmoji, Brushes.Black, atama, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, atama + 35, 23)
                ggb.DrawString(d1, fnt, Brushes.Black, atama + 50, 25)
                sisu = d1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + sisu + 50, 15)
                ggb.DrawString(d2 & "=0", fnt, Brushes.Black, atama + sisu + 80, 25)
                pl = d2.Length * 30
                ggb.DrawString("を因数分解すると", fnt2, Brushes.Black, atama + sisu + pl + 140, 30)
                g.DrawImage(bunvas, rectDst, rectSrc, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 10, 500, 260)

                ' The factored form is a square, so the exponent 2 follows the closing parenthesis
                ' and only one answer line is drawn below.
                atama = 50
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, atama, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + 20, 15)
                ggb.DrawString(f1 & ")", fnt, Brushes.Black, atama + 50, 25)
                sisu = f1.Length * 30
                ggb.DrawString("2", fntsisu, Brushes.Black, atama + sisu + 65, 25)
                ggb.DrawString("=0", fnt, Brushes.Black, atama + sisu + 85, 25)
                ggb.DrawString("より", fnt2, Brushes.Black, atama + sisu + 85 + 70, 30)
                g.DrawImage(bunvas, rectDst, rectSrc, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 60, 500, 260)

                atama = 50
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, atama, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, atama + 20, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, atama + 50, 25)

                ' For f1 = "+3", ")=0" gives 5 characters, so sisu = 150 - 45 = 105 and だから lands
                ' at 50+105+90 = 245.
                sisu = (f1 & ")=0").Length * 30 - 45
                ggb.DrawString("だから", fnt2, Brushes.Black, atama + sisu + 90, 30)
                gg.DrawImage(bunvas, 0, 90, 500, 260)

                atama = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, atama, 15)
                ggb.DrawString("=", fnt, Brushes.Black, atama + 30, 23)
                ggb.DrawString(kota1.ToString, fnt, Brushes.Black, atama + 60, 23)
                g.DrawImage(bunvas, rectDst, rectSrc, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 155, 500, 260)

        End Select


        ' The same canvas Bitmap is assigned each click, after all drawing is done.
        PictureBox1.Image = canvas

    End Sub
    ''' <summary>
    ''' Draws one term (optional sign, integer or stacked fraction coefficient, optional variable)
    ''' into mgbb and pastes mgbb onto bunvas at (xx, yy). Returns the x just past the term measured
    ''' from mgbb's left edge, so a caller must add xx to place the next term. moji = "0" means no
    ''' variable.
    ''' </summary>
    Function bun(xx As Integer, yy As Integer, buna As Integer, bunb As Integer, fu As Integer, moji As String) As Integer

        ' Only the top 100 rows of the scratch image are cleared here.
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 100)
        Dim gonzon As Integer, sizesuu As Integer, bunsen As Integer, fugou As Integer

        Dim sabun As Integer, suba As String, subb As String
        suba = Math.Abs(buna).ToString '分子（絶対値）
        subb = Math.Abs(bunb).ToString '分母（絶対値）


        ' A zero numerator or denominator counts as positive, so it never produces a minus sign.
        If buna * bunb >= 0 Then
            fugou = 1
        Else
            fugou = -1
        End If


        ' fu = 0 draws no sign even for negative values, fu = 1 draws only a minus, and any other
        ' value draws + or -; a drawn sign takes 35 px.
        If fu = 0 Then
            gonzon = 0
        Else
            If fugou = -1 Then
                gb.DrawString("-", fnt, Brushes.Black, 0, 23)
                gonzon = 35
            ElseIf fu = 1 Then
                gonzon = 0
            Else
                gb.DrawString("+", fnt, Brushes.Black, 0, 23)
                gonzon = 35
            End If
        End If

        ' A denominator of ±1 means an integer coefficient; a coefficient of 1 is left out before
        ' a variable but kept when moji is "0".
        If Math.Abs(bunb) = 1 Then
            If suba = 1 Then

                If moji = "0" Then
                    gb.DrawString(suba, fnt, Brushes.Black, gonzon, 23)
                    sizesuu = suba.Length * 30
                    bunsen = gonzon + sizesuu
                Else
                    bunsen = gonzon
                End If
            Else
                gb.DrawString(suba, fnt, Brushes.Black, gonzon, 23)
                sizesuu = suba.Length * 30
                bunsen = gonzon + sizesuu

            End If
        Else
            ' A zero numerator is drawn as a plain 0, 30 px wide, instead of a fraction.
            If buna = 0 Then
                gb.DrawString("0", fnt, Brushes.Black, gonzon, 23)
                bunsen = gonzon + 30
            Else
                ' The shorter of numerator and denominator is centred by half the length
                ' difference at 30 px per digit. Example: buna = -3, bunb = 12, fu = 2, moji = "x"
                ' draws "-" (gonzon 35), sabun 15, denominator at 38, numerator at 53, sizesuu 73,
                ' bar from 40 to 108, bunsen 104, then x at 104 and a return of 144.
                sabun = (Math.Abs(subb.Length - suba.Length) * 30) / 2
                If suba.Length <= subb.Length Then
                    gb.DrawString(subb, fnt, Brushes.Black, 3 + gonzon, 45) '下の数字（分母）
                    gb.DrawString(suba, fnt, Brushes.Black, 3 + sabun + gonzon, 0) '上の数字(分子）
                    sizesuu = subb.Length * 30 + 13
                Else
                    gb.DrawString(subb, fnt, Brushes.Black, 3 + gonzon + sabun, 45) '下の数字（分母）
                    gb.DrawString(suba, fnt, Brushes.Black, 3 + gonzon, 0) '上の数字(分子）
                    sizesuu = suba.Length * 30 + 13
                End If

                ' The bar spans the longer number plus 13 px at y 50, between numerator and
                ' denominator.
                gb.DrawLine(bunpen, 5 + gonzon, 50, gonzon + sizesuu, 50) '分数の線
                bunsen = gonzon + sizesuu - 4

            End If
        End If


        ' Any moji other than "0" is drawn in the italic font, followed by 10 px of spacing.
        If moji = "0" Then
        Else
            gb.DrawString(moji, fnmoji, Brushes.Black, bunsen, 15)
            bunsen = bunsen + moji.Length * 30 + 10
        End If

        ' mgbb is pasted with its white-cleared top, which overwrites that area of the line on
        ' bunvas.
        ggb.DrawImage(mgbb, xx, yy)

        Return bunsen

    End Function

    ''' <summary>
    ''' Shows another form's default instance modelessly, leaving this form open; the handlers below
    ''' do the same for their forms.
    ''' </summary>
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
