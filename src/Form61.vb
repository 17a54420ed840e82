''' <summary>
''' Runs a drill of quadratic equations whose roots are integers or fractions, grades one or two
''' typed answers, and keeps a record image of up to 24 problems. Button1_Click picks random roots
''' fa1 and fa2 and one of six equation layouts. It draws the equation through the shared bunvas
''' buffer into PictureBox1, stores the expected roots in kota1 to kota4, and has monde paste the
''' problem into canvasall. kurikaito parses each side according to its mode and sign (uekai/uekaib,
''' fukai/fukaib, kotafugoa/kotafugob), marks a copy of the image and updates the counts, then calls
''' reportmondai to overwrite the same slot and advance monsu. gamen records which answer side last
''' had focus, so the mode and sign toggles act on that side; p5 chooses between two answers and
''' one.
''' </summary>
Public Class Form61
    ''' <summary>
    ''' fa1 and fa2 are the two integer roots picked for the current problem, each from 1 to 10 with
    ''' a random sign. Every layout derives its printed coefficients from them, and in layout 2 they
    ''' are numerators over ba1.
    ''' </summary>
    Public fa1 As Integer
    Public fa2 As Integer
    Public fa2u As Integer
    Public fa2s As Integer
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
    ''' monsu is the 1-based record slot, 1 to 24, that the current problem is written to. monsux
    ''' and monsuy are its column and row, computed in monde and reportmondai.
    ''' </summary>
    Public monsu As Integer
    Public monsux As Integer
    Public monsuy As Integer
    ''' <summary>
    ''' uekai and uekaib give the entry mode of the left and right answers: 3 means the integer box
    ''' and 2 means the numerator and denominator boxes. bunseikirikae switches between the two.
    ''' </summary>
    Public uekai As Integer
    Public uekaib As Integer
    Public yaku As Integer
    ''' <summary>
    ''' moncase picks one of the six equation layouts, 0 to 5, in Button1_Click.
    ''' </summary>
    Public moncase As Integer
    ''' <summary>
    ''' sdis1 to sdis4 are horizontal offsets in pixels. They push later pieces of an equation to
    ''' the right by the width of the strings drawn before them, about 28 to 30 pixels per
    ''' character.
    ''' </summary>
    Public sdis1 As Integer
    Public sdis2 As Integer
    Public sdis3 As Integer
    Public sdis4 As Integer
    ''' <summary>
    ''' kotafugo and kotafugo2 are the sign strings shown in Label1 and Label20 before the left and
    ''' right fractions: empty, minus or plus.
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
    Public d1 As String
    Public d2 As String
    Public fugofa As Integer
    Public fugoba As Integer
    ''' <summary>
    ''' kota1/kota3 and kota2/kota4 are the expected roots, each a numerator over a denominator; the
    ''' denominators are 1 except in layout 2. Generation puts the larger root in kota1/kota3, and
    ''' kurikaito may swap the pairs to match the order the answers were typed.
    ''' </summary>
    Public kota1 As Integer
    Public kota2 As Integer
    Public kota3 As Integer
    Public kota4 As Integer
    Public kotafu As Integer
    ''' <summary>
    ''' kotafugoa and kotafugob are sign multipliers, 1 or -1. They are applied to the digits-only
    ''' numerators when fractions are parsed and graded.
    ''' </summary>
    Public kotafugoa As Integer
    Public kotafugob As Integer
    ''' <summary>
    ''' fukai and fukaib select the sign shown before each fraction: 1 for none, 2 for minus, 3 for
    ''' plus. They also decide how kurikaito lays the fraction out in the record.
    ''' </summary>
    Public fukaib As Integer
    Public fukai As Integer
    ''' <summary>
    ''' canvasall is the record image shown in Form62 and is sized to that picture box when this
    ''' form is built. Problems are drawn into 200 by 55 slots of a grid with three columns and
    ''' eight rows.
    ''' </summary>
    Public canvasall As New Bitmap(Form62.PictureBox1.Width, Form62.PictureBox1.Height)
    ''' <summary>
    ''' kirokuhyouji is True while the record window is meant to be visible; monde and reportmondai
    ''' show Form62 only then.
    ''' </summary>
    Public kirokuhyouji As Boolean
    ''' <summary>
    ''' han is True from the moment a problem is shown until it is graded or its guide is opened.
    ''' The Enter handlers grade only while it is set.
    ''' </summary>
    Public han As Boolean
    Public sspeed As Integer
    ''' <summary>
    ''' kaitohan marks that the current problem was graded, and kaisetu marks that its guide was
    ''' opened. Button1_Click uses the pair to decide whether monsu still has to be advanced.
    ''' </summary>
    Public kaitohan As Boolean
    Public kaisetu As Boolean
    ''' <summary>
    ''' kotafugokai and kotafugokaib flip on each Add key in the left or right fraction boxes, so
    ''' that key alternates between a plus sign and no sign.
    ''' </summary>
    Public kotafugokai As Boolean
    Public kotafugokaib As Boolean
    ''' <summary>
    ''' bunvas is the 650 by 160 buffer that each equation is drawn on through ggb before it is
    ''' scaled into the problem image.
    ''' </summary>
    Dim bunvas As New Bitmap(650, 160)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)
    Dim mgaa As New Bitmap(650, 160)
    Dim g As Graphics = Graphics.FromImage(mgaa)
    ''' <summary>
    ''' mgbb is the scratch bitmap that bun draws one term on before copying it onto bunvas.
    ''' </summary>
    Dim mgbb As New Bitmap(400, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)
    ''' <summary>
    ''' p5 is True when two answers are expected and False in one-answer mode. jyukon flips it, and
    ''' Button1_Click sets it back to True for each new problem.
    ''' </summary>
    Dim p5 As Boolean
    ''' <summary>
    ''' fnt draws numbers and signs, fnmoji the italic variable x, and fntsisu the smaller exponent
    ''' 2.
    ''' </summary>
    Dim fnt As New Font("ＭＳ Ｐゴシック", 40)
    Dim fnmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    Dim fntsisu As New Font("ＭＳ Ｐゴシック", 20, FontStyle.Bold)
    Dim bunpen As New Pen(Color.Black, 4)
    ''' <summary>
    ''' gamen is True when a left answer box last had focus and False for a right box. The LostFocus
    ''' handlers set it, and the sign and mode toggles act on the side it names.
    ''' </summary>
    Dim gamen As Boolean

    Private Sub Button7_Click(sender As Object, e As EventArgs) Handles Button7.Click
        jyukon()
    End Sub

    ''' <summary>
    ''' Switches between one-answer and two-answer entry. Going to one answer brings PictureBox5 to
    ''' the front and clears the right-hand boxes TextBox3, TextBox8 and TextBox9, so stale text
    ''' there is not copied or graded. Going back sends PictureBox5 behind and raises Label15.
    ''' </summary>
    Sub jyukon()
        '1解開
        If p5 Then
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
    ''' Opening the guide hides the check button and clears han, so the problem can no longer be
    ''' graded. kaisetu then makes the next problem advance monsu and keep this problem's slot.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        Button1.Show()
        Button2.Hide()
        han = False
        tokikata()
        ' The panel already shows the next-problem prompt, but the guide window opens only once a
        ' problem has been drawn.
        If PictureBox1.Image Is Nothing Then Exit Sub
        Form63.Show()
        kaisetu = True
        Form63.Focus()
    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        bunseikirikae()
    End Sub
    ''' <summary>
    ''' Button4 is visible only in fraction mode and cycles the sign of the fraction on the side
    ''' that gamen names.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        kotafugoatai()
    End Sub
    ''' <summary>
    ''' Sets the starting state: record shown, slot 1, integer mode with no sign on both sides,
    ''' two-answer mode, and the fraction boxes at their unsigned positions (595 left, 802 right).
    ''' </summary>
    Private Sub Form61_Load(sender As Object, e As EventArgs) Handles MyBase.Load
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
    ''' Toggles the record window. When the window becomes visible, canvasall is assigned to it
    ''' again so Form62 shows the latest record.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        If kirokuhyouji = False Then
            kirokuhyouji = True
            Button3.Text = "記録非表示"
        Else
            kirokuhyouji = False
            Button3.Text = "記録表示"
            Form62.Hide()
        End If

        If kirokuhyouji Then
            Form62.Show()
            Form62.PictureBox1.Image = canvasall
        End If
    End Sub
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Nothing is graded before the first problem is drawn.
        If PictureBox1.Image Is Nothing Then Exit Sub
        kurikaito()
    End Sub


    ''' <summary>
    ''' Builds and shows a new problem. Each layout picks fa1 and fa2, derives coefficients so that
    ''' the printed equation has exactly those roots, and draws it into bunvas. It then stores the
    ''' expected answers in kota1 to kota4. Afterwards the input state is reset and the problem is
    ''' pasted into the record.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Graded problems advance monsu inside reportmondai, so only a problem whose guide was
        ' opened without grading is moved past here. The kaitohan test keeps a problem that was
        ' graded after its guide opened from being counted twice.
        If kaitohan = False And kaisetu Then monsu += 1
        kaitohan = False
        kaisetu = False
        ' There are 24 slots, three columns of eight. Past the last slot the finishing form is
        ' shown and no new problem is made.
        If monsu > 24 Then
            Form64.Show()
            Form64.BringToFront()
        Else
            p5 = True
            han = True
            Button2.Show()
            ' Label6 counts the problems shown; kurikaito uses it as the divisor of the success
            ' rate.
            Label6.Text = (Integer.Parse(Label6.Text) + 1).ToString
            TextBox5.Text = ""
            TextBox6.Text = ""
            TextBox7.Text = ""
            TextBox3.Text = ""
            TextBox8.Text = ""
            TextBox9.Text = ""
            Button1.Text = "次の問題"
            Button1.Hide()
            Form63.Close()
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

            ' A white 800 by 100 bitmap is stretched to 510 by 370 on canvasb as the background
            ' behind the equation. canvasb matches PictureBox1's size, so the grading cells drawn
            ' later at x 495 to 922 fall on it.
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
            Dim fpen As New Pen(Color.Black, 5)

            Dim rand As New Random
            Dim sel As Integer
            Dim tase As Integer
            sel = rand.Next(0, 2)
            moncase = rand.Next(0, 6)

            ' Signs are chosen with rand.Next(0, 4) < 2, a one-in-two chance, and magnitudes with
            ' rand.Next(1, 11), which gives 1 to 10.
            Select Case moncase
                ' Layout 0 is x² + da1·x + da2 = ba1·x + ba2. Because da1 − ba1 = −(fa1 + fa2) and
                ' da2 − ba2 = fa1·fa2, moving the right side over gives (x − fa1)(x − fa2) = 0.
                ' Example: fa1 = 3, fa2 = −2, ba1 = 1 and ba2 = 4 give da1 = 0 and da2 = −2,
                ' printed as x²-2=x+4.
                Case 0
                    If rand.Next(0, 4) < 2 Then fa1 = rand.Next(1, 11) Else fa1 = rand.Next(1, 11) * -1
                    If rand.Next(0, 4) < 2 Then fa2 = rand.Next(1, 11) Else fa2 = rand.Next(1, 11) * -1
                    If rand.Next(0, 4) < 2 Then ba1 = rand.Next(1, 11) Else ba1 = rand.Next(1, 11) * -1
                    ' Half the time ba1 is set to 0, so the right side is only the constant ba2.
                    If rand.Next(0, 4) < 2 Then ba1 = ba1 Else ba1 = 0
                    If rand.Next(0, 4) < 2 Then ba2 = rand.Next(1, 11) Else ba2 = rand.Next(1, 11) * -1
                    da1 = fa1 * -1 + fa2 * -1 + ba1
                    da2 = fa1 * fa2 + ba2
                    ' The left-side coefficients are formatted for printing. Positive values get a
                    ' leading plus, a coefficient of 1 or −1 keeps only its sign, and a zero term
                    ' is left out.
                    If da1 > 0 Then d1 = "+" & da1.ToString Else d1 = da1.ToString
                    If da1 = 1 Then d1 = "+"
                    If da1 = -1 Then d1 = "-"
                    If da1 = 0 Then d1 = ""
                    If da2 > 0 Then d2 = "+" & da2.ToString Else d2 = da2.ToString
                    If da2 = 0 Then d2 = ""
                    ' b1 is printed first on the right side, so it has no plus sign; 1 shows as a
                    ' bare x and −1 as −x.
                    b1 = ba1.ToString
                    If ba1 = 1 Then b1 = ""
                    If ba1 = -1 Then b1 = "-"
                    If ba2 > 0 Then b2 = "+" & ba2.ToString Else b2 = ba2.ToString
                    ' Every layout stores the larger root in kota1 and the smaller one in kota2;
                    ' the swap in kurikaito relies on that order.
                    If fa1 > fa2 Then
                        kota1 = fa1
                        kota2 = fa2
                    Else
                        kota1 = fa2
                        kota2 = fa1
                    End If
                    kota3 = 1
                    kota4 = 1

                    sdis1 = 0
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ggb.DrawString("x", fnmoji, Brushes.Black, 0 + sdis1, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, 35 + sdis1, 23)
                    ' With da1 = 0 the left side has no x term, so the constant follows x²
                    ' directly. With ba1 = 0 the right side is printed as ba2 alone.
                    If da1 = 0 Then
                        If ba1 = 0 Then
                            ggb.DrawString(d2 & "=" & ba2.ToString, fnt, Brushes.Black, 50 + sdis1, 25)
                        Else
                            ggb.DrawString(d2 & "=" & b1, fnt, Brushes.Black, 80 + sdis1 + sdis2, 25)
                            sdis3 = (d2 & "=" & b1).Length * 28
                            ggb.DrawString("x", fnmoji, Brushes.Black, 80 + sdis1 + sdis2 + sdis3, 15)
                            ggb.DrawString(b2, fnt, Brushes.Black, 110 + sdis1 + sdis2 + sdis3, 25)
                        End If
                    Else
                        ggb.DrawString(d1, fnt, Brushes.Black, 50 + sdis1, 25)
                        sdis2 = d1.Length * 30

                        ggb.DrawString("x", fnmoji, Brushes.Black, 50 + sdis1 + sdis2, 15)
                        If ba1 = 0 Then
                            ggb.DrawString(d2 & "=" & ba2.ToString, fnt, Brushes.Black, 80 + sdis1 + sdis2, 25)
                        Else
                            ggb.DrawString(d2 & "=" & b1, fnt, Brushes.Black, 80 + sdis1 + sdis2, 25)
                            sdis3 = (d2 & "=" & b1).Length * 28
                            ggb.DrawString("x", fnmoji, Brushes.Black, 80 + sdis1 + sdis2 + sdis3, 15)
                            ggb.DrawString(b2, fnt, Brushes.Black, 110 + sdis1 + sdis2 + sdis3, 25)

                        End If
                    End If

                    ' The buffer is scaled into the problem image at (20, 8); each layout ends
                    ' with this step.
                    g1.DrawImage(bunvas, 20, 8, 490, 160)

                ' Layout 1 is (x + ba1)² = da1(x + ba1) with ba1 = −fa2 and da1 = fa1 − fa2.
                ' Writing X = x − fa2 gives X² = (fa1 − fa2)X, so X = 0 or X = fa1 − fa2, which
                ' means x = fa2 or x = fa1. Example: fa1 = 5 and fa2 = 2 print (x-2)²=3(x-2).
                Case 1
                    Do
                        If rand.Next(0, 4) < 2 Then fa1 = rand.Next(1, 11) Else fa1 = rand.Next(1, 11) * -1
                        If rand.Next(0, 4) < 2 Then fa2 = rand.Next(1, 11) Else fa2 = rand.Next(1, 11) * -1
                        ba1 = fa2 * -1
                        da1 = fa1 + ba1
                    Loop While da1 = 0
                    If ba1 > 0 Then b1 = "+" & ba1.ToString Else b1 = ba1.ToString
                    ' d1 follows the equals sign, so it carries no plus; a value of 1 is left
                    ' blank and −1 becomes a bare minus.
                    d1 = da1.ToString
                    If da1 = 1 Then d1 = ""
                    If da1 = -1 Then d1 = "-"
                    sdis1 = 10
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ggb.DrawString("(", fnt, Brushes.Black, 0 + sdis1, 23)
                    ggb.DrawString("x", fnmoji, Brushes.Black, 20 + sdis1, 15)
                    ggb.DrawString(b1 & ")", fnt, Brushes.Black, 50 + sdis1, 23)
                    sdis2 = b1.Length * 30 + 20
                    ggb.DrawString("2", fntsisu, Brushes.Black, 50 + sdis1 + sdis2, 23)
                    ggb.DrawString("=" & d1 & "(", fnt, Brushes.Black, 70 + sdis1 + sdis2, 23)
                    sdis3 = d1.Length * 30 + 45
                    ggb.DrawString("x", fnmoji, Brushes.Black, 70 + sdis1 + sdis2 + sdis3, 15)
                    ggb.DrawString(b1 & ")", fnt, Brushes.Black, 100 + sdis1 + sdis2 + sdis3, 23)
                    g1.DrawImage(bunvas, 20, 8, 490, 160)
                    If fa1 > fa2 Then
                        kota1 = fa1
                        kota2 = fa2
                    Else
                        kota1 = fa2
                        kota2 = fa1
                    End If
                    kota3 = 1
                    kota4 = 1

                ' Layout 2 is (ba1·x + ba2)² + da1(ba1·x + ba2) + da2 = 0, with ba1 from 1 to 9.
                ' With X = ba1·x + ba2, da1 is minus the sum of (ba2 + fa1) and (ba2 + fa2) and
                ' da2 is their product, so X equals one of them. Example: fa1 = 1, fa2 = 2, ba1 =
                ' 3 and ba2 = 1 give da1 = −5 and da2 = 6, with roots 1/3 and 2/3.
                Case 2
                    If rand.Next(0, 4) < 2 Then fa1 = rand.Next(1, 11) Else fa1 = rand.Next(1, 11) * -1
                    If rand.Next(0, 4) < 2 Then fa2 = rand.Next(1, 11) Else fa2 = rand.Next(1, 11) * -1
                    ba1 = rand.Next(1, 10)
                    If rand.Next(0, 4) < 2 Then ba2 = rand.Next(1, 11) Else ba2 = rand.Next(1, 11) * -1
                    da1 = (fa1 + fa2 + ba2 + ba2) * -1
                    da2 = (ba2 + fa1) * (ba2 + fa2)
                    b1 = ba1.ToString
                    If ba1 = 1 Then b1 = ""
                    If ba2 > 0 Then b2 = "+" & ba2.ToString Else b2 = ba2.ToString
                    If da1 > 0 Then d1 = "+" & da1.ToString Else d1 = da1.ToString
                    If da1 = 1 Then d1 = "+"
                    If da1 = -1 Then d1 = "-"
                    If da2 > 0 Then d2 = "+" & da2.ToString Else d2 = da2.ToString
                    If da2 = 0 Then d2 = ""

                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ggb.DrawString("(", fnt, Brushes.Black, 0, 23)
                    ggb.DrawString(b1, fnt, Brushes.Black, 20, 23)
                    sdis1 = b1.Length * 30
                    ggb.DrawString("x", fnmoji, Brushes.Black, 20 + sdis1, 15)

                    ggb.DrawString(b2 & ")", fnt, Brushes.Black, 50 + sdis1, 23)
                    sdis2 = b2.Length * 30 + 20
                    ggb.DrawString("2", fntsisu, Brushes.Black, 50 + sdis1 + sdis2, 23)
                    ' When da1 is 0 the middle term is dropped and only the constant and =0 follow
                    ' the square.
                    If da1 = 0 Then
                        ggb.DrawString(d2 & "=0", fnt, Brushes.Black, 70 + sdis1 + sdis2, 23)
                    Else
                        ggb.DrawString(d1 & "(", fnt, Brushes.Black, 70 + sdis1 + sdis2, 23)
                        sdis3 = d1.Length * 30 + 10
                        ggb.DrawString(b1, fnt, Brushes.Black, 70 + sdis1 + sdis2 + sdis3, 23)
                        ggb.DrawString("x", fnmoji, Brushes.Black, 70 + sdis1 * 2 + sdis2 + sdis3, 15)
                        ggb.DrawString(b2 & ")" & d2 & "=0", fnt, Brushes.Black, 100 + sdis1 * 2 + sdis2 + sdis3, 23)
                    End If
                    ' ba1 is positive, so sorting fa1 and fa2 also sorts the roots fa1/ba1 and
                    ' fa2/ba1.
                    If fa1 > fa2 Then
                        kota1 = fa1
                        kota2 = fa2
                    Else
                        kota1 = fa2
                        kota2 = fa1
                    End If
                    ' Since X = ba1·x + ba2, the roots are fa1/ba1 and fa2/ba1. Each is reduced on its
                    ' own, so kota1/kota3 and kota2/kota4 are in lowest terms; for example, fa1 = 4
                    ' and ba1 = 6 give 2/3.
                    kota3 = ba1
                    kota4 = ba1
                    yaku = 1
                    ' Testing divisors 1 to 9 is enough because kota3 = ba1 is at most 9, and the
                    ' last divisor that fits is the greatest common one. Example: kota1 = −6 and
                    ' kota3 = 4 pass only for 1 and 2, so yaku = 2 and the root becomes −3/2. A
                    ' zero root passes for every divisor of ba1, so its denominator becomes 1.
                    For i As Integer = 1 To 9
                        If kota1 Mod i = 0 And kota3 Mod i = 0 Then
                            yaku = i
                        End If
                    Next
                    ' yaku divides both values, so the floating division is exact and storing it
                    ' back as an Integer loses nothing.
                    kota1 = kota1 / yaku
                    kota3 = kota3 / yaku
                    yaku = 1
                    For i As Integer = 1 To 9
                        If kota2 Mod i = 0 And kota4 Mod i = 0 Then
                            yaku = i
                        End If
                    Next
                    kota2 = kota2 / yaku
                    kota4 = kota4 / yaku
                    g1.DrawImage(bunvas, 20, 8, 450, 160)

                ' Layout 3 is x² + (x + ba1)² = da1 with ba1 = −(fa1 + fa2) and da1 = fa1² + fa2².
                ' Expanding gives 2x² − 2(fa1 + fa2)x + 2·fa1·fa2 = 0, which is 2(x − fa1)(x −
                ' fa2) = 0. Example: fa1 = 3 and fa2 = 1 print x²+(x-4)²=10.
                Case 3
                    Do
                        If rand.Next(0, 4) < 2 Then fa1 = rand.Next(1, 11) Else fa1 = rand.Next(1, 11) * -1
                        If rand.Next(0, 4) < 2 Then fa2 = rand.Next(1, 11) Else fa2 = rand.Next(1, 11) * -1
                    Loop While fa1 + fa2 = 0
                    ba1 = (fa1 + fa2) * -1
                    da1 = fa1 * fa1 + fa2 * fa2
                    If ba1 > 0 Then b1 = "+" & ba1.ToString Else b1 = ba1.ToString
                    d1 = da1.ToString
                    If fa1 > fa2 Then
                        kota1 = fa1
                        kota2 = fa2
                    Else
                        kota1 = fa2
                        kota2 = fa1
                    End If
                    kota3 = 1
                    kota4 = 1
                    sdis1 = 80
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ggb.DrawString("x", fnmoji, Brushes.Black, 0 + sdis1, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, 40 + sdis1, 23)
                    ggb.DrawString("+(", fnt, Brushes.Black, 60 + sdis1, 23)
                    ggb.DrawString("x", fnmoji, Brushes.Black, 110 + sdis1, 15)
                    ggb.DrawString(b1 & ")", fnt, Brushes.Black, 140 + sdis1, 23)
                    sdis2 = b1.Length * 30 + 20
                    ggb.DrawString("2", fntsisu, Brushes.Black, 140 + sdis1 + sdis2, 23)
                    ggb.DrawString("=" & d1, fnt, Brushes.Black, 160 + sdis1 + sdis2, 23)
                    g1.DrawImage(bunvas, 20, 8, 490, 160)

                ' Layout 4 is 3x² + (x + ba1)² = da1 with ba1 = −2(fa1 + fa2) and da1 = 4(fa1 +
                ' fa2)² − 4·fa1·fa2. Expanding gives 4x² − 4(fa1 + fa2)x + 4·fa1·fa2 = 0, which is
                ' 4(x − fa1)(x − fa2) = 0. Example: fa1 = 1 and fa2 = 2 print 3x²+(x-6)²=28.
                Case 4
                    Do
                        If rand.Next(0, 4) < 2 Then fa1 = rand.Next(1, 11) Else fa1 = rand.Next(1, 11) * -1
                        If rand.Next(0, 4) < 2 Then fa2 = rand.Next(1, 11) Else fa2 = rand.Next(1, 11) * -1
                    Loop While fa1 + fa2 = 0
                    ba1 = (fa1 + fa2) * -2
                    da1 = 4 * (fa1 + fa2) * (fa1 + fa2) - 4 * fa1 * fa2
                    If ba1 > 0 Then b1 = "+" & ba1.ToString Else b1 = ba1.ToString
                    d1 = da1.ToString
                    If fa1 > fa2 Then
                        kota1 = fa1
                        kota2 = fa2
                    Else
                        kota1 = fa2
                        kota2 = fa1
                    End If
                    kota3 = 1
                    kota4 = 1
                    sdis1 = 80
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ggb.DrawString("3", fnt, Brushes.Black, 0 + sdis1, 23)
                    ggb.DrawString("x", fnmoji, Brushes.Black, 30 + sdis1, 15)
                    ggb.DrawString("2", fntsisu, Brushes.Black, 70 + sdis1, 23)
                    ggb.DrawString("+(", fnt, Brushes.Black, 90 + sdis1, 23)
                    ggb.DrawString("x", fnmoji, Brushes.Black, 140 + sdis1, 15)
                    ggb.DrawString(b1 & ")", fnt, Brushes.Black, 170 + sdis1, 23)
                    sdis2 = b1.Length * 30 + 20
                    ggb.DrawString("2", fntsisu, Brushes.Black, 170 + sdis1 + sdis2, 23)
                    ggb.DrawString("=" & d1, fnt, Brushes.Black, 190 + sdis1 + sdis2, 23)
                    g1.DrawImage(bunvas, 20, 8, 490, 160)

                ' Layout 5 is (x − fa1 − ba1)(x − fa2 + ba1) = ba2 with ba2 = ba1(fa2 − fa1 −
                ' ba1). The product's constant term minus ba2 leaves exactly fa1·fa2, so the
                ' equation is (x − fa1)(x − fa2) = 0. Example: fa1 = 2, fa2 = 5 and ba1 = 1 give
                ' (x-3)(x-4)=2.
                Case 5
                    Do
                        If rand.Next(0, 4) < 2 Then fa1 = rand.Next(1, 11) Else fa1 = rand.Next(1, 11) * -1
                        If rand.Next(0, 4) < 2 Then fa2 = rand.Next(1, 11) Else fa2 = rand.Next(1, 11) * -1
                        If rand.Next(0, 4) < 2 Then ba1 = rand.Next(1, 11) Else ba1 = rand.Next(1, 11) * -1
                        da1 = fa1 + ba1
                        da2 = fa2 - ba1
                    Loop Until da1 <> 0 And da2 <> 0

                    If da1 * -1 > 0 Then d1 = "+" & (da1 * -1).ToString Else d1 = (da1 * -1).ToString
                    If da2 * -1 > 0 Then d2 = "+" & (da2 * -1).ToString Else d2 = (da2 * -1).ToString
                    ba2 = ba1 * (fa2 - fa1 - ba1)
                    b2 = ba2.ToString
                    If fa1 > fa2 Then
                        kota1 = fa1
                        kota2 = fa2
                    Else
                        kota1 = fa2
                        kota2 = fa1
                    End If
                    kota3 = 1
                    kota4 = 1
                    sdis1 = 80
                    ggb.FillRectangle(Brushes.White, 0, 0, 1000, 111)
                    ' Equal shifts make the two brackets identical, so the product is printed as a
                    ' square.
                    If da1 = da2 Then
                        ggb.DrawString("(", fnt, Brushes.Black, 0 + sdis1, 23)
                        ggb.DrawString("x", fnmoji, Brushes.Black, 20 + sdis1, 15)
                        ggb.DrawString(d1 & ")", fnt, Brushes.Black, 50 + sdis1, 23)
                        sdis2 = d1.Length * 30 + 20
                        ggb.DrawString("2", fntsisu, Brushes.Black, 50 + sdis1 + sdis2, 23)
                        ggb.DrawString("=" & b2, fnt, Brushes.Black, 70 + sdis1 + sdis2, 23)
                    Else
                        ggb.DrawString("(", fnt, Brushes.Black, 0 + sdis1, 23)
                        ggb.DrawString("x", fnmoji, Brushes.Black, 20 + sdis1, 15)
                        ggb.DrawString(d1 & ")(", fnt, Brushes.Black, 50 + sdis1, 23)
                        sdis2 = d1.Length * 30 + 30
                        ggb.DrawString("x", fnmoji, Brushes.Black, 50 + sdis1 + sdis2, 15)
                        ggb.DrawString(d2 & ")", fnt, Brushes.Black, 80 + sdis1 + sdis2, 23)
                        sdis3 = d2.Length * 30 + 20
                        ggb.DrawString("=" & b2, fnt, Brushes.Black, 80 + sdis1 + sdis2 + sdis3, 23)
                    End If
                    g1.DrawImage(bunvas, 20, 8, 490, 160)
            End Select

            PictureBox1.Image = canvasb
            ' TextBox1 and TextBox2, hidden at load, receive the raw roots.
            TextBox1.Text = fa1
            TextBox2.Text = fa2
            TextBox4.Text = ""
            ' Both answer sides go back to integer entry with no sign, and the fraction boxes
            ' return to their unsigned positions, before the prompt is shown.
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
            ' monde pastes the fresh problem into slot monsu of the record; kurikaito later
            ' overwrites that slot with the graded version.
            kaitomae()
            monde()
            Me.BringToFront()
            Label16.BringToFront()
            Label17.BringToFront()
            Label18.BringToFront()
            Label19.BringToFront()
            If kaitohan = False And kaisetu Then monsu += 1
            kaitohan = False
            kaisetu = False
            msp.Dispose()
            fnmoji2.Dispose()
            monkonb.Dispose()
            g1.Dispose()
            fpen.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' The fraction boxes accept digits only. The sign of a fraction is chosen separately and
    ''' reaches grading through kotafugoa or kotafugob.
    ''' </summary>
    Private Sub TextBox6_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox6.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            ' 0～9と、バックスペース以外の時は、イベントをキャンセルする
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox7_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox7.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            ' 0～9と、バックスペース以外の時は、イベントをキャンセルする
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox9_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox9.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            ' 0～9と、バックスペース以外の時は、イベントをキャンセルする
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox8_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox8.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            ' 0～9と、バックスペース以外の時は、イベントをキャンセルする
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Draws the answer prompt into PictureBox3. kaitogosei, kaitogomati and tokikata below build
    ''' the correct, wrong and next-problem panels the same way, each on a new bitmap of the box's
    ''' size.
    ''' </summary>
    Sub kaitomae()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As New Font("Arial", 20)
        mspbb.FillRectangle(Brushes.PaleTurquoise, 0, 0, 170, 124) '###色を塗る
        mspbb.DrawString("答えを入れ", fnmoji3, Brushes.SlateGray, 13, 25) '###文字を描画する
        mspbb.DrawString("解答クリック", fnmoji3, Brushes.DimGray, 10, 65) '###文字を描画する
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub
    Sub kaitogosei()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As New Font("Arial", 40, FontStyle.Bold)
        mspbb.FillEllipse(Brushes.LightCyan, 0, 0, 170, 124) '###色を塗る
        mspbb.DrawString("正解", fnmoji3, Brushes.Violet, 16, 36) '###文字を描画する
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub
    Sub kaitogomati()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As New Font("Arial", 30)
        mspbb.FillEllipse(Brushes.Yellow, 0, 0, 170, 124) '###色を塗る
        mspbb.FillRectangle(Brushes.Yellow, 10, 10, 150, 104) '###色を塗る
        mspbb.DrawString("間違い", fnmoji3, Brushes.Gray, 16, 39) '###文字を描画する
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub
    Sub tokikata()
        Dim monkon3 As New Bitmap(PictureBox3.Width, PictureBox3.Height)
        Dim mspbb As Graphics = Graphics.FromImage(monkon3)
        Dim fnmoji3 As New Font("Arial", 20)
        mspbb.FillRectangle(Brushes.Moccasin, 0, 0, 170, 124) '###色を塗る
        mspbb.DrawString("次の問題を", fnmoji3, Brushes.SlateGray, 13, 25) '###文字を描画する
        mspbb.DrawString("　クリック", fnmoji3, Brushes.DimGray, 20, 65) '###文字を描画する
        mspbb.Dispose()
        fnmoji3.Dispose()
        PictureBox3.Image = monkon3
    End Sub
    ''' <summary>
    ''' Pastes the current problem image into the record at slot monsu. The column is ceiling(monsu
    ''' / 8), and the row is monsu mod 8 with 0 read as 8, so slots fill down each column. Slot 9,
    ''' for example, is column 2, row 1, drawn at (240, 0) and scaled to 200 by 55.
    ''' </summary>
    Sub monde()
        If kirokuhyouji Then Form62.Show()
        monsuy = monsu Mod 8
        If monsuy = 0 Then monsuy = 8
        monsux = Math.Ceiling(monsu / 8)
        Dim monpic As New Bitmap(PictureBox1.Image)
        Dim mong As Graphics = Graphics.FromImage(canvasall)
        mong.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        ' The image Form62 currently shows is drawn back onto canvasall, stretched to the picture
        ' box size, before the new slot is added.
        If Form62.PictureBox1.Image IsNot Nothing Then
            Dim kasaneruga As New Bitmap(Form62.PictureBox1.Image)
            mong.DrawImage(kasaneruga, 0, 0, Form62.PictureBox1.Width, Form62.PictureBox1.Height)
            kasaneruga.Dispose()
        End If
        mong.DrawImage(monpic, (monsux - 1) * 240, (monsuy - 1) * 60, 200, 55)
        Form62.PictureBox1.Image = canvasall
        monpic.Dispose()
        mong.Dispose()
    End Sub
    ''' <summary>
    ''' Does the same paste as monde, but runs after grading, so the marked image replaces the plain
    ''' one in the same slot. It then advances monsu; this is where a graded problem moves on to the
    ''' next slot.
    ''' </summary>
    Sub reportmondai()
        If kirokuhyouji Then Form62.Show()
        monsuy = monsu Mod 8
        If monsuy = 0 Then monsuy = 8
        monsux = Math.Ceiling(monsu / 8)
        Dim monpic As New Bitmap(PictureBox1.Image)
        Dim mong As Graphics = Graphics.FromImage(canvasall)
        mong.InterpolationMode = Drawing2D.InterpolationMode.HighQualityBicubic
        If Form62.PictureBox1.Image IsNot Nothing Then
            Dim kasaneruga As New Bitmap(Form62.PictureBox1.Image)
            mong.DrawImage(kasaneruga, 0, 0, Form62.PictureBox1.Width, Form62.PictureBox1.Height)
            kasaneruga.Dispose()
        End If
        mong.DrawImage(monpic, (monsux - 1) * 240, (monsuy - 1) * 60, 200, 55)
        Form62.PictureBox1.Image = canvasall
        monpic.Dispose()
        mong.Dispose()
        monsu += 1
    End Sub

    ''' <summary>
    ''' Grades the answers against kota1 to kota4, marks the problem image, updates the counts and
    ''' writes the record. An invalid or empty entry leaves the problem open: a message or an early
    ''' exit returns before han is cleared, and the check button is restored.
    ''' </summary>
    Sub kurikaito()
        Dim tx6 As Single
        Dim tx5 As Single
        Dim tx3 As Single
        ' Each side is parsed from the boxes of its entry mode: the integer box when
        ' uekai or uekaib is 3, numerator and denominator when it is 2. tx5 and tx3 get the left
        ' and right values, a fraction as sign × numerator ÷ denominator. Grading goes on only
        ' when the left entry is a number, and the right one as well in two-root mode.
        If uekai = 3 AndAlso Single.TryParse(TextBox5.Text, tx5) = False Then
            MessageBox.Show("左の入力値が正しくありません")
        ElseIf uekai = 2 AndAlso (Single.TryParse(TextBox7.Text, tx5) = False OrElse Single.TryParse(TextBox6.Text, tx6) = False) Then
            MessageBox.Show("左の入力値が正しくありません")
        Else
            ' A fraction entry becomes a signed value. For example, a minus sign, numerator 2 and
            ' denominator 3 give 2 × −1 ÷ 3 ≈ −0.667. tx5 and tx3 serve only to order the two
            ' answers.
            If uekai = 2 Then tx5 = tx5 * kotafugoa / tx6
            If p5 Then
                If uekaib = 3 AndAlso Single.TryParse(TextBox3.Text, tx3) = False Then
                    MessageBox.Show("右の入力値が正しくありません")
                    Exit Sub
                ElseIf uekaib = 2 AndAlso (Single.TryParse(TextBox9.Text, tx3) = False OrElse Single.TryParse(TextBox8.Text, tx6) = False) Then
                    MessageBox.Show("右の入力値が正しくありません")
                    Exit Sub
                Else
                End If
                If uekaib = 2 Then tx3 = tx3 * kotafugob / tx6
            End If
            ' The buttons are swapped before the empty-entry checks, and each early exit below
            ' swaps them back.
            Button2.Hide()
            Button1.Show()
            ' Marks are drawn on a copy of the problem image, which replaces PictureBox1.Image
            ' once grading is done.
            Dim monpic As New Bitmap(PictureBox1.Image)
            Dim mong As Graphics = Graphics.FromImage(monpic)
            Dim tpen As New Pen(Color.Black, 5)
            Dim fnt20 As New Font("ＭＳ Ｐゴシック", 20)
            Dim fnmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
            If p5 = False Then
                If uekai = 3 And TextBox5.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                End If
            Else
                ' And binds tighter than Or, so this exits when either active integer box is
                ' empty.
                If uekaib = 3 And TextBox3.Text = "" Or uekai = 3 And TextBox5.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                End If
            End If
            ' The entry has passed every check that lets the learner fix it and try again, so
            ' from here on the problem is graded and Enter no longer grades it.
            han = False
            Dim han1 As Boolean
            Dim han2 As Boolean
            If p5 = False Then
                ' In single-root mode the one entry, integer or fraction, is copied to the right
                ' side with its entry mode and sign. It is then graded against both kota1/kota3
                ' and kota2/kota4, so it scores only when both roots equal it.
                TextBox3.Text = TextBox5.Text
                TextBox9.Text = TextBox7.Text
                TextBox8.Text = TextBox6.Text
                uekaib = uekai
                kotafugob = kotafugoa
                tx3 = tx5
            End If
            ' The roots may be typed in either order. kota1/kota3 holds the larger root from
            ' generation, so when the left entry is the smaller one the pairs (kota1, kota3) and
            ' (kota2, kota4) are swapped to match the boxes. Example: roots 3 and -2 entered as -2
            ' then 3 give kota1 = -2 and kota2 = 3.
            If tx5 < tx3 Then
                Dim kari As Integer = kota1
                kota1 = kota2
                kota2 = kari
                kari = kota3
                kota3 = kota4
                kota4 = kari
            Else
            End If
            If uekai = 2 Then
                If TextBox6.Text = "" Or TextBox7.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                Else
                End If
                ' A fraction matches when numerator × sign equals kota1 and the denominator equals
                ' kota3; the strings convert to numbers for these comparisons. A denominator of 1
                ' is refused, so a whole-number root has to be typed in integer mode. Example: the
                ' root −3/2 is matched by a minus sign with 3 over 2.
                If kota1 = TextBox7.Text * kotafugoa And kota3 = TextBox6.Text And Not TextBox6.Text = 1 Then
                    ' The left cell spans x 495 to 709 and the right one 709 to 922. Light cyan
                    ' marks a matching entry and yellow a wrong one.
                    mong.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    han1 = True
                    Button1.Focus()
                Else
                    mong.FillRectangle(Brushes.Yellow, 495, 0, 214, 111)
                    han1 = False
                    ' With CheckBox1 checked, a wrong answer opens the guide window.
                    If CheckBox1.Checked Then
                        Form63.Show()
                        Form63.Focus()
                    End If
                End If
            End If

            If uekai = 3 Then
                If TextBox5.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                Else
                End If
                ' An integer entry matches only a root whose denominator is 1. The text is
                ' compared as a number, so both 3 and 3.0 match a root of 3.
                If TextBox5.Text = kota1 And kota3 = 1 Then
                    mong.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    han1 = True
                    Button1.Focus()
                Else
                    If TextBox5.Text = 0 And kota1 = 0 Then
                        mong.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                        han1 = True
                        Button1.Focus()
                    Else
                        mong.FillRectangle(Brushes.Yellow, 495, 0, 214, 111)
                        han1 = False
                    End If
                    If CheckBox1.Checked Then
                        Form63.Show()
                        Form63.Focus()
                    End If
                End If
            End If

            If uekaib = 2 Then
                If TextBox8.Text = "" Or TextBox9.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                Else
                End If
                ' This applies the same test as the left fraction to the right boxes, against
                ' kota2/kota4 and with kotafugob as the sign.
                If kota2 = TextBox9.Text * kotafugob And kota4 = TextBox8.Text And Not TextBox8.Text = 1 Then
                    mong.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    han2 = True
                    Button1.Focus()
                Else
                    mong.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                    han2 = False
                    If CheckBox1.Checked Then
                        Form63.Show()
                        Form63.Focus()
                    End If
                End If
            End If

            If uekaib = 3 Then
                If TextBox3.Text = "" Then
                    Button1.Hide()
                    Button2.Show()
                    Exit Sub
                Else
                End If
                If TextBox3.Text = kota2 And kota4 = 1 Then
                    mong.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    han2 = True
                    Button1.Focus()
                Else
                    If TextBox3.Text = 0 And kota2 = 0 Then
                        mong.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                        han2 = True
                        Button1.Focus()
                    Else
                        mong.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                        han2 = False
                    End If
                    If CheckBox1.Checked Then
                        Form63.Show()
                        Form63.Focus()
                    End If
                End If
            End If

            ' When both sides are wrong, each entry is checked against the other root, but only to
            ' repaint its cell. han1 and han2 stay False, so the problem still counts as wrong.
            If han1 = False And han2 = False Then
                If uekai = 2 Then
                    If kota2 = TextBox7.Text * kotafugoa And kota4 = TextBox6.Text And Not TextBox6.Text = 1 Then
                        mong.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    End If
                End If
                If uekai = 3 Then
                    If TextBox5.Text = kota2 And kota4 = 1 Then
                        mong.FillRectangle(Brushes.LightCyan, 495, 0, 214, 111)
                    End If
                End If
                If uekaib = 2 Then
                    If kota1 = TextBox9.Text * kotafugob And kota3 = TextBox8.Text And Not TextBox8.Text = 1 Then
                        mong.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    Else
                        mong.FillRectangle(Brushes.Yellow, 709, 0, 213, 111)
                    End If
                End If
                If uekaib = 3 Then
                    If TextBox3.Text = kota1 And kota3 = 1 Then
                        mong.FillRectangle(Brushes.LightCyan, 709, 0, 213, 111)
                    End If
                End If
            End If
            ' The problem counts as correct only when both sides match. Label8 counts correct
            ' answers and Label13 wrong ones.
            If han1 And han2 Then
                Label8.Text = (Integer.Parse(Label8.Text) + 1).ToString
                kaitogosei()
            Else
                Label13.Text = (Integer.Parse(Label13.Text) + 1).ToString
                kaitogomati()
            End If
            ' Label10 shows correct answers as a percentage of problems shown; 3 correct out of 4
            ' gives 75. The division is floating, so 2 out of 3 gives 66.66….
            Label10.Text = (Integer.Parse(Label8.Text) * 100 / Integer.Parse(Label6.Text)).ToString
            ' The record reads x = left answer, x = right answer, with each answer drawn after its
            ' equals sign.
            mong.DrawString("x", fnmoji, Brushes.Black, 515, 21)
            mong.DrawString("=", fnt, Brushes.Black, 545, 30)
            mong.DrawString(",", fnt, Brushes.Black, 698, 42)
            mong.DrawString("x", fnmoji, Brushes.Black, 720, 21)
            mong.DrawString("=", fnt, Brushes.Black, 750, 30)
            If uekai = 3 Then
                mong.DrawString(TextBox5.Text, fnt, Brushes.Black, 575, 30)
            End If
            If uekaib = 3 Then
                mong.DrawString(TextBox3.Text, fnt, Brushes.Black, 780, 30)
            End If
            ' A fraction is drawn as a numerator above a bar and a denominator below, about 27
            ' pixels per digit, with the shorter one centred. Example: 12 over 5 draws the bar
            ' from 590 to 654 and the 5 at 600.5. Signed fractions (fukai 2 or 3) print the sign
            ' at 575 and shift everything 30 pixels right.
            If uekai = 2 And fukai = 1 Then
                Dim scha As Integer = TextBox7.TextLength
                Dim scha2 As Integer = TextBox6.TextLength
                Dim scha3 As Integer = Math.Max(scha, scha2) '###上か下かのながい方を示す
                mong.DrawLine(tpen, 590, 56, 600 + 27 * scha3, 56) '###分数ボックスカラの線
                If scha > scha2 Then
                    mong.DrawString(TextBox7.Text, fnt, Brushes.Black, 587, 5)
                    mong.DrawString(TextBox6.Text, fnt, Brushes.Black, 587 + 27 * (scha - scha2) / 2, 52)
                Else
                    mong.DrawString(TextBox7.Text, fnt, Brushes.Black, 587 + 27 * (scha2 - scha) / 2, 5)
                    mong.DrawString(TextBox6.Text, fnt, Brushes.Black, 587, 52)
                End If
            End If
            If uekai = 2 And fukai = 2 Then
                Dim scha As Integer = TextBox7.TextLength
                Dim scha2 As Integer = TextBox6.TextLength
                Dim scha3 As Integer = Math.Max(scha, scha2) '###上か下かのながい方を示す
                mong.DrawString("-", fnt, Brushes.Black, 575, 30)
                mong.DrawLine(tpen, 620, 56, 630 + 27 * scha3, 56) '###分数ボックスカラの線
                If scha > scha2 Then
                    mong.DrawString(TextBox7.Text, fnt, Brushes.Black, 617, 5)
                    mong.DrawString(TextBox6.Text, fnt, Brushes.Black, 617 + 27 * (scha - scha2) / 2, 52)
                Else
                    mong.DrawString(TextBox7.Text, fnt, Brushes.Black, 617 + 27 * (scha2 - scha) / 2, 5)
                    mong.DrawString(TextBox6.Text, fnt, Brushes.Black, 617, 52)
                End If
            End If
            If uekai = 2 And fukai = 3 Then
                Dim scha As Integer = TextBox7.TextLength
                Dim scha2 As Integer = TextBox6.TextLength
                Dim scha3 As Integer = Math.Max(scha, scha2) '###上か下かのながい方を示す
                mong.DrawString("+", fnt, Brushes.Black, 575, 30)
                mong.DrawLine(tpen, 620, 56, 630 + 27 * scha3, 56) '###分数ボックスカラの線
                If scha > scha2 Then
                    mong.DrawString(TextBox7.Text, fnt, Brushes.Black, 617, 5)
                    mong.DrawString(TextBox6.Text, fnt, Brushes.Black, 617 + 27 * (scha - scha2) / 2, 52)
                Else
                    mong.DrawString(TextBox7.Text, fnt, Brushes.Black, 617 + 27 * (scha2 - scha) / 2, 5)
                    mong.DrawString(TextBox6.Text, fnt, Brushes.Black, 617, 52)
                End If
            End If
            If uekaib = 2 And fukaib = 1 Then
                Dim scha As Integer = TextBox9.TextLength
                Dim scha2 As Integer = TextBox8.TextLength
                Dim scha3 As Integer = Math.Max(scha, scha2) '###上か下かのながい方を示す
                mong.DrawLine(tpen, 795, 56, 805 + 27 * scha3, 56) '###分数ボックスカラの線
                If scha > scha2 Then
                    mong.DrawString(TextBox9.Text, fnt, Brushes.Black, 792, 5)
                    mong.DrawString(TextBox8.Text, fnt, Brushes.Black, 792 + 27 * (scha - scha2) / 2, 52)
                Else
                    mong.DrawString(TextBox9.Text, fnt, Brushes.Black, 792 + 27 * (scha2 - scha) / 2, 5)
                    mong.DrawString(TextBox8.Text, fnt, Brushes.Black, 792, 52)
                End If
            End If
            If uekaib = 2 And fukaib = 2 Then
                Dim scha As Integer = TextBox9.TextLength
                Dim scha2 As Integer = TextBox8.TextLength
                Dim scha3 As Integer = Math.Max(scha, scha2) '###上か下かのながい方を示す
                mong.DrawString("-", fnt, Brushes.Black, 780, 30)
                mong.DrawLine(tpen, 825, 56, 835 + 27 * scha3, 56) '###分数ボックスカラの線
                If scha > scha2 Then
                    mong.DrawString(TextBox9.Text, fnt, Brushes.Black, 822, 5)
                    mong.DrawString(TextBox8.Text, fnt, Brushes.Black, 822 + 27 * (scha - scha2) / 2, 52)
                Else
                    mong.DrawString(TextBox9.Text, fnt, Brushes.Black, 822 + 27 * (scha2 - scha) / 2, 5)
                    mong.DrawString(TextBox8.Text, fnt, Brushes.Black, 822, 52)
                End If
            End If
            If uekaib = 2 And fukaib = 3 Then
                Dim scha As Integer = TextBox9.TextLength
                Dim scha2 As Integer = TextBox8.TextLength
                Dim scha3 As Integer = Math.Max(scha, scha2) '###上か下かのながい方を示す
                mong.DrawString("+", fnt, Brushes.Black, 780, 30)
                mong.DrawLine(tpen, 825, 56, 835 + 27 * scha3, 56) '###分数ボックスカラの線
                If scha > scha2 Then
                    mong.DrawString(TextBox9.Text, fnt, Brushes.Black, 822, 5)
                    mong.DrawString(TextBox8.Text, fnt, Brushes.Black, 822 + 27 * (scha - scha2) / 2, 52)
                Else
                    mong.DrawString(TextBox9.Text, fnt, Brushes.Black, 822 + 27 * (scha2 - scha) / 2, 5)
                    mong.DrawString(TextBox8.Text, fnt, Brushes.Black, 822, 52)
                End If
            End If
            ' This covers the right-hand cell of the record with a one-root note, over the copied
            ' answer drawn there (a copied fraction still shows above and below the note).
            If p5 = False Then
                mong.FillRectangle(Brushes.LightCyan, 720, 35, 150, 50)
                mong.DrawString(" (解は1つ)", fnt20, Brushes.Black, 720, 48)
            End If
            PictureBox1.Image = monpic
            PictureBox1.BringToFront()
            ' kaitohan tells Button1_Click that reportmondai has already advanced monsu for this
            ' problem.
            kaitohan = True
            reportmondai()
            mong.Dispose()
            tpen.Dispose()
            fnt20.Dispose()
            fnmoji.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Keys in the right integer box: Enter grades, or after grading moves focus to the
    ''' next-problem button. Numeric-pad divide switches the right side between integer and
    ''' fraction. Multiply or Left jumps to the left side's active box, and Delete toggles
    ''' one-answer mode.
    ''' </summary>
    Private Sub TextBox3_KeyDown(sender As Object, e As KeyEventArgs) Handles TextBox3.KeyDown
        If e.KeyCode = Keys.Enter Then
            ' han stays True until the problem is graded or its guide is opened (kurikaito and
            ' Button6 clear it). After that, Enter moves focus to the next-problem button instead
            ' of grading again.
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
        If e.KeyCode = Keys.Multiply Then
            If uekai = 3 Then TextBox5.Focus()
            If uekai = 2 Then TextBox6.Focus()
        End If
        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If
        If e.KeyCode = Keys.Left Then
            If uekai = 3 Then TextBox5.Focus()
            If uekai = 2 Then TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The left integer box's keys mirror TextBox3's, except that divide acts on the left side and
    ''' multiply goes to TextBox3 whatever the right side's mode.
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
        If e.KeyCode = Keys.Multiply Then
            TextBox3.Focus()
        End If
        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If
        If e.KeyCode = Keys.Right Then
            If uekaib = 3 Then TextBox3.Focus()
            If uekaib = 2 Then TextBox8.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Keys in the left denominator box: besides the shared keys, Add alternates between a plus
    ''' sign and no sign, and Subtract sets minus. Up or multiply moves to the numerator. A signed
    ''' fraction moves the boxes from 595 to 638 to make room for the sign label.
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
        If e.KeyCode = Keys.Multiply Then
            TextBox7.Focus()
        End If
        If e.KeyCode = Keys.Add Then
            uekai = 2
            If kotafugokai Then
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
            If uekaib = 3 Then TextBox3.Focus()
            If uekaib = 2 Then TextBox8.Focus()
        End If
        If e.KeyCode = Keys.Delete Then
            jyukon()
        End If
    End Sub

    ''' <summary>
    ''' The right denominator box's keys match TextBox6's, using the right-side fields and the
    ''' positions 802 and 845.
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
        If e.KeyCode = Keys.Multiply Then
            TextBox9.Focus()
        End If
        If e.KeyCode = Keys.Add Then
            uekaib = 2
            If kotafugokaib Then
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
            If uekai = 3 Then TextBox5.Focus()
            If uekai = 2 Then TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The left numerator box's keys match TextBox6's, with Down or multiply moving to the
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
        If e.KeyCode = Keys.Multiply Then
            TextBox6.Focus()
        End If
        If e.KeyCode = Keys.Add Then
            uekai = 2
            If kotafugokai Then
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
            If uekaib = 3 Then TextBox3.Focus()
            If uekaib = 2 Then TextBox8.Focus()
        End If
    End Sub

    ''' <summary>
    ''' The right numerator box's keys match TextBox7's, applied to the right side.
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
        If e.KeyCode = Keys.Multiply Then
            TextBox8.Focus()
        End If
        If e.KeyCode = Keys.Add Then
            uekaib = 2
            If kotafugokaib Then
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
            If uekai = 3 Then TextBox5.Focus()
            If uekai = 2 Then TextBox6.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Cycles the sign of the fraction on the side gamen names through none, minus and plus (1, 2,
    ''' 3, then back to 1). It sets the multiplier used in grading and moves the boxes to leave room
    ''' for the sign: unsigned at 595 or 802, signed at 638 or 845.
    ''' </summary>
    Sub kotafugoatai()
        If gamen Then
            fukai += 1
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
            fukaib += 1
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
    ''' Switches the side gamen names between fraction (2) and integer (3): adding 1 and wrapping 4
    ''' to 2 turns 3 into 2 and 2 into 3. The matching controls are brought to the front, and
    ''' Button4 is shown only for fractions.
    ''' </summary>
    Sub bunseikirikae()
        If gamen Then
            uekai += 1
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
            uekaib += 1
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
    ''' The integer boxes also accept a minus sign and a decimal point. kurikaito rejects any text
    ''' that still does not parse as a number.
    ''' </summary>
    Private Sub TextBox3_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox3.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back AndAlso e.KeyChar <> "-" AndAlso e.KeyChar <> "." Then
            ' 0～9と、バックスペース、「-」、「.」以外の時は、イベントをキャンセルする
            e.Handled = True
        End If
    End Sub
    Private Sub TextBox5_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox5.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back AndAlso e.KeyChar <> "-" AndAlso e.KeyChar <> "." Then
            ' 0～9と、バックスペース、「-」、「.」以外の時は、イベントをキャンセルする
            e.Handled = True
        End If
    End Sub

    ''' <summary>
    ''' Closing this form also closes these other forms.
    ''' </summary>
    Private Sub Form61_Closed(sender As Object, e As EventArgs) Handles MyBase.Closed
        Form62.Close()
        Form63.Close()
        Form64.Close()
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
    ''' Double-clicking the answer panel shows keyboard help for the mode, box and sign switches.
    ''' </summary>
    Private Sub PictureBox3_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles PictureBox3.MouseDoubleClick
        MessageBox.Show("カーソルがTextBox内にあるとき" & vbLf & vbLf & _
"　分数と整数の切替えは，「/」でも切替えができます。" & vbLf & vbLf & _
"　分数の分子と分母の入力の切替えは，「＊」でも切替えができます。" & vbLf & vbLf & _
"　分数の符号の切替えは，「+-」でもできます。", _
        "入力説明", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>
    ''' Enter on Button1 grades only while the problem is still open.
    ''' </summary>
    Private Sub Button1_KeyDown(sender As Object, e As KeyEventArgs) Handles Button1.KeyDown
        If e.KeyCode = Keys.Enter And han = True Then
            kurikaito()
        End If
    End Sub

    ''' <summary>
    ''' Draws one term onto mgbb: a signed integer or fraction coefficient followed by the string
    ''' moji. It copies mgbb onto bunvas at (xx, yy) and returns the x position just after the term,
    ''' measured within mgbb. fu = 0 draws no sign, fu = 1 a minus only when negative, and other
    ''' values always draw a sign; moji of "0" means no variable. Example: buna −3, bunb 4, fu 1 and
    ''' moji x give a minus, then 3 over 4 with a bar from 40 to 78, then x at 74, and return 114.
    ''' </summary>
    Function bun(ByVal xx As Integer, ByVal yy As Integer, ByVal buna As Integer, ByVal bunb As Integer, ByVal fu As Integer, ByVal moji As String) As Integer '###傷分数表示
        Dim gonzon As Integer
        Dim bunsen As Integer
        Dim ji1 As Integer
        Dim ji2 As Integer
        Dim nagasa As Integer
        Dim fugou As Integer
        gb.FillRectangle(Brushes.White, 0, 0, 1000, 100)
        Dim suba As String = Math.Abs(buna).ToString
        Dim subb As String = Math.Abs(bunb).ToString
        ' The sign comes from the product of numerator and denominator, and only their absolute
        ' values are drawn.
        If buna * bunb > 0 Then fugou = 1 Else fugou = -1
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

        ' A denominator of ±1 draws a plain integer, and a coefficient of 1 is hidden when a
        ' variable follows, so 1x prints as x.
        If Math.Abs(bunb) = 1 Then
            If suba = 1 Then
                If moji = "0" Then
                    gb.DrawString(suba, fnt, Brushes.Black, gonzon, 23)
                    ji1 = suba.Length * 30
                    bunsen = gonzon + ji1
                Else
                    bunsen = gonzon
                End If
            Else
                gb.DrawString(suba, fnt, Brushes.Black, gonzon, 23)
                ji1 = suba.Length * 30
                bunsen = gonzon + ji1
            End If
        Else
            ' nagasa centres the shorter of numerator and denominator by half of 30 pixels per
            ' digit of difference.
            nagasa = Math.Abs(subb.Length - suba.Length) * 30 / 2
            If suba.Length <= subb.Length Then
                gb.DrawString(subb, fnt, Brushes.Black, 3 + gonzon, 45)
                gb.DrawString(suba, fnt, Brushes.Black, 3 + nagasa + gonzon, 0)
                ji2 = subb.Length * 30 + 13
            Else
                gb.DrawString(subb, fnt, Brushes.Black, 3 + gonzon + nagasa, 45)
                gb.DrawString(suba, fnt, Brushes.Black, 3 + gonzon, 0)
                ji2 = suba.Length * 30 + 13
            End If
            gb.DrawLine(bunpen, 5 + gonzon, 50, gonzon + ji2, 50)
            bunsen = gonzon + ji2 - 4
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
    ''' Leaving a left box marks the left side as current and colours Button5 aquamarine; leaving a
    ''' right box marks the right side and colours it pale green. Clicking Button4 or Button5 takes
    ''' focus from the box, so they act on the side that was last being edited.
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
