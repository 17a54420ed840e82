''' <summary>
''' Builds a picture of a worked quadratic solution and shows it on this form. Load puts a
''' bicubic-scaled copy of Form11's PictureBox1 image into PictureBox2. Button1 reads the case
''' number, factor strings and x values from Form11's public fields. It writes each step as one line
''' on the bunvas buffer, placing text by a fixed 30-pixel-per-character estimate, and shrinks that
''' line onto canvas at a growing vertical offset before handing canvas to PictureBox1. bun renders
''' a signed fraction, optionally followed by a variable, onto the same buffer and returns where the
''' next text may start.
''' </summary>
Public Class Form13
    ''' <summary>
    ''' Accumulated image shown in PictureBox1; Button1 never clears it, so a second click paints
    ''' over the first result. It and gg are public, so drawing through gg from elsewhere also lands
    ''' here.
    ''' </summary>
    Public canvas As New Bitmap(1000, 400)
    Public gg As Graphics = Graphics.FromImage(canvas)      '因数分解の表
    ''' <summary>
    ''' One-line scratch buffer: each step white-fills its top band, writes the line, then copies it
    ''' onto canvas; bun also stamps fractions here.
    ''' </summary>
    Dim bunvas As New Bitmap(1000, 400)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)

    ''' <summary>
    ''' Crop stage: rows 30 to 129 of bunvas are copied to its top 100 rows, then the whole bitmap
    ''' is shrunk to 500x260, so each row lands at about 0.625 of its height.
    ''' </summary>
    Dim mgaa As New Bitmap(1000, 416)          'フォーム上で表示
    Dim g As Graphics = Graphics.FromImage(mgaa)
    Dim mgbb As New Bitmap(350, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)

    Dim img13 As New Bitmap(350, 80)         'フォーム上で表示
    Dim g13 As Graphics = Graphics.FromImage(img13)

    Dim bunpen As Pen = New Pen(Color.Black, 4)         '分数の線
    Dim fnt As New Font("ＭＳ Ｐゴシック", 40)
    ''' <summary>
    ''' Variable letters are drawn at y 15, a few pixels above the fnt text at y 23 to 25.
    ''' </summary>
    Dim fnmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)  '文字（allxやx
    Dim fnt2 As New Font("ＭＳ Ｐゴシック", 30)
    Dim fntsisu As New Font("ＭＳ Ｐゴシック", 20, FontStyle.Bold)
    Dim rnd As New Random()       'randoam関数
    '===================================================== 変数名の重複注意
    Private Sub Form13_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Copying into a new Bitmap lets the temporary be disposed after drawing while the source
        ' image is only read; Form11.PictureBox1 must already hold an image, since New Bitmap
        ' throws on Nothing.
        Dim bitmap As New Bitmap(Form11.PictureBox1.Image)         '拡大縮小
        g13.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic       '滑らかに
        g13.DrawImage(bitmap, 0, 0, 400, 80)                                    '描写
        bitmap.Dispose()
        PictureBox2.Image = img13
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click     '解き方の確認
        ' Inputs come only from Form11's fields; f1 and b1 are drawn as given with no sign added,
        ' so any sign must be part of the strings.
        Dim fa1 As Integer = Form11.fa1
        Dim fa2 As Integer = Form11.fa2
        Dim ba1 As Integer = Form11.ba1
        Dim ba2 As Integer
        Dim f1, b1 As String
        Dim da1, da2, cx, haba, moncase, kota1, kota2, kota3 As Integer
        f1 = Form11.f1
        b1 = Form11.b1
        da1 = Form11.da1
        da2 = Form11.da2
        moncase = Form11.moncase

        kota1 = Form11.kota1
        kota3 = Form11.kota3
        kota2 = Form11.kota2

        ' tamoto is the source band of bunvas and rect its destination at the top of mgaa, so the
        ' crop drops the top 30 rows of each line.
        Dim tamoto As Rectangle = New Rectangle(0, 30, 1000, 100)        '元の大きさ
        Dim rect As Rectangle = New Rectangle(0, 0, tamoto.Width, tamoto.Height)     '全体の大きさ


        ' Cases 0 and 1 draw four lines (factored form, each factor set to zero, then x equals
        ' each value) at y 0, 30, 95 and 130; case 2 draws three with one value. Any other value
        ' adds nothing, but canvas is still assigned.
        Select Case moncase
            Case 0      'ax2乗+C とりあえず自力+cの時
                cx = 10
                'グラフ変数は，因数分解(x+a)(x+b)=0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)              '色塗り
                ggb.DrawString("(", fnt, Brushes.Black, cx, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, cx + 20, 15)
                ggb.DrawString(f1 & ")(", fnt, Brushes.Black, cx + 50, 25)
                ' Each character counts as 30 px. With f1 = "+3", ba2 = 60, so the second x sits
                ' at 150 and b1 at 180; with b1 = "-5", haba = 150 and より starts at 330.
                ba2 = f1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, cx + ba2 + 80, 15)
                ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, cx + ba2 + 110, 25)
                haba = (b1 & ")=0").Length * 30
                ggb.DrawString("より", fnt2, Brushes.Black, cx + ba2 + haba + 110, 30)

                g.DrawImage(bunvas, rect, tamoto, GraphicsUnit.Pixel)   '縁飾り付きで描画
                ' Later steps are drawn over the lower part of earlier ones, so their order and
                ' offsets decide what stays visible.
                gg.DrawImage(mgaa, 0, 0, 500, 260)                       '描写

                cx = 10
                'グラフ変数は，(x+a)=0,(x+b)=0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)              '色塗り
                ggb.DrawString("(", fnt, Brushes.Black, cx, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, cx + 20, 15)
                ggb.DrawString(f1 & ")=0 ,  (", fnt, Brushes.Black, cx + 50, 25)
                ' ba2 spans the whole prefix less 45 px: with f1 = "+3" the string has 10
                ' characters, giving ba2 = 255 and the second x at 265.
                ba2 = (f1 & ")=0 ,  (").Length * 30 - 45
                ggb.DrawString("x", fnmoji, Brushes.Black, cx + ba2, 15)
                ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, cx + ba2 + 30, 25)
                haba = (b1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, cx + ba2 + haba + 30, 30)

                ' This step skips the mgaa crop and scales the entire 1000x400 buffer to 500x260
                ' at y 30.
                gg.DrawImage(bunvas, 0, 30, 500, 260)                       '描写

                cx = 160        'x=から
                ' Both buffers are whitened to 160 rows because the shorter answer line would
                ' otherwise leave the tail of the previous line, and mgaa rows 100 to 159 are not
                ' replaced by the copy.
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, cx, 15)
                ggb.DrawString("=", fnt, Brushes.Black, cx + 30, 23)
                ggb.DrawString(kota1.ToString, fnt, Brushes.Black, cx + 60, 23)

                g.DrawImage(bunvas, rect, tamoto, GraphicsUnit.Pixel)   '縁飾り付きで描画
                gg.DrawImage(mgaa, 0, 95, 500, 260)                       '描写

                cx = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, cx, 15)
                ggb.DrawString("=", fnt, Brushes.Black, cx + 30, 23)
                ggb.DrawString(kota2.ToString, fnt, Brushes.Black, cx + 60, 23)

                g.DrawImage(bunvas, rect, tamoto, GraphicsUnit.Pixel)   '縁飾り付きで描画
                gg.DrawImage(mgaa, 0, 130, 500, 260)                       '描写

            Case 1      ' ax2乗+bx+C
                cx = 10       'x=の前
                'グラフ変数は，因数分解(x+a)(x+b)=0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)              '色塗り
                ggb.DrawString(b1, fnt, Brushes.Black, cx, 23)
                ' Here b1 is written before x, so every later position shifts by its estimated
                ' width.
                ba2 = b1.Length * 30
                ggb.DrawString("x", fnmoji, Brushes.Black, cx + ba2, 15)
                ggb.DrawString("(", fnt, Brushes.Black, cx + ba2 + 30, 25)
                ggb.DrawString("x", fnmoji, Brushes.Black, cx + ba2 + 50, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, cx + ba2 + 80, 25)
                haba = (f1 & ")=0").Length * 30
                ggb.DrawString("より", fnt2, Brushes.Black, cx + ba2 + haba + 80, 30)

                g.DrawImage(bunvas, rect, tamoto, GraphicsUnit.Pixel)   '縁飾り付きで描画
                gg.DrawImage(mgaa, 0, 0, 500, 260)                       '描写

                cx = 10
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)              '色塗り
                ggb.DrawString(b1, fnt, Brushes.Black, cx, 23)
                ba2 = b1.Length * 30
                '変数は，(x+a)=0,(x+b)=0
                ggb.DrawString("x", fnmoji, Brushes.Black, cx + ba2, 15)
                ' The literal is placed by fixed offsets 30 and 165 rather than its length, so
                ' only b1 and f1 move this layout.
                ggb.DrawString("=0 ,  (", fnt, Brushes.Black, cx + ba2 + 30, 25)
                ggb.DrawString("x", fnmoji, Brushes.Black, cx + ba2 + 165, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, cx + ba2 + 195, 25)
                haba = (f1 & ")=0").Length * 30
                ggb.DrawString("だから", fnt2, Brushes.Black, cx + ba2 + haba + 195, 30)

                gg.DrawImage(bunvas, 0, 30, 500, 260)                       '描写

                cx = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, cx, 15)
                ggb.DrawString("=", fnt, Brushes.Black, cx + 30, 23)
                ggb.DrawString(kota1.ToString, fnt, Brushes.Black, cx + 60, 23)

                g.DrawImage(bunvas, rect, tamoto, GraphicsUnit.Pixel)   '縁飾り付きで描画
                gg.DrawImage(mgaa, 0, 95, 500, 260)                       '描写

                cx = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, cx, 15)
                ggb.DrawString("=", fnt, Brushes.Black, cx + 30, 23)
                ggb.DrawString(kota2.ToString, fnt, Brushes.Black, cx + 60, 23)

                g.DrawImage(bunvas, rect, tamoto, GraphicsUnit.Pixel)   '縁飾り付きで描画
                gg.DrawImage(mgaa, 0, 130, 500, 260)                       '描写

            Case 2      'ax2乗のみ
                cx = 50
                'グラフ変数は，因数分解(x+a)(x+b)=0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)              '色塗り
                ggb.DrawString("(", fnt, Brushes.Black, cx, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, cx + 20, 15)
                ggb.DrawString(f1 & ")", fnt, Brushes.Black, cx + 50, 25)
                ba2 = f1.Length * 30
                ggb.DrawString("2", fntsisu, Brushes.Black, cx + ba2 + 65, 25)
                ggb.DrawString("=0", fnt, Brushes.Black, cx + ba2 + 85, 25)
                ggb.DrawString("より", fnt2, Brushes.Black, cx + ba2 + 85 + 70, 30)

                g.DrawImage(bunvas, rect, tamoto, GraphicsUnit.Pixel)   '縁飾り付きで描画
                gg.DrawImage(mgaa, 0, 0, 500, 260)                       '描写

                cx = 50
                '(x+***)(....)=0
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)              '色塗り
                ggb.DrawString("(", fnt, Brushes.Black, cx, 23)
                ggb.DrawString("x", fnmoji, Brushes.Black, cx + 20, 15)
                ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, cx + 50, 25)
                ba2 = (f1 & ")=0").Length * 30 - 45
                ' haba is still 0 because this case never sets it; with f1 = "+3", ba2 = 105 and
                ' だから starts at 50 + 105 + 90 = 245.
                ggb.DrawString("だから", fnt2, Brushes.Black, cx + ba2 + haba + 90, 30)

                gg.DrawImage(bunvas, 0, 30, 500, 260)                       '描写

                cx = 160
                g.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.FillRectangle(Brushes.White, 0, 0, 1000, 160)
                ggb.DrawString("x", fnmoji, Brushes.Black, cx, 15)
                ggb.DrawString("=", fnt, Brushes.Black, cx + 30, 23)
                ggb.DrawString(kota1.ToString, fnt, Brushes.Black, cx + 60, 23)

                g.DrawImage(bunvas, rect, tamoto, GraphicsUnit.Pixel)   '縁飾り付きで描画
                gg.DrawImage(mgaa, 0, 95, 500, 260)                       '描写

        End Select

        PictureBox1.Image = canvas              '描写
    End Sub

    ''' <summary>
    ''' Returns the x just past the fraction and variable, measured from mgbb's left edge, not from
    ''' xx. fu picks the sign: 0 draws none even when negative, 1 draws only a minus, anything else
    ''' draws minus or plus, each taking 35 px.
    ''' </summary>
    Function bun(xx As Integer, yy As Integer, buna As Integer,
                 bunb As Integer, fu As Integer, moji As String) As Integer
        Dim gonzon As Integer                   '分数前の符号などのスペース
        Dim sizesuu As Integer                  '分子のスペース
        Dim bunsen As Integer                   '分数の線
        Dim atox As Integer                     'あとの文字おいてく場所
        Dim nagasa As Integer
        Dim suba, subb As String
        Dim fugou As Integer                        'プラス or マイナス
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 100)              '色塗り
        suba = Math.Abs(buna).ToString              '分子の絶対値
        subb = Math.Abs(bunb).ToString              '分母の絶対値
        ' The sign comes from the product, so a zero numerator counts as positive.
        If buna * bunb < 0 Then
            fugou = -1
        Else
            fugou = 1
        End If

        If fu = 0 Then              'フォーム上
            gonzon = 0      '変数は，できませんから表示前にする
        Else
            If fugou = -1 Then
                gb.DrawString("-", fnt, Brushes.Black, 0, 23)
                gonzon = 35
            Else
                If fu = 1 Then              'フォームの画面で最初を決定する場合は0postonで
                    gonzon = 0      '変数は，できませんから表示前にする
                Else
                    gb.DrawString("+", fnt, Brushes.Black, 0, 23)
                    gonzon = 35
                End If
            End If
        End If
        If Math.Abs(bunb) = 1 Then      '1/3このときの分子の表示0は前にマイナスがある時指定できない
            ' A string is compared with the number 1 by implicit conversion; a coefficient of 1 is
            ' hidden before a variable (1x shows as x) but shown when moji is "0".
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
            ' A zero numerator over a denominator other than ±1 shows just 0, 30 px wide.
            If buna = 0 Then
                gb.DrawString("0", fnt, Brushes.Black, gonzon, 23)
                bunsen = gonzon + 30
            Else
                ' Centers the shorter number by half the digit difference. For -3/12: gonzon = 35,
                ' nagasa = 15, the 3 starts at 53, 12 at 38, sizesuu = 73, the bar runs 40 to 108
                ' and bunsen = 104.
                nagasa = Math.Abs(subb.Length - suba.Length) * 30 / 2
                If suba.Length > subb.Length Then
                    gb.DrawString(subb, fnt, Brushes.Black, 3 + gonzon + nagasa, 45)
                    gb.DrawString(suba, fnt, Brushes.Black, 3 + gonzon, 0)
                    sizesuu = suba.Length * 30 + 13
                Else
                    gb.DrawString(subb, fnt, Brushes.Black, 3 + gonzon, 45)
                    gb.DrawString(suba, fnt, Brushes.Black, 3 + nagasa + gonzon, 0)
                    sizesuu = subb.Length * 30 + 13
                End If
                gb.DrawLine(bunpen, 5 + gonzon, 50, gonzon + sizesuu, 50)
                bunsen = gonzon + sizesuu - 4
            End If
        End If
        ' moji "0" means no variable; otherwise bunsen advances 30 px per character plus 10, so
        ' "x" adds 40.
        If moji = "0" Then

        Else
            gb.DrawString(moji, fnmoji, Brushes.Black, bunsen, 15)
            bunsen = bunsen + moji.Length * 30 + 10
        End If
        ' Stamps the whole 350x160 scratch at (xx, yy); its white-filled rows cover what bunvas
        ' held beneath them.
        ggb.DrawImage(mgbb, xx, yy)  '座標に描く　初期化
        Return bunsen
    End Function

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Form4.Show()
    End Sub
End Class
