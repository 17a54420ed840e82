' Windows Forms window whose controls are declared here as WithEvents fields and built when the
' constructor runs InitializeComponent. It also holds public integer, string and boolean fields,
' plus private bitmaps, Graphics objects, fonts and pens used for drawing. Construction first runs
' the field initializers, which create the bitmaps and their Graphics, and then creates the
' controls. Dispose releases the designer's component container before handing off to the base
' form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form31
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally makes sure the base form is disposed even if releasing the container throws.
        Try
            ' When disposing is False the call comes from finalization, so managed components are
            ' left alone and only the base cleanup runs; components is also Nothing when the
            ' designer added no non-visual components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets handlers in this class attach through Handles clauses; each field stays
    ''' Nothing until InitializeComponent assigns it.
    ''' </summary>
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Button7 As Button
    Friend WithEvents Label23 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents PictureBox4 As PictureBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents CheckBox1 As CheckBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents PictureBox3 As PictureBox
    Friend WithEvents Button2 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents PictureBox2 As PictureBox
    Friend WithEvents Button5 As Button
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents Button4 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button1 As Button
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents TextBox15 As TextBox
    Friend WithEvents PictureBox6 As PictureBox
    Friend WithEvents Label28 As Label
    Friend WithEvents TextBox19 As TextBox
    Friend WithEvents TextBox18 As TextBox
    Friend WithEvents TextBox16 As TextBox
    Friend WithEvents TextBox17 As TextBox
    Friend WithEvents Label37 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Button8 As Button
    Friend WithEvents TextBox10 As TextBox
    Friend WithEvents Label29 As Label
    Friend WithEvents Button9 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents Button12 As Button

    ''' <summary>
    ''' Public, so any code holding this form instance can read and set these values directly;
    ''' integers start at 0, strings at Nothing and booleans at False.
    ''' </summary>
    Public fa1, fa2, fa2u, fa2s, ba1, ba1u, ba1s, ba2, ba2u, ba2s, da1, da2, da2u, da2s, monsu, monsux, monsuy As Integer
    Public uekai, uekaib, uekaic, yaku, moncase As Integer
    Public sdis1, sdis2, sdis3, sdis4 As Integer
    Public kotafugo, kotafugo2, fugo, fugof, fugob, f1, f2u, f2s, b1, b2, d1, d2, kotanaka As String
    Public kota1st, kota2st As String
    Public fugofa, fugoba As Integer
    Public kota1, kota2, kota3, kota4, kota5, kotafu, kotafugoa, kotafugob As Integer
    Public fukaib, fukai As Integer
    ''' <summary>
    ''' The size is read from Form32's PictureBox1 once, when this form is constructed, so resizing
    ''' that box later does not change this bitmap.
    ''' </summary>
    Public canvasall As Bitmap = New Bitmap(Form32.PictureBox1.Width, Form32.PictureBox1.Height)
    Public kirokuhyouji, han, hanc, rootkai As Boolean
    Public sspeed As Integer
    Public kaitohan, kaisetu, kotafugokai, kotafugokaib As Boolean
    ''' <summary>
    ''' Each Graphics below is bound to the bitmap created just before it, so drawing through ggb
    ''' lands in bunvas, g in mgaa and gb in mgbb; these are 500 by 160 pixels, except mgbb at 400
    ''' by 160.
    ''' </summary>
    Dim bunvas As Bitmap = New Bitmap(500, 160)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)
    Dim mgaa As Bitmap = New Bitmap(500, 160)
    Dim g As Graphics = Graphics.FromImage(mgaa)
    Dim mgbb As Bitmap = New Bitmap(400, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)
    Dim p5 As Boolean
    Dim pdis, ppho As Integer
    ''' <summary>
    ''' Sizes are in points: 40 for the two large fonts and 20 for fntsisu.
    ''' </summary>
    Dim fnt As New Font("ＭＳ Ｐゴシック", 40)
    Dim fnmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    Dim fntsisu As New Font("ＭＳ Ｐゴシック", 20, FontStyle.Bold)
    Dim rutopen As New Pen(Color.Black, 4)
    Dim bunpen As New Pen(Color.Black, 4)
    Dim gamen, gamenhan As Boolean

    ''' <summary>
    ''' The field initializers above run before this body, so the bitmaps, Graphics, fonts and pens
    ''' already exist when the controls are created.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
