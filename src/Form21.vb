''' <summary>
''' Generates random quadratic equations, takes the learner's two roots as whole numbers or signed
''' fractions, grades them and keeps a grid of problem thumbnails on Form22. Button1_Click draws the
''' equation into PictureBox1 and stores the expected roots in kota1/kota2 with denominators
''' kota3/kota4; monde then stamps the ungraded image into the record. kurikaito checks the entries,
''' paints the results onto that image, updates the counters and calls reportmondai, which stamps
''' the graded image into the same slot and advances monsu. All methods share form fields:
''' uekai/uekaib (3 integer, 2 fraction), fukai/fukaib with kotafugoa/kotafugob for the sign, gamen
''' for the side the buttons act on, p5 for two-root or one-root mode, and han, kaitohan and kaisetu
''' for when grading and slot counting happen.
''' </summary>
Public Class Form21
    ''' <summary>
    ''' fa1 and ba1 hold the roots picked for the current equation in Button1_Click; the other
    ''' fields on this line are declared but not written by the methods here.
    ''' </summary>
    Public fa1 As Integer, fa2 As Integer, fa2u As Integer, fa2s As Integer, ba1 As Integer, ba1u As Integer, ba1s As Integer, ba2 As Integer, ba2u As Integer, ba2s As Integer
    ''' <summary>
    ''' da1 and da2 are the x and constant coefficients of the drawn equation. monsu is the 1-based
    ''' record slot of the current problem, and monsux/monsuy are its column and row. uekai/uekaib
    ''' hold the input mode of the left and right answer (3 integer, 2 fraction). moncase records
    ''' which of the three equation forms was generated.
    ''' </summary>
    Public da1 As Integer, da2 As Integer, da2u As Integer, da2s As Integer, monsu As Integer, monsux As Integer, monsuy As Integer, uekai As Integer, uekaib As Integer, yaku As Integer, moncase As Integer
    ''' <summary>
    ''' Horizontal pixel offsets used while laying out the pieces of the equation on bunvas.
    ''' </summary>
    Public sdis1 As Integer, sdis2 As Integer, sdis3 As Integer, sdis4 As Integer
    ''' <summary>
    ''' kotafugo and kotafugo2 are the sign texts ("", "-" or "+") shown in Label1 and Label20 in
    ''' front of the left and right fraction.
    ''' </summary>
    Public kotafugo As String, kotafugo2 As String, fugo As String, fugof As String, fugob As String
    ''' <summary>
    ''' d1 and d2 are the coefficient strings drawn in the equation, with their sign already
    ''' attached.
    ''' </summary>
    Public f1 As String, f2u As String, f2s As String, b1 As String, b2 As String, d1 As String, d2 As String
    ''' <summary>
    ''' kota1/kota2 are the expected root values that answers are compared with, and kota3/kota4 the
    ''' matching denominators. kotafugoa/kotafugob are the ±1 multipliers applied to an entered
    ''' fraction numerator.
    ''' </summary>
    Public fugofa As Integer, fugoba As Integer, kota1 As Integer, kota2 As Integer, kota3 As Integer, kota4 As Integer, kotafu As Integer, kotafugoa As Integer, kotafugob As Integer
    ''' <summary>
    ''' fukai/fukaib give the fraction sign state of each side: 1 no sign, 2 minus, 3 plus.
    ''' </summary>
    Public fukaib As Integer, fukai As Integer
    ''' <summary>
    ''' The record image, sized from Form22's picture box when this form is created. Each problem is
    ''' stamped into a 240×60 cell of it, in 3 columns of 8 rows.
    ''' </summary>
    Public canvasall As New Bitmap(Form22.PictureBox1.Width, Form22.PictureBox1.Height)
    ''' <summary>
    ''' True while the record window Form22 should be shown. Button3 toggles it.
    ''' </summary>
    Public kirokuhyouji As Boolean
    ''' <summary>
    ''' True from the moment a new problem is drawn until its answer is graded or its solution is
    ''' opened.
    ''' </summary>
    Public han As Boolean
    Public sspeed As Integer
    ''' <summary>
    ''' Set once the current problem has been graded, so Button1 does not count its record slot a
    ''' second time.
    ''' </summary>
    Public kaitohan As Boolean
    ''' <summary>
    ''' Set when the solution window is opened for the current problem.
    ''' </summary>
    Public kaisetu As Boolean
    ''' <summary>
    ''' Toggle for the Add key in the left fraction boxes. It starts False, so the first Add press
    ''' gives no sign and the next one gives "+".
    ''' </summary>
    Public kotafugokai As Boolean
    Public kotafugokaib As Boolean
    ''' <summary>
    ''' Scratch bitmap where the equation text is drawn through ggb before being scaled into the
    ''' problem image.
    ''' </summary>
    Dim bunvas As New Bitmap(500, 160)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)
    Dim mgaa As New Bitmap(500, 160)
    Dim g As Graphics = Graphics.FromImage(mgaa)
    ''' <summary>
    ''' Scratch bitmap used by bun to build one fraction before it is copied onto bunvas.
    ''' </summary>
    Dim mgbb As New Bitmap(400, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)
    ''' <summary>
    ''' True in two-root mode, where both answer boxes are graded. False in one-root mode, where the
    ''' right side is covered by PictureBox5.
    ''' </summary>
    Dim p5 As Boolean
    Dim fnt As New Font("ＭＳ Ｐゴシック", 40)
    Dim fnmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    Dim fntsisu As New Font("ＭＳ Ｐゴシック", 20, FontStyle.Bold)
    Dim bunpen As New Pen(Color.Black, 4)
    ''' <summary>
    ''' True when Button4/Button5 and the shortcut keys act on the left answer, False for the right
    ''' one. The LostFocus handlers keep it in step with the last box used.
    ''' </summary>
    Dim gamen As Boolean
    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        jyukon()
    End Sub
    ''' <summary>
    ''' Switches between two-root and one-root entry. Going to one-root mode covers the right answer
    ''' area with PictureBox5 and empties its boxes, so stale right-hand text cannot be graded.
    ''' </summary>
    Sub jyukon()
        If p5 = True Then
            PictureBox5.BringToFront()
            TextBox3.Text = ""
            TextBox8.Text = ""
            TextBox9.Text = ""
            p5 = False
        Else
            ' Back in two-root mode the cover goes behind the right-hand controls again.
            PictureBox5.SendToBack()
            Label15.BringToFront()
            p5 = True
        End If
    End Sub
    ''' <summary>
    ''' Viewing the solution ends the problem, so neither Button2 nor Enter grades it any more.
    ''' kaisetu makes the next Button1 press use up a record slot even if no answer was given.
    ''' Without a problem image, Form23 is not opened.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Button1.Show()
        Button2.Hide()
        han = False
        tokikata()
        If PictureBox1.Image Is Nothing Then Exit Sub
        Form23.Show()
        kaisetu = True
        Form23.Focus()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        bunseikirikae()
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        kotafugoatai()
    End Sub

    ''' <summary>
    ''' Puts the form in its starting state: record shown, slot 1, both sides in integer mode with
    ''' no fraction sign, answer boxes hidden, two-root mode and the left side selected.
    ''' </summary>
    Private Sub Form21_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        kirokuhyouji = True
        Button3.Text = "記録非表示"
        monsu = 1
        fukai = 1
        fukaib = 1
        ' Both sides start in integer mode (3). bunseikirikae switches between 3 and 2.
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
        ' 595 and 802 are the fraction box positions without a sign label. A sign moves them to
        ' 638 and 845.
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
    ''' Toggles record display. Showing it again re-attaches canvasall, so thumbnails drawn while it
    ''' was hidden appear.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If kirokuhyouji = False Then
            kirokuhyouji = True
            Button3.Text = "記録非表示"
        Else
            kirokuhyouji = False
            Button3.Text = "記録表示"
            Form22.Hide()
        End If
        If kirokuhyouji = True Then
            Form22.Show()
            Form22.PictureBox1.Image = canvasall
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Nothing is graded before the first problem is drawn.
        If PictureBox1.Image Is Nothing Then Exit Sub
        kurikaito()

    End Sub

    ''' <summary>
    ''' Starts the next problem, or opens Form24 once all 24 record slots are used.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' A problem whose solution was opened without being answered still takes a record slot,
        ' so monsu moves on here, before the limit below is checked. After an answer,
        ' reportmondai has already moved it.
        If kaitohan = False And kaisetu = True Then monsu = monsu + 1
        kaitohan = False
        kaisetu = False
        ' 24 slots fill the 3×8 grid that monde and reportmondai draw into.
        If monsu > 24 Then

            Form24.Show()
            Form24.BringToFront()
        Else
            ' Each new problem starts in two-root mode and can be graded again by Button2 or
            ' Enter.
            p5 = True
            han = True
            Button2.Show()
            ' Label6 counts problems shown. kurikaito uses it as the denominator of the success
            ' rate.
            Label6.Text = (Int32.Parse(Label6.Text) + 1).ToString
            TextBox5.Text = ""
            TextBox6.Text = ""
            TextBox7.Text = ""
            TextBox3.Text = ""
            TextBox8.Text = ""
            TextBox9.Text = ""
            Button1.Text = "次の問題"
            ' Button1 stays hidden until the problem is graded or its solution is opened.
            Button1.Hide()
            Form23.Close()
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
            ' The problem image is built on canvasb at PictureBox1's size. The white base bitmap
            ' is stretched to 510×370 as the background of the equation area.
            Dim monkon As New Bitmap(800, 100)
            Dim msp As Graphics = Graphics.FromImage(monkon)
            msp.FillRectangle(Brushes.White, 0, 0, 800, 114)
            Dim fnmoji2 As New Font("Times New Roman", 40, FontStyle.Bold)
            PictureBox1.Image = monkon
            Dim monkonb As New Bitmap(PictureBox1.Image)
            Dim canvasb As New Bitmap(PictureBox1.Width, PictureBox1.Height)
            Dim g1 As Graphics = Graphics.FromImage(canvasb)
            g1.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
            g1.DrawImage(monkonb, 0, 0, 510, 370)

            Dim line As New Pen(Color.Black, 5)
            Dim rnd As New Random()
            Dim f As Integer = rnd.Next(0, 2)
            ' One draw in five picks the equation form below.
            Dim cases As Integer = rnd.Next(0, 5)

            ' cases 0–2 (3 in 5) gives two distinct roots, 3 gives roots 0 and fa1, and 4 gives a
            ' double root.
            Select Case cases
                Case 0, 1, 2
                    moncase = 0
                    ' Each root is positive about half the time (rnd.Next(0, 4) < 2). fa1 ranges
                    ' over ±1..14 and ba1 over ±1..10, and the loop repeats until the roots
                    ' differ.
                    Do
                        If rnd.Next(0, 4) < 2 Then
                            fa1 = rnd.Next(1, 15)
                        Else
                            fa1 = rnd.Next(1, 15) * -1
                        End If
                        If rnd.Next(0, 4) < 2 Then
                            ba1 = rnd.Next(1, 11)
                        Else
                            ba1 = rnd.Next(1, 11) * -1
                        End If
                    Loop While fa1 = ba1
                    If fa1 * -1 > 0 Then
                        f1 = "+" & (fa1 * -1).ToString
                    Else
                        f1 = (fa1 * -1).ToString
                    End If
                    If ba1 * -1 > 0 Then
                        b1 = "+" & (ba1 * -1).ToString
                    Else
                        b1 = (ba1 * -1).ToString
                    End If
                    ' Expanding (x − fa1)(x − ba1) gives x coefficient −(fa1 + ba1) and constant
                    ' fa1·ba1. For fa1 = 3 and ba1 = −2, da1 = −1 and da2 = −6, so the equation is
                    ' drawn as x²−x−6=0.
                    da1 = fa1 * -1 + ba1 * -1
                    da2 = fa1 * ba1
                    If da1 > 0 Then d1 = "+" & da1.ToString Else d1 = da1.ToString
                    ' A coefficient of ±1 is drawn as its sign only, and 0 drops the x term. For
                    ' example, roots 6 and −6 give "x²-36=0".
                    If da1 = 1 Then d1 = "+"
                    If da1 = -1 Then d1 = "-"
                    If da1 = 0 Then d1 = ""
                    If da2 > 0 Then d2 = "+" & da2.ToString Else d2 = da2.ToString
                    ' kota1 gets the larger root. kurikaito may swap the two roots to match the
                    ' order the learner typed.
                    If fa1 >= ba1 Then
                        kota1 = fa1
                        kota2 = ba1
                    Else
                        kota1 = ba1
                        kota2 = fa1
                    End If
                    kota3 = 1
                    kota4 = 1
                    sdis1 = 70
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + 35, 23)
                    ggb.DrawString(d1, fnt, Brushes.Black, sdis1 + 50, 25)
                    ' Each character of d1 is taken as 30 px wide, so the following pieces move
                    ' right by that width.
                    sdis2 = d1.Length * 30
                    ' With no x term the constant comes straight after x².
                    If d1 = "" Then
                        ggb.DrawString(d2 & "=0", fnt, Brushes.Black, sdis1 + sdis2 + 50, 25)
                    Else
                        ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2 + 50, 15)
                        ggb.DrawString(d2 & "=0", fnt, Brushes.Black, sdis1 + sdis2 + 80, 25)
                    End If
                    g1.DrawImage(bunvas, 20, 8, 490, 160)
                ' Builds ba1·x² + da1·x = 0 with ba1 = ±1 and da1 = −fa1·ba1, which factors as
                ' ba1·x(x − fa1), so the roots are 0 and fa1. For fa1 = 4 and ba1 = −1, da1 = 4
                ' and the equation reads "-x²+4x=0".
                Case 3
                    moncase = 1
                    If rnd.Next(0, 4) < 2 Then
                        fa1 = rnd.Next(1, 11)
                    Else
                        fa1 = rnd.Next(1, 11) * -1
                    End If
                    If fa1 * -1 > 0 Then
                        f1 = "+" & (fa1 * -1).ToString
                    Else
                        f1 = (fa1 * -1).ToString
                    End If
                    If rnd.Next(0, 4) < 2 Then
                        ba1 = 1
                    Else
                        ba1 = -1
                    End If
                    b1 = ba1.ToString
                    ' A leading coefficient of 1 is not drawn, and −1 is drawn as "-" alone.
                    If ba1 = 1 Then b1 = ""
                    If ba1 = -1 Then b1 = "-"
                    da1 = fa1 * -1 * ba1
                    If da1 > 0 Then d1 = "+" & da1.ToString Else d1 = da1.ToString
                    If da1 = 1 Then d1 = "+"
                    If da1 = -1 Then d1 = "-"
                    ' kota1 again gets the larger root, so a negative fa1 places 0 first.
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
                    ' An empty b1 takes no width, so x² starts at sdis1.
                    sdis2 = b1.Length * 30
                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + sdis2 + 35, 23)
                    ggb.DrawString(d1, fnt, Brushes.Black, sdis1 + sdis2 + 50, 25)
                    sdis3 = d1.Length * 30

                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2 + sdis3 + 50, 15)
                    ggb.DrawString("=0", fnt, Brushes.Black, sdis1 + sdis2 + sdis3 + 80, 25)
                    g1.DrawImage(bunvas, 20, 8, 490, 160)
                ' Builds (x − fa1)² = x² − 2·fa1·x + fa1² with fa1 in ±1..19, so both roots equal
                ' fa1. For fa1 = −5 the equation reads "x²+10x+25=0".
                Case 4
                    moncase = 2
                    If rnd.Next(0, 4) < 2 Then
                        fa1 = rnd.Next(1, 20)
                    Else
                        fa1 = rnd.Next(1, 20) * -1
                    End If
                    If fa1 * -1 > 0 Then
                        f1 = "+" & (fa1 * -1).ToString
                    Else
                        f1 = (fa1 * -1).ToString
                    End If
                    da1 = fa1 * -1 * 2
                    If da1 > 0 Then d1 = "+" & da1.ToString Else d1 = da1.ToString
                    da2 = fa1 * fa1
                    ' fa1² is positive, so the constant always carries a "+".
                    d2 = "+" & da2.ToString
                    kota1 = fa1
                    kota2 = fa1
                    kota3 = 1
                    kota4 = 1
                    ' This form is drawn from 110 px rather than 70 px.
                    sdis1 = 110
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, sdis1 + 35, 23)
                    ggb.DrawString(d1, fnt, Brushes.Black, sdis1 + 50, 25)
                    sdis2 = d1.Length * 30
                    ggb.DrawString("x", fnmoji, Brushes.Black, sdis1 + sdis2 + 50, 15)
                    ggb.DrawString(d2 & "=0", fnt, Brushes.Black, sdis1 + sdis2 + 80, 25)
                    g1.DrawImage(bunvas, 20, 8, 490, 160)
            End Select
            PictureBox1.Image = canvasb
            msp.Dispose()
            fnmoji2.Dispose()
            monkonb.Dispose()
            g1.Dispose()
            line.Dispose()
            ' The expected answers are also placed in TextBox1, TextBox2 and TextBox4, which
            ' Form21_Load hides.
            TextBox1.Text = kota1.ToString
            TextBox2.Text = kota2.ToString
            TextBox4.Text = kota3.ToString
            ' Both sides go back to integer mode with no fraction sign, and the boxes return to
            ' their unsigned positions.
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
            ' The left side becomes the target of Button4/Button5, and its colour is shown on
            ' Button5.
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
            ' Shows the prompt in PictureBox3 and stamps the ungraded problem into record slot
            ' monsu. kurikaito later overwrites that same cell with the graded image.
            kaitomae()
            monde()

            Me.BringToFront()
            Label16.BringToFront()
            Label17.BringToFront()
            Label18.BringToFront()
            Label19.BringToFront()
            If kaitohan = False And kaisetu = True Then monsu = monsu + 1
            kaitohan = False
            kaisetu = False

        End If
    End Sub

    ''' <summary>
    ''' Fraction boxes accept only digits and Backspace, so numerators and denominators are unsigned
    ''' and the sign comes from fukai/fukaib. TextBox7, TextBox8 and TextBox9 use the same filter
    ''' below.
    ''' </summary>
    Private Sub TextBox6_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox6.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
                        e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox7_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox7.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
                e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox9_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox9.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
               e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox8_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox8.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
                       e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub
    ''' <summary>
    ''' Draws the status panel shown while an answer is awaited.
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
    ''' Draws the status panel shown when kurikaito finds both roots correct.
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
    ''' Draws the status panel shown when at least one root is wrong.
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
    ''' Draws the status panel prompting for the next problem, shown after the solution is opened.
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
    ''' Stamps the current problem image into record cell monsu on canvasall and shows it on Form22.
    ''' </summary>
    Sub monde()

        If kirokuhyouji = True Then Form22.Show()

        ' Slots run down each column of 8 rows. monsu = 11 gives monsuy = 3 and monsux = 2, so the
        ' thumbnail lands at (240, 120), and slot 8 gives row 8 rather than 0.
        monsuy = monsu Mod 8
        If monsuy = 0 Then monsuy = 8
        monsux = CType(Math.Ceiling(monsu / 8), Integer)

        Dim canvasc As New Bitmap(PictureBox1.Image)
        Dim gm As Graphics = Graphics.FromImage(canvasall)
        gm.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        ' The image Form22 currently shows is drawn first, scaled to its picture box, so earlier
        ' thumbnails are kept under the new one.
        If Form22.PictureBox1.Image Is Nothing = False Then
            Dim kiroku As New Bitmap(Form22.PictureBox1.Image)
            gm.DrawImage(kiroku, 0, 0, Form22.PictureBox1.Width, Form22.PictureBox1.Height)
        End If
        ' Each thumbnail is 200×55 inside its 240×60 cell, which leaves a gap between cells.
        gm.DrawImage(canvasc, (monsux - 1) * 240, (monsuy - 1) * 60, 200, 55)
        Form22.PictureBox1.Image = canvasall

    End Sub

    ''' <summary>
    ''' Same placement as monde, so the graded image replaces that problem's ungraded thumbnail.
    ''' Afterwards monsu moves to the next slot.
    ''' </summary>
    Sub reportmondai()


        If kirokuhyouji = True Then Form22.Show()

        monsuy = monsu Mod 8
        If monsuy = 0 Then monsuy = 8
        monsux = CType(Math.Ceiling(monsu / 8), Integer)

        Dim canvasc As New Bitmap(PictureBox1.Image)
        Dim gm As Graphics = Graphics.FromImage(canvasall)
        gm.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        If Form22.PictureBox1.Image Is Nothing = False Then
            Dim kiroku As New Bitmap(Form22.PictureBox1.Image)
            gm.DrawImage(kiroku, 0, 0, Form22.PictureBox1.Width, Form22.PictureBox1.Height)
        End If
        gm.DrawImage(canvasc, (monsux - 1) * 240, (monsuy - 1) * 60, 200, 55)
        Form22.PictureBox1.Image = canvasall
        monsu = monsu + 1

    End Sub
    ''' <summary>
    ''' Grades the entered roots against kota1/kota2, marks each side on a copy of the problem
    ''' image, updates the counters and logs the result. Entries that are blank or incomplete return
    ''' early with Button2 shown again for another try.
    ''' </summary>
    Sub kurikaito()


        Dim iv As Single
        ' The integer box of each side in integer mode is parsed before anything else. A side in
        ' fraction mode leaves its hidden integer box empty, and the right box is skipped in
        ' one-root mode (p5 False), because it is hidden and cleared there.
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

        ' The buttons are swapped here, and each early return below swaps them back.
        Button2.Hide()
        Button1.Show()
        ' Results are drawn on a copy of the problem image, which replaces PictureBox1's image at
        ' the end.
        Dim bmd As New Bitmap(PictureBox1.Image)
        Dim gmd As Graphics = Graphics.FromImage(bmd)
        Dim line As New Pen(Color.Black, 5)
        Dim fnt2 As New Font("ＭＳ Ｐゴシック", 20)
        Dim fnmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
        Dim zenkai1 As Boolean, zenkai2 As Boolean


        If p5 = False Then
            If TextBox5.Text = "" And uekai = 3 Then
                Button1.Hide()
                Button2.Show() : Exit Sub
            End If
        Else
            If (TextBox3.Text = "" And uekaib = 3) Or (TextBox5.Text = "" And uekai = 3) Then
                Button1.Hide()
                Button2.Show() : Exit Sub
            End If
        End If
        ' In one-root mode the left entry is copied to the right side in the left's form (whole
        ' number or fraction), so both sides are checked against the double root.
        If p5 = False Then
            TextBox3.Text = TextBox5.Text
            uekaib = uekai : kotafugob = kotafugoa : fukaib = fukai
            TextBox9.Text = TextBox7.Text : TextBox8.Text = TextBox6.Text
        End If
        ' kota1 starts as the larger root. If the left entry is smaller than the right, the two
        ' roots are swapped, so each box is compared with the root the learner seems to mean. For
        ' example, with roots 3 and -2, typing -2 on the left and 3 on the right makes kota1 = -2.
        ' The swap stays in the fields after this call. With a side in fraction mode its integer
        ' box is empty, so the roots keep their order.
        If uekai = 3 And uekaib = 3 AndAlso Single.Parse(TextBox5.Text) < Single.Parse(TextBox3.Text) Then
            Dim w As Integer
            w = kota1
            kota1 = kota2
            kota2 = w
        End If
        ' A fraction is correct only when numerator × sign equals the root, the denominator equals
        ' the expected denominator, and the denominator is not 1. A whole number therefore has to
        ' be typed in integer mode. For example, "-" with 3 over 2 is compared as −3 against kota1
        ' and 2 against kota3.
        If uekai = 2 Then
            If TextBox6.Text = "" Or TextBox7.Text = "" Then
                Button1.Hide()
                Button2.Show() : Exit Sub
            End If
            If kota1 = CType(TextBox7.Text, Double) * kotafugoa And kota3 = CType(TextBox6.Text, Double) And CType(TextBox6.Text, Double) <> 1 Then
                ' LightCyan marks a correct side and Yellow a wrong one. The left result area runs
                ' from x 495 to 709 and the right from 709 to 922.
                gmd.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                zenkai1 = True
                Button1.Focus()
            Else
                gmd.FillRectangle(Brushes.Yellow, 495, 0, 214, 111)
                zenkai1 = False
                ' With CheckBox1 ticked, a wrong answer opens the solution window at once.
                If CheckBox1.Checked = True Then
                    Form23.Show() : Form23.Focus()
                End If
            End If

        End If
        If uekai = 3 Then
            If TextBox5.Text = "" Then
                Button1.Hide()
                Button2.Show() : Exit Sub
            End If
            ' VB converts the text to a number for this comparison, so "3" and "3.0" both match a
            ' root of 3.
            If TextBox5.Text = kota1 And kota3 = 1 Then
                gmd.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                zenkai1 = True
                Button1.Focus()
            Else
                ' A root of 0 is accepted on this side without checking the denominator.
                If TextBox5.Text = 0 And kota1 = 0 Then
                    gmd.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    zenkai1 = True
                    Button1.Focus()
                Else
                    gmd.FillRectangle(Brushes.Yellow, 495, 0, 214, 111)
                    zenkai1 = False
                End If
                If CheckBox1.Checked = True Then
                    Form23.Show() : Form23.Focus()
                End If
            End If

        End If
        If uekaib = 2 Then
            If TextBox8.Text = "" Or TextBox9.Text = "" Then
                Button1.Hide()
                Button2.Show() : Exit Sub
            End If
            If kota2 = CType(TextBox9.Text, Double) * kotafugob And kota4 = CType(TextBox8.Text, Double) And CType(TextBox8.Text, Double) <> 1 Then
                gmd.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                zenkai2 = True
                Button1.Focus()
            Else
                gmd.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                zenkai2 = False
                If CheckBox1.Checked = True Then
                    Form23.Show() : Form23.Focus()
                End If
            End If
        End If
        If uekaib = 3 Then
            If TextBox3.Text = "" Then
                Button1.Hide()
                Button2.Show() : Exit Sub
            End If
            If TextBox3.Text = kota2 And kota4 = 1 Then
                gmd.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                zenkai2 = True
                Button1.Focus()
            Else
                If TextBox3.Text = 0 And kota2 = 0 Then
                    gmd.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    zenkai2 = True
                    Button1.Focus()
                Else
                    gmd.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                    zenkai2 = False
                End If
                If CheckBox1.Checked = True Then
                    Form23.Show() : Form23.Focus()
                End If
            End If
        End If
        ' If neither side matched, each side is compared with the other root. A side that matches
        ' in the opposite order is shaded LightCyan, but the answer still counts as wrong.
        If zenkai1 = False And zenkai2 = False Then
            If uekai = 2 Then
                If kota2 = CType(TextBox7.Text, Double) * kotafugoa And kota4 = CType(TextBox6.Text, Double) And CType(TextBox6.Text, Double) <> 1 Then
                    gmd.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                End If
            End If
            If uekai = 3 Then
                If TextBox5.Text = kota2 And kota4 = 1 Then
                    gmd.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                End If
            End If
            If uekaib = 2 Then
                If kota1 = CType(TextBox9.Text, Double) * kotafugob And kota3 = CType(TextBox8.Text, Double) And CType(TextBox8.Text, Double) <> 1 Then
                    gmd.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                Else
                    gmd.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                End If
            End If
            If uekaib = 3 Then
                If TextBox3.Text = kota1 And kota3 = 1 Then
                    gmd.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                End If
            End If
        End If
        ' Only two correct sides count as a correct answer (Label8). Anything else is counted in
        ' Label13.
        If zenkai1 = True And zenkai2 = True Then
            Label8.Text = (Integer.Parse(Label8.Text) + 1).ToString
            kaitogosei()
        Else
            Label13.Text = (Integer.Parse(Label13.Text) + 1).ToString
            kaitogomati()
        End If
        ' Success rate = correct × 100 / problems shown. For example, 7 of 9 gives about 77.78,
        ' written with all its decimal places.
        Label10.Text = (Integer.Parse(Label8.Text) * 100 / Integer.Parse(Label6.Text)).ToString
        ' Draws the "x= , x=" frame that the entries are written into.
        gmd.DrawString("x", fnmoji, Brushes.Black, 515, 21)
        gmd.DrawString("=", fnt, Brushes.Black, 545, 30)
        gmd.DrawString(",", fnt, Brushes.Black, 698, 42)
        gmd.DrawString("x", fnmoji, Brushes.Black, 720, 21)
        gmd.DrawString("=", fnt, Brushes.Black, 750, 30)
        If uekai = 3 Then
            gmd.DrawString(TextBox5.Text, fnt, Brushes.Black, 575, 30)
        End If
        If uekaib = 3 Then
            gmd.DrawString(TextBox3.Text, fnt, Brushes.Black, 780, 30)
        End If
        ' Shows the numerator (TextBox7) above the denominator (TextBox6) with a bar 27 px per
        ' character of the longer one, and centres the shorter part. Numerator "12" over "5" gives
        ' a bar from 590 to 654 and shifts the 5 right by 13.5 px.
        If uekai = 2 And fukai = 1 Then
            Dim ao, bo As Integer
            ao = TextBox7.TextLength
            bo = TextBox6.TextLength
            gmd.DrawLine(line, 590, 56, 600 + 27 * Math.Max(ao, bo), 56)
            If ao > bo Then
                gmd.DrawString(TextBox7.Text, fnt, Brushes.Black, 587, 5)
                gmd.DrawString(TextBox6.Text, fnt, Brushes.Black, 587 + ((27 * (ao - bo)) / 2), 52)
            Else
                gmd.DrawString(TextBox7.Text, fnt, Brushes.Black, 587 + ((27 * (bo - ao)) / 2), 5)
                gmd.DrawString(TextBox6.Text, fnt, Brushes.Black, 587, 52)
            End If
        End If
        ' With a sign drawn first, the whole fraction moves 30 px to the right.
        If uekai = 2 And fukai = 2 Then
            Dim aoa, boa As Integer
            aoa = TextBox7.TextLength
            boa = TextBox6.TextLength
            gmd.DrawString("-", fnt, Brushes.Black, 575, 30)
            gmd.DrawLine(line, 620, 56, 630 + 27 * Math.Max(aoa, boa), 56)
            If aoa > boa Then
                gmd.DrawString(TextBox7.Text, fnt, Brushes.Black, 617, 5)
                gmd.DrawString(TextBox6.Text, fnt, Brushes.Black, 617 + ((27 * (aoa - boa)) / 2), 52)
            Else
                gmd.DrawString(TextBox7.Text, fnt, Brushes.Black, 617 + ((27 * (boa - aoa)) / 2), 5)
                gmd.DrawString(TextBox6.Text, fnt, Brushes.Black, 617, 52)
            End If
        End If
        If uekai = 2 And fukai = 3 Then
            Dim aob, bob As Integer
            aob = TextBox7.TextLength
            bob = TextBox6.TextLength
            gmd.DrawString("+", fnt, Brushes.Black, 575, 30)
            gmd.DrawLine(line, 620, 56, 630 + 27 * Math.Max(aob, bob), 56)
            If aob > bob Then
                gmd.DrawString(TextBox7.Text, fnt, Brushes.Black, 617, 5)
                gmd.DrawString(TextBox6.Text, fnt, Brushes.Black, 617 + ((27 * (aob - bob)) / 2), 52)
            Else
                gmd.DrawString(TextBox7.Text, fnt, Brushes.Black, 617 + ((27 * (bob - aob)) / 2), 5)
                gmd.DrawString(TextBox6.Text, fnt, Brushes.Black, 617, 52)
            End If
        End If
        ' Right-side fractions use the same layout, starting at 792 without a sign and 822 with
        ' one.
        If uekaib = 2 And fukaib = 1 Then
            Dim cc, dd As Integer
            cc = TextBox9.TextLength
            dd = TextBox8.TextLength
            gmd.DrawLine(line, 795, 56, 805 + 27 * Math.Max(cc, dd), 56)
            If cc > dd Then
                gmd.DrawString(TextBox9.Text, fnt, Brushes.Black, 792, 5)
                gmd.DrawString(TextBox8.Text, fnt, Brushes.Black, 792 + ((27 * (cc - dd)) / 2), 52)
            Else
                gmd.DrawString(TextBox9.Text, fnt, Brushes.Black, 792 + ((27 * (dd - cc)) / 2), 5)
                gmd.DrawString(TextBox8.Text, fnt, Brushes.Black, 792, 52)
            End If
        End If
        If uekaib = 2 And fukaib = 2 Then
            Dim ccb, ddb As Integer
            ccb = TextBox9.TextLength
            ddb = TextBox8.TextLength
            gmd.DrawString("-", fnt, Brushes.Black, 780, 30)
            gmd.DrawLine(line, 825, 56, 835 + 27 * Math.Max(ccb, ddb), 56)
            If ccb > ddb Then
                gmd.DrawString(TextBox9.Text, fnt, Brushes.Black, 822, 5)
                gmd.DrawString(TextBox8.Text, fnt, Brushes.Black, 822 + ((27 * (ccb - ddb)) / 2), 52)
            Else
                gmd.DrawString(TextBox9.Text, fnt, Brushes.Black, 822 + ((27 * (ddb - ccb)) / 2), 5)
                gmd.DrawString(TextBox8.Text, fnt, Brushes.Black, 822, 52)
            End If
        End If
        If uekaib = 2 And fukaib = 3 Then
            Dim ccc, ddd As Integer
            ccc = TextBox9.TextLength
            ddd = TextBox8.TextLength
            gmd.DrawString("+", fnt, Brushes.Black, 780, 30)
            gmd.DrawLine(line, 825, 56, 835 + 27 * Math.Max(ccc, ddd), 56)
            If ccc > ddd Then
                gmd.DrawString(TextBox9.Text, fnt, Brushes.Black, 822, 5)
                gmd.DrawString(TextBox8.Text, fnt, Brushes.Black, 822 + ((27 * (ccc - ddd)) / 2), 52)
            Else
                gmd.DrawString(TextBox9.Text, fnt, Brushes.Black, 822 + ((27 * (ddd - ccc)) / 2), 5)
                gmd.DrawString(TextBox8.Text, fnt, Brushes.Black, 822, 52)
            End If
        End If
        ' In one-root mode the right area is covered with a note instead of a second answer.
        If p5 = False Then
            gmd.FillRectangle(Brushes.LightCyan, 720, 35, 150, 50)
            gmd.DrawString(" (解は1つ)", fnt2, Brushes.Black, 720, 48)
        End If

        PictureBox1.Image = bmd
        PictureBox1.BringToFront()
        gmd.Dispose()
        line.Dispose()
        fnt2.Dispose()
        fnmoji.Dispose()
        ' kaitohan is set before reportmondai so that the next Button1 press does not advance
        ' monsu a second time for this problem. The entry has passed every check that returns for
        ' a retry, so han is cleared here and Enter no longer grades this problem.
        kaitohan = True
        han = False
        reportmondai()
    End Sub

    ''' <summary>
    ''' Key shortcuts in the right integer box: Enter grades or moves on, Divide switches the right
    ''' side to fraction mode, Multiply or Left jumps to the left entry, and Delete toggles one-root
    ''' mode.
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' han is True from a new problem until its answer is graded or its solution opened.
            ' Until then Enter checks the answer, and after it Enter moves focus to Button1.
            If han = False Then
                Button1.Focus()
            Else
                kurikaito()
            End If
        End If
        ' gamen is set first so that bunseikirikae switches the side this box belongs to.
        If e.KeyCode = Keys.Divide Then
            gamen = False
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then
            If uekai = 3 Then TextBox5.Focus()
            If uekai = 2 Then TextBox6.Focus()
        End If
        If e.KeyCode = Keys.Delete Then jyukon()
        If e.KeyCode = Keys.Left Then
            If uekai = 3 Then TextBox5.Focus()
            If uekai = 2 Then TextBox6.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Left integer box shortcuts. Multiply jumps to the right integer box, and Right goes to
    ''' whichever right entry is active.
    ''' </summary>
    Private Sub TextBox5_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox5.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
            Else
                kurikaito()
            End If
        End If
        If e.KeyCode = Keys.Divide Then
            gamen = True
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then TextBox3.Focus()
        If e.KeyCode = Keys.Delete Then jyukon()
        If e.KeyCode = Keys.Right Then
            If uekaib = 3 Then TextBox3.Focus()
            If uekaib = 2 Then TextBox8.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Left denominator shortcuts. Add and Subtract also put the left side into fraction mode
    ''' (uekai = 2) for grading.
    ''' </summary>
    Private Sub TextBox6_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox6.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
            Else
                kurikaito()
            End If
        End If
        If e.KeyCode = Keys.Divide Then
            gamen = True
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then TextBox7.Focus()
        ' Add alternates between no sign and "+" according to kotafugokai, not the sign currently
        ' shown. Subtract always sets "-".
        If e.KeyCode = Keys.Add Then
            uekai = 2
            If kotafugokai = True Then
                kotafugo = "+"
                kotafugoa = 1
                fukai = 3
                Label1.Text = kotafugo
                kotafugokai = False
                ' A visible sign shifts the boxes and bar 43 px right to make room for Label1.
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
        ' The numerator box sits above the denominator, so Up moves to it.
        If e.KeyCode = Keys.Up Then TextBox7.Focus()
        If e.KeyCode = Keys.Right Then
            If uekaib = 3 Then TextBox3.Focus()
            If uekaib = 2 Then TextBox8.Focus()
        End If
        If e.KeyCode = Keys.Delete Then jyukon()

    End Sub

    ''' <summary>
    ''' Right-side counterpart of the denominator handler, working on fukaib, kotafugob and Label20
    ''' at positions 802/845.
    ''' </summary>
    Private Sub TextBox8_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox8.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
            Else
                kurikaito()
            End If
        End If
        If e.KeyCode = Keys.Divide Then
            gamen = False
            bunseikirikae()
        End If

        If e.KeyCode = Keys.Multiply Then TextBox9.Focus()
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
        If e.KeyCode = Keys.Up Then TextBox9.Focus()
        If e.KeyCode = Keys.Delete Then jyukon()
        If e.KeyCode = Keys.Left Then
            If uekai = 3 Then TextBox5.Focus()
            If uekai = 2 Then TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Left numerator box with the same shortcuts as its denominator. Down returns to the
    ''' denominator.
    ''' </summary>
    Private Sub TextBox7_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox7.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
            Else
                kurikaito()
            End If
        End If
        If e.KeyCode = Keys.Divide Then
            gamen = True
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then TextBox6.Focus()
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
        If e.KeyCode = Keys.Down Then TextBox6.Focus()
        If e.KeyCode = Keys.Delete Then jyukon()
        If e.KeyCode = Keys.Right Then
            If uekaib = 3 Then TextBox3.Focus()
            If uekaib = 2 Then TextBox8.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Right numerator box. Down returns to TextBox8.
    ''' </summary>
    Private Sub TextBox9_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox9.KeyDown
        If e.KeyCode = Keys.Enter Then
            If han = False Then
                Button1.Focus()
            Else
                kurikaito()
            End If
        End If
        If e.KeyCode = Keys.Divide Then
            gamen = False
            bunseikirikae()
        End If
        If e.KeyCode = Keys.Multiply Then TextBox8.Focus()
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
        If e.KeyCode = Keys.Down Then TextBox8.Focus()
        If e.KeyCode = Keys.Delete Then jyukon()
        If e.KeyCode = Keys.Left Then
            If uekai = 3 Then TextBox5.Focus()
            If uekai = 2 Then TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Button4 cycles the fraction sign of the side chosen by gamen through none → "-" → "+" →
    ''' none, moving the boxes to match.
    ''' </summary>
    Sub kotafugoatai()
        If gamen = True Then
            fukai = fukai + 1
            If fukai > 3 Then fukai = 1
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
            If fukaib > 3 Then fukaib = 1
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
    ''' Button5 and the Divide key switch the chosen side between fraction (2) and integer (3) mode.
    ''' The value 1 set earlier in Button1_Click is changed to 3 before any key is handled, so 3 → 2
    ''' → 3. The active controls are raised above the others, and focus moves to the box to type in.
    ''' </summary>
    Sub bunseikirikae()
        If gamen = True Then
            uekai = uekai + 1
            If uekai > 3 Then uekai = 2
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
            If uekaib > 3 Then uekaib = 2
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
    ''' Integer boxes also accept "-" and ".", so malformed text such as "1-2" can be typed.
    ''' kurikaito's TryParse check catches it.
    ''' </summary>
    Private Sub TextBox3_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox3.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
                e.KeyChar <> ControlChars.Back AndAlso e.KeyChar <> "-"c AndAlso e.KeyChar <> "."c Then
            e.Handled = True
        End If
    End Sub

    Private Sub TextBox5_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles TextBox5.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso _
                e.KeyChar <> ControlChars.Back AndAlso e.KeyChar <> "-"c AndAlso e.KeyChar <> "."c Then
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Closing this form also closes the windows it opens and several others used by the program.
    ''' </summary>
    Private Sub Form21_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        Form22.Close()
        Form23.Close()
        Form24.Close()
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
    ''' Double-clicking the status panel shows help for the "/", "*" and "+"/"-" shortcuts handled
    ''' in the KeyDown handlers.
    ''' </summary>
    Private Sub PictureBox3_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PictureBox3.MouseDoubleClick
        MessageBox.Show("カーソルがTextBox内にあるとき" & vbLf & vbLf & "　分数と整数の切替えは，「/」でも切替えができます。" & vbLf & vbLf & "　分数の分子と分母の入力の切替えは，「＊」でも切替えができます。" & vbLf & vbLf & "　分数の符号の切替えは，「+-」でもできます。", "入力説明", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Enter on Button1 grades only while the problem is still open. Otherwise the button's own
    ''' click moves on.
    ''' </summary>
    Private Sub Button1_KeyDown(sender As Object, e As KeyEventArgs) Handles Button1.KeyDown
        If e.KeyCode = Keys.Enter And han = True Then kurikaito()
    End Sub

    ''' <summary>
    ''' Draws a fraction or integer, with an optional sign and trailing text moji ("0" means none),
    ''' into mgbb, copies it onto bunvas at (xx, yy) and returns the x position just past what it
    ''' drew. For example, buna 3, bunb 4, fu 2, moji "x": "+" gives gonzon 35, the bar spans
    ''' 40..78, bunsen becomes 74, and after "x" it returns 114.
    ''' </summary>
    Function bun(ByVal xx As Integer, ByVal yy As Integer, ByVal buna As Integer, ByVal bunb As Integer, ByVal fu As Integer, ByVal moji As String) As Integer
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 100)
        Dim nagasa As Integer
        Dim gonzon As Integer
        Dim sizesuu, bunsen As Integer
        Dim suba As String = Math.Abs(buna).ToString
        Dim subb As String = Math.Abs(bunb).ToString
        Dim fugou As Integer
        ' The sign comes from the product of numerator and denominator, and their absolute values
        ' are what get drawn.
        If buna * bunb > 0 Then
            fugou = 1
        Else
            fugou = -1
        End If
        ' fu 0 draws no sign, fu 1 draws only a minus, and any other fu also draws "+" for
        ' positive values.
        If fu = 0 Then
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

        ' A denominator of ±1 is drawn as an integer, and a coefficient 1 is left out when
        ' trailing text follows it.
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
            ' Centers the shorter part over or under the longer. For example, "3" over "12" gives
            ' nagasa = 1·30/2 = 15.
            nagasa = Math.Abs(subb.Length - suba.Length) * 30 / 2
            If suba.Length <= subb.Length Then
                gb.DrawString(subb, fnt, Brushes.Black, 3 + gonzon, 45)
                gb.DrawString(suba, fnt, Brushes.Black, 3 + nagasa + gonzon, 0)
                sizesuu = subb.Length * 30 + 13
            Else
                gb.DrawString(subb, fnt, Brushes.Black, 3 + gonzon + nagasa, 45)
                gb.DrawString(suba, fnt, Brushes.Black, 3 + gonzon, 0)
                sizesuu = suba.Length * 30 + 13
            End If
            ' The fraction bar spans the wider part, and the return position sits just before its
            ' right end.
            gb.DrawLine(bunpen, 5 + gonzon, 50, gonzon + sizesuu, 50)
            bunsen = gonzon + sizesuu - 4
        End If
        If moji = "0" Then
        Else
            gb.DrawString(moji, fnmoji, Brushes.Black, bunsen, 15)
            bunsen = bunsen + moji.Length * 30 + 10
        End If
        ggb.DrawImage(mgbb, xx, yy)
        Return bunsen

    End Function


    ''' <summary>
    ''' Each answer box records its side when it loses focus, so a following Button4 or Button5
    ''' click acts on the box last used. Aquamarine on Button5 marks the left side.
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
    ''' PaleGreen on Button5 marks the right side as the target.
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
