''' <summary>
''' Runs a quadratic-equation drill. Button1_Click picks one of six problem types, draws the
''' equation into PictureBox1 and keeps its integer roots in kota1 and kota2. The learner enters
''' each root as a whole number or as a signed fraction, and uekai/uekaib, fukai/fukaib and gamen
''' track the entry mode, the sign and the active side. kurikaito grades both sides, marks and
''' annotates the image, and updates the counters. monde logs each new problem into the shared
''' canvasall grid shown by Form52 at slot monsu, then reportmondai overwrites that slot with the
''' graded image and advances monsu.
''' </summary>
Public Class Form51
    ''' <summary>
    ''' Problem and layout state shared by Button1_Click, kurikaito and the key handlers. fa1 and
    ''' ba1 hold roots or coefficients, depending on the problem type, and fa2 holds a multiplier or
    ''' denominator. uekai and uekaib give the entry mode of the left and right side: 3 is a whole
    ''' number, 2 is a fraction, and 1 is used only while a problem is generated. monsu is the
    ''' 1-based log slot, and monsux/monsuy are its grid column and row. sdis1 to sdis4 are pixel
    ''' offsets along the equation strip.
    ''' </summary>
    Public fa1, fa2, fa2u, fa2s, ba1, ba1u, ba1s, ba2, ba2u, ba2s, da1, da2, da2u, da2s, monsu, monsux, monsuy, uekai, uekaib, yaku, moncase, sdis1, sdis2, sdis3, sdis4 As Integer
    ''' <summary>
    ''' Text forms of coefficients, with an explicit "+" where positive. kotafugo and kotafugo2 are
    ''' the fraction sign labels ("", "-" or "+") shown in Label1 and Label20.
    ''' </summary>
    Public kotafugo, kotafugo2, fugo, fugof, fugob, f1, f2u, f2s, b1, b2, d1, d2 As String
    ''' <summary>
    ''' kota1 and kota2 are the expected roots, and kota1 is the larger when a problem is generated.
    ''' kota3 and kota4 are the expected denominators. fukai and fukaib hold the fraction sign
    ''' choice (1 none, 2 minus, 3 plus), and kotafugoa/kotafugob hold the matching multiplier,
    ''' which is -1 only for minus.
    ''' </summary>
    Public fugofa, fugoba, kota1, kota2, kota3, kota4, kotafu, kotafugoa, kotafugob, fukaib, fukai As Integer
    ''' <summary>
    ''' Running log image of every problem, sized from Form52's picture box when this form is
    ''' created. monde and reportmondai draw into it, and Form52 displays it.
    ''' </summary>
    Public canvasall As New Bitmap(Form52.PictureBox1.Width, Form52.PictureBox1.Height)
    ''' <summary>
    ''' kirokuhyouji: the log window should be shown. han: the current problem still awaits grading,
    ''' which gates Enter. kaitohan: the problem has been graded. kaisetu: the solution view was
    ''' opened. kotafugokai/kotafugokaib make the numpad + key alternate between plus and no sign.
    ''' </summary>
    Public kirokuhyouji, han, kaitohan, kaisetu, kotafugokai, kotafugokaib As Boolean
    Public sspeed As Integer
    ''' <summary>
    ''' Equation strip reused for every problem: each type clears it, draws into it through ggb and
    ''' bun, and the strip is then scaled onto PictureBox1's image.
    ''' </summary>
    Dim bunvas As New Bitmap(500, 160)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)
    Dim mgaa As New Bitmap(500, 160)
    Dim g As Graphics = Graphics.FromImage(mgaa)
    ''' <summary>
    ''' Scratch image for one bun term. bun clears it, draws the term, then pastes the whole image
    ''' onto the strip.
    ''' </summary>
    Dim mgbb As New Bitmap(400, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)
    ''' <summary>
    ''' True while two roots are entered. jyukon flips it, and Button1_Click resets it to True for
    ''' each problem.
    ''' </summary>
    Dim p5 As Boolean
    ''' <summary>
    ''' fnt draws digits and signs, fnmoji the italic variable x, and fntsisu the smaller exponent
    ''' 2.
    ''' </summary>
    Dim fnt As New Font("ＭＳ Ｐゴシック", 40)
    Dim fnmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    Dim fntsisu As New Font("ＭＳ Ｐゴシック", 20, FontStyle.Bold)
    ''' <summary>
    ''' 4-pixel fraction bar used by bun. Button1_Click and kurikaito declare their own local
    ''' 5-pixel pen with the same name.
    ''' </summary>
    Dim bunpen As New Pen(Color.Black, 4)
    ''' <summary>
    ''' True when the sign and fraction/whole-number toggles act on the left root, False for the
    ''' right root. The LostFocus handlers set it, so Button4 and Button5 act on the side last typed
    ''' in.
    ''' </summary>
    Dim gamen As Boolean

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click '消去
        jyukon()
    End Sub

    ''' <summary>
    ''' Toggles between one-root and two-root entry. Switching to one root clears every right-hand
    ''' box, and kurikaito later fills the right side from the left entry. Switching back only
    ''' restacks PictureBox5 and Label15.
    ''' </summary>
    Sub jyukon()
        If p5 = True Then
            PictureBox5.BringToFront()
            TextBox3.Text = ""
            TextBox8.Text = ""
            TextBox9.Text = ""
            p5 = False
        Else
            PictureBox5.SendToBack()
            Label15.BringToFront()
            p5 = True
        End If
    End Sub

    ''' <summary>
    ''' Gives up on the current problem and opens the solution view. Clearing han stops Enter from
    ''' grading. kaisetu tells the next Button1_Click to advance monsu, because reportmondai is
    ''' never reached for this problem. If no problem has been drawn yet, only the buttons and the
    ''' prompt change.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Button1.Show()
        Button2.Hide()
        han = False
        tokikata()
        If PictureBox1.Image Is Nothing Then
        Else
            Form53.Show()
            kaisetu = True
            Form53.Focus()
        End If
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click '分数整数
        bunseikirikae()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click '符号
        kotafugoatai()
    End Sub

    ''' <summary>
    ''' Sets the start state: log shown, first log slot, both sides in unsigned whole-number entry,
    ''' and the sign button hidden. The fraction boxes start at their unsigned positions, 595 on the
    ''' left and 802 on the right; 638 and 845 leave room for a sign label.
    ''' </summary>
    Private Sub Form51_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        kirokuhyouji = True
        Button3.Text = "記録非表示"
        monsu = 1
        fukai = 1
        fukaib = 1
        uekai = 3
        uekaib = 3
        kotafugoa = 1
        kotafugob = 1
        Button4.Hide()
        Button1.Text = "問題表示"
        TextBox1.Hide()
        TextBox2.Hide()
        TextBox4.Hide()
        sspeed = 0
        kaitohan = False
        kaisetu = False
        TextBox6.Left = 595
        TextBox7.Left = 595
        Label2.Left = 595
        TextBox8.Left = 802
        TextBox9.Left = 802
        Label21.Left = 802
        PictureBox5.SendToBack()
        p5 = True
        gamen = True
    End Sub

    ''' <summary>
    ''' Toggles the log window. Turning it on shows Form52 and assigns canvasall to its picture box.
    ''' Turning it off only hides Form52, and canvasall is still updated by monde and reportmondai.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click '記録表示
        If kirokuhyouji = False Then
            kirokuhyouji = True
            Button3.Text = "記録非表示"
        Else
            kirokuhyouji = False
            Button3.Text = "記録表示"
            Form52.Hide()
        End If
        If kirokuhyouji = True Then
            Form52.Show()
            Form52.PictureBox1.Image = canvasall
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Nothing is graded before the first problem is drawn.
        If PictureBox1.Image Is Nothing Then Exit Sub
        kurikaito()
    End Sub

    ''' <summary>
    ''' Creates the next problem, or opens Form54 once the log grid is full.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' monsu is the log slot. reportmondai advances it after an answer. A problem only opened
        ' in the solution view (kaisetu True, kaitohan False) is advanced here instead, before the
        ' limit below is checked, so its logged image keeps its slot. kaisetu is cleared with it,
        ' so after Form54 restarts the log the next click does not advance monsu again.
        If kaitohan = False And kaisetu = True Then
            monsu = monsu + 1
        End If
        kaisetu = False
        ' Slots 1 to 24 fill three columns of eight in monde's layout, so 25 means no free slot is
        ' left.
        If monsu > 24 Then
            Form54.Show()
            Form54.BringToFront()
        Else
            ' Resets for a new problem: two-root entry, and han set so Enter grades. Button1 is
            ' hidden until grading or the solution view brings it back.
            kaitohan = False
            p5 = True
            han = True
            Button2.Show()
            ' Label6 counts the problems shown; kurikaito divides the correct count by it for the
            ' percentage.
            Label6.Text = (Integer.Parse(Label6.Text) + 1).ToString() '問題数表示
            TextBox5.Text = ""
            TextBox6.Text = ""
            TextBox7.Text = ""
            TextBox3.Text = ""
            TextBox8.Text = ""
            TextBox9.Text = ""
            Button1.Text = "次の問題"
            Button1.Hide()
            Form53.Close()
            fukai = 1
            kotafugo = ""
            kotafugoa = 1
            fukaib = 1
            kotafugo2 = ""
            kotafugob = 1
            Label1.Text = kotafugo
            Label20.Text = kotafugo2
            PictureBox1.BringToFront()
            '計算問題関係
            uekai = 1
            uekaib = 1
            ' PictureBox1 first gets a white 800x100 bitmap. That bitmap is copied and stretched
            ' into the top-left 510x370 of mg1, a new bitmap the size of PictureBox1. The chosen
            ' problem type draws its strip onto mg1, and mg1 replaces the image further down.
            Dim mg As New Bitmap(800, 100)
            Dim h As Graphics = Graphics.FromImage(mg)
            h.FillRectangle(Brushes.White, 0, 0, 800, 114)
            Dim fnt2 As New Font("Times New Roman", 40, FontStyle.Bold)
            '図の大きさPictureBox1部に書き込む
            PictureBox1.Image = mg
            Dim cv As New Bitmap(PictureBox1.Image)
            Dim mg1 As New Bitmap(PictureBox1.Width, PictureBox1.Height)
            Dim g1 As Graphics = Graphics.FromImage(mg1)
            g1.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g1.DrawImage(cv, 0, 0, 510, 370)
            Dim bunpen As New Pen(Color.Black, 5)
            Dim rand As New Random()
            '2次方程式の問題作成
            Dim s As Integer = rand.Next(0, 2)
            ' cases picks the problem type. Values 0 to 2 (three chances in eight) give moncase 0,
            ' and 3 to 7 each give one of moncase 1 to 5.
            Dim cases As Integer = rand.Next(0, 8)
            Select Case cases
                Case 0, 1, 2 '強制的についても大丈夫なように両方ともマイナス
                    moncase = 0
                    ' moncase 0: two distinct roots, fa1 (±1 to ±14) and ba1 (±1 to ±10). The
                    ' equation is fa2·(x−fa1)(x−ba1)=0 expanded, with da1 = −(fa1+ba1) and da2 =
                    ' fa1·ba1. Example: fa1=3, ba1=−2, fa2=2 gives da1=−1 and da2=−6, drawn as
                    ' 2x²−2x−12=0, with kota1=3 and kota2=−2.
                    Do
                        ' Each sign is chosen with even odds, two of the four values.
                        If rand.Next(0, 4) < 2 Then
                            fa1 = rand.Next(1, 15)
                        Else
                            fa1 = rand.Next(1, 15) * (-1)
                        End If
                        If rand.Next(0, 4) < 2 Then
                            ba1 = rand.Next(1, 11)
                        Else
                            ba1 = rand.Next(1, 11) * (-1)
                        End If
                    Loop Until fa1 <> ba1
                    If fa1 * (-1) > 0 Then
                        f1 = "+" + (fa1 * (-1)).ToString
                    Else
                        f1 = (fa1 * (-1)).ToString
                    End If
                    If ba1 * (-1) > 0 Then
                        b1 = "+" + (ba1 * (-1)).ToString
                    Else
                        b1 = (ba1 * (-1)).ToString
                    End If
                    da1 = fa1 * (-1) + ba1 * (-1)
                    da2 = fa1 * ba1
                    If da1 > 0 Then
                        d1 = "+" + da1.ToString
                    Else
                        d1 = da1.ToString
                    End If
                    If da1 = 1 Then
                        d1 = "+"
                    End If
                    If da1 = -1 Then
                        d1 = "-"
                    End If
                    If da1 = 0 Then
                        d1 = ""
                    End If
                    If da2 > 0 Then
                        d2 = "+" + da2.ToString
                    Else
                        d2 = da2.ToString
                    End If
                    ' kota1 gets the larger root. kurikaito swaps kota1 and kota2 when the learner
                    ' puts the smaller root on the left.
                    If fa1 < ba1 Then
                        kota1 = ba1
                        kota2 = fa1
                    Else
                        kota1 = fa1
                        kota2 = ba1
                    End If
                    ' fa2 (2 to 7) scales every coefficient, so the drawn equation always has a
                    ' leading coefficient above 1.
                    fa2 = rand.Next(2, 8)
                    f2u = fa2.ToString
                    If da1 * fa2 > 0 Then
                        f2s = "+" + (da1 * fa2).ToString
                    Else
                        f2s = (da1 * fa2).ToString
                    End If
                    ' When fa1 = −ba1 the x coefficient is 0 and f2s is empty, so the drawing goes
                    ' straight from x² to the constant.
                    If da1 * fa2 = 0 Then
                        f2s = ""
                    End If
                    If da2 * fa2 > 0 Then
                        b2 = "+" + (da2 * fa2).ToString
                    Else
                        b2 = (da2 * fa2).ToString
                    End If
                    ' Expected denominators. Every problem type sets both to 1, because all
                    ' generated roots are integers.
                    kota3 = 1
                    kota4 = 1
                    ' Layout at 30 pixels per character: sdis3 is the x² coefficient width and
                    ' sdis2 the x coefficient width. The exponent sits 35 pixels after x, and the
                    ' next term 50. Example: f2u "2" and f2s "-2" put x at 100, the exponent at
                    ' 135, the x term at 150, its x at 210 and the constant at 240.
                    sdis1 = 70
                    ' Only the top 111 rows are cleared, since the strip still holds the previous
                    ' problem.
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ggb.DrawString(f2u, fnt, Brushes.Black, sdis1, 25)
                    sdis3 = f2u.Length * 30
                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis3, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + sdis3 + 35, 23)
                    ggb.DrawString(f2s, fnt, Brushes.Black, sdis1 + sdis3 + 50, 25)
                    sdis2 = f2s.Length * 30
                    If f2s = "" Then
                        ggb.DrawString(b2 + "=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis3 + 50, 25)
                    Else
                        ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2 + sdis3 + 50, 15)
                        ggb.DrawString(b2 + "=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis3 + 80, 25)
                    End If
                    ' The 500x160 strip is drawn at (20,8), narrowed to 490 pixels wide.
                    g1.DrawImage(bunvas, 20, 8, 490, 160)
                Case 3 'ax^2+bx=0型
                    ' moncase 1: ba1·x² + da1·x = 0 with da1 = −fa1·ba1, that is ba1·x(x−fa1) = 0,
                    ' whose roots are 0 and fa1. fa1 is ±1 to ±10 and ba1 is ±2 to ±14. Example:
                    ' fa1=4, ba1=−3 gives da1=12, drawn as −3x²+12x=0, with kota1=4 and kota2=0.
                    moncase = 1
                    If rand.Next(0, 4) < 2 Then
                        fa1 = rand.Next(1, 11)
                    Else
                        fa1 = rand.Next(1, 11) * (-1)
                    End If
                    If fa1 * (-1) > 0 Then
                        f1 = "+" + (fa1 * (-1)).ToString
                    Else
                        f1 = (fa1 * (-1)).ToString
                    End If
                    If rand.Next(0, 4) < 2 Then
                        ba1 = rand.Next(2, 15)
                    Else
                        ba1 = rand.Next(2, 15) * (-1)
                    End If
                    b1 = ba1.ToString
                    If ba1 = 1 Then
                        b1 = ""
                    End If
                    If ba1 = -1 Then
                        b1 = "-"
                    End If
                    da1 = fa1 * (-1) * ba1
                    If da1 > 0 Then
                        d1 = "+" + da1.ToString
                    Else
                        d1 = da1.ToString
                    End If
                    If da1 = 1 Then
                        d1 = "+"
                    End If
                    If da1 = -1 Then
                        d1 = "-"
                    End If
                    ' 0 goes into kota2 for a positive fa1 and into kota1 for a negative one, so
                    ' kota1 stays the larger root.
                    If fa1 > 0 Then
                        kota1 = fa1
                        kota2 = 0
                    Else
                        kota1 = 0
                        kota2 = fa1
                    End If
                    kota3 = 1
                    kota4 = 1
                    sdis1 = 70
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ggb.DrawString(b1, fnt, Brushes.Black, sdis1, 23)
                    sdis2 = b1.Length * 30
                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + sdis2 + 35, 23)
                    ggb.DrawString(d1, fnt, Brushes.Black, sdis1 + sdis2 + 50, 25)
                    sdis3 = d1.Length * 30
                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2 + sdis3 + 50, 15)
                    ggb.DrawString("=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis3 + 80, 25)
                    g1.DrawImage(bunvas, 20, 8, 490, 160)
                Case 4 'a2x^2+b2x+c2=0型
                    ' moncase 2: a double root. fa2·(x−fa1)² is expanded with da1 = −2·fa1 and da2
                    ' = fa1², and kota1 = kota2 = fa1. Example: fa1=−3, fa2=2 gives 2x²+12x+18=0
                    ' with root −3. fa1 is never 0, so the x term is always drawn and the constant
                    ' is always positive.
                    moncase = 2
                    If rand.Next(0, 4) < 2 Then
                        fa1 = rand.Next(1, 10)
                    Else
                        fa1 = rand.Next(1, 10) * (-1)
                    End If
                    If fa1 * (-1) > 0 Then
                        f1 = "+" + (fa1 * (-1)).ToString
                    Else
                        f1 = (fa1 * (-1)).ToString
                    End If
                    da1 = fa1 * (-1) * 2
                    If da1 > 0 Then
                        d1 = "+" + da1.ToString
                    Else
                        d1 = da1.ToString
                    End If
                    da2 = fa1 * fa1
                    d2 = "+" + da2.ToString
                    fa2 = rand.Next(2, 8)
                    f2u = fa2.ToString
                    If da1 * fa2 > 0 Then
                        f2s = "+" + (da1 * fa2).ToString
                    Else
                        f2s = (da1 * fa2).ToString
                    End If
                    b2 = "+" + (da2 * fa2).ToString
                    kota1 = fa1
                    kota2 = fa1
                    kota3 = 1
                    kota4 = 1
                    sdis1 = 50
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ggb.DrawString(f2u, fnt, Brushes.Black, sdis1, 25)
                    sdis3 = f2u.Length * 30
                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis3, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + sdis3 + 35, 23)
                    ggb.DrawString(f2s, fnt, Brushes.Black, sdis1 + sdis3 + 50, 25)
                    sdis2 = f2s.Length * 30
                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2 + sdis3 + 50, 15)
                    ggb.DrawString(b2 + "=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis3 + 80, 25)
                    g1.DrawImage(bunvas, 20, 8, 490, 160)
                Case 5 'Bunsu (x-a)(x+b)=0型
                    ' moncase 3: the same roots and expansion as moncase 0, divided by fa2 so the
                    ' coefficients become fractions: x²/fa2 + (da1/fa2)x + da2/fa2 = 0.
                    moncase = 3
                    Do
                        If rand.Next(0, 4) < 2 Then
                            fa1 = rand.Next(1, 15)
                        Else
                            fa1 = rand.Next(1, 15) * (-1)
                        End If
                        If rand.Next(0, 4) < 2 Then
                            ba1 = rand.Next(1, 11)
                        Else
                            ba1 = rand.Next(1, 11) * (-1)
                        End If
                    Loop Until fa1 <> ba1
                    If fa1 * (-1) > 0 Then
                        f1 = "+" + (fa1 * (-1)).ToString
                    Else
                        f1 = (fa1 * (-1)).ToString
                    End If
                    If ba1 * (-1) > 0 Then
                        b1 = "+" + (ba1 * (-1)).ToString
                    Else
                        b1 = (ba1 * (-1)).ToString
                    End If
                    da1 = fa1 * (-1) + ba1 * (-1)
                    da2 = fa1 * ba1
                    If da1 > 0 Then
                        d1 = "+" + da1.ToString
                    Else
                        d1 = da1.ToString
                    End If
                    If da1 = 1 Then
                        d1 = "+"
                    End If
                    If da1 = -1 Then
                        d1 = "-"
                    End If
                    If da1 = 0 Then
                        d1 = ""
                    End If
                    If da2 > 0 Then
                        d2 = "+" + da2.ToString
                    Else
                        d2 = da2.ToString
                    End If
                    If fa1 < ba1 Then
                        kota1 = ba1
                        kota2 = fa1
                    Else
                        kota1 = fa1
                        kota2 = ba1
                    End If
                    fa2 = rand.Next(2, 8)
                    f2u = fa2.ToString
                    If da1 * fa2 > 0 Then
                        f2s = "+" + (da1 * fa2).ToString
                    Else
                        f2s = (da1 * fa2).ToString
                    End If
                    If da1 * fa2 = 0 Then
                        f2s = ""
                    End If
                    If da2 * fa2 > 0 Then
                        b2 = "+" + (da2 * fa2).ToString
                    Else
                        b2 = (da2 * fa2).ToString
                    End If
                    kota3 = 1
                    kota4 = 1
                    ' fa2 becomes the smallest divisor from 2 to 15 of da1 times the smallest such
                    ' divisor of da2. Each factor is 1 when none is found, and a da1 of 0 gives 2.
                    yaku = 1
                    For i As Integer = 2 To 15
                        If da1 Mod i = 0 Then
                            yaku = i
                            Exit For
                        End If
                    Next
                    fa2 = yaku
                    yaku = 1
                    For j As Integer = 2 To 15
                        If da2 Mod j = 0 Then
                            yaku = j
                            Exit For
                        End If
                    Next
                    fa2 = fa2 * yaku
                    'da1,fa2,da2の約分
                    yaku = 1
                    For j As Integer = 1 To 100
                        If da1 Mod j = 0 And fa2 Mod j = 0 Then
                            yaku = j
                        End If
                    Next
                    da1 = da1 / yaku
                    fa2u = fa2 / yaku
                    yaku = 1
                    For j As Integer = 1 To 100
                        If da2 Mod j = 0 And fa2 Mod j = 0 Then
                            yaku = j
                        End If
                    Next
                    da2 = da2 / yaku
                    fa2s = fa2 / yaku
                    sdis1 = 50
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ' The bun calls must run left to right. Each one pastes a white-backed image
                    ' that covers whatever lies to its right on the strip, and returns the width
                    ' it used, which positions the next piece.
                    sdis2 = bun(sdis1, 0, 1, fa2, 1, "0")
                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + sdis2 + 35, 23)
                    ' With no x term, the constant follows x² directly.
                    If da1 = 0 Then
                        sdis3 = 0
                        sdis4 = bun(sdis1 + sdis2 + 55, 0, da2, fa2s, 3, "0")
                        ggb.DrawString("=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis4 + 55, 25)
                    Else
                        sdis3 = bun(sdis1 + sdis2 + 55, 0, da1, fa2u, 3, "x")
                        sdis4 = bun(sdis1 + sdis2 + sdis3 + 55, 0, da2, fa2s, 3, "0")
                        ggb.DrawString("=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis3 + sdis4 + 55, 25)
                    End If
                    g1.DrawImage(bunvas, 20, 8, 490, 160)
                Case 6 'Bunsu2次式の係数は1型
                    ' moncase 4: ba1 is ±1, so ba1·x² + da1·x = 0 has roots 0 and fa1 (±2 to ±15);
                    ' the equation is then divided by fa2. fa2 is the smallest divisor of fa1 from
                    ' 2 to 20, and one is always found because |fa1| is at most 15. fa2u/fa2s is
                    ' the reduced x coefficient. Example: fa1=6, ba1=−1 gives da1=6 and fa2=2,
                    ' drawn as −x²/2 + 3x = 0, with kota1=6 and kota2=0.
                    moncase = 4
                    If rand.Next(0, 4) < 2 Then
                        fa1 = rand.Next(2, 16)
                    Else
                        fa1 = rand.Next(2, 16) * (-1)
                    End If
                    If fa1 * (-1) > 0 Then
                        f1 = "+" + (fa1 * (-1)).ToString
                    Else
                        f1 = (fa1 * (-1)).ToString
                    End If
                    If rand.Next(0, 4) < 2 Then
                        ba1 = 1
                    Else
                        ba1 = -1
                    End If
                    b1 = ba1.ToString
                    If ba1 = 1 Then
                        b1 = ""
                    End If
                    If ba1 = -1 Then
                        b1 = "-"
                    End If
                    da1 = fa1 * (-1) * ba1
                    If da1 > 0 Then
                        d1 = "+" + da1.ToString
                    Else
                        d1 = da1.ToString
                    End If
                    If da1 = 1 Then
                        d1 = "+"
                    End If
                    If da1 = -1 Then
                        d1 = "-"
                    End If
                    If fa1 > 0 Then
                        kota1 = fa1
                        kota2 = 0
                    Else
                        kota1 = 0
                        kota2 = fa1
                    End If
                    kota3 = 1
                    kota4 = 1
                    yaku = 1
                    For i As Integer = 2 To 20
                        If fa1 Mod i = 0 Then
                            yaku = i
                            Exit For
                        End If
                    Next
                    fa2 = yaku
                    'da1,fa2,da2の約分
                    yaku = 1
                    For j As Integer = 1 To 20
                        If da1 Mod j = 0 And fa2 Mod j = 0 Then
                            yaku = j
                        End If
                    Next
                    fa2u = da1 / yaku
                    fa2s = fa2 / yaku
                    sdis1 = 70
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    sdis2 = bun(sdis1, 0, ba1, fa2, 1, "0")
                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + sdis2 + 35, 23)
                    sdis3 = bun(sdis1 + sdis2 + 60, 0, fa2u, fa2s, 3, "x")
                    ggb.DrawString("=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis3 + 60, 25)
                    g1.DrawImage(bunvas, 20, 8, 490, 160)
                Case 7 'apxxbpx=0型
                    ' moncase 5: a double root as in moncase 2, x² + da1·x + da2 with fa1 from ±2
                    ' to ±9, divided by fa2. fa2u/fa2s becomes the reduced x coefficient and
                    ' ba1/ba2 the reduced constant. Example: fa1=2 with fa2 = fa1² = 4 gives x²/4
                    ' − x + 1 = 0, root 2.
                    moncase = 5
                    If rand.Next(0, 4) < 2 Then
                        fa1 = rand.Next(2, 10)
                    Else
                        fa1 = rand.Next(2, 10) * (-1)
                    End If
                    If fa1 * (-1) > 0 Then
                        f1 = "+" + (fa1 * (-1)).ToString
                    Else
                        f1 = (fa1 * (-1)).ToString
                    End If
                    da1 = fa1 * (-1) * 2
                    If da1 > 0 Then
                        d1 = "+" + da1.ToString
                    Else
                        d1 = da1.ToString
                    End If
                    da2 = fa1 * fa1
                    d2 = "+" + da2.ToString
                    ' fa2 is |fa1|, fa1², or 2 times the first number from 3 to 10 that divides
                    ' da2 (10 if none does). The first loop always stops at 2 because da1 is even.
                    ' Example: fa1=2 gives da2=4, stopping at 4, so fa2=8.
                    Do
                        Select Case rand.Next(0, 3)
                            Case 0
                                fa2 = Math.Abs(fa1)
                            Case 1
                                fa2 = fa1 * fa1
                            Case 2
                                yaku = 1
                                For i As Integer = 2 To 10
                                    yaku = i
                                    If da1 Mod i = 0 Then
                                        Exit For
                                    End If
                                Next
                                fa2 = Math.Abs(yaku)
                                yaku = 1
                                For j As Integer = 3 To 10
                                    yaku = j
                                    If da2 Mod j = 0 Then
                                        Exit For
                                    End If
                                Next
                                fa2 = fa2 * Math.Abs(yaku)
                        End Select
                    Loop Until fa2 <> 1
                    'da1,fa2,da2の約分
                    yaku = 1
                    For j As Integer = 1 To 100
                        If da1 Mod j = 0 And fa2 Mod j = 0 Then
                            yaku = j
                        End If
                    Next
                    fa2u = da1 / yaku
                    fa2s = fa2 / yaku
                    yaku = 1
                    For j As Integer = 1 To 100
                        If da2 Mod j = 0 And fa2 Mod j = 0 Then
                            yaku = j
                        End If
                    Next
                    ba1 = da2 / yaku
                    ba2 = fa2 / yaku
                    kota1 = fa1
                    kota2 = fa1
                    kota3 = 1
                    kota4 = 1
                    sdis1 = 50
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    sdis2 = bun(sdis1, 0, 1, fa2, 1, "0")
                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + sdis2 + 35, 23)
                    ' After reduction, equal magnitudes mean the x coefficient is ±1, so only a
                    ' sign and x are drawn instead of a fraction.
                    If Math.Abs(fa2u) = Math.Abs(fa2s) Then
                        If fa2u > 0 Then
                            ggb.DrawString("+", fnt, Brushes.Black, sdis1 + sdis2 + 50, 25)
                            ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2 + 80, 15)
                            sdis3 = bun(sdis1 + sdis2 + 120, 0, ba1, ba2, 3, "0")
                            ggb.DrawString("=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis3 + 120, 25)
                        Else
                            If fa2u < 0 Then
                                ggb.DrawString("-", fnt, Brushes.Black, sdis1 + sdis2 + 50, 25)
                                ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2 + 80, 15)
                                sdis3 = bun(sdis1 + sdis2 + 120, 0, ba1, ba2, 3, "0")
                                ggb.DrawString("=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis3 + 120, 25)
                            End If
                        End If
                    Else
                        sdis3 = bun(sdis1 + sdis2 + 50, 0, fa2u, fa2s, 3, "x")
                        sdis4 = bun(sdis1 + sdis2 + sdis3 + 50, 0, ba1, ba2, 3, "0")
                        ggb.DrawString("=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis3 + sdis4 + 50, 25)
                    End If
                    g1.DrawImage(bunvas, 20, 8, 490, 160)
            End Select
            ' h, cv and g1 are released here, while mg1 lives on as PictureBox1's image.
            h.Dispose()
            fnt2.Dispose()
            cv.Dispose()
            g1.Dispose()
            bunpen.Dispose()
            PictureBox1.Image = mg1
            ' These boxes are hidden at load and hold the expected roots and the expected
            ' denominator as text.
            TextBox1.Text = kota1.ToString
            TextBox2.Text = kota2.ToString
            TextBox4.Text = kota3.ToString
            ' Generation ends with both sides in whole-number entry, the fraction sign unset, the
            ' boxes at their unsigned positions, and gamen on the left, which matches Button5's
            ' "分数" caption.
            uekai = 3
            uekaib = 3
            fukai = 1
            kotafugo = ""
            kotafugoa = 1
            fukaib = 1
            kotafugo2 = ""
            kotafugob = 1
            Label1.Text = kotafugo
            Label20.Text = kotafugo2
            TextBox6.Left = 595
            TextBox7.Left = 595
            Label2.Left = 595
            TextBox8.Left = 802
            TextBox9.Left = 802
            Label21.Left = 802
            gamen = True
            Button5.Text = "分数"
            Button5.BackColor = Color.Aquamarine
            Label25.BringToFront()
            Label24.BringToFront()
            Label15.BringToFront()
            Label14.BringToFront()
            TextBox5.BringToFront()
            TextBox3.BringToFront()
            TextBox5.Focus()
            ' kaitomae shows the entry prompt. monde then logs the ungraded problem in slot monsu
            ' without advancing it, so reportmondai's graded copy lands on the same cell.
            kaitomae()
            monde()
            BringToFront()
            Label16.BringToFront()
            Label17.BringToFront()
            Label18.BringToFront()
            Label19.BringToFront()
            If kaitohan = False And kaisetu = True Then
                monsu = monsu + 1
            End If
            kaitohan = False
            kaisetu = False
        End If
    End Sub

    ''' <summary>
    ''' Fraction boxes accept only digits and Backspace. The sign lives in fukai/kotafugoa, and the
    ''' characters of the numpad shortcuts handled in KeyDown never reach the text.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        '整数キーと退避キー以外は元へ戻す
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then

            '処理を取り消す
            e.Handled = True

        End If
    End Sub

    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        '整数キーと退避キー以外は元へ戻す
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then

            '処理を取り消す
            e.Handled = True

        End If
    End Sub

    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        '整数キーと退避キー以外は元へ戻す
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then

            '処理を取り消す
            e.Handled = True

        End If
    End Sub

    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        '整数キーと退避キー以外は元へ戻す
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then

            '処理を取り消す
            e.Handled = True

        End If
    End Sub

    ''' <summary>
    ''' Prompt shown in PictureBox3 while an answer is expected.
    ''' </summary>
    Sub kaitomae()
        Dim mg2 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim g2 As Graphics = Graphics.FromImage(mg2)
        Dim fnt2 As New Font("Arial", 20)
        g2.FillRectangle(Brushes.PaleTurquoise, 0, 0, 170, 124)
        g2.DrawString("答えを入れ", fnt2, Brushes.SlateGray, 13, 25)
        g2.DrawString("解答クリック", fnt2, Brushes.DimGray, 10, 65)
        g2.Dispose()
        fnt2.Dispose()
        PictureBox3.Image = mg2
    End Sub

    ''' <summary>
    ''' Shown in PictureBox3 only when kurikaito finds both sides right.
    ''' </summary>
    Sub kaitogosei()
        Dim mg2 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim g2 As Graphics = Graphics.FromImage(mg2)
        Dim fnt2 As New Font("Arial", 40, FontStyle.Bold)
        g2.FillEllipse(Brushes.LightCyan, 0, 0, 170, 124)
        g2.DrawString("正解", fnt2, Brushes.Violet, 16, 36)
        g2.Dispose()
        fnt2.Dispose()
        PictureBox3.Image = mg2
    End Sub

    ''' <summary>
    ''' Shown in PictureBox3 when at least one side is wrong.
    ''' </summary>
    Sub kaitogomati()
        Dim mg2 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim g2 As Graphics = Graphics.FromImage(mg2)
        Dim fnt2 As New Font("Arial", 30)
        g2.FillEllipse(Brushes.Yellow, 0, 0, 170, 124)
        g2.FillRectangle(Brushes.Yellow, 10, 10, 150, 104)
        g2.DrawString("間違い", fnt2, Brushes.Gray, 16, 39)
        g2.Dispose()
        fnt2.Dispose()
        PictureBox3.Image = mg2
    End Sub

    ''' <summary>
    ''' Prompt shown after the solution view is opened, pointing to the next problem.
    ''' </summary>
    Sub tokikata()
        Dim mg2 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim g2 As Graphics = Graphics.FromImage(mg2)
        Dim fnt2 As New Font("Arial", 20)
        g2.FillRectangle(Brushes.Moccasin, 0, 0, 170, 124)
        g2.DrawString("次の問題を", fnt2, Brushes.SlateGray, 13, 25)
        g2.DrawString("　クリック", fnt2, Brushes.DimGray, 20, 65)
        g2.Dispose()
        fnt2.Dispose()
        PictureBox3.Image = mg2
    End Sub

    ''' <summary>
    ''' Copies PictureBox1's image into the log grid. Slot monsu maps to column monsux =
    ''' ceiling(monsu/8) and row monsuy = monsu mod 8, with 0 read as 8. Example: monsu=9 gives 9/8
    ''' = 1.125, so column 2 and row 1, drawn at (240, 0).
    ''' </summary>
    Sub monde()
        If kirokuhyouji = True Then
            Form52.Show()
        End If
        monsuy = monsu Mod 8
        If monsuy = 0 Then
            monsuy = 8
        End If
        monsux = Math.Ceiling(monsu / 8)
        '写真の追加
        Dim cv As New Bitmap(PictureBox1.Image)
        Dim g1 As Graphics = Graphics.FromImage(canvasall)
        g1.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        ' Form52's current image is first copied through a separate bitmap and drawn over
        ' canvasall, since that image may be canvasall itself. Any image assigned there becomes
        ' the base before the new cell is added.
        If Not Form52.PictureBox1.Image Is Nothing Then
            Dim f As New Bitmap(Form52.PictureBox1.Image)
            g1.DrawImage(f, 0, 0, Form52.PictureBox1.Width, Form52.PictureBox1.Height)
            f.Dispose()
        End If
        ' Each cell is 200x55 on a 240x60 pitch.
        g1.DrawImage(cv, (monsux - 1) * 240, (monsuy - 1) * 60, 200, 55)
        g1.Dispose()
        cv.Dispose()
        Form52.PictureBox1.Image = canvasall '描いたものをPictureBox1に表示する
    End Sub

    ''' <summary>
    ''' Same logging as monde, called after grading so the annotated image replaces the problem's
    ''' cell. It then advances monsu to the next slot, which Button1_Click checks against 24.
    ''' </summary>
    Sub reportmondai()
        If kirokuhyouji = True Then
            Form52.Show()
        End If
        monsuy = monsu Mod 8
        If monsuy = 0 Then
            monsuy = 8
        End If
        monsux = Math.Ceiling(monsu / 8)
        '写真の追加
        Dim cv As New Bitmap(PictureBox1.Image)
        Dim g1 As Graphics = Graphics.FromImage(canvasall)
        g1.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        If Not Form52.PictureBox1.Image Is Nothing Then
            Dim f As New Bitmap(Form52.PictureBox1.Image)
            g1.DrawImage(f, 0, 0, Form52.PictureBox1.Width, Form52.PictureBox1.Height)
            f.Dispose()
        End If
        g1.DrawImage(cv, (monsux - 1) * 240, (monsuy - 1) * 60, 200, 55)
        g1.Dispose()
        cv.Dispose()
        Form52.PictureBox1.Image = canvasall '描いたものをPictureBox1に表示する
        monsu = monsu + 1
    End Sub

    ''' <summary>
    ''' Grades the entered roots. The checks run in order: parseable whole-number entries, non-empty
    ''' entries, copying the left entry in one-root mode, matching the root order to the entries,
    ''' then marking each side LightCyan (right) or Yellow (wrong). Every early exit leaves
    ''' PictureBox1 unchanged and Button2 visible, so the learner can correct the entry and grade
    ''' again.
    ''' </summary>
    Sub kurikaito()
        Dim iv As Single
        Dim han1, han2 As Boolean
        ' An integer box is checked only while its side takes a whole number; in fraction entry
        ' (uekai or uekaib 2) it is hidden and left empty. With one root, TextBox3 is not checked
        ' here and is filled from the left side further down.
        If uekai = 3 And Single.TryParse(TextBox5.Text, iv) = False Then
            MessageBox.Show("左の入力値が正しくありません")
            Exit Sub
        End If
        If p5 = True And uekaib = 3 Then
            If Single.TryParse(TextBox3.Text, iv) = False Then
                MessageBox.Show("右の入力値が正しくありません")
                Exit Sub
            End If
        End If
        ' From here the problem counts as answered, unless an empty-entry check below restores
        ' Button2.
        Button2.Hide()
        Button1.Show()
        ' Marks are drawn onto cv, a copy. PictureBox1 receives it only at the end, so an early
        ' exit discards any partial marks.
        Dim cv As New Bitmap(PictureBox1.Image)
        Dim g1 As Graphics = Graphics.FromImage(cv)
        Dim bunpen As New Pen(Color.Black, 5)
        Dim fnt2 As New Font("ＭＳ Ｐゴシック", 20)
        Dim fnt1 As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
        If p5 = False Then
            If uekai = 3 And TextBox5.Text = "" Then
                Button1.Hide()
                Button2.Show()
                Exit Sub
            End If
        Else
            ' With two roots, every whole-number side must be filled; fraction sides are checked
            ' further down.
            If (uekaib = 3 And TextBox3.Text = "") Or (uekai = 3 And TextBox5.Text = "") Then
                Button1.Hide()
                Button2.Show()
                Exit Sub
            End If
        End If
        ' With a single root, the left entry is copied to the right in the left's form (whole
        ' number or fraction) so both sides are checked. The one-root problems set kota1 equal to
        ' kota2, so one entry satisfies both.
        If p5 = False Then
            TextBox3.Text = TextBox5.Text
            uekaib = uekai : kotafugob = kotafugoa : fukaib = fukai
            TextBox9.Text = TextBox7.Text : TextBox8.Text = TextBox6.Text
        End If
        ' If the left entry is smaller than the right, kota1 and kota2 are swapped, so the larger
        ' root is expected on whichever side holds the larger entry. The roots may therefore be
        ' typed in either order. Example: roots 3 and -2 entered as -2 and 3 swap to kota1 = -2,
        ' kota2 = 3, and both sides match. With a side in fraction entry the roots stay as they
        ' are: a fraction never scores here, and the check after the marking still paints a
        ' whole-number side that matches either root.
        If uekai = 2 Or uekaib = 2 OrElse Single.Parse(TextBox5.Text) >= Single.Parse(TextBox3.Text) Then
        Else
            Dim w As Integer = kota1
            kota1 = kota2
            kota2 = w
        End If
        '答えテキスト入力の問題
        If uekai = 2 Then
            If TextBox6.Text = "" Or TextBox7.Text = "" Then
                Button1.Hide()
                Button2.Show()
                Exit Sub
            End If
            ' A fraction side needs its numerator times the sign to equal the root, its
            ' denominator to equal kota3, and a denominator other than 1.
            If kota1 = TextBox7.Text * kotafugoa And kota3 = TextBox6.Text And TextBox6.Text <> 1 Then
                ' Image columns 495 to 709 and 709 to 922 are the left and right answer cells.
                g1.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                han1 = True
                Button1.Focus()
            Else
                g1.FillRectangle(Brushes.Yellow, 495, 0, 214, 111)
                han1 = False
                ' With CheckBox1 ticked, a wrong side also opens Form53, the solution view.
                If CheckBox1.Checked = True Then
                    Form53.Show()
                    Form53.Focus()
                End If
            End If
        End If
        If uekai = 3 Then
            If TextBox5.Text = "" Then
                Button1.Hide()
                Button2.Show()
                Exit Sub
            End If
            ' The text is compared with the Integer as a number, so entries such as "3.0" or "03"
            ' match 3.
            If TextBox5.Text = kota1 And kota3 = 1 Then
                g1.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                han1 = True
                Button1.Focus()
            Else
                If TextBox5.Text = 0 And kota1 = 0 Then
                    g1.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    han1 = True
                    Button1.Focus()
                Else
                    g1.FillRectangle(Brushes.Yellow, 495, 0, 214, 111)
                    han1 = False
                End If
                If CheckBox1.Checked = True Then
                    Form53.Show()
                    Form53.Focus()
                End If
            End If
        End If
        If uekaib = 2 Then
            If TextBox8.Text = "" Or TextBox9.Text = "" Then
                Button1.Hide()
                Button2.Show()
                Exit Sub
            End If
            If kota2 = TextBox9.Text * kotafugob And kota4 = TextBox8.Text And TextBox8.Text <> 1 Then
                g1.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                han2 = True
                Button1.Focus()
            Else
                g1.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                han2 = False
                If CheckBox1.Checked = True Then
                    Form53.Show()
                    Form53.Focus()
                End If
            End If
        End If
        If uekaib = 3 Then
            If TextBox3.Text = "" Then
                Button1.Hide()
                Button2.Show()
                Exit Sub
            End If
            If TextBox3.Text = kota2 And kota4 = 1 Then
                g1.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                han2 = True
                Button1.Focus()
            Else
                If TextBox3.Text = 0 And kota2 = 0 Then
                    g1.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    han2 = True
                    Button1.Focus()
                Else
                    g1.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                    han2 = False
                End If
                If CheckBox1.Checked = True Then
                    Form53.Show()
                    Form53.Focus()
                End If
            End If
        End If
        ' The entry has passed every check that lets the learner fix it, so this problem can no
        ' longer be graded by Enter.
        han = False
        '片方間違い
        If han1 = False And han2 = False Then
            ' Runs only when both sides fail. A side whose entry equals the other root is
            ' repainted LightCyan, but the problem still counts as wrong below.
            If uekai = 2 Then
                If kota2 = TextBox7.Text * kotafugoa And kota4 = TextBox6.Text And TextBox6.Text <> 1 Then
                    g1.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                End If
            End If
            If uekai = 3 Then
                If TextBox5.Text = kota2 And kota4 = 1 Then
                    g1.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                End If
            End If
            If uekaib = 2 Then
                If kota1 = TextBox9.Text * kotafugob And kota3 = TextBox8.Text And TextBox8.Text <> 1 Then
                    g1.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                Else
                    g1.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                End If
            End If
            If uekaib = 3 Then
                If TextBox3.Text = kota1 And kota3 = 1 Then
                    g1.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                End If
            End If
        End If
        ' Only two right sides count as a correct answer; a single wrong side adds to the wrong
        ' count.
        If han1 = True And han2 = True Then
            Label8.Text = (Integer.Parse(Label8.Text) + 1).ToString() '正答数表示
            kaitogosei()
        Else
            Label13.Text = (Integer.Parse(Label13.Text) + 1).ToString() '誤答数表示
            kaitogomati()
        End If
        ' Correct answers × 100 / problems shown, left unrounded; 1 right out of 3 shows a long
        ' decimal starting 33.33.
        Label10.Text = (Integer.Parse(Label8.Text) * 100 / Integer.Parse(Label6.Text)).ToString()
        ' The learner's answer is written as "x = …, x = …" beside the equation, with the left
        ' value at 575 and the right value at 780.
        g1.DrawString("x", fnt1, Brushes.Black, 515, 21)
        g1.DrawString("=", fnt, Brushes.Black, 545, 30)
        g1.DrawString(",", fnt, Brushes.Black, 698, 42)
        g1.DrawString("x", fnt1, Brushes.Black, 720, 21)
        g1.DrawString("=", fnt, Brushes.Black, 750, 30)
        If uekai = 3 Then
            g1.DrawString(TextBox5.Text, fnt, Brushes.Black, 575, 30)
        End If
        If uekaib = 3 Then
            g1.DrawString(TextBox3.Text, fnt, Brushes.Black, 780, 30)
        End If
        ' The bar length follows the longer of the numerator (TextBox7) and the denominator
        ' (TextBox6) at 27 pixels per digit, and the shorter is shifted by half the difference.
        ' Example: 12 over 5 draws the bar from 590 to 654, the 12 at 587 and the 5 at 600.5.
        If uekai = 2 And fukai = 1 Then
            Dim w1 As Integer = TextBox7.TextLength
            Dim w2 As Integer = TextBox6.TextLength
            g1.DrawLine(bunpen, 590, 56, 600 + 27 * Math.Max(w1, w2), 56)
            If w1 > w2 Then
                g1.DrawString(TextBox7.Text, fnt, Brushes.Black, 587, 5)
                g1.DrawString(TextBox6.Text, fnt, Brushes.Black, 587 + (27 * (w1 - w2)) / 2, 52)
            Else
                g1.DrawString(TextBox7.Text, fnt, Brushes.Black, 587 + (27 * (w2 - w1)) / 2, 5)
                g1.DrawString(TextBox6.Text, fnt, Brushes.Black, 587, 52)
            End If
        End If
        ' The sign is drawn at 575, so the fraction moves 30 pixels right, starting at 617 instead
        ' of 587.
        If uekai = 2 And fukai = 2 Then
            Dim w1 As Integer = TextBox7.TextLength
            Dim w2 As Integer = TextBox6.TextLength
            g1.DrawString("-", fnt, Brushes.Black, 575, 30)
            g1.DrawLine(bunpen, 620, 56, 630 + 27 * Math.Max(w1, w2), 56)
            If w1 > w2 Then
                g1.DrawString(TextBox7.Text, fnt, Brushes.Black, 617, 5)
                g1.DrawString(TextBox6.Text, fnt, Brushes.Black, 617 + (27 * (w1 - w2)) / 2, 52)
            Else
                g1.DrawString(TextBox7.Text, fnt, Brushes.Black, 617 + (27 * (w2 - w1)) / 2, 5)
                g1.DrawString(TextBox6.Text, fnt, Brushes.Black, 617, 52)
            End If
        End If
        If uekai = 2 And fukai = 3 Then
            Dim w1 As Integer = TextBox7.TextLength
            Dim w2 As Integer = TextBox6.TextLength
            g1.DrawString("+", fnt, Brushes.Black, 575, 30)
            g1.DrawLine(bunpen, 620, 56, 630 + 27 * Math.Max(w1, w2), 56)
            If w1 > w2 Then
                g1.DrawString(TextBox7.Text, fnt, Brushes.Black, 617, 5)
                g1.DrawString(TextBox6.Text, fnt, Brushes.Black, 617 + (27 * (w1 - w2)) / 2, 52)
            Else
                g1.DrawString(TextBox7.Text, fnt, Brushes.Black, 617 + (27 * (w2 - w1)) / 2, 5)
                g1.DrawString(TextBox6.Text, fnt, Brushes.Black, 617, 52)
            End If
        End If
        ' The right fraction follows the same layout, based at 792 unsigned and 822 with a sign
        ' drawn at 780.
        If uekaib = 2 And fukaib = 1 Then
            Dim w1 As Integer = TextBox9.TextLength
            Dim w2 As Integer = TextBox8.TextLength
            g1.DrawLine(bunpen, 795, 56, 805 + 27 * Math.Max(w1, w2), 56)
            If w1 > w2 Then
                g1.DrawString(TextBox9.Text, fnt, Brushes.Black, 792, 5)
                g1.DrawString(TextBox8.Text, fnt, Brushes.Black, 792 + (27 * (w1 - w2)) / 2, 52)
            Else
                g1.DrawString(TextBox9.Text, fnt, Brushes.Black, 792 + (27 * (w2 - w1)) / 2, 5)
                g1.DrawString(TextBox8.Text, fnt, Brushes.Black, 792, 52)
            End If
        End If
        If uekaib = 2 And fukaib = 2 Then
            Dim w1 As Integer = TextBox9.TextLength
            Dim w2 As Integer = TextBox8.TextLength
            g1.DrawString("-", fnt, Brushes.Black, 780, 30)
            g1.DrawLine(bunpen, 825, 56, 835 + 27 * Math.Max(w1, w2), 56)
            If w1 > w2 Then
                g1.DrawString(TextBox9.Text, fnt, Brushes.Black, 822, 5)
                g1.DrawString(TextBox8.Text, fnt, Brushes.Black, 822 + (27 * (w1 - w2)) / 2, 52)
            Else
                g1.DrawString(TextBox9.Text, fnt, Brushes.Black, 822 + (27 * (w2 - w1)) / 2, 5)
                g1.DrawString(TextBox8.Text, fnt, Brushes.Black, 822, 52)
            End If
        End If
        If uekaib = 2 And fukaib = 3 Then
            Dim w1 As Integer = TextBox9.TextLength
            Dim w2 As Integer = TextBox8.TextLength
            g1.DrawString("+", fnt, Brushes.Black, 780, 30)
            g1.DrawLine(bunpen, 825, 56, 835 + 27 * Math.Max(w1, w2), 56)
            If w1 > w2 Then
                g1.DrawString(TextBox9.Text, fnt, Brushes.Black, 822, 5)
                g1.DrawString(TextBox8.Text, fnt, Brushes.Black, 822 + (27 * (w1 - w2)) / 2, 52)
            Else
                g1.DrawString(TextBox9.Text, fnt, Brushes.Black, 822 + (27 * (w2 - w1)) / 2, 5)
                g1.DrawString(TextBox8.Text, fnt, Brushes.Black, 822, 52)
            End If
        End If
        ' In one-root mode the right cell, which holds the copied entry, is covered with a note
        ' that there is a single root.
        If p5 = False Then
            g1.FillRectangle(Brushes.LightCyan, 720, 35, 150, 50)
            g1.DrawString(" (解は1つ)", fnt2, Brushes.Black, 720, 48)
        End If
        g1.Dispose()
        bunpen.Dispose()
        fnt2.Dispose()
        fnt1.Dispose()
        PictureBox1.Image = cv
        PictureBox1.BringToFront()
        ' kaitohan tells Button1_Click this problem was graded, so only reportmondai advances
        ' monsu.
        kaitohan = True
        reportmondai()
    End Sub

    ''' <summary>
    ''' Shortcuts for the right whole-number box: Enter grades, / switches the right side to
    ''' fraction entry, * or Left moves to the left entry in its current mode, and Delete toggles
    ''' one-root entry.
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' han is set when a problem is shown and cleared once it is graded or given up in the
            ' solution view, so a later Enter moves to Button1 instead of checking it again.
            If han = False Then
                Button1.Focus()
                Exit Sub
            Else
                kurikaito()
            End If
        End If
        If e.KeyCode = Keys.Divide Then
            ' gamen is set before bunseikirikae so that the toggle acts on this box's side.
            gamen = False
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then
            If uekai = 3 Then
                TextBox5.Focus()
            End If
            If uekai = 2 Then
                TextBox6.Focus()
            End If
        End If
        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If
        If e.KeyCode = Keys.Left Then
            If uekai = 3 Then
                TextBox5.Focus()
            End If
            If uekai = 2 Then
                TextBox6.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Left whole-number box: the same shortcuts, where * moves to TextBox3 and Right moves to the
    ''' right entry in its current mode.
    ''' </summary>
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
                Exit Sub
            Else
                kurikaito()
            End If
        End If
        If e.KeyCode = Keys.Divide Then
            gamen = True
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then
            TextBox3.Focus()
        End If
        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If
        If e.KeyCode = Keys.Right Then
            If uekaib = 3 Then
                TextBox3.Focus()
            End If
            If uekaib = 2 Then
                TextBox8.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Left denominator box. Numpad + alternates the left sign between "+" and none through
    ''' kotafugokai, and − sets "-". Whenever a sign shows, both keys move the fraction 43 pixels
    ''' right. Up and * go to the numerator box TextBox7.
    ''' </summary>
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
                Exit Sub
            Else
                kurikaito()
            End If
        End If
        If e.KeyCode = Keys.Divide Then
            gamen = True
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then
            TextBox7.Focus()
        End If
        If e.KeyCode = Keys.Add Then
            ' uekai is forced to 2 so that kurikaito grades this side as a fraction.
            uekai = 2
            If kotafugokai = True Then
                kotafugo = "+"
                kotafugoa = 1
                fukai = 3
                Label1.Text = kotafugo
                kotafugokai = False
                TextBox6.Left = 638
                TextBox7.Left = 638
                Label2.Left = 638
            Else
                kotafugo = ""
                kotafugoa = 1
                fukai = 1
                Label1.Text = kotafugo
                kotafugokai = True
                TextBox6.Left = 595
                TextBox7.Left = 595
                Label2.Left = 595
            End If
        End If
        If e.KeyCode = Keys.Subtract Then
            uekai = 2
            kotafugo = "-"
            kotafugoa = -1
            fukai = 2
            Label1.Text = kotafugo
            TextBox6.Left = 638
            TextBox7.Left = 638
            Label2.Left = 638
        End If
        If e.KeyCode = Keys.Up Then
            TextBox7.Focus()
        End If
        If e.KeyCode = Keys.Right Then
            If uekaib = 3 Then
                TextBox3.Focus()
            End If
            If uekaib = 2 Then
                TextBox8.Focus()
            End If
        End If
        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If
    End Sub

    ''' <summary>
    ''' Right denominator box: the same keys as TextBox6, using kotafugokaib, fukaib and the 802/845
    ''' positions. Left returns to the left entry in its current mode.
    ''' </summary>
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
                Exit Sub
            Else
                kurikaito()
            End If
        End If
        If e.KeyCode = Keys.Divide Then
            gamen = False
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then
            TextBox9.Focus()
        End If
        If e.KeyCode = Keys.Add Then
            uekaib = 2
            If kotafugokaib = True Then
                kotafugo2 = "+"
                kotafugob = 1
                fukaib = 3
                Label20.Text = kotafugo2
                kotafugokaib = False
                TextBox8.Left = 845
                TextBox9.Left = 845
                Label21.Left = 845
            Else
                kotafugo2 = ""
                kotafugob = 1
                fukaib = 1
                Label20.Text = kotafugo2
                kotafugokaib = True
                TextBox8.Left = 802
                TextBox9.Left = 802
                Label21.Left = 802
            End If
        End If
        If e.KeyCode = Keys.Subtract Then
            uekaib = 2
            kotafugo2 = "-"
            kotafugob = -1
            fukaib = 2
            Label20.Text = kotafugo2
            TextBox8.Left = 845
            TextBox9.Left = 845
            Label21.Left = 845
        End If
        If e.KeyCode = Keys.Up Then
            TextBox9.Focus()
        End If
        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If
        If e.KeyCode = Keys.Left Then
            If uekai = 3 Then
                TextBox5.Focus()
            End If
            If uekai = 2 Then
                TextBox6.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Left numerator box. Sign keys act as in TextBox6, and Down or * return to the denominator.
    ''' </summary>
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
                Exit Sub
            Else
                kurikaito()
            End If
        End If
        If e.KeyCode = Keys.Divide Then
            gamen = True
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then
            TextBox6.Focus()
        End If
        If e.KeyCode = Keys.Add Then
            uekai = 2
            If kotafugokai = True Then
                kotafugo = "+"
                kotafugoa = 1
                fukai = 3
                Label1.Text = kotafugo
                kotafugokai = False
                TextBox6.Left = 638
                TextBox7.Left = 638
                Label2.Left = 638
            Else
                kotafugo = ""
                kotafugoa = 1
                fukai = 1
                Label1.Text = kotafugo
                kotafugokai = True
                TextBox6.Left = 595
                TextBox7.Left = 595
                Label2.Left = 595
            End If
        End If
        If e.KeyCode = Keys.Subtract Then
            uekai = 2
            kotafugo = "-"
            kotafugoa = -1
            fukai = 2
            Label1.Text = kotafugo
            TextBox6.Left = 638
            TextBox7.Left = 638
            Label2.Left = 638
        End If
        If e.KeyCode = Keys.Down Then
            TextBox6.Focus()
        End If
        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If
        If e.KeyCode = Keys.Right Then
            If uekaib = 3 Then
                TextBox3.Focus()
            End If
            If uekaib = 2 Then
                TextBox8.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Right numerator box. Sign keys act as in TextBox8, and Down or * return to the denominator.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
                Exit Sub
            Else
                kurikaito()
            End If
        End If
        If e.KeyCode = Keys.Divide Then
            gamen = False
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then
            TextBox8.Focus()
        End If
        If e.KeyCode = Keys.Add Then
            uekaib = 2
            If kotafugokaib = True Then
                kotafugo2 = "+"
                kotafugob = 1
                fukaib = 3
                Label20.Text = kotafugo2
                kotafugokaib = False
                TextBox8.Left = 845
                TextBox9.Left = 845
                Label21.Left = 845
            Else
                kotafugo2 = ""
                kotafugob = 1
                fukaib = 1
                Label20.Text = kotafugo2
                kotafugokaib = True
                TextBox8.Left = 802
                TextBox9.Left = 802
                Label21.Left = 802
            End If
        End If
        If e.KeyCode = Keys.Subtract Then
            uekaib = 2
            kotafugo2 = "-"
            kotafugob = -1
            fukaib = 2
            Label20.Text = kotafugo2
            TextBox8.Left = 845
            TextBox9.Left = 845
            Label21.Left = 845
        End If
        If e.KeyCode = Keys.Down Then
            TextBox8.Focus()
        End If
        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If
        If e.KeyCode = Keys.Left Then
            If uekai = 3 Then
                TextBox5.Focus()
            End If
            If uekai = 2 Then
                TextBox6.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Cycles the fraction sign on the side chosen by gamen: 1 none (multiplier 1), 2 minus (−1), 3
    ''' plus (1), then back to 1. For example, fukai 3 wraps to 1. gamen is not changed here, so
    ''' only one of the two blocks runs.
    ''' </summary>
    Sub kotafugoatai()
        If gamen = True Then
            fukai = fukai + 1
            If fukai > 3 Then
                fukai = 1
            End If
            If fukai = 1 Then
                kotafugo = ""
                kotafugoa = 1
                TextBox6.Left = 595
                TextBox7.Left = 595
                Label2.Left = 595
            End If
            If fukai = 2 Then
                kotafugo = "-"
                kotafugoa = -1
                TextBox6.Left = 638
                TextBox7.Left = 638
                Label2.Left = 638
            End If
            If fukai = 3 Then
                kotafugo = "+"
                kotafugoa = 1
                TextBox6.Left = 638
                TextBox7.Left = 638
                Label2.Left = 638
            End If
            TextBox6.Focus()
            Label1.Text = kotafugo
        End If
        If gamen = False Then
            fukaib = fukaib + 1
            If fukaib > 3 Then
                fukaib = 1
            End If
            If fukaib = 1 Then
                kotafugo2 = ""
                kotafugob = 1
                TextBox8.Left = 802
                TextBox9.Left = 802
                Label21.Left = 802
            End If
            If fukaib = 2 Then
                kotafugo2 = "-"
                kotafugob = -1
                TextBox8.Left = 845
                TextBox9.Left = 845
                Label21.Left = 845
            End If
            If fukaib = 3 Then
                kotafugo2 = "+"
                kotafugob = 1
                TextBox8.Left = 845
                TextBox9.Left = 845
                Label21.Left = 845
            End If
            TextBox8.Focus()
            Label20.Text = kotafugo2
        End If
    End Sub

    ''' <summary>
    ''' Toggles the active side between whole-number entry (3) and fraction entry (2): 3 + 1 wraps
    ''' to 2, and 2 + 1 gives 3. The side's picture box is raised, then the chosen mode's controls
    ''' go above it, so the stacking order decides which entry is visible. Button4, the sign button,
    ''' is shown only for fractions.
    ''' </summary>
    Sub bunseikirikae()
        If gamen = True Then
            uekai = uekai + 1
            If uekai > 3 Then
                uekai = 2
            End If
            If uekai = 2 Then
                PictureBox2.BringToFront()
                Label1.BringToFront()
                Label2.BringToFront()
                TextBox6.BringToFront()
                TextBox7.BringToFront()
                Button4.Show()
                Button5.Text = "整数"
                TextBox6.Focus()
            End If
            If uekai = 3 Then
                PictureBox2.BringToFront()
                TextBox5.BringToFront()
                Button4.Hide()
                Button5.Text = "分数"
                TextBox5.Focus()
            End If
        End If
        If gamen = False Then
            uekaib = uekaib + 1
            If uekaib > 3 Then
                uekaib = 2
            End If
            If uekaib = 2 Then
                PictureBox4.BringToFront()
                Label20.BringToFront()
                Label21.BringToFront()
                TextBox8.BringToFront()
                TextBox9.BringToFront()
                Button4.Show()
                Button5.Text = "整数"
                TextBox8.Focus()
            End If
            If uekaib = 3 Then
                PictureBox4.BringToFront()
                TextBox3.BringToFront()
                Button4.Hide()
                Button5.Text = "分数"
                TextBox3.Focus()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Whole-number boxes also accept "-" and ".", so negative and decimal text reaches
    ''' Single.TryParse in kurikaito. Other characters, including those of the numpad shortcuts, are
    ''' dropped.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back AndAlso e.KeyChar <> "-"c AndAlso e.KeyChar <> "." Then
            'イベントをキャンセルする
            '画面に反映されなくする
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back AndAlso e.KeyChar <> "-"c AndAlso e.KeyChar <> "." Then
            'イベントをキャンセルする
            '画面に反映されなくする
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Closing this form also closes Form52, Form53, Form54 and the other listed forms.
    ''' </summary>
    Private Sub Form51_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        Form52.Close()
        Form53.Close()
        Form54.Close()
        Form25.Close()
        Form26.Close()
        Form27.Close()
        Form28.Close()
        Form16.Close()
        Form17.Close()
        Form18.Close()
        Form4.Close()
    End Sub

    ''' <summary>
    ''' Help text for the keyboard shortcuts handled in the KeyDown events.
    ''' </summary>
    Private Sub PictureBox3_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PictureBox3.MouseDoubleClick
        MessageBox.Show("カーソルがTextBox内にあるとき" + vbLf + vbLf +
                         "　分数と整数の切替えは，「/」でも切替えができます。" + vbLf + vbLf +
                         "　分数の分子と分母の入力の切替えは，「＊」でも切替えができます。" + vbLf + vbLf +
                         "　分数の符号の切替えは，「+-」でもできます。",
                         "入力説明", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub Button1_KeyDown(sender As Object, e As KeyEventArgs) Handles Button1.KeyDown
        ' Enter on Button1 grades only while han is set; after grading, han is False and Enter
        ' here does not grade again.
        If e.KeyCode = Keys.Enter And han = True Then
            kurikaito()
        End If
    End Sub

    ''' <summary>
    ''' Draws one signed term, buna/bunb followed by the variable moji ("0" for none), at (xx, yy)
    ''' on the equation strip, and returns its width in pixels. fu 0 draws no sign, fu 1 draws only
    ''' a minus, and any other value draws minus or plus. The sign comes from buna·bunb, so a zero
    ''' product counts as negative.
    ''' </summary>
    Public Function bun(xx As Integer, yy As Integer, buna As Integer, bunb As Integer, fu As Integer, moji As String) As Integer
        Dim stra, strb As String
        Dim i1, i2, s1, sizesuu, fugou As Integer
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 100)
        stra = Math.Abs(buna).ToString
        strb = Math.Abs(bunb).ToString
        If buna * bunb > 0 Then
            fugou = 1 'プラス
        Else
            fugou = -1
        End If
        If fu = 0 Then
            s1 = 0
        Else
            If fugou = -1 Then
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
        End If
        ' A denominator of ±1 gives a whole number at 30 pixels per digit. A lone 1 in front of a
        ' variable is left out, so the term shows just "x".
        If Math.Abs(bunb) = 1 Then
            If stra = 1 Then
                If moji = "0" Then
                    gb.DrawString(stra, fnt, Brushes.Black, s1, 23)
                    sizesuu = stra.Length * 30
                    i1 = s1 + sizesuu
                Else
                    i1 = s1
                End If
            Else
                gb.DrawString(stra, fnt, Brushes.Black, s1, 23)
                sizesuu = stra.Length * 30
                i1 = s1 + sizesuu
            End If
        Else
            ' For a fraction, the longer of the numerator and denominator sets the bar width (30
            ' per digit plus 13), and the shorter is shifted right by half the length difference.
            ' Example: 1 over 12 gives i2 = 15, a width of 73, and a return of s1 + 69, or s1 +
            ' 109 when followed by "x".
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
            gb.DrawLine(bunpen, 5 + s1, 50, s1 + sizesuu, 50)
            i1 = s1 + sizesuu - 4
        End If
        If moji = "0" Then
        Else
            gb.DrawString(moji, fnmoji, Brushes.Black, i1, 15)
            i1 = i1 + moji.Length * 30 + 10
        End If
        ' The whole scratch image is pasted, and its white top 100 rows cover the strip from xx
        ' over the next 400 pixels.
        ggb.DrawImage(mgbb, xx, yy)
        Return i1
    End Function

    ''' <summary>
    ''' Leaving a left-side box sets gamen to the left. Button4 and Button5 take focus when clicked,
    ''' so they act on the side last used; Button5's colour shows which side that is.
    ''' </summary>
    Private Sub TextBox5_LostFocus(sender As Object, e As EventArgs) Handles TextBox5.LostFocus
        gamen = True
        Button5.BackColor = Color.Aquamarine
    End Sub

    Private Sub TextBox6_LostFocus(sender As Object, e As EventArgs) Handles TextBox6.LostFocus
        gamen = True
        Button5.BackColor = Color.Aquamarine
    End Sub

    Private Sub TextBox7_LostFocus(sender As Object, e As EventArgs) Handles TextBox7.LostFocus
        gamen = True
        Button5.BackColor = Color.Aquamarine
    End Sub

    ''' <summary>
    ''' Leaving a right-side box sets gamen to the right and colours Button5 PaleGreen.
    ''' </summary>
    Private Sub TextBox3_LostFocus(sender As Object, e As EventArgs) Handles TextBox3.LostFocus
        gamen = False
        Button5.BackColor = Color.PaleGreen
    End Sub

    Private Sub TextBox9_LostFocus(sender As Object, e As EventArgs) Handles TextBox9.LostFocus
        gamen = False
        Button5.BackColor = Color.PaleGreen
    End Sub

    Private Sub TextBox8_LostFocus(sender As Object, e As EventArgs) Handles TextBox8.LostFocus
        gamen = False
        Button5.BackColor = Color.PaleGreen
    End Sub
End Class
