''' <summary>
''' Runs a drill on factored quadratic equations. Each problem is drawn as an image, the student
''' types its two roots as whole numbers or signed fractions, and the marked answer is copied into a
''' record sheet. Button1_Click builds a problem, stores the expected roots in kota1 to kota4 and
''' calls monde to place it in record cell monsu. Enter or Button2 calls kurikaito, which marks both
''' sides, draws the typed answer and calls reportmondai to redraw that cell and advance monsu. han,
''' kaitohan and kaisetu guard against marking a problem twice, while gamen, uekai, uekaib, fukai
''' and fukaib say which side, entry mode and sign the keys act on.
''' </summary>
Public Class Form11
    ''' <summary>
    ''' Root drawn into the problem, from -14 to 14 but never 0. Each factor shows its negation, so
    ''' fa1 = 3 is drawn as (x-3).
    ''' </summary>
    Public fa1 As Integer
    Public fa2 As Integer
    Public fa2u As Integer
    Public fa2s As Integer
    ''' <summary>
    ''' In the two-factor form this is the second root, kept unequal to fa1. In the x(x-a) form it
    ''' is the leading coefficient instead, with 1 and -1 drawn as nothing and a lone minus.
    ''' </summary>
    Public ba1 As Integer
    Public ba1u As Integer
    Public ba1s As Integer
    Public ba2 As Integer
    Public ba2u As Integer
    Public ba2s As Integer
    Public da1 As Integer
    Public da2 As Integer
    Public da2u As Integer
    Public da2s As Integer
    ''' <summary>
    ''' One-based number of the record cell for the current problem. reportmondai advances it after
    ''' marking, and Button1_Click stops making problems once it passes 24.
    ''' </summary>
    Public monsu As Integer
    ''' <summary>
    ''' Column and row of cell monsu, worked out in monde and reportmondai.
    ''' </summary>
    Public monsux As Integer
    Public monsuy As Integer
    ''' <summary>
    ''' Left entry mode: 3 takes a whole number in TextBox5, and 2 takes a fraction with TextBox7
    ''' over TextBox6. uekaib is the same for the right side.
    ''' </summary>
    Public uekai As Integer
    Public uekaib As Integer
    Public yaku As Integer
    ''' <summary>
    ''' Which equation form was drawn: 0 is two linear factors, 1 is a coefficient times x times a
    ''' factor, and 2 is a squared factor.
    ''' </summary>
    Public moncase As Integer
    ''' <summary>
    ''' Horizontal offsets used while laying out the equation image.
    ''' </summary>
    Public sdis1 As Integer
    Public sdis2 As Integer
    Public sdis3 As Integer
    Public sdis4 As Integer
    ''' <summary>
    ''' Sign shown in Label1 before the left fraction: empty, "-" or "+". kotafugo2 is the right
    ''' side's sign, shown in Label20.
    ''' </summary>
    Public kotafugo As String
    Public kotafugo2 As String
    Public fugo As String
    Public fugof As String
    Public fugob As String
    Public f1 As String
    Public f2u As String
    Public f2s As String
    Public b1 As String
    Public b2 As String
    Public fugofa As Integer
    Public fugoba As Integer
    ''' <summary>
    ''' Expected answer. kota1 and kota2 are the roots, with kota1 the larger when generated. kota3
    ''' and kota4 are their denominators, which Button1_Click sets to 1 in every form.
    ''' </summary>
    Public kota1 As Integer
    Public kota2 As Integer
    Public kota3 As Integer
    Public kota4 As Integer
    Public kotafu As Integer
    ''' <summary>
    ''' Multiplier of +1 or -1 applied to the typed numerator when a fraction is marked, matching
    ''' kotafugo. kotafugob does the same for the right side.
    ''' </summary>
    Public kotafugoa As Integer
    Public kotafugob As Integer
    ''' <summary>
    ''' Sign mode of each side: 1 is no sign, 2 is minus and 3 is plus. fukai is the left side and
    ''' fukaib the right.
    ''' </summary>
    Public fukaib As Integer
    Public fukai As Integer
    ''' <summary>
    ''' Record sheet shown in Form12.PictureBox1. Its size is taken from that picture box when this
    ''' form is created.
    ''' </summary>
    Public canvasall As New Bitmap(Form12.PictureBox1.Width, Form12.PictureBox1.Height)
    ''' <summary>
    ''' When True, monde and reportmondai also show Form12 while drawing into the sheet.
    ''' </summary>
    Public kirokuhyouji As Boolean
    ''' <summary>
    ''' Enter in the entry boxes and on Button1 marks the problem only while this is True.
    ''' </summary>
    Public han As Boolean
    Public sspeed As Integer
    ''' <summary>
    ''' Set once the current problem has been marked, which tells Button1_Click that reportmondai
    ''' already advanced monsu.
    ''' </summary>
    Public kaitohan As Boolean
    ''' <summary>
    ''' Set when the explanation is opened for the current problem.
    ''' </summary>
    Public kaisetu As Boolean
    ''' <summary>
    ''' Flipped by the Add key in the left fraction boxes, so repeated presses alternate between "+"
    ''' and no sign. kotafugokaib plays the same part on the right.
    ''' </summary>
    Public kotafugokai As Boolean
    Public kotafugokaib As Boolean
    ''' <summary>
    ''' Holds the equation drawn by Button1_Click and by bun before it is scaled into PictureBox1.
    ''' </summary>
    Dim bunvas As New Bitmap(500, 160) '印刷するためのキャンパス
    Dim ggb As Graphics = Graphics.FromImage(bunvas) '印刷するためのg
    Dim mgaa As New Bitmap(500, 160) '左の分数,のキャンパス
    Dim g As Graphics = Graphics.FromImage(mgaa) '左の分数,のg
    ''' <summary>
    ''' Scratch image that bun draws one coefficient into before copying it onto bunvas.
    ''' </summary>
    Dim mgbb As New Bitmap(400, 160) '右の分数のキャンパス
    Dim gb As Graphics = Graphics.FromImage(mgbb) '右の分数のg
    ''' <summary>
    ''' True while both roots are entered. False in single-root mode, where only the left side is
    ''' typed and kurikaito copies it to the right.
    ''' </summary>
    Dim p5 As Boolean 'なおした
    ''' <summary>
    ''' Upright digits and signs use this font, the variable x uses fnmoji, and exponents use the
    ''' smaller fntsisu.
    ''' </summary>
    Dim fnt As New Font("ＭＳ Ｐゴシック", 40)
    Dim fnmoji As New Font("Times New Roman", 40, FontStyle.Regular Or FontStyle.Italic Or FontStyle.Bold)
    Dim fntsisu As New Font("ＭＳ Ｐゴシック", 20, FontStyle.Regular Or FontStyle.Bold)
    ''' <summary>
    ''' Draws the fraction bar in bun.
    ''' </summary>
    Dim bunpen As New Pen(Color.Black, 4)
    ''' <summary>
    ''' Which side the sign and mode buttons act on: True is the left side and False the right. The
    ''' entry boxes' LostFocus handlers keep it current.
    ''' </summary>
    Dim gamen As Boolean
    '全部解1個ボタン
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        jyukon()

    End Sub

    ''' <summary>
    ''' Toggles single-root entry. Entering that mode brings PictureBox5 to the front and empties
    ''' the right-side boxes, so no old right value remains. Leaving it sends PictureBox5 back.
    ''' kurikaito reads p5 to decide whether the right side is typed or copied.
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
    ''' Opening the explanation hides Button2 and clears han so this problem can no longer be
    ''' graded. It also sets kaisetu so the next problem advances monsu. Before any problem exists,
    ''' PictureBox1 has no image and nothing opens.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        'tokikataが手入力するボタン
        Button1.Show()
        Button2.Hide()
        han = False

        ' tokikata repaints the status panel with the next-problem prompt, even before any problem
        ' exists.
        tokikata()
        If PictureBox1.Image Is Nothing Then Exit Sub
        Form13.Show()
        kaisetu = True
        Form13.Focus()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        ' Switches the active side, as named by gamen, between whole-number and fraction entry.
        bunseikirikae()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        ' Steps the active side's sign through none, minus and plus.
        kotafugoatai()

    End Sub

    ''' <summary>
    ''' Sets the starting state: the record is shown, the first cell is used, both sides take whole
    ''' numbers with no sign, both roots are entered, and the fraction boxes sit at their unsigned
    ''' positions (595 left, 802 right).
    ''' </summary>
    Private Sub form11_Load(sender As Object, e As EventArgs) Handles MyBase.Load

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
    ''' Flips kirokuhyouji and the button caption. Turning it on also shows Form12 with the current
    ''' record sheet.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If kirokuhyouji = False Then
            kirokuhyouji = True
            Button3.Text = "記録非表示"
        Else
            kirokuhyouji = False
            Button3.Text = "記録表示"
            Form12.Hide()
        End If
        If kirokuhyouji = True Then
            Form12.Show()
            Form12.PictureBox1.Image = canvasall
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Nothing is graded before the first problem is drawn.
        If PictureBox1.Image Is Nothing Then Exit Sub
        kurikaito()
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' A problem whose explanation was opened without grading never reached reportmondai, so
        ' monsu is advanced here instead, before the limit below is checked. Without this, the next
        ' problem would overwrite that problem's record cell. kaisetu is cleared with it, so after
        ' Form14 restarts the sheet the next click does not advance monsu again.
        If kaitohan = False And kaisetu = True Then
            monsu = monsu + 1
        End If
        kaisetu = False
        ' The sheet has 24 cells, 3 columns of 8 rows, so a 25th problem is not made. Form14 is
        ' shown instead and nothing else changes.
        If monsu > 24 Then
            Form14.Show()
            Form14.BringToFront()
            Exit Sub
        End If
        ' The new problem starts unmarked, with both roots to be entered.
        kaitohan = False
        p5 = True
        'つづけて
        han = True
        Button2.Show()
        ' Label6 counts the problems shown and is the divisor of the percentage worked out in
        ' kurikaito.
        Label6.Text = (Integer.Parse(Label6.Text) + 1).ToString

        TextBox5.Text = ""
        TextBox6.Text = ""
        TextBox7.Text = ""
        TextBox3.Text = ""
        TextBox8.Text = ""
        TextBox9.Text = ""
        Button1.Text = "次の問題"
        Button1.Hide()
        Form13.Close()
        ' Both sides go back to unsigned fractions here. uekai and uekaib are set to 3 again after
        ' the problem is drawn.
        fukai = 1
        kotafugo = ""
        kotafugoa = 1
        fukaib = 1
        kotafugo2 = ""
        kotafugob = 1
        Label1.Text = kotafugo
        Label20.Text = kotafugo2
        PictureBox1.BringToFront()

        uekai = 1
        uekaib = 1
        '白紙打ち
        Dim monkon As New Bitmap(800, 100)
        Dim msp As Graphics = Graphics.FromImage(monkon)
        msp.FillRectangle(Brushes.White, 0, 0, 800, 114)
        Dim fnmoji2 As New Font("Times New Roman", 40, FontStyle.Bold)
        PictureBox1.Image = monkon
        Dim monkonb As New Bitmap(PictureBox1.Image)

        Dim canvasb As New Bitmap(PictureBox1.Width, PictureBox1.Height)
        Dim gb As Graphics = Graphics.FromImage(canvasb)
        gb.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        gb.DrawImage(monkonb, 0, 0, CSng(500 * 1.02), 370)
        Dim awen As New Pen(Color.Black, 5)

        ' Each sign below is negative when Next(0, 4) returns 2 or 3, so about half the values are
        ' negative. cases 0 to 2 give the two-factor form half the time, case 3 one time in six,
        ' and cases 4 and 5 the squared form one time in three.
        Dim rand As New Random()
        Dim f As Integer = rand.Next(0, 2)
        Dim cases As Integer = rand.Next(0, 6)
        'moncase,分数,方程式の形,

        If cases >= 0 And cases <= 2 Then '(xのb)(xの) (+)のみ
            moncase = 0
            ' Draws again until the two roots differ, so this form has two distinct roots. Equal
            ' roots come only from the squared form.
            Do
                If rand.Next(0, 4) < 2 Then
                    fa1 = rand.Next(1, 15)
                Else
                    fa1 = rand.Next(1, 15) * -1
                End If
                If rand.Next(0, 4) < 2 Then
                    ba1 = rand.Next(1, 15)
                Else
                    ba1 = rand.Next(1, 15) * -1
                End If
            Loop Until fa1 <> ba1
            ' The factor shows the negated root, with an explicit plus when it is positive.
            ' Example: fa1 = -5 gives f1 "+5" and the factor (x+5), while fa1 = 5 gives "-5".
            If (fa1 * -1) > 0 Then
                f1 = "+" & (fa1 * -1).ToString
            Else
                f1 = (fa1 * -1).ToString
            End If
            If (ba1 * -1) > 0 Then
                b1 = "+" & (ba1 * -1).ToString
            Else
                b1 = (ba1 * -1).ToString
            End If
            ' Keeps kota1 the larger root. Example: fa1 = -2 and ba1 = 7 give kota1 7 and kota2
            ' -2.
            If fa1 >= ba1 Then
                kota1 = fa1
                kota2 = ba1
            Else
                kota1 = ba1
                kota2 = fa1
            End If
            kota3 = 1 : kota4 = 1

            sdis1 = 70 '基準         :右ずらしはsdis1を大きくすると
            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111) '分数の画像の
            ggb.DrawString("(", fnt, Brushes.Black, sdis1, 23)
            ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + 20, 15)
            ggb.DrawString(f1 & ")(", fnt, Brushes.Black, sdis1 + 50, 25)
            ' The second factor starts 30 pixels further right per character of f1, so "+12"
            ' pushes it 90 pixels.
            sdis2 = f1.Length * 30
            ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2 + 80, 15)
            ggb.DrawString(b1 & ")=0", fnt, Brushes.Black, sdis1 + sdis2 + 110, 25)
            ' The 500 by 160 equation image is scaled to 490 by 160 and drawn at (20, 8) on the
            ' problem picture.
            gb.DrawImage(bunvas, 20, 8, 490, 160)
        ElseIf cases = 3 Then '(axのb)の
            moncase = 1
            If rand.Next(0, 4) < 2 Then
                fa1 = rand.Next(1, 15)
            Else
                fa1 = rand.Next(1, 15) * -1
            End If
            If (fa1 * -1) > 0 Then
                f1 = "+" & (fa1 * -1).ToString
            Else
                f1 = (fa1 * -1).ToString
            End If
            If rand.Next(0, 4) < 2 Then
                ba1 = rand.Next(1, 15)
            Else
                ba1 = rand.Next(1, 15) * -1
            End If
            b1 = ba1.ToString
            ' A coefficient of 1 or -1 is written as nothing or a lone minus, as in x(x-3) or
            ' -x(x-3).
            If ba1 = 1 Then
                b1 = ""
            End If
            If ba1 = -1 Then
                b1 = "-"
            End If

            ' The roots are 0 and fa1, and the larger goes to kota1. Example: fa1 = -4 gives kota1
            ' 0 and kota2 -4.
            If fa1 > 0 Then
                kota1 = fa1
                kota2 = 0
            Else
                kota1 = 0
                kota2 = fa1
            End If
            kota3 = 1 : kota4 = 1

            sdis1 = 70
            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
            ggb.DrawString(b1, fnt, Brushes.Black, sdis1, 23)
            sdis2 = b1.Length * 30
            ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2, 15)
            ggb.DrawString("(", fnt, Brushes.Black, sdis1 + sdis2 + 30, 25)
            ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2 + 50, 15)
            ggb.DrawString(f1 & ")=0", fnt, Brushes.Black, sdis1 + sdis2 + 80, 25)
            gb.DrawImage(bunvas, 20, 8, 490, 160)
        ElseIf cases >= 4 And cases <= 5 Then 'x^2のaどうしb,n=0
            moncase = 2
            If rand.Next(0, 4) < 2 Then
                fa1 = rand.Next(1, 15)
            Else
                fa1 = rand.Next(1, 15) * -1
            End If

            If (fa1 * -1) > 0 Then
                f1 = "+" & (fa1 * -1).ToString
            Else
                f1 = (fa1 * -1).ToString
            End If


            ' A squared factor has one repeated root, so both expected roots are fa1.
            kota1 = fa1
            kota2 = fa1
            kota3 = 1 : kota4 = 1

            sdis1 = 110
            ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
            ggb.DrawString("(", fnt, Brushes.Black, sdis1, 23)
            ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + 20, 15)
            ggb.DrawString(f1 & ")", fnt, Brushes.Black, sdis1 + 50, 25)
            sdis2 = f1.Length * 30
            ' The exponent 2 is drawn in the smaller font just after the closing parenthesis, so
            ' its position also depends on the length of f1.
            ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + sdis2 + 65, 25)
            ggb.DrawString("=0", fnt, Brushes.Black, sdis1 + sdis2 + 85, 25)
            gb.DrawImage(bunvas, 20, 8, 490, 160)
        End If
        PictureBox1.Image = canvasb

        ' The hidden TextBox1, TextBox2 and TextBox4 carry the expected answer as text.
        TextBox1.Text = kota1.ToString
        TextBox2.Text = kota2.ToString
        TextBox4.Text = kota3.ToString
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
        ' Puts the fraction boxes back at their unsigned positions, matching fukai and fukaib of
        ' 1.
        TextBox6.Left = 595
        TextBox7.Left = 595
        Label2.Left = 595
        TextBox8.Left = 802
        TextBox9.Left = 802
        Label21.Left = 802

        ' Starts on the left side in whole-number entry, with the cursor in TextBox5.
        gamen = True '分数のl
        Button5.Text = "分数"
        Button5.BackColor = Color.Aquamarine
        Label25.BringToFront()
        Label24.BringToFront()
        Label15.BringToFront()
        Label14.BringToFront()
        TextBox5.BringToFront()
        TextBox3.BringToFront()
        TextBox5.Focus()

        kaitomae()
        ' Draws the unmarked problem into cell monsu. reportmondai later draws the marked version
        ' over the same cell.
        monde()
        Me.BringToFront()
        Label16.BringToFront()
        Label17.BringToFront()
        Label18.BringToFront()
        Label19.BringToFront()

        If kaitohan = False And kaisetu = True Then
            monsu = monsu + 1
        End If
        kaitohan = False
        kaisetu = False
        msp.Dispose() : gb.Dispose() : awen.Dispose() : fnmoji2.Dispose()
        monkon.Dispose() : monkonb.Dispose()
    End Sub

    ''' <summary>
    ''' Fraction boxes take only the digits 0 to 9 and Backspace, because the sign comes from
    ''' kotafugo. Keys such as + - / * are swallowed here after KeyDown has already acted on them.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        If (e.KeyChar < Chr(48) OrElse Chr(57) < e.KeyChar) AndAlso e.KeyChar <> Chr(8) Then
            '押されたキーが 0～9でない場合は、イベントをキャンセルする
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter for the left numerator box.
    ''' </summary>
    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        If (e.KeyChar < Chr(48) OrElse Chr(57) < e.KeyChar) AndAlso e.KeyChar <> Chr(8) Then
            '押されたキーが 0～9でない場合は、イベントをキャンセルする
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Same digit-only filter for the right numerator box.
    ''' </summary>
    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        If (e.KeyChar < Chr(48) OrElse Chr(57) < e.KeyChar) AndAlso e.KeyChar <> Chr(8) Then
            '押されたキーが 0～9でない場合は、イベントをキャンセルする
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Same digit-only filter for the right denominator box.
    ''' </summary>
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        If (e.KeyChar < Chr(48) OrElse Chr(57) < e.KeyChar) AndAlso e.KeyChar <> Chr(8) Then
            '押されたキーが 0～9でない場合は、イベントをキャンセルする
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Paints the status panel in PictureBox3 with the prompt to enter and submit the answer.
    ''' kaitogosei, kaitogomati and tokikata repaint the same panel for a correct answer, a wrong
    ''' answer and the next-problem prompt. Each one builds a new bitmap and assigns it to the
    ''' picture box.
    ''' </summary>
    Sub kaitomae()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As New Font("Arial", 20)
        mspbb.FillRectangle(Brushes.PaleTurquoise, 0, 0, 170, 124)
        mspbb.DrawString("答えを入れ", fnmoji3, Brushes.SlateGray, 13, 25)
        mspbb.DrawString("解答クリック", fnmoji3, Brushes.DimGray, 10, 65)
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3

    End Sub

    ''' <summary>
    ''' Status panel for a problem marked correct.
    ''' </summary>
    Sub kaitogosei()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As New Font("Arial", 40, FontStyle.Bold)
        mspbb.FillEllipse(Brushes.LightCyan, 0, 0, 170, 124)
        mspbb.DrawString("正解", fnmoji3, Brushes.Violet, 16, 36)
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub
    ''' <summary>
    ''' Status panel for a problem marked wrong.
    ''' </summary>
    Sub kaitogomati()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As New Font("Arial", 30)
        mspbb.FillEllipse(Brushes.Yellow, 0, 0, 170, 124)
        mspbb.FillRectangle(Brushes.Yellow, 10, 10, 150, 104)
        mspbb.DrawString("間違い", fnmoji3, Brushes.Gray, 16, 39)
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub

    ''' <summary>
    ''' Status panel asking for the next problem.
    ''' </summary>
    Sub tokikata()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As New Font("Arial", 20)
        mspbb.FillRectangle(Brushes.Moccasin, 0, 0, 170, 124)
        mspbb.DrawString("次の問題を", fnmoji3, Brushes.SlateGray, 13, 25)
        mspbb.DrawString("　クリック", fnmoji3, Brushes.DimGray, 20, 65)
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub

    ''' <summary>
    ''' Places a thumbnail of PictureBox1 into cell monsu of canvasall without changing monsu. The
    ''' row is monsu Mod 8 with 0 turned into 8, and the column is monsu / 8 rounded up. Cells are
    ''' 240 wide and 60 high, and each thumbnail is drawn at 200 by 55. Example: monsu 9 gives row
    ''' 1, column 2, drawn at (240, 0). monsu 16 gives row 8, column 2, drawn at (240, 420).
    ''' </summary>
    Sub monde()
        If kirokuhyouji = True Then Form12.Show()
        monsuy = monsu Mod 8
        If (monsuy = 0) Then
            monsuy = 8
        End If
        monsux = Math.Ceiling(monsu / 8)
        Dim canvasc As New Bitmap(PictureBox1.Image)
        Dim gb As Graphics = Graphics.FromImage(canvasall)
        gb.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        ' The picture now shown in Form12 is first drawn over the whole sheet at the picture box
        ' size.
        If Form12.PictureBox1.Image Is Nothing = False Then
            Dim form12c As New Bitmap(Form12.PictureBox1.Image)
            gb.DrawImage(form12c, 0, 0, Form12.PictureBox1.Width, Form12.PictureBox1.Height)
        End If
        gb.DrawImage(canvasc, (monsux - 1) * 240, (monsuy - 1) * 60, 200, 55)
        Form12.PictureBox1.Image = canvasall

    End Sub

    ''' <summary>
    ''' Uses the same cell placement as monde, but for the marked picture. It then advances monsu,
    ''' so the next problem gets the next cell.
    ''' </summary>
    Sub reportmondai()
        If kirokuhyouji = True Then Form12.Show()
        monsuy = monsu Mod 8
        If (monsuy = 0) Then
            monsuy = 8
        End If
        monsux = Math.Ceiling(monsu / 8)

        Dim canvasc As New Bitmap(PictureBox1.Image)
        Dim gb As Graphics = Graphics.FromImage(canvasall)
        gb.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        If Form12.PictureBox1.Image Is Nothing = False Then
            Dim form12c As New Bitmap(Form12.PictureBox1.Image)
            gb.DrawImage(form12c, 0, 0, Form12.PictureBox1.Width, Form12.PictureBox1.Height)
        End If

        'モニターの像（２次関数）を透過でコピペ
        gb.DrawImage(canvasc, (monsux - 1) * 240, (monsuy - 1) * 60, 200, 55 * 1)

        Form12.PictureBox1.Image = canvasall
        monsu = monsu + 1
    End Sub

    ''' <summary>
    ''' Marks the current problem. It checks that the whole-number entries parse, copies the left
    ''' answer to the right in single-root mode, and orders the expected roots to match the entries.
    ''' It then paints each side cyan or yellow, updates the counters and status panel, draws the
    ''' typed answer onto the problem picture and records it through reportmondai.
    ''' </summary>
    Sub kurikaito()
        Dim fdiseki As Single
        ' An integer box is checked only while its side takes a whole number; in fraction entry
        ' (uekai or uekaib 2) it is hidden and left empty.
        If uekai = 3 And (Single.TryParse(TextBox5.Text, fdiseki) = False) Then
            MessageBox.Show("左の入力値が正しくありません")
            Exit Sub
        Else
            If p5 = True Then
                If uekaib = 3 And (Single.TryParse(TextBox3.Text, fdiseki) = False) Then
                    MessageBox.Show("右の入力値が正しくありません")
                    Exit Sub
                End If
            End If
        End If
        ' From here Button1 replaces Button2. The blank checks below swap them back before
        ' returning, which leaves the problem unmarked.
        Button2.Hide()
        Button1.Show()

        ' Works on a copy of the problem picture. The area from x 495 rightward is coloured and
        ' written over with the answer.
        Dim canvasb As New Bitmap(PictureBox1.Image)
        Dim gb As Graphics = Graphics.FromImage(canvasb)
        Dim awenn As New Pen(Color.Black, 5)

        Dim fnmoji4 As New Font("ＭＳ Ｐゴシック", 20)
        Dim fnmoji5 As New Font("Times New Roman", 40, FontStyle.Regular Or FontStyle.Italic Or FontStyle.Bold)
        Dim han1 As Boolean
        Dim han2 As Boolean
        '空白チェック
        If p5 = False Then
            If uekai = 3 And TextBox5.Text = "" Then
                Button1.Hide()
                Button2.Show()
                Exit Sub
            End If
        Else
            If (uekaib = 3 And TextBox3.Text = "") Or (uekai = 3 And TextBox5.Text = "") Then
                Button1.Hide()
                Button2.Show()
                Exit Sub
            End If
        End If

        '大小りん

        If p5 = False Then
            ' In single-root mode the right entry becomes a copy of the left, in the left's form
            ' (whole number or fraction), so both sides check the same value. Only a double root,
            ' where kota1 equals kota2, can then score. This copy has to come before the parse
            ' below, which reads TextBox3.
            TextBox3.Text = TextBox5.Text
            uekaib = uekai : kotafugob = kotafugoa : fukaib = fukai
            TextBox9.Text = TextBox7.Text : TextBox8.Text = TextBox6.Text
        End If

        ' Entries are compared by value and the roots are swapped when the left entry is smaller,
        ' so kota1 always meets the larger entry. Because kota1 starts as the larger root, the
        ' student may type the roots in either order. Example: roots 5 and -2 typed as -2 and 5
        ' swap kota1 to -2, so the left entry matches. With a side in fraction entry the roots stay
        ' as they are: a fraction never scores here, and the check after the marking still paints a
        ' whole-number side that matches either root.
        If uekai = 2 Or uekaib = 2 OrElse Single.Parse(TextBox5.Text) >= Single.Parse(TextBox3.Text) Then
        Else
            Dim w As Integer
            w = kota1
            kota1 = kota2
            kota2 = w
        End If

        '左の点数計算

        If uekai = 2 Then
            If TextBox6.Text = "" Or TextBox7.Text = "" Then
                Button1.Hide()
                Button2.Show()
                Exit Sub
            End If

            ' A fraction counts only when the numerator times its sign equals kota1, the
            ' denominator equals kota3, and the denominator is not 1. Example: with kota1 = -3 and
            ' kota3 = 1, typing 3 over 1 with a minus fails the last test, so the root has to be
            ' typed as a whole number.
            If kota1 = CDbl(TextBox7.Text) * kotafugoa And kota3 = CDbl(TextBox6.Text) And CDbl(TextBox6.Text) <> 1 Then
                gb.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)

                han1 = True
                Button1.Focus()
            Else
                gb.FillRectangle(Brushes.Yellow, 495, 0, 214, 111)
                han1 = False
                ' With CheckBox1 ticked, a wrong side opens Form13 at once.
                If CheckBox1.Checked = True Then
                    Form13.Show()
                    Form13.Focus()
                End If
            End If
        End If

        If uekai = 3 Then
            If TextBox5.Text = "" Then
                Button1.Hide()
                Button2.Show()
                Exit Sub
            End If
            ' A whole number scores when it equals kota1. Example: roots 5 and -2 typed as 5 and
            ' -2 cause no swap, and the left 5 matches kota1 5.
            If CDbl(TextBox5.Text) = kota1 And kota3 = 1 Then
                gb.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                han1 = True
                Button1.Focus()
            Else
                If CDbl(TextBox5.Text) = 0 And kota1 = 0 Then
                    gb.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    han1 = True
                    Button1.Focus()
                Else
                    gb.FillRectangle(Brushes.Yellow, 495, 0, 214, 111)
                    han1 = False
                End If
                If CheckBox1.Checked = True Then
                    Form13.Show()
                    Form13.Focus()
                End If
            End If
        End If


        '右の点数計算
        If uekaib = 2 Then
            If TextBox8.Text = "" Or TextBox9.Text = "" Then
                Button1.Hide()
                Button2.Show()
                Exit Sub
            End If

            ' The right side is checked against kota2 and kota4 in the same way.
            If kota2 = CDbl(TextBox9.Text) * kotafugob And kota4 = CDbl(TextBox8.Text) And CDbl(TextBox8.Text) <> 1 Then
                gb.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)

                han2 = True
                Button1.Focus()
            Else
                gb.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                han2 = False
                If CheckBox1.Checked = True Then
                    Form13.Show()
                    Form13.Focus()
                End If
            End If
        End If

        If uekaib = 3 Then
            If TextBox3.Text = "" Then
                Button1.Hide()
                Button2.Show()
                Exit Sub
            End If

            If CDbl(TextBox3.Text) = kota2 And kota4 = 1 Then
                gb.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                han2 = True
                Button1.Focus()
            Else
                If CDbl(TextBox3.Text) = 0 And kota2 = 0 Then
                    gb.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    han2 = True
                    Button1.Focus()
                Else
                    gb.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                    han2 = False
                End If
                If CheckBox1.Checked = True Then
                    Form13.Show()
                    Form13.Focus()
                End If
            End If
        End If
        ' When neither side scored, each cell is tested against the other root and painted cyan if
        ' it matches. han1 and han2 stay False, so the problem still counts as wrong.
        If han1 = False And han2 = False Then '何にもされてないのに
            If uekai = 2 Then
                If kota2 = CDbl(TextBox7.Text) * kotafugoa And kota4 = CDbl(TextBox6.Text) And CDbl(TextBox6.Text) <> 1 Then
                    gb.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)

                End If
            End If
            If uekai = 3 Then
                If CDbl(TextBox5.Text) = kota2 And kota4 = 1 Then
                    gb.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)

                End If
            End If
            If uekaib = 2 Then
                If kota1 = CDbl(TextBox9.Text) * kotafugob And kota3 = CDbl(TextBox8.Text) And CDbl(TextBox8.Text) <> 1 Then
                    gb.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                Else
                    gb.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                End If
            End If
            If uekaib = 3 Then
                If CDbl(TextBox3.Text) = kota1 And kota3 = 1 Then
                    gb.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)

                End If
            End If
        End If

        ' The problem counts as correct only when both sides scored. Label8 counts correct
        ' problems and Label13 wrong ones.
        If han1 = True And han2 = True Then
            Label8.Text = (Integer.Parse(Label8.Text) + 1).ToString
            kaitogosei()
        Else
            Label13.Text = (Integer.Parse(Label13.Text) + 1).ToString
            kaitogomati()
        End If
        '正答率
        Label10.Text = (Integer.Parse(Label8.Text) * 100 / Integer.Parse(Label6.Text)).ToString

        ' Writes the answer as "x = …, x = …" into the coloured area, with the left entry from x
        ' 575 and the right from x 780.
        gb.DrawString("x", fnmoji5, Brushes.Black, 515, 21)
        gb.DrawString("=", fnt, Brushes.Black, 545, 30)
        gb.DrawString(",", fnt, Brushes.Black, 698, 42)
        gb.DrawString("x", fnmoji5, Brushes.Black, 720, 21)
        gb.DrawString("=", fnt, Brushes.Black, 750, 30)
        If uekai = 3 Then
            gb.DrawString(TextBox5.Text, fnt, Brushes.Black, 575, 30)
        End If
        If uekaib = 3 Then
            gb.DrawString(TextBox3.Text, fnt, Brushes.Black, 780, 30)
        End If
        Dim aosu As Integer
        Dim boso As Integer
        ' For an unsigned left fraction, the bar runs from 590 to 600 plus 27 pixels per character
        ' of the longer part. The shorter part moves right by half the length difference so it
        ' sits centred. Example: numerator "12" over denominator "5" puts the denominator at 600.5
        ' and ends the bar at 654.
        If uekai = 2 And fukai = 1 Then '左入力
            aosu = TextBox7.TextLength
            boso = TextBox6.TextLength
            gb.DrawLine(awenn, 590, 56, 600 + 27 * Math.Max(aosu, boso), 56)
            If aosu > boso Then
                gb.DrawString(TextBox7.Text, fnt, Brushes.Black, 587, 5)
                gb.DrawString(TextBox6.Text, fnt, Brushes.Black, 587 + (27 * (aosu - boso)) / 2, 52)
            Else
                gb.DrawString(TextBox7.Text, fnt, Brushes.Black, 587 + (27 * (boso - aosu)) / 2, 5)
                gb.DrawString(TextBox6.Text, fnt, Brushes.Black, 587, 52)
            End If
        End If
        Dim aoso As Integer
        Dim boss As Integer
        ' With a minus or plus sign, the sign is drawn at 575 and the whole fraction moves 30
        ' pixels right, to 617.
        If uekai = 2 And fukai = 2 Then '左入力
            aoso = TextBox7.TextLength
            boss = TextBox6.TextLength
            gb.DrawString("-", fnt, Brushes.Black, 575, 30)
            gb.DrawLine(awenn, 620, 56, 630 + 27 * Math.Max(aoso, boss), 56)
            If aoso > boss Then
                gb.DrawString(TextBox7.Text, fnt, Brushes.Black, 617, 5)
                gb.DrawString(TextBox6.Text, fnt, Brushes.Black, 617 + (27 * (aoso - boss)) / 2, 52)
            Else
                gb.DrawString(TextBox7.Text, fnt, Brushes.Black, 617 + (27 * (boss - aoso)) / 2, 5)
                gb.DrawString(TextBox6.Text, fnt, Brushes.Black, 617, 52)
            End If
        End If
        Dim aosa As Integer
        Dim bosa As Integer
        If uekai = 2 And fukai = 3 Then '左入力
            aosa = TextBox7.TextLength
            bosa = TextBox6.TextLength
            gb.DrawString("+", fnt, Brushes.Black, 575, 30)
            gb.DrawLine(awenn, 620, 56, 630 + 27 * Math.Max(aosa, bosa), 56)
            If aosa > bosa Then
                gb.DrawString(TextBox7.Text, fnt, Brushes.Black, 617, 5)
                gb.DrawString(TextBox6.Text, fnt, Brushes.Black, 617 + (27 * (aosa - bosa)) / 2, 52)
            Else
                gb.DrawString(TextBox7.Text, fnt, Brushes.Black, 617 + (27 * (bosa - aosa)) / 2, 5)
                gb.DrawString(TextBox6.Text, fnt, Brushes.Black, 617, 52)
            End If
        End If

        '右入力
        Dim cosu As Integer
        Dim dosu As Integer
        ' Right-side fractions use the same layout, starting at 792, or at 822 after a sign drawn
        ' at 780.
        If uekaib = 2 And fukaib = 1 Then '右入力
            cosu = TextBox9.TextLength
            dosu = TextBox8.TextLength
            gb.DrawLine(awenn, 795, 56, 805 + 27 * Math.Max(cosu, dosu), 56)
            If cosu > dosu Then
                gb.DrawString(TextBox9.Text, fnt, Brushes.Black, 792, 5)
                gb.DrawString(TextBox8.Text, fnt, Brushes.Black, 792 + (27 * (cosu - dosu)) / 2, 52)
            Else
                gb.DrawString(TextBox9.Text, fnt, Brushes.Black, 792 + (27 * (dosu - cosu)) / 2, 5)
                gb.DrawString(TextBox8.Text, fnt, Brushes.Black, 792, 52)
            End If
        End If
        Dim coso As Integer
        Dim doss As Integer
        If uekaib = 2 And fukaib = 2 Then '右入力
            coso = TextBox9.TextLength
            doss = TextBox8.TextLength
            gb.DrawString("-", fnt, Brushes.Black, 780, 30)
            gb.DrawLine(awenn, 825, 56, 835 + 27 * Math.Max(coso, doss), 56)
            If coso > doss Then
                gb.DrawString(TextBox9.Text, fnt, Brushes.Black, 822, 5)
                gb.DrawString(TextBox8.Text, fnt, Brushes.Black, 822 + (27 * (coso - doss)) / 2, 52)
            Else
                gb.DrawString(TextBox9.Text, fnt, Brushes.Black, 822 + (27 * (doss - coso)) / 2, 5)
                gb.DrawString(TextBox8.Text, fnt, Brushes.Black, 822, 52)
            End If
        End If
        Dim cosa As Integer
        Dim dosa As Integer
        If uekaib = 2 And fukaib = 3 Then '右入力
            cosa = TextBox9.TextLength
            dosa = TextBox8.TextLength
            gb.DrawString("+", fnt, Brushes.Black, 780, 30)
            gb.DrawLine(awenn, 825, 56, 835 + 27 * Math.Max(cosa, dosa), 56)
            If cosa > dosa Then
                gb.DrawString(TextBox9.Text, fnt, Brushes.Black, 822, 5)
                gb.DrawString(TextBox8.Text, fnt, Brushes.Black, 822 + (27 * (cosa - dosa)) / 2, 52)
            Else
                gb.DrawString(TextBox9.Text, fnt, Brushes.Black, 822 + (27 * (dosa - cosa)) / 2, 5)
                gb.DrawString(TextBox8.Text, fnt, Brushes.Black, 822, 52)
            End If
        End If
        ' In single-root mode, the copied right answer is covered by a note saying there is one
        ' root.
        If p5 = False Then
            gb.FillRectangle(Brushes.LightCyan, 720, 35, 150, 50)
            gb.DrawString(" (解は1つ)", fnmoji4, Brushes.Black, 720, 48)
        End If

        PictureBox1.Image = canvasb
        PictureBox1.BringToFront()
        ' Marks the problem graded so Button1 does not advance monsu again and Enter does not grade
        ' it again; reportmondai below advances monsu.
        kaitohan = True 'なおした
        han = False
        reportmondai()
        gb.Dispose() : awenn.Dispose() : fnmoji4.Dispose() : fnmoji5.Dispose()
    End Sub

    ''' <summary>
    ''' Keys in the right whole-number box: Divide switches the right side between whole number and
    ''' fraction, Multiply and Left jump to the left side's current box, and Delete toggles
    ''' single-root mode.
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' han is set True only when a new problem is made and is cleared once it is graded or
            ' given up, so Enter grades once per problem. A later Enter just moves focus to Button1.
            If han = False Then
                Button1.Focus()
                Exit Sub
            End If
            kurikaito()
        End If
        ' gamen is set before bunseikirikae, because the switch acts on whichever side gamen
        ' names.
        If e.KeyCode = Keys.Divide Then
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
    ''' Left whole-number box: Divide switches the left side's mode, Multiply and Right jump to the
    ''' right side, and Delete toggles single-root mode.
    ''' </summary>
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
                Exit Sub
            End If
            kurikaito()
        End If
        If e.KeyCode = Keys.Divide Then
            gamen = True
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then
            TextBox3.Focus()
        End If

        If e.KeyCode = Keys.Delete Then
            jyukon() '全部解1個ボタン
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
    ''' Left denominator box. Add puts the left side in fraction entry and alternates between a plus
    ''' sign and no sign, and Subtract sets a minus. A sign moves the left fraction boxes from 595
    ''' to 638 to leave room for Label1.
    ''' </summary>
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
                Exit Sub
            End If
            kurikaito()
        End If
        If e.KeyCode = Keys.Divide Then
            gamen = True
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then
            TextBox7.Focus()
        End If

        ' Which of the two a press gives depends on kotafugokai, which only the Add handlers
        ' change. Starting from False, the first press gives no sign and the second gives a plus.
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
        ' Up moves to the numerator box above.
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
            jyukon() '全部解1個ボタン
        End If
    End Sub

    ''' <summary>
    ''' Right denominator box. It has the same keys as TextBox6 but acts on uekaib, fukaib and
    ''' kotafugo2, and a sign moves the right boxes from 802 to 845.
    ''' </summary>
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Enter Then
            'つづけてボタン
            If han = False Then
                Button1.Focus()
                Exit Sub
            End If
            kurikaito()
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
            jyukon() '全部解1個ボタン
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
    ''' Left numerator box, with the same sign and mode keys as TextBox6. Down returns to the
    ''' denominator.
    ''' </summary>
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Enter Then

            If han = False Then
                Button1.Focus()
                Exit Sub
            End If

            kurikaito()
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
            jyukon() '全部解1個ボタン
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
    ''' Right numerator box, mirroring TextBox8. Down returns to its denominator.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        If e.KeyCode = Keys.Enter Then
            'つづけてボタン
            If han = False Then
                Button1.Focus()
                Exit Sub
            End If

            kurikaito()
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
            jyukon() '全部解1個ボタン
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
    ''' Cycles the active side's sign mode 1, 2, 3, 1 (none, minus, plus). It also sets the
    ''' multiplier used in marking and shifts the fraction boxes right whenever a sign is shown.
    ''' Example: fukai 3 becomes 4 and wraps to 1, which clears the sign and returns the left boxes
    ''' to 595.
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
    ''' Switches the active side between fraction entry (2) and whole-number entry (3) by adding 1
    ''' and wrapping 4 back to 2. So 3 becomes 2, 2 becomes 3, and the 1 set early in Button1_Click
    ''' would become 2. It brings that side's boxes to the front, shows Button4 only for fractions,
    ''' and puts the cursor in the first box.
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
    ''' Whole-number boxes also accept a minus sign and a decimal point. kurikaito rejects text that
    ''' does not parse as a number.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        If (e.KeyChar < Chr(48) OrElse Chr(57) < e.KeyChar) AndAlso e.KeyChar <> Chr(8) AndAlso e.KeyChar <> "-"c AndAlso e.KeyChar <> "."c Then
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        If (e.KeyChar < Chr(48) OrElse Chr(57) < e.KeyChar) AndAlso e.KeyChar <> Chr(8) AndAlso e.KeyChar <> "-"c AndAlso e.KeyChar <> "."c Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Closes the related forms along with this one.
    ''' </summary>
    Private Sub form11_Closed(sender As Object, e As EventArgs) Handles Me.Closed
        Form12.Close()
        Form13.Close()
        Form14.Close()
        Form15.Close()
        Form4.Close()
    End Sub

    ''' <summary>
    ''' Double-clicking the status panel shows help on the keyboard shortcuts for mode, part and
    ''' sign.
    ''' </summary>
    Private Sub PictureBox3_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PictureBox3.MouseDoubleClick
        MessageBox.Show("カーソルがTextBox内にあるとき" & vbLf & vbLf & "　分数と整数の切替えは，「/」でも切替えができます。" & vbLf & vbLf & "　分数の分子と分母の入力の切替えは，「＊」でも切替えができます。" & vbLf & vbLf & "　分数の符号の切替えは，「+-」でもできます。", "入力説明", MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

    ''' <summary>
    ''' Enter on Button1 marks the problem only while han is True.
    ''' </summary>
    Private Sub Button1_KeyDown(sender As Object, e As KeyEventArgs) Handles Button1.KeyDown
        If e.KeyCode = Keys.Enter And han = True Then
            kurikaito()
        End If
    End Sub

    ''' <summary>
    ''' Draws one signed coefficient, whole or fractional, with an optional variable into mgbb. It
    ''' then copies mgbb onto bunvas at (xx, yy) and returns the x position just past what it drew.
    ''' buna is the numerator and bunb the denominator, and moji "0" means no variable.
    ''' </summary>
    Public Function bun(ByVal xx As Integer, ByVal yy As Integer, ByVal buna As Integer, ByVal bunb As Integer, ByVal fu As Integer, ByVal moji As String) As Integer
        ' Clears the scratch image so the previous coefficient does not show through.
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 100) '分数の画像の
        'fu=0:符号なし 1:+のみ 2:-のみ

        Dim buna_s As String = Math.Abs(buna).ToString
        Dim bunb_s As String = Math.Abs(bunb).ToString

        Dim fugo As Integer

        ' The sign comes from the product, so a zero in either part counts as negative.
        If buna * bunb > 0 Then
            fugo = 1
        Else
            fugo = -1
        End If

        Dim sdis1, sdis2, sdis3, sdis4, sdis5 As Integer

        ' fu 0 draws no sign. Otherwise a negative value gets a minus, and a positive one gets a
        ' plus only when fu is not 1. A drawn sign takes 35 pixels.
        If fu = 0 Then
            sdis1 = 0
        Else
            If fugo = -1 Then
                gb.DrawString("-", fnt, Brushes.Black, 0, 23)
                sdis1 = 35
            Else
                If fu = 1 Then
                    sdis1 = 0
                Else
                    gb.DrawString("+", fnt, Brushes.Black, 0, 23)
                    sdis1 = 35
                End If
            End If
        End If
        ' A denominator of 1 or -1 is written as a whole number, and a coefficient of 1 is left
        ' out when a variable follows.
        If Math.Abs(bunb) = 1 Then
            If CDbl(buna_s) = 1 Then
                If moji = "0" Then
                    gb.DrawString(buna_s, fnt, Brushes.Black, sdis1, 23)
                    sdis2 = buna_s.Length * 30
                    sdis5 = sdis1 + sdis2
                Else
                    sdis5 = sdis1
                End If
            Else
                gb.DrawString(buna_s, fnt, Brushes.Black, sdis1, 23)
                sdis2 = buna_s.Length * 30
                sdis5 = sdis1 + sdis2
            End If
        Else
            ' For a real fraction, the shorter part is centred by 15 pixels per character of
            ' length difference, and the bar ends 13 pixels past the longer part. Example: buna
            ' -3, bunb 4, fu 2 and moji "x" draw a minus at 0 and 3 over 4 from 38. The bar runs
            ' from 40 to 78, x is drawn at 74, and the result is 114.
            sdis3 = Math.Abs(bunb_s.Length - buna_s.Length) * 30 / 2
            If buna_s.Length <= bunb_s.Length Then
                gb.DrawString(bunb_s, fnt, Brushes.Black, 3 + sdis1, 45)
                gb.DrawString(buna_s, fnt, Brushes.Black, 3 + sdis3 + sdis1, 0)
                sdis2 = bunb_s.Length * 30 + 13
            Else
                gb.DrawString(bunb_s, fnt, Brushes.Black, 3 + sdis1 + sdis3, 45)
                gb.DrawString(buna_s, fnt, Brushes.Black, 3 + sdis1, 0)
                sdis2 = buna_s.Length * 30 + 13
            End If
            gb.DrawLine(bunpen, 5 + sdis1, 50, sdis1 + sdis2, 50)
            sdis5 = sdis1 + sdis2 - 4
        End If
        If moji = "0" Then
        Else
            gb.DrawString(moji, fnmoji, Brushes.Black, sdis5, 15)
            sdis5 = sdis5 + (moji.Length * 30) + 10
        End If

        ggb.DrawImage(mgbb, xx, yy)
        Return sdis5
    End Function

    ''' <summary>
    ''' Leaving a left box marks the left side active and colours Button5 aquamarine. Clicking
    ''' Button4 or Button5 takes focus from the box first, so those buttons act on the side last
    ''' typed in.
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
    ''' Leaving a right box marks the right side active and colours Button5 pale green.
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
