' Partial form class that declares the form's controls, a large set of public Integer, String and
' Boolean fields that other code can read and set, and private off-screen bitmaps, each paired
' with its own Graphics, plus fonts and pens for drawing. The constructor builds the controls
' through InitializeComponent. Dispose releases the component container before the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form71
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that any Handles clause keeps working for whatever control
    ''' InitializeComponent assigns here.
    ''' </summary>
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox9 As TextBox
    Friend WithEvents Label20 As Label
    Friend WithEvents PictureBox5 As PictureBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label35 As Label
    Friend WithEvents Label36 As Label
    Friend WithEvents Label37 As Label
    Friend WithEvents Button12 As Button

    ''' <summary>
    ''' Public fields start at 0, Nothing or False until some code assigns them.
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
    Public monsu As Integer
    Public monsux As Integer
    Public monsuy As Integer

    Public uekai As Integer
    Public uekaib As Integer
    Public uekaic As Integer

    Public yaku As Integer
    Public moncase As Integer
    ''' <summary>
    ''' In VB.NET the single As clause makes all four of these Integer.
    ''' </summary>
    Public sdis1, sdis2, sdis3, sdis4 As Integer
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
    Public kotanaka As String
    Public kota1st As String
    Public kota2st As String
    Public fugofa As Integer
    Public fugoba As Integer
    Public kota1 As Integer
    Public kota2 As Integer
    Public kota3 As Integer
    Public kota4 As Integer
    Public kota5 As Integer
    Public kotafu As Integer
    Public kotafugoa As Integer
    Public kotafugob As Integer

    Public fukaib As Integer
    Public fukai As Integer
    ''' <summary>
    ''' Form72's picture box size is read once, when this form is constructed, so later resizing of
    ''' that box does not change this bitmap.
    ''' </summary>
    Public canvasall As New Bitmap(Form72.PictureBox1.Width, Form72.PictureBox1.Height)
    Public kirokuhyouji As Boolean

    Public han As Boolean '解答の非表示、表示への変換処理の時、判定
    Public hanc As Boolean '解答の非表示、表示への変換処理の時、一定時間後にスタートするタイマーの稼働スイッチ
    Public rootkai As Boolean
    Public sspeed As Integer
    Public kaitohan As Boolean
    Public kaisetu As Boolean
    Public kotafugokai As Boolean
    Public kotafugokaib As Boolean
    ''' <summary>
    ''' Field initializers run in declaration order, so each bitmap must stay above the Graphics
    ''' made from it; otherwise Graphics.FromImage would receive Nothing.
    ''' </summary>
    Dim bunvas As New Bitmap(500, 160)
    Dim ggb As Graphics = Graphics.FromImage(bunvas)
    Dim mgaa As New Bitmap(500, 160)
    Dim g As Graphics = Graphics.FromImage(mgaa)
    Dim mgbb As New Bitmap(400, 160)
    Dim gb As Graphics = Graphics.FromImage(mgbb)
    Dim p5 As Boolean
    Dim pdis As Integer
    Dim ppho As Integer
    Dim fnt As New Font("ＭＳ Ｐゴシック", 40)
    Dim fnmoji As New Font("Times New Roman", 40, FontStyle.Bold Or FontStyle.Italic)
    Dim fntsisu As New Font("ＭＳ Ｐゴシック", 20, FontStyle.Bold)
    Dim rutopen As New Pen(Color.Black, 4)
    Dim bunpen As New Pen(Color.Black, 4)
    Dim gamen As Boolean
    Dim gamenhan As Boolean

    ''' <summary>
    ''' Field initializers run before InitializeComponent, so the bitmaps, fonts and pens already
    ''' exist when the controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block ensures that the base Dispose runs even if disposing the components
        ' throws.
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
