<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form31
    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base Dispose run even if disposing the components throws, so
        ' the form's own resources are still released.
        Try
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
    ''' WithEvents lets event handlers bind to these controls through Handles clauses, and re-binds
    ''' them whenever a field is assigned a new control.
    ''' </summary>
    Friend WithEvents Button13 As Button
    Friend WithEvents TextBox8 As TextBox
    Friend WithEvents TextBox7 As TextBox
    Friend WithEvents TextBox6 As TextBox
    Friend WithEvents TextBox5 As TextBox
    Friend WithEvents TextBox4 As TextBox
    Friend WithEvents TextBox3 As TextBox
    Friend WithEvents Button24 As Button
    Friend WithEvents Button21 As Button
    Friend WithEvents Button20 As Button
    Friend WithEvents Button11 As Button
    Friend WithEvents Button9 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents Button7 As Button
    Friend WithEvents Button6 As Button
    Friend WithEvents Button5 As Button
    Friend WithEvents Button4 As Button
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents Button12 As Button
    Friend WithEvents RadioButton6 As RadioButton
    Friend WithEvents RadioButton5 As RadioButton
    Friend WithEvents Button3 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button10 As Button
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents RadioButton4 As RadioButton
    Friend WithEvents RadioButton3 As RadioButton
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents TextBox2 As TextBox
    Friend WithEvents RadioButton39 As RadioButton
    Friend WithEvents RadioButton40 As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents RadioButton2 As RadioButton
    Friend WithEvents RadioButton1 As RadioButton
    Friend WithEvents PictureBox1 As PictureBox
    Friend WithEvents Button1 As Button
    Friend WithEvents Button14 As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label

    ''' <summary>
    ''' Field initializers run before the constructor body, so every bitmap and its Graphics exist
    ''' before InitializeComponent is called. The canvas is 1300 wide, matching img, and 1935 tall.
    ''' </summary>
    Public canvas As New Bitmap(1300, 1935)
    ''' <summary>
    ''' gc draws straight into canvas, so anything drawn through gc changes the bitmap that other
    ''' code reads from the public canvas field.
    ''' </summary>
    Public gc As Graphics = Graphics.FromImage(canvas)
    ''' <summary>
    ''' Each 600x610 bitmap below is paired with its own Graphics, created from it here. Drawing on
    ''' one buffer leaves the others untouched.
    ''' </summary>
    Public pic As New Bitmap(600, 610)
    Dim pg As Graphics = Graphics.FromImage(pic)
    Public g4can1 As New Bitmap(600, 610)
    Dim g4c1 As Graphics = Graphics.FromImage(g4can1)
    Public g4can2 As New Bitmap(600, 610)
    Dim g4c2 As Graphics = Graphics.FromImage(g4can2)
    Public g4can3 As New Bitmap(600, 610)
    Dim g4c3 As Graphics = Graphics.FromImage(g4can3)
    Public g4kan1 As New Bitmap(600, 610)
    Dim g4k1 As Graphics = Graphics.FromImage(g4kan1)
    Public g4kan2 As New Bitmap(600, 610)
    Dim g4k2 As Graphics = Graphics.FromImage(g4kan2)
    Public g4kan3 As New Bitmap(600, 610)
    Dim g4k3 As Graphics = Graphics.FromImage(g4kan3)

    ''' <summary>
    ''' img shares canvas's 1300 width and the 610 height of the smaller buffers.
    ''' </summary>
    Dim img As New Bitmap(1300, 610)
    Dim g As Graphics = Graphics.FromImage(img)
    Dim img2 As New Bitmap(600, 610)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    Dim img22 As New Bitmap(600, 610)
    Dim g22 As Graphics = Graphics.FromImage(img22)
    ''' <summary>
    ''' img3 is a separate 1090x140 strip, the only buffer with this size.
    ''' </summary>
    Dim img3 As New Bitmap(1090, 140)
    Dim g3 As Graphics = Graphics.FromImage(img3)
    ''' <summary>
    ''' The bitmap is public, but its Graphics g4 stays private to this form.
    ''' </summary>
    Public img4 As New Bitmap(600, 610)
    Dim g4 As Graphics = Graphics.FromImage(img4)

    Dim fntcm As New Font("Times New Roman", 23)
    Dim fnts As New Font("ＭＳ Ｐ明朝", 16)
    Dim fnt As New Font("ＭＳ 明朝", 20)
    Dim fntn As New Font("ＭＳ 明朝", 20, FontStyle.Bold)
    Dim fnti As New Font("ＭＳ 明朝", 20, FontStyle.Italic)
    Dim fntc As New Font("Times New Roman", 26)
    Dim fntcc As New Font("Times New Roman", 22, (FontStyle.Italic))
    Dim fntg As New Font("ＭＳ 明朝", 16)
    Dim fntgi As New Font("ＭＳ 明朝", 16, FontStyle.Italic)
    Dim fntge As New Font("Times New Roman", 16, FontStyle.Italic)
    Dim fnt1 As New Font("ＭＳ Ｐゴシック", 20)
    Dim fntt As New Font("ＭＳ Ｐゴシック", 12)
    Dim fnte As New Font("Times New Roman", 32, FontStyle.Italic)
    ''' <summary>
    ''' The pen names give the colour and width; for example, pen3b is black and 3 pixels wide. hpen
    ''' and npen start identical but are separate objects, so changing the colour or width of one
    ''' does not affect the other.
    ''' </summary>
    Dim pen1b As New Pen(Color.Black, 1)
    Dim pen2b As New Pen(Color.Black, 2)
    Dim pen3b As New Pen(Color.Black, 3)
    Dim pen4b As New Pen(Color.Black, 4)
    Dim hpen As New Pen(Color.Black, 1)
    Dim npen As New Pen(Color.Black, 1)
    Dim pen1r As New Pen(Color.Red, 1)
    ''' <summary>
    ''' A single Random per form gives one continuing sequence, rather than repeated values from new
    ''' instances created close together.
    ''' </summary>
    Dim rnd As New Random
    ''' <summary>
    ''' A VB array declared with (100) has indices 0 to 100, so it holds 101 elements. The (20)
    ''' arrays below hold 21.
    ''' </summary>
    Public moniti(100) As Integer
    Public monkotas(100) As String
    Public mondai(100) As String
    Public monstkota(100) As String
    Public monnum As Integer
    Public mkota(20) As String
    Public monst(20) As String
    Public stkota(100) As String
    Public itist(20) As Integer
    Public miti(20) As Integer

    ''' <summary>
    ''' Counts Shift_JIS bytes, so a full-width character counts 2 and ASCII 1, as Form11's LenB.
    ''' </summary>
    Public Shared Function LenB(ByVal stTarget As String) As Integer
        ' Shift_JIS uses two bytes for most Japanese characters and one byte for ASCII and
        ' half-width katakana. For example, "あa" counts as 2+1=3 and an empty string counts as 0.
        ' A Nothing argument makes GetByteCount throw ArgumentNullException.
        Return System.Text.Encoding.GetEncoding("Shift_JIS").GetByteCount(stTarget)
    End Function

    ''' <summary>
    ''' InitializeComponent runs after all the field initializers above.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub
End Class
