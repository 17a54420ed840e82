' Turns a quadratic-equation problem held in Form61's fields into a picture of its worked
' solution, one equation or phrase per row. Button1 copies those values into locals and picks a
' layout by Form61.moncase (0 to 5). For each row it whitens the top of the scratch bitmap bunvas,
' writes the row there at full size, copies a 100-pixel band of it into mgaa and draws mgaa shrunk
' onto canvas at that row's place. bun writes a fraction into mgbb and stamps it onto bunvas, and
' layout 2 uses it for roots divided by the x coefficient. On load the form shows a scaled copy of
' Form61's problem image, and the other buttons only open other forms.
Imports System.Drawing.Drawing2D

Public Class Form63


    ''' <summary>
    ''' The finished picture. Each click of Button1 whitens all of it and repaints every row, and
    ''' PictureBox1 is then pointed at this bitmap itself.
    ''' </summary>
    Public canvas As New Bitmap(1000, 400)

    Public gg As Graphics = Graphics.FromImage(canvas)

    ''' <summary>
    ''' Scratch sheet for a single row, written at full size with the 40-point fonts. Before each
    ''' row its top 111, 130 or 160 pixels are whitened, and only the band from y 25 (or from y 0
    ''' for fraction rows) is carried on to mgaa.
    ''' </summary>
    Dim bunvas As New Bitmap(1000, 400)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)



    ''' <summary>
    ''' Holds the band copied from bunvas in its top 100 rows. It is then drawn whole into a 500x260
    ''' box on canvas, so widths are halved and heights scaled by 260/416 = 0.625: the 100-pixel
    ''' band becomes 62.5 pixels tall, and a text x of 300 lands 150 pixels right of the row's
    ''' origin.
    ''' </summary>
    Dim mgaa As New Bitmap(1000, 416)
    Dim g As Graphics = Graphics.FromImage(mgaa)

    ''' <summary>
    ''' Scratch for bun: a number or fraction is drawn here first, and the whole 350x160 bitmap is
    ''' then stamped onto bunvas, its white background included.
    ''' </summary>
    Dim mgbb As New Bitmap(350, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)
    ''' <summary>
    ''' Thumbnail of Form61's problem image, filled once in Form63_Load and shown in PictureBox2.
    ''' </summary>
    Dim img13 As New Bitmap(350, 80)
    Dim g13 As Graphics = Graphics.FromImage(img13)

    ''' <summary>
    ''' 4-pixel pen for the fraction bar that bun draws at y 50, between the numerator at y 0 and
    ''' the denominator at y 45.
    ''' </summary>
    Dim bunpen As Pen = New Pen(Color.Black, 4)
    ''' <summary>
    ''' Main 40-point font for numbers, signs and brackets. Positions in this form estimate its text
    ''' at 30 pixels per character, so "+12" counts as 90 pixels.
    ''' </summary>
    Dim fnt As Font = New Font("ＭＳ Ｐゴシック", 40)


    ''' <summary>
    ''' Bold italic font used for each variable x, drawn at y 15 while the digits beside it use y 23
    ''' or 25. bun also uses it for the text it appends after a number.
    ''' </summary>
    Dim fnmoji As Font = New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    ''' <summary>
    ''' 30-point font for the Japanese phrases that link the steps, drawn at y 30 to 32.
    ''' </summary>
    Dim fnt2 As Font = New Font("ＭＳ Ｐゴシック", 30)
    ''' <summary>
    ''' Used only for the exponent 2, drawn at y 23 just right of an x or a closing bracket.
    ''' </summary>
    Dim fntsisu As Font = New Font("ＭＳ Ｐゴシック", 20, FontStyle.Bold)

    Private rnd As New Random


    ''' <summary>
    ''' Copies Form61's current problem image into img13 so that it stays visible here.
    ''' Form61.PictureBox1 must hold an image before this form loads, because a Bitmap cannot be
    ''' built from Nothing.
    ''' </summary>
    Private Sub Form63_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim ff13 As New Bitmap(Form61.PictureBox1.Image)

        ' Bicubic resampling is set before the draw because the image is resized to 400x80 on the
        ' way in.
        g13.InterpolationMode = InterpolationMode.HighQualityBicubic

        g13.DrawImage(ff13, 0, 0, 400, 80)
        PictureBox2.Image = img13
        ' The copy can be released at once, since its pixels now live in img13, which PictureBox2
        ' keeps displaying.
        ff13.Dispose()
    End Sub

    ''' <summary>
    ''' Builds the solution picture. Rows go top to bottom at canvas y positions 40 or 50 apart.
    ''' Each row's white band is about 54 to 62 pixels tall after scaling, so it covers the lower
    ''' part of the area the row before painted. The drawing order of the rows therefore has to be
    ''' kept.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Every value is copied into a local. The Integers and Strings reassigned below (gf1, gf2,
        ' gf3, gf5, gd1, gb2) change only this click's copy, never Form61's fields.
        Dim gf1 As Integer = Form61.fa1 '隠してる方のx
        Dim gf2 As Integer = Form61.fa2 '隠してる方の言葉
        Dim gb1 As Integer = Form61.ba1 '表示のｘ
        Dim gb2 As Integer = Form61.ba2 '表示の言葉

        Dim gf3 As String = Form61.b1   '表示しているｘ
        Dim gf4 As String = Form61.b2   '表示している係数ｘなし
        Dim gd1 As Integer = Form61.da1 '因数分解の問で隠している方の式の係数ｘ
        Dim gd2 As Integer = Form61.da2 '因数分解の問で隠している方の式の係数ｘなし
        Dim gf5 As String = Form61.d1   '隠している方のｘ
        Dim gf6 As String = Form61.d2   '隠している方の係数ｘなし

        ' Selects one of the six layouts below. A value outside 0 to 5 matches no case and leaves
        ' canvas blank white.
        Dim moncase As Integer = Form61.moncase
        Dim kota1 As Integer = Form61.kota1
        Dim kota3 As Integer = Form61.kota3   'どのタイプの解説を説明しているか
        Dim kota2 As Integer = Form61.kota2
        ' rect2 is the usual source band of bunvas, rows 25 to 124. rect is the band from row 0,
        ' used only for the fraction rows that bun stamps at y 0. rect3 is the destination, mgaa's
        ' top 1000x100 pixels.
        Dim rect2 As New Rectangle(0, 25, 1000, 100)
        Dim rect As New Rectangle(0, 0, 1000, 100)
        Dim rect3 As New Rectangle(0, 0, rect2.Width, rect2.Height)

        ' Locals start at 0 or Nothing on every click. 文字数, ga2, nn, gata and gata2 hold estimated
        ' pixel widths, used to place the next piece of text on the same row.
        Dim iii, 文字数, ga2, nn, gata, gata2 As Integer
        Dim kuku, aka, kuta, kuta2, watasi1, watasi2 As Integer
        Dim f1, b1, magai, gada, acc As String

        ' The canvas is whitened first, so no row of an earlier solution is left beside this one.
        gg.FillRectangle(Brushes.White, 0, 0, 1000, 400)
        Select Case moncase 'どの問題の解説をするかによって異なってくるのであらかじめ指定しておく。
            ' Layout 0 first shows the hidden equation with its right side. It then shows x² + px
            ' + q = 0 built from the roots gf1 and gf2, its factors, and the two one-factor
            ' equations, and ends with both roots.
            Case 0
                '・因数分解の問題で実際に隠されている方の式を表示する
                '・隠されているほうの式の右辺を移項する(＝0の形にする)。その際符号を逆にする
                '・＝0の形にした方の式を因数分解する

                iii = 0
                ' Every row follows the same order: whiten the top rows of bunvas, write the text,
                ' copy the band into mgaa, draw mgaa onto canvas. Without the whitening, the
                ' previous row's text would remain under the new one.
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 35, 23)
                ' gd1 is the hidden equation's x coefficient; when it is 0, no x term is written
                ' on the left side. gb1 then chooses whether the right side is only the number gb2
                ' or the shown term gf3 x gf4.
                If gd1 = 0 Then
                    If gb1 = 0 Then
                        ggb.DrawString(gf6 & "=" & gb2.ToString, fnt, Brushes.Black, iii + 50, 25)
                        ' Width of the equation at 30 pixels per character, so that the phrase
                        ' follows it. For gf6 = "+6" and gb2 = 0, "+6=0" is 4 characters, or 120
                        ' pixels, and the phrase starts at x 180.
                        nn = (gf6 & "=" & gb2.ToString).Length * 30
                        ggb.DrawString("の右辺を移項すると", fnt2, Brushes.Black, iii + nn + 60, 32)

                    Else
                        ggb.DrawString(gf6 & "=" & gf3, fnt, Brushes.Black, iii + 文字数 + 80, 25)
                        ga2 = (gf6 & "=" & gf3).Length * 28
                        ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + ga2 + 80, 15)
                        ggb.DrawString(gf4, fnt, Brushes.Black, iii + 文字数 + ga2 + 110, 25)
                        nn = gf4.Length * 30
                        ggb.DrawString("の右辺を移項すると", fnt2, Brushes.Black, iii + 文字数 + ga2 + nn + 120, 32)

                    End If
                Else
                    ggb.DrawString(gf5, fnt, Brushes.Black, iii + 50, 25)
                    文字数 = gf5.Length * 30
                    ' The x follows the coefficient gf5 at the width just estimated plus 50.
                    ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 50, 15)
                    If gb1 = 0 Then
                        ggb.DrawString(gf6 & "=" & gb2.ToString, fnt, Brushes.Black, iii + 文字数 + 80, 25)
                        nn = (gf6 & "=" & gb2.ToString).Length * 30
                        ggb.DrawString("の右辺を移項すると", fnt2, Brushes.Black, iii + 文字数 + nn + 90, 32)

                    Else
                        ggb.DrawString(gf6 & "=" & gf3, fnt, Brushes.Black, iii + 文字数 + 80, 25)
                        ga2 = (gf6 & "=" & gf3).Length * 28
                        ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + ga2 + 80, 15)
                        ggb.DrawString(gf4, fnt, Brushes.Black, iii + 文字数 + ga2 + 110, 25)
                        nn = gf4.Length * 30
                        ggb.DrawString("の右辺を移項すると", fnt2, Brushes.Black, iii + 文字数 + ga2 + nn + 120, 32)
                    End If
                End If
                ' Copies bunvas rows 25 to 124 into mgaa's top 100 rows; the next line shrinks all
                ' of mgaa to 500x260 at canvas (0, 10).
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 0, 10, 500, 260)
                iii = 150
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 35, 23)
                ' The x coefficient is minus the sum of the roots, written with an explicit "+"
                ' when positive so that it can follow x². Example: gf1 = 2 and gf2 = 3 give "-5",
                ' and with gada below the row reads x²-5x+6=0.
                If -1 * gf1 + -1 * gf2 > 0 Then
                    magai = "+" & (-1 * gf1 + -1 * gf2).ToString
                Else
                    magai = (-1 * gf1 + -1 * gf2).ToString

                End If
                ' A coefficient of 1 or -1 is written as its bare sign. gf1 = -1 and gf2 = 2 give
                ' a sum of 1, so magai is "-" and the row shows x²-x-2=0.
                If -1 * gf1 + -1 * gf2 = 1 Then
                    magai = "+"

                End If
                If -1 * gf1 + -1 * gf2 = -1 Then
                    magai = "-"

                End If

                ' The constant is the product of the roots, again with an explicit "+" when
                ' positive.
                If gf1 * gf2 > 0 Then
                    gada = "+" & (gf1 * gf2).ToString
                Else
                    gada = (gf1 * gf2).ToString

                End If
                ' A zero product leaves no constant, as in case 5.
                If gf1 * gf2 = 0 Then gada = ""
                ' When the roots sum to 0, the x term is dropped entirely: gf1 = 3 and gf2 = -3
                ' give x²-9=0.
                If gf1 + gf2 = 0 Then
                    ggb.DrawString(gada & "=0", fnt, Brushes.Black, iii + 50, 25)
                Else
                    ggb.DrawString(magai, fnt, Brushes.Black, iii + 50, 25)
                    文字数 = magai.Length * 30
                    ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 50, 15)
                    ggb.DrawString(gada & "=0", fnt, Brushes.Black, iii + 文字数 + 80, 25)
                End If
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 50, 500, 260)

                iii = 150
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ' f1 and b1 are the negated roots, with an explicit "+" when positive, so "(x" &
                ' f1 & ")" reads (x-2) for a root of 2.
                If gf1 * -1 > 0 Then
                    f1 = "+" & (gf1 * -1).ToString
                Else
                    f1 = (gf1 * -1).ToString
                End If
                If gf2 * -1 > 0 Then
                    b1 = "+" & (gf2 * -1).ToString
                Else
                    b1 = (gf2 * -1).ToString
                End If
                ' The row reads (x f1)(x b1)=0. The second x is placed after f1's estimated width,
                ' so f1 = "-2" puts it at 150 + 60 + 80 = 290.
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(f1 & ")(", fnt, Brushes.Black, iii + 50, 25)
                文字数 = f1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 80, 15)
                ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, iii + 文字数 + 110, 25)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 90, 500, 260)
                iii = 80
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ' The x of the second bracket goes at this string's estimated width minus 45 px.
                ' Example: f1 = "-2" gives 10 characters, so the x lands at 80 + 255.
                ggb.DrawString(f1 & ")=0 ,  (", fnt, Brushes.Black, iii + 50, 25)
                文字数 = (f1 & ")=0 ,  (").Length * 30 - 45
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数, 15)
                ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, iii + 文字数 + 30, 25)

                ' The connecting phrase follows the second equation at its width plus 50. For b1 =
                ' "-3", "-3)=0" is 5 characters, or 150 pixels.
                nn = (b1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, iii + 文字数 + nn + 50, 30)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 140, 500, 260)
                iii = 160
                ' Whitens mgaa's top 160 rows as well. Drawn at scale 0.625, they clear a strip
                ' 100 canvas pixels tall from the row's y down.
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
                ggb.DrawString(gf1.ToString, fnt, Brushes.Black, iii + 60, 23)
                ' The comma sits at a fixed x 300 whatever the root's length, which is 150 on the
                ' canvas.
                ggb.DrawString(",", fnt, Brushes.Black, 300, 20)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 190, 500, 260)
                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
                ggb.DrawString(gf2.ToString, fnt, Brushes.Black, iii + 60, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                ' The second root is drawn at canvas x 160, with its text starting at bunvas x 0.
                ' Its opaque white band covers canvas x 160 to 660 on these rows, so any part of
                ' the first root beyond bunvas x 320 is hidden. This draw must come after the
                ' first.
                gg.DrawImage(mgaa, 160, 190, 500, 260)

            ' Layout 1 starts from (x gf3)² = gf5(x gf3) and moves the right side across. It
            ' factors out (x gf3) as the common bracket and then solves, listing the roots gf2
            ' first.
            Case 1
                iii = 150
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)

                ggb.DrawString(gf3 & ")", fnt, Brushes.Black, iii + 50, 23)
                文字数 = gf3.Length * 30 + 20
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 文字数 + 50, 23)
                ggb.DrawString("=" & gf5 & "(", fnt, Brushes.Black, iii + 文字数 + 70, 23)
                ' gf5 is followed by "(", so 45 extra pixels are counted before the second x.
                ga2 = gf5.Length * 30 + 45
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + ga2 + 70, 15)

                ggb.DrawString(gf3 & ")", fnt, Brushes.Black, iii + 文字数 + ga2 + 100, 23)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 10, 500, 260)
                iii = 150
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)

                ggb.DrawString(gf3 & ")", fnt, Brushes.Black, iii + 50, 23)
                文字数 = gf3.Length * 30 + 20
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 文字数 + 50, 23)

                ' gf5 is rebuilt as -gd1 in the usual sign style, so the right side's term moves
                ' across with its sign flipped; ±1 becomes the bare sign.
                If gd1 * -1 > 0 Then
                    gf5 = "+" & (gd1 * -1).ToString
                Else
                    gf5 = (gd1 * -1).ToString
                End If
                If gd1 * -1 = 1 Then
                    gf5 = "+"
                End If
                If gd1 * -1 = -1 Then
                    gf5 = "-"
                End If

                ' The second x goes at gf5's width plus 15 past this text's start.
                ggb.DrawString(gf5 & "(", fnt, Brushes.Black, iii + 文字数 + 70, 23)
                ga2 = gf5.Length * 30 + 15
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + ga2 + 70, 15)

                ggb.DrawString(gf3 & ")=0", fnt, Brushes.Black, iii + 文字数 + ga2 + 100, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 50, 500, 260)

                iii = 150
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)

                ggb.DrawString(gf3 & ")(", fnt, Brushes.Black, iii + 50, 23)
                文字数 = gf3.Length * 30 + 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 50, 15)
                ' The second bracket joins gf3 and the moved coefficient -gd1 with its sign. For
                ' example, "+2" and -3 give (x+2-3), and "+2" and 1 give (x+2+1).
                ggb.DrawString(gf3 & (gd1 * -1).ToString("+0;-0;0") & ")=0", fnt, Brushes.Black, iii + 文字数 + 80, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 90, 500, 260)
                iii = 150
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ' f1 and b1 are the negated roots, built as in layout 0.
                If gf1 * -1 > 0 Then
                    f1 = "+" & (gf1 * -1).ToString
                Else
                    f1 = (gf1 * -1).ToString
                End If
                If gf2 * -1 > 0 Then
                    b1 = "+" & (gf2 * -1).ToString
                Else
                    b1 = (gf2 * -1).ToString
                End If
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ' Factors and roots are listed as b1/gf2 first, the reverse of case 0.
                ggb.DrawString(b1 & ")(", fnt, Brushes.Black, iii + 50, 25)
                文字数 = b1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 80, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, iii + 文字数 + 110, 25)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 130, 500, 260)
                iii = 80
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(b1 & ")=0 ,  (", fnt, Brushes.Black, iii + 50, 25)
                文字数 = (b1 & ")=0 ,  (").Length * 30 - 45
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, iii + 文字数 + 30, 25)

                ga2 = (f1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, iii + 文字数 + ga2 + 50, 30)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 170, 500, 260)

                ' The roots row repeats layout 0's, with gf2 written first and gf1 second.
                iii = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
                ggb.DrawString(gf2.ToString, fnt, Brushes.Black, iii + 60, 23)
                ggb.DrawString(",", fnt, Brushes.Black, 300, 20)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 210, 500, 260)

                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
                ggb.DrawString(gf1.ToString, fnt, Brushes.Black, iii + 60, 23)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 160, 210, 500, 260)


            ' Layout 2 repeats the steps with a coefficient gf3 on x inside every bracket,
            ' treating gf3 x gf4 as one unit. When gf3 is not empty, a final row divides each root
            ' by gb1 and shows it as a reduced fraction.
            Case 2

                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, 0, 23)
                ggb.DrawString(gf3, fnt, Brushes.Black, 20, 23)
                ' iii is reused here as the width of gf3. The text after the x starts at iii + 50,
                ' and where gf3 appears a second time the offsets use iii * 2.
                iii = gf3.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(gf4 & ")", fnt, Brushes.Black, iii + 50, 23)
                文字数 = gf4.Length * 30 + 20
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 文字数 + 50, 23)
                ' With gd1 = 0 there is no middle term, and the constant gf6 follows the square
                ' directly.
                If gd1 = 0 Then

                    ggb.DrawString(gf6 & "=0", fnt, Brushes.Black, iii + 文字数 + 70, 23)
                Else
                    ggb.DrawString(gf5 & "(", fnt, Brushes.Black, iii + 文字数 + 70, 23)
                    ' gata is gf5's width plus 10 for the bracket. With gf3 = "2", gf4 = "+1" and
                    ' gf5 = "-3", the second x lands at 60 + 80 + 70 + 70 = 280.
                    gata = gf5.Length * 30 + 10
                    ggb.DrawString(gf3, fnt, Brushes.Black, iii + 文字数 + gata + 70, 23)
                    ggb.DrawString("x", fnmoji, Brushes.Black, iii * 2 + 文字数 + gata + 70, 15)
                    ggb.DrawString(gf4 & ")" & gf6 & "=0", fnt, Brushes.Black, iii * 2 + 文字数 + gata + 100, 23)
                End If


                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 50, 10, 500, 260)

                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, 0, 23)
                ggb.DrawString(gf3, fnt, Brushes.Black, 20, 23)
                iii = gf3.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)

                ' magai is -(gb2 + gf1), so the constant gb2 plus magai equals -gf1, which matches
                ' f1 on the next row. Example: gb2 = 3 and gf1 = 5 give "-8". When the sum is 0,
                ' nothing is added.
                If (gb2 + gf1) * -1 > 0 Then
                    magai = "+" & ((gb2 + gf1) * -1).ToString
                Else
                    magai = ((gb2 + gf1) * -1).ToString

                End If
                If gb2 + gf1 = 0 Then
                    magai = ""
                End If
                ' gada is built the same way from gf2, so its bracket's constant matches b1 on the
                ' next row. Example: gb2 = 3 and gf2 = -1 give "-2".
                If (gb2 + gf2) * -1 > 0 Then
                    gada = "+" & ((gb2 + gf2) * -1).ToString
                Else
                    gada = ((gb2 + gf2) * -1).ToString

                End If
                If gb2 + gf2 = 0 Then
                    gada = ""
                End If
                ' Both brackets are written in one string up to the second gf3. The second x
                ' follows at the width of gf4 and magai plus 20, after twice the width of gf3.
                ggb.DrawString(gf4 & magai & ")(" & gf3, fnt, Brushes.Black, iii + 50, 23)
                文字数 = (gf4 & magai).Length * 30 + 20
                ggb.DrawString("x", fnmoji, Brushes.Black, iii * 2 + 文字数 + 50, 15)
                ggb.DrawString(gf4 & gada & ")=0", fnt, Brushes.Black, iii * 2 + 文字数 + 80, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 50, 50, 500, 260)

                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                If gf1 * -1 > 0 Then
                    f1 = "+" & (gf1 * -1).ToString
                Else
                    f1 = (gf1 * -1).ToString
                End If
                If gf2 * -1 > 0 Then
                    b1 = "+" & (gf2 * -1).ToString
                Else
                    b1 = (gf2 * -1).ToString
                End If
                ggb.DrawString("(", fnt, Brushes.Black, 0, 23)
                ggb.DrawString(gf3, fnt, Brushes.Black, 20, 23)
                iii = gf3.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(f1 & ")(" & gf3, fnt, Brushes.Black, iii + 50, 23)
                文字数 = f1.Length * 30 + 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii * 2 + 文字数 + 50, 15)
                ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, iii * 2 + 文字数 + 80, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 50, 90, 500, 260)

                ' The one-factor equations keep gf3 before each x.
                iii = 80
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(" & gf3, fnt, Brushes.Black, iii, 23)
                文字数 = gf3.Length * 30 + 20
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数, 15)
                ggb.DrawString(f1 & ")=0 ,  (" & gf3, fnt, Brushes.Black, iii + 文字数 + 30, 25)

                ' Estimated width of the first equation less 100 pixels. f1 = "-3" and gf3 = "2"
                ' give 11 characters, so 330 - 100 = 230.
                gata2 = (f1 & ")=0 ,  (" & gf3).Length * 30 - 100
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + gata2 + 30, 15)
                ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, iii + 文字数 + gata2 + 60, 25)

                nn = (b1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, iii + 文字数 + gata2 + nn + 70, 30)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 130, 500, 260)

                iii = 120
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ' Solves each factor for gf3 x: first gf3 x = gf1, then gf3 x = gf2 from a fixed x
                ' 340.
                ggb.DrawString(gf3, fnt, Brushes.Black, iii, 23)
                文字数 = gf3.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数, 15)
                ggb.DrawString("=" & gf1.ToString, fnt, Brushes.Black, iii + 文字数 + 30, 25)
                ggb.DrawString(",", fnt, Brushes.Black, 300, 20)
                ggb.DrawString(gf3, fnt, Brushes.Black, 340, 25)
                ggb.DrawString("x", fnmoji, Brushes.Black, 340 + 文字数, 15)
                ggb.DrawString("=" & gf2.ToString, fnt, Brushes.Black, 340 + 文字数 + 30, 25)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 170, 500, 260)

                ' The fraction rows run only when gf3 is non-empty, that is, when a coefficient
                ' was written before x.
                If (gf3 = "") = False Then


                    iii = 120
                    g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                    ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                    ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
                    ' kuta ends as the largest number from 1 to 20 that divides both gb1 and gf1,
                    ' and it is used to reduce gf1/gb1. Example: gb1 = 4 and gf1 = 6 give kuta =
                    ' 2, so the root is drawn as 3/2.
                    kuta = 1
                    For i As Integer = 1 To 20
                        If (gb1 Mod i = 0 And gf1 Mod i = 0) Then
                            kuta = i
                        End If
                    Next
                    ' kuta divides both values exactly, so these divisions leave no remainder and
                    ' the results fit back into Integers unchanged.
                    watasi1 = gb1 / kuta
                    gf1 = gf1 / kuta
                    ' fu = 1 draws a minus only when gf1/watasi1 is negative, and moji "0" appends
                    ' no text. The fraction is stamped at bunvas (190, 0), so its white box covers
                    ' x 190 to 540 from the top.
                    bun(iii + 70, 0, gf1, watasi1, 1, "0")
                    ' The comma is drawn after bun because, drawn earlier, it would lie under that
                    ' white box.
                    ggb.DrawString(",", fnt, Brushes.Black, 300, 20)
                    ' Copies from row 0 (rect), since bun puts the numerator at the top of mgbb,
                    ' above the usual band.
                    g.DrawImage(bunvas, rect3, rect, GraphicsUnit.Pixel)

                    gg.DrawImage(mgaa, 0, 220, 500, 260)


                    iii = 0
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 130)
                    ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                    ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
                    ' Same reduction for the second root, gf2/gb1.
                    kuta2 = 1
                    For i As Integer = 1 To 20
                        If (gb1 Mod i = 0 And gf2 Mod i = 0) Then
                            kuta2 = i
                        End If
                    Next
                    watasi2 = gb1 / kuta2
                    gf2 = gf2 / kuta2
                    bun(iii + 70, 0, gf2, watasi2, 1, "0")

                    g.DrawImage(bunvas, rect3, rect, GraphicsUnit.Pixel)

                    ' Placed at canvas x 180, the second fraction row covers the canvas from there
                    ' to the right, as in the other layouts.
                    gg.DrawImage(mgaa, 180, 220, 500, 260)
                End If


            ' Layout 3 expands x² + (x gf3)² = gf5 and collects it to 2x². It then divides by 2,
            ' factors and solves.
            Case 3
                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 40, 23)

                ggb.DrawString("+(", fnt, Brushes.Black, iii + 60, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 60 + 50, 15)

                ggb.DrawString(gf3 & ")", fnt, Brushes.Black, iii + 60 + 80, 23)
                文字数 = gf3.Length * 30 + 20
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 140 + 文字数, 23)
                ggb.DrawString("=" & gf5, fnt, Brushes.Black, iii + 文字数 + 160, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 50, 10, 500, 260)

                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 40, 23)
                ggb.DrawString("+", fnt, Brushes.Black, iii + 60, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 90, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 130, 23)
                If gb1 > 0 Then
                    ' The expanded cross term is 2·gb1, written with its sign. gb1 = 3 gives "+6",
                    ' with the constant gb1² = 9 following as "+9"; gb1 = 0 gives "0".
                    gf3 = "+" & (gb1 * 2).ToString
                Else
                    gf3 = (gb1 * 2).ToString
                End If
                ' gf5 becomes -gd1, the right side moved over.
                If gd1 * -1 > 0 Then
                    gf5 = "+" & (gd1 * -1).ToString()
                Else
                    gf5 = (gd1 * -1).ToString()
                End If
                ggb.DrawString(gf3, fnt, Brushes.Black, iii + 60 + 80, 23)
                文字数 = gf3.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 60 + 80, 15)
                ' gb1² is never negative, so a fixed "+" precedes it.
                ggb.DrawString("+" & (gb1 * gb1).ToString & gf5 & "=0", fnt, Brushes.Black, iii + 文字数 + 60 + 110, 23)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 50, 50, 500, 260)
                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("2", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 30, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 70, 23)
                ' 文字数 still holds gf3's width from row 2, and it places this row's x.
                ggb.DrawString(gf3, fnt, Brushes.Black, iii + 90, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 90, 15)
                ' The constant is taken from the roots as 2 × gf1 × gf2, so halving it gives the
                ' product used on row 5. gf1 = 1 and gf2 = -4 give "-8".
                gd1 = 2 * gf1 * gf2
                If gd1 > 0 Then
                    gf5 = "+" & gd1.ToString
                Else
                    gf5 = gd1.ToString
                End If

                ggb.DrawString(gf5 & "=0", fnt, Brushes.Black, iii + 文字数 + 120, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 50, 90, 500, 260)

                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ' A text-only row; the row after it is the halved equation x² + gb1x + gf1gf2 = 0.
                ggb.DrawString("2でわると", fnt2, Brushes.Black, 0, 30)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 30, 130, 500, 260)
                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 40, 23)
                ' After dividing by 2, the x coefficient is gb1 itself, with ±1 shown as a bare
                ' sign.
                If gb1 > 0 Then
                    gf3 = "+" & gb1.ToString
                Else
                    gf3 = gb1.ToString
                End If
                If gb1 = 1 Then
                    gf3 = "+"
                End If
                If gb1 = -1 Then
                    gf3 = "-"
                End If
                ggb.DrawString(gf3, fnt, Brushes.Black, iii + 60, 23)
                文字数 = gf3.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 60, 15)
                ' The constant is now gf1 × gf2 directly.
                gd1 = gf1 * gf2
                If gd1 > 0 Then
                    gf5 = "+" & gd1.ToString
                Else
                    gf5 = gd1.ToString
                End If

                ggb.DrawString(gf5 & "=0", fnt, Brushes.Black, iii + 文字数 + 90, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 50, 170, 500, 260)
                iii = 100
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ' From here the steps match layout 1's: the factors listed b1 first, then the
                ' one-factor equations, then the roots gf2 and gf1.
                If gf1 * -1 > 0 Then
                    f1 = "+" & (gf1 * -1).ToString
                Else
                    f1 = (gf1 * -1).ToString
                End If
                If gf2 * -1 > 0 Then
                    b1 = "+" & (gf2 * -1).ToString
                Else
                    b1 = (gf2 * -1).ToString
                End If
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(b1 & ")(", fnt, Brushes.Black, iii + 50, 25)
                文字数 = b1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 80, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, iii + 文字数 + 110, 25)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 210, 500, 260)
                iii = 80
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(b1 & ")=0 ,  (", fnt, Brushes.Black, iii + 50, 25)
                文字数 = (b1 & ")=0 ,  (").Length * 30 - 45
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, iii + 文字数 + 30, 25)
                ga2 = (f1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, iii + 文字数 + ga2 + 50, 30)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 250, 500, 260)

                iii = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
                ggb.DrawString(gf2.ToString, fnt, Brushes.Black, iii + 60, 23)
                ggb.DrawString(",", fnt, Brushes.Black, 300, 20)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 290, 500, 260)

                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
                ggb.DrawString(gf1.ToString, fnt, Brushes.Black, iii + 60, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 160, 290, 500, 260)


            ' Layout 4 repeats layout 3 with 3x² on the left. The collected term is therefore 4x²,
            ' the constant is 4 × gf1 × gf2 and the division is by 4.
            Case 4
                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("3", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 30, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 70, 23)

                ggb.DrawString("+(", fnt, Brushes.Black, iii + 90, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 140, 15)

                ggb.DrawString(gf3 & ")", fnt, Brushes.Black, iii + 170, 23)
                文字数 = gf3.Length * 30 + 20
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 170 + 文字数, 23)
                ggb.DrawString("=" & gf5, fnt, Brushes.Black, iii + 文字数 + 190, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 50, 10, 500, 260)

                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("3", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 30, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 70, 23)
                ggb.DrawString("+", fnt, Brushes.Black, iii + 90, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 120, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 160, 23)
                If gb1 > 0 Then
                    gf3 = "+" & (gb1 * 2).ToString
                Else
                    gf3 = (gb1 * 2).ToString
                End If
                If gd1 * -1 > 0 Then
                    gf5 = "+" & (gd1 * -1).ToString()
                Else
                    gf5 = (gd1 * -1).ToString()
                End If
                ggb.DrawString(gf3, fnt, Brushes.Black, iii + 180, 23)
                文字数 = gf3.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 180, 15)
                ggb.DrawString("+" & (gb1 * gb1).ToString & gf5 & "=0", fnt, Brushes.Black, iii + 文字数 + 210, 23)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 50, 50, 500, 260)
                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("4", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 30, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 70, 23)
                ggb.DrawString(gf3, fnt, Brushes.Black, iii + 90, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 90, 15)
                gd1 = 4 * gf1 * gf2
                If gd1 > 0 Then
                    gf5 = "+" & gd1.ToString
                Else
                    gf5 = gd1.ToString
                End If

                ggb.DrawString(gf5 & "=0", fnt, Brushes.Black, iii + 文字数 + 120, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 50, 90, 500, 260)

                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ' Same text-only row as in layout 3, dividing by 4.
                ggb.DrawString("4でわると", fnt2, Brushes.Black, 0, 30)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 30, 130, 500, 260)
                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("2", fntsisu, Brushes.Black, iii + 40, 23)
                ' gb1 / 2 is a floating-point division, so its text can carry a decimal part. gb1
                ' = 4 gives "+2", gb1 = 3 gives a plus sign before 1.5, and gb1 = 2 or -2 leaves
                ' only the sign.
                If gb1 > 0 Then
                    gf3 = "+" & (gb1 / 2).ToString
                Else
                    gf3 = (gb1 / 2).ToString
                End If
                If (gb1 / 2) = 1 Then
                    gf3 = "+"
                End If
                If (gb1 / 2) = -1 Then
                    gf3 = "-"
                End If
                ggb.DrawString(gf3, fnt, Brushes.Black, iii + 60, 23)
                文字数 = gf3.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 60, 15)
                ' As in layout 3, the constant after dividing is gf1 × gf2.
                gd1 = gf1 * gf2
                If gd1 > 0 Then
                    gf5 = "+" & gd1.ToString
                Else
                    gf5 = gd1.ToString
                End If

                ggb.DrawString(gf5 & "=0", fnt, Brushes.Black, iii + 文字数 + 90, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)
                gg.DrawImage(mgaa, 50, 170, 500, 260)
                iii = 100
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                If gf1 * -1 > 0 Then
                    f1 = "+" & (gf1 * -1).ToString
                Else
                    f1 = (gf1 * -1).ToString
                End If
                If gf2 * -1 > 0 Then
                    b1 = "+" & (gf2 * -1).ToString
                Else
                    b1 = (gf2 * -1).ToString
                End If
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(b1 & ")(", fnt, Brushes.Black, iii + 50, 25)
                文字数 = b1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 80, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, iii + 文字数 + 110, 25)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 210, 500, 260)
                iii = 80
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(b1 & ")=0 ,  (", fnt, Brushes.Black, iii + 50, 25)
                文字数 = (b1 & ")=0 ,  (").Length * 30 - 45
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, iii + 文字数 + 30, 25)
                ga2 = (f1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, iii + 文字数 + ga2 + 50, 30)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 250, 500, 260)

                iii = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
                ggb.DrawString(gf2.ToString, fnt, Brushes.Black, iii + 60, 23)
                ggb.DrawString(",", fnt, Brushes.Black, 300, 20)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 290, 500, 260)

                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
                ggb.DrawString(gf1.ToString, fnt, Brushes.Black, iii + 60, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 160, 290, 500, 260)
            ' Layout 5 expands (x gf5)² or (x gf5)(x gf6) = gf4, moves everything to one side,
            ' then factors and solves. When gf4 is "0" the first three rows are skipped, leaving
            ' canvas y 10 to 90 blank. The factoring rows start at y 130 either way.
            Case 5
                If gf4 = "0" Then

                Else
                    iii = 0
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ' Equal gd1 and gd2 mean both brackets are the same, so the product is written
                    ' as one squared bracket.
                    If gd1 = gd2 Then
                        ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                        ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                        ggb.DrawString(gf5 & ")", fnt, Brushes.Black, iii + 50, 23)
                        文字数 = gf5.Length * 30 + 20
                        ggb.DrawString("2", fntsisu, Brushes.Black, iii + 文字数 + 50, 23)
                        ggb.DrawString("=" & gf4, fnt, Brushes.Black, iii + 文字数 + 70, 23)
                    Else
                        ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                        ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                        ggb.DrawString(gf5 & ")(", fnt, Brushes.Black, iii + 50, 23)
                        文字数 = gf5.Length * 30 + 30
                        ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 50, 15)
                        ggb.DrawString(gf6 & ")", fnt, Brushes.Black, iii + 文字数 + 80, 23)
                        ' gata is gf6's width plus 20 for the bracket.
                        gata = gf6.Length * 30 + 20
                        ggb.DrawString("=" & gf4, fnt, Brushes.Black, iii + 文字数 + gata + 80, 23)

                    End If
                    g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                    gg.DrawImage(mgaa, 50, 10, 500, 260)

                    iii = 10
                    g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, iii + 35, 23)
                    ' kuku is the expanded x coefficient, -(gd1 + gd2), in the usual sign text;
                    ' aka is gd1 × gd2 and gada is -gb2. Example: gd1 = 2, gd2 = 3 and gb2 = 4
                    ' give x²-5x+6-4=0.
                    kuku = (gd1 + gd2) * -1
                    If kuku > 0 Then
                        magai = "+" & kuku.ToString()
                    Else
                        magai = kuku.ToString()
                    End If
                    If kuku = 1 Then
                        magai = "+"
                    End If
                    If kuku = -1 Then
                        magai = "-"
                    End If
                    aka = gd1 * gd2
                    If aka > 0 Then
                        acc = "+" & aka.ToString()
                    Else
                        acc = aka.ToString()
                    End If
                    ' gb2 is negated in place because the right side changes sign when it is
                    ' moved; a value of 0 adds nothing.
                    gb2 = gb2 * -1
                    If gb2 > 0 Then
                        gada = "+" & gb2.ToString()
                    Else
                        gada = gb2.ToString()
                    End If
                    If gb2 = 0 Then
                        gada = ""
                    End If
                    ' A zero x coefficient writes only the constants after x².
                    If kuku = 0 Then
                        ggb.DrawString(acc & gada & "=0", fnt, Brushes.Black, iii + 50, 23)
                    Else
                        ggb.DrawString(magai, fnt, Brushes.Black, iii + 50, 23)
                        文字数 = magai.Length * 30
                        ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 50, 15)
                        ggb.DrawString(acc & gada & "=0", fnt, Brushes.Black, iii + 文字数 + 80, 23)
                    End If
                    g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                    gg.DrawImage(mgaa, 50, 50, 500, 260)

                    iii = 10
                    g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, iii + 35, 23)
                    ' Row 3 combines the constants into gf1 × gf2. The x term reuses magai and the
                    ' 文字数 set on row 2, which took the same branch because both rows test kuku.
                    If kuku = 0 Then
                        If gf1 * gf2 > 0 Then
                            ggb.DrawString("+" & (gf1 * gf2).ToString() & "=0", fnt, Brushes.Black, iii + 55, 23)
                        Else
                            ' A zero product leaves "=0" straight after the x² (and x) terms.
                            If gf1 * gf2 = 0 Then
                                ggb.DrawString("=0", fnt, Brushes.Black, iii + 55, 23)
                            Else
                                ggb.DrawString((gf1 * gf2).ToString() & "=0", fnt, Brushes.Black, iii + 55, 23)
                            End If
                        End If
                    Else
                        ggb.DrawString(magai, fnt, Brushes.Black, iii + 50, 23)
                        ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 50, 15)
                        If gf1 * gf2 > 0 Then
                            ggb.DrawString("+" & (gf1 * gf2).ToString() & "=0", fnt, Brushes.Black, iii + 文字数 + 80, 23)
                        Else
                            If gf1 * gf2 = 0 Then
                                ggb.DrawString("=0", fnt, Brushes.Black, iii + 文字数 + 80, 23)
                            Else
                                ggb.DrawString((gf1 * gf2).ToString() & "=0", fnt, Brushes.Black, iii + 文字数 + 80, 23)
                            End If

                        End If
                    End If
                    g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                    gg.DrawImage(mgaa, 50, 90, 500, 260)
                End If

                ' These factoring rows run for every layout-5 problem, including gf4 = "0".
                iii = 100
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                If gf1 * -1 > 0 Then
                    f1 = "+" & (gf1 * -1).ToString
                Else
                    f1 = (gf1 * -1).ToString
                End If
                If gf2 * -1 > 0 Then
                    b1 = "+" & (gf2 * -1).ToString
                Else
                    b1 = (gf2 * -1).ToString
                End If
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(b1 & ")(", fnt, Brushes.Black, iii + 50, 25)
                文字数 = b1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数 + 80, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, iii + 文字数 + 110, 25)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 130, 500, 260)
                iii = 80
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                ggb.DrawString("(", fnt, Brushes.Black, iii, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 20, 15)
                ggb.DrawString(b1 & ")=0 ,  (", fnt, Brushes.Black, iii + 50, 25)
                文字数 = (b1 & ")=0 ,  (").Length * 30 - 45
                ggb.DrawString("x", fnmoji, Brushes.Black, iii + 文字数, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, iii + 文字数 + 30, 25)

                nn = (f1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, iii + 文字数 + nn + 50, 30)
                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 170, 500, 260)

                ' The roots row repeats the other layouts', with gf2 first.
                iii = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
                ggb.DrawString(gf2.ToString, fnt, Brushes.Black, iii + 60, 23)
                ggb.DrawString(",", fnt, Brushes.Black, 300, 20)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 0, 210, 500, 260)

                iii = 0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, iii, 15)
                ggb.DrawString("=", fnt, Brushes.Black, iii + 30, 23)
                ggb.DrawString(gf1.ToString, fnt, Brushes.Black, iii + 60, 23)

                g.DrawImage(bunvas, rect3, rect2, GraphicsUnit.Pixel)

                gg.DrawImage(mgaa, 160, 210, 500, 260)

        End Select


        ' PictureBox1 is given canvas itself, so the next click repaints the same bitmap it shows.
        PictureBox1.Image = canvas


    End Sub
    ''' <summary>
    ''' Draws a signed fraction buna/bunb into mgbb, or a whole number when |bunb| is 1, optionally
    ''' followed by the text moji. It then stamps mgbb onto bunvas at (xx, yy) and returns the width
    ''' used in pixels. fu = 0 leaves no room for a sign, fu = 1 shows only a minus, and any other
    ''' value always shows "+" or "-". moji = "0" means nothing follows.
    ''' </summary>
    Function bun(xx As Integer, yy As Integer, buna As Integer, bunb As Integer, fu As Integer, moji As String) As Integer
        ' Whitens mgbb's top 100 rows so that the previous call's fraction does not show through.
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 100)

        Dim gonzon, sizesuu, bunsen As Integer
        Dim suba, subb As String

        Dim fugou As Integer
        ' The digits come from absolute values; the sign is handled separately as fugou.
        suba = Math.Abs(buna).ToString
        subb = Math.Abs(bunb).ToString
        ' A zero numerator or denominator counts as positive here, so no minus is drawn for 0.
        If buna * bunb >= 0 Then
            fugou = 1   '答が+なら１-なら-1
        Else
            fugou = -1
        End If
        ' gonzon is the room reserved for the sign: 35 pixels when a sign is drawn, otherwise 0.
        If fu = 0 Then '符号を記入するのに場所が必要か不必要かを判断
            gonzon = 0
        Else
            If fugou = -1 Then
                gb.DrawString("-", fnt, Brushes.Black, 0, 23)
                gonzon = 35
            Else
                If fu = 1 Then
                    gonzon = 0
                Else
                    gb.DrawString("+", fnt, Brushes.Black, 0, 23)
                    gonzon = 35
                End If
            End If
        End If

        ' A denominator of ±1 gives a whole number. A numerator of 1 with text after it is left
        ' out, so 1 with moji "x" shows only x, or -x when negative with a sign allowed.
        If Math.Abs(bunb) = 1 Then
            If CDbl(suba) = 1 Then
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
            ' A zero numerator over any other denominator shows just 0, and the width returned is
            ' 30, without the sign room.
            If buna = 0 Then
                gb.DrawString("0", fnt, Brushes.Black, gonzon, 23)
                bunsen = 30
            Else



                ' Half the length difference, 15 pixels per extra digit, centres the shorter
                ' number over or under the longer one.
                sizesuu = Math.Abs(subb.Length - suba.Length) * 30 / 2
                ' When the denominator is at least as long, it starts at the left edge and the
                ' numerator is indented; otherwise the reverse. Example: 3/12 puts 12 at 3 +
                ' gonzon and 3 at 18 + gonzon.
                If (suba.Length > subb.Length) = False Then

                    gb.DrawString(subb, fnt, Brushes.Black, 3 + gonzon, 45)
                    gb.DrawString(suba, fnt, Brushes.Black, 3 + sizesuu + gonzon, 0)


                    ' The bar spans the longer number: for 12 it is 2 × 30 + 13 = 73 pixels.
                    sizesuu = subb.Length * 30 + 13

                Else
                    gb.DrawString(subb, fnt, Brushes.Black, 3 + gonzon + sizesuu, 45)
                    gb.DrawString(suba, fnt, Brushes.Black, 3 + gonzon, 0)
                    sizesuu = suba.Length * 30 + 13

                End If

                ' Bar at y 50. For 3/12 with no sign it runs from x 5 to 73, and the width
                ' returned is 69.
                gb.DrawLine(bunpen, 5 + gonzon, 50, gonzon + sizesuu, 50)
                bunsen = gonzon + sizesuu - 4

            End If


        End If
        ' moji "0" is the marker for no text. Otherwise the text is added in the italic font right
        ' after the number, widening the result by 30 per character plus 10.
        If moji = "0" Then
        Else

            gb.DrawString(moji, fnmoji, Brushes.Black, bunsen, 15)
            bunsen = bunsen + moji.Length * 30 + 10
        End If


        ' The whole 350x160 mgbb is stamped, so its white top 100 rows cover whatever bunvas had
        ' there.
        ggb.DrawImage(mgbb, xx, yy)
        Return bunsen
    End Function

    ''' <summary>
    ''' Buttons 2 to 8 each just show another form through its default instance; this form and its
    ''' picture stay as they are.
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
