' Declares the designer half of a Windows Forms window: its buttons, radio buttons, group boxes,
' text boxes, labels and picture box, plus the drawing surfaces and state that the form's other
' code uses. Each bitmap is paired with a Graphics created from it, so drawing through that
' Graphics changes the bitmap. Fonts, pens and one Random are built once per form. Shared arrays
' and a counter hold problem data across calls. Disposal releases the designer's component
' container and then the base form.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class Form71
    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses. The fields
    ''' stay Nothing until InitializeComponent, which New calls, assigns them.
    ''' </summary>
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents Button6 As System.Windows.Forms.Button
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents RadioButton6 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton5 As System.Windows.Forms.RadioButton
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton4 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton3 As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents TextBox2 As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton39 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton40 As System.Windows.Forms.RadioButton
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton2 As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton1 As System.Windows.Forms.RadioButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Button15 As System.Windows.Forms.Button
    Friend WithEvents Button16 As System.Windows.Forms.Button

    ''' <summary>
    ''' Each Graphics is built from the bitmap declared just before it. Field initializers run in
    ''' textual order, so moving a Graphics above its bitmap would pass Nothing to FromImage. The
    ''' canvas is 1300 by 1935, taller than every other surface here.
    ''' </summary>
    Public canvas As Bitmap = New Bitmap(1300, 1935)
    Public gc As Graphics = Graphics.FromImage(canvas)
    ''' <summary>
    ''' These seven 600 by 610 surfaces share one size. The bitmaps are Public so other forms can
    ''' read them, while most of their Graphics stay private to this class.
    ''' </summary>
    Public pic As Bitmap = New Bitmap(600, 610)
    Dim pg As Graphics = Graphics.FromImage(pic)
    Public g4can1 As Bitmap = New Bitmap(600, 610)
    Dim g4c1 As Graphics = Graphics.FromImage(g4can1)
    Public g4can2 As Bitmap = New Bitmap(600, 610)
    Dim g4c2 As Graphics = Graphics.FromImage(g4can2)
    Public g4can3 As Bitmap = New Bitmap(600, 610)
    Dim g4c3 As Graphics = Graphics.FromImage(g4can3)
    Public g4kan1 As Bitmap = New Bitmap(600, 610)
    Dim g4k1 As Graphics = Graphics.FromImage(g4kan1)
    Public g4kan2 As Bitmap = New Bitmap(600, 610)
    Dim g4k2 As Graphics = Graphics.FromImage(g4kan2)
    Public g4kan3 As Bitmap = New Bitmap(600, 610)
    Dim g4k3 As Graphics = Graphics.FromImage(g4kan3)

    ''' <summary>
    ''' img has the same 1300 width as canvas. img3 is a 1090 by 140 strip.
    ''' </summary>
    Dim img As Bitmap = New Bitmap(1300, 610)
    Dim g As Graphics = Graphics.FromImage(img)
    Dim img2 As Bitmap = New Bitmap(600, 610)
    Dim g2 As Graphics = Graphics.FromImage(img2)
    Dim img22 As Bitmap = New Bitmap(600, 610)
    Dim g22 As Graphics = Graphics.FromImage(img22)
    Dim img3 As Bitmap = New Bitmap(1090, 140)
    Dim g3 As Graphics = Graphics.FromImage(img3)
    Public img4 As Bitmap = New Bitmap(600, 610)
    Dim g4 As Graphics = Graphics.FromImage(img4)
    Dim fntcm As Font = New Font("Times New Roman", 23)
    Dim fnts As Font = New Font("ＭＳ Ｐ明朝", 16)
    Dim fnt As Font = New Font("ＭＳ 明朝", 20)
    Dim fntn As Font = New Font("ＭＳ 明朝", 20, FontStyle.Bold)
    Dim fnti As Font = New Font("ＭＳ 明朝", 20, FontStyle.Italic)
    Dim fntc As Font = New Font("Times New Roman", 26)
    Dim fntcc As Font = New Font("Times New Roman", 22, FontStyle.Italic)
    Dim fntg As Font = New Font("ＭＳ 明朝", 16)
    Dim fntgi As Font = New Font("ＭＳ 明朝", 16, FontStyle.Italic)
    Dim fntge As Font = New Font("Times New Roman", 16, FontStyle.Italic)
    Dim fnt1 As Font = New Font("ＭＳ Ｐゴシック", 20)
    Dim fntt As Font = New Font("ＭＳ Ｐゴシック", 12)
    Dim fnte As Font = New Font("Times New Roman", 32, FontStyle.Italic)
    ''' <summary>
    ''' hpen and npen start out identical but are separate objects, so changing one pen's properties
    ''' leaves the other unchanged.
    ''' </summary>
    Dim pen1b As Pen = New Pen(Color.Black, 1)
    Dim pen2b As Pen = New Pen(Color.Black, 2)
    Dim pen3b As Pen = New Pen(Color.Black, 3)
    Dim pen4b As Pen = New Pen(Color.Black, 4)
    Dim hpen As Pen = New Pen(Color.Black, 1)
    Dim npen As Pen = New Pen(Color.Black, 1)
    Dim pen1r As Pen = New Pen(Color.Red, 1)
    ''' <summary>
    ''' A single Random is reused for the form's lifetime instead of being created per call.
    ''' </summary>
    Dim rnd As System.Random = New Random()
    ''' <summary>
    ''' A VB array bound is the upper index, so each 100-bound array holds 101 slots, 0 to 100. The
    ''' 20-bound arrays hold 21 slots.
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
    ''' Field initializers run before this body, so all bitmaps, fonts and pens exist before
    ''' InitializeComponent creates the controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base form dispose even if disposing the component container
        ' throws.
        Try
            ' A disposing value of False means managed objects must not be touched, so the
            ' container is skipped. The container can also be Nothing when the designer added no
            ' components.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
