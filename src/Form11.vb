' Holds the drawing state for a Windows Forms form: bitmaps, each paired with a Graphics object
' created from it, along with fonts, pens, a random source and arrays of integers and strings.
' Every Graphics object is created from its bitmap while the fields are initialised, so drawing
' through it changes that bitmap. The bitmaps and arrays are public, while the Graphics objects
' other than gc are private.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form11
    ''' <summary>
    ''' Field initialisers run in declaration order, so each bitmap must stay above the Graphics
    ''' made from it. If the order were swapped, FromImage would receive Nothing and throw.
    ''' </summary>
    Public canvas As Bitmap = New Bitmap(1300, 1935)
    Public gc As Graphics = Graphics.FromImage(canvas)
    Public pic As Bitmap = New Bitmap(600, 610)
    Private pg As Graphics = Graphics.FromImage(pic)
    ''' <summary>
    ''' Six bitmaps of the same 600 by 610 size, each drawn through its own private Graphics object,
    ''' so painting one never touches another.
    ''' </summary>
    Public g4can1 As Bitmap = New Bitmap(600, 610)
    Private g4c1 As Graphics = Graphics.FromImage(g4can1)
    Public g4can2 As Bitmap = New Bitmap(600, 610)
    Private g4c2 As Graphics = Graphics.FromImage(g4can2)
    Public g4can3 As Bitmap = New Bitmap(600, 610)
    Private g4c3 As Graphics = Graphics.FromImage(g4can3)
    Public g4kan1 As Bitmap = New Bitmap(600, 610)
    Private g4k1 As Graphics = Graphics.FromImage(g4kan1)
    Public g4kan2 As Bitmap = New Bitmap(600, 610)
    Private g4k2 As Graphics = Graphics.FromImage(g4kan2)
    Public g4kan3 As Bitmap = New Bitmap(600, 610)
    Private g4k3 As Graphics = Graphics.FromImage(g4kan3)

    ''' <summary>
    ''' img is as wide as canvas (1300) and as tall as the 600 by 610 surfaces.
    ''' </summary>
    Private img As Bitmap = New Bitmap(1300, 610)
    Private g As Graphics = Graphics.FromImage(img)
    Private img2 As Bitmap = New Bitmap(600, 610)
    Private g2 As Graphics = Graphics.FromImage(img2)
    Private img22 As Bitmap = New Bitmap(600, 610)
    Private g22 As Graphics = Graphics.FromImage(img22)
    ''' <summary>
    ''' img3 is the only short, wide strip at 1090 by 140 pixels.
    ''' </summary>
    Private img3 As Bitmap = New Bitmap(1090, 140)
    Private g3 As Graphics = Graphics.FromImage(img3)
    Public img4 As Bitmap = New Bitmap(600, 610)
    Private g4 As Graphics = Graphics.FromImage(img4)

    ''' <summary>
    ''' Sizes are in points. If a named family is not installed, the Font constructor substitutes a
    ''' default family rather than failing.
    ''' </summary>
    Private fntcm As Font = New Font("Times New Roman", 23)
    Private fnts As Font = New Font("ＭＳ Ｐ明朝", 16)
    Private fnt As Font = New Font("ＭＳ 明朝", 20)
    Private fntn As Font = New Font("ＭＳ 明朝", 20, FontStyle.Bold)
    Private fnti As Font = New Font("ＭＳ 明朝", 20, FontStyle.Italic)
    Private fntc As Font = New Font("Times New Roman", 26)
    Private fntcc As Font = New Font("Times New Roman", 22, FontStyle.Italic)
    Private fntg As Font = New Font("ＭＳ 明朝", 16)
    Private fntgi As Font = New Font("ＭＳ 明朝", 16, FontStyle.Italic)
    Private fntge As Font = New Font("Times New Roman", 16, FontStyle.Italic)
    Private fnt1 As Font = New Font("ＭＳ Ｐゴシック", 20)
    Private fntt As Font = New Font("ＭＳ Ｐゴシック", 12)
    Private fnte As Font = New Font("Times New Roman", 32, FontStyle.Italic)

    Private pen1b As Pen = New Pen(Color.Black, 1.0F)
    Private pen2b As Pen = New Pen(Color.Black, 2.0F)
    Private pen3b As Pen = New Pen(Color.Black, 3.0F)
    Private pen4b As Pen = New Pen(Color.Black, 4.0F)
    ''' <summary>
    ''' hpen and npen start out identical to pen1b, but they are separate objects, so changing the
    ''' width or colour of one leaves the others alone.
    ''' </summary>
    Private hpen As Pen = New Pen(Color.Black, 1.0F)
    Private npen As Pen = New Pen(Color.Black, 1.0F)
    Private pen1r As Pen = New Pen(Color.Red, 1.0F)
    ''' <summary>
    ''' Created once per form with a time-based seed, so results differ between runs.
    ''' </summary>
    Private rnd As Random = New Random()

    ''' <summary>
    ''' A VB array bound is the upper index, so moniti(100) holds 101 elements (0 to 100) and
    ''' itist(20) holds 21. Integers start at 0 and string elements start as Nothing.
    ''' </summary>
    Public moniti(100), monnum, itist(20), miti(20) As Integer
    Public monkotas(100), mondai(100), monstkota(100), mkota(20), monst(20), stkota(100) As String

    ''' <summary>
    ''' All field initialisers above have already run when InitializeComponent is called, so the
    ''' bitmaps and fonts exist before the controls are built.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure the base Dispose still runs if releasing the components
        ' throws.
        Try
            ' The components container is released only on an explicit dispose, not during
            ' finalisation.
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
    ''' WithEvents lets event handlers be attached to these controls through Handles clauses.
    ''' </summary>
    Friend WithEvents Button1 As Button
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents RadioButton39 As RadioButton
    Friend WithEvents RadioButton40 As RadioButton
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Button10 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents RadioButton5 As RadioButton
    Friend WithEvents RadioButton6 As RadioButton
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Button4 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents Button20 As Button
    Friend WithEvents Button21 As Button
    Friend WithEvents Button24 As Button
    Friend WithEvents Button12 As Button
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents Button13 As Button
    Friend WithEvents Button14 As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
End Class
