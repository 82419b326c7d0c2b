Imports System.Reflection

''' <summary>
''' Drives the program's forms as a user would: answers the modal dialogs that a click opens, clicks
''' controls that have no PerformClick, and measures ink on a drawn page.
''' </summary>
Public Module Gamen
    ''' <summary>
    ''' Runs dousa while a timer answers each modal dialog it opens: a message box with kotae, any
    ''' other dialog (print, page setup) with its OK button. Returns the message boxes' texts.
    ''' </summary>
    Public Function Kotaeru(ByVal kotae As DialogResult, ByVal dousa As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim t As New Timer With {.Interval = 200}
        AddHandler t.Tick, Sub()
                               For Each f As Form In Application.OpenForms
                                   If Not f.Modal Then Continue For
                                   If f.GetType().Name = "MessageBoxForm" Then
                                       texts.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                       f.DialogResult = kotae
                                   Else
                                       CType(f.AcceptButton, Button).PerformClick()
                                   End If
                                   Exit For
                               Next
                           End Sub
        t.Start()
        Try
            dousa()
        Finally
            t.Stop()
        End Try
        Return texts
    End Function

    ''' <summary>
    ''' Clicks a control through its protected OnClick, as a mouse click does.
    ''' </summary>
    Public Sub Kurikku(ByVal c As Control)
        GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c, {EventArgs.Empty})
    End Sub

    ''' <summary>
    ''' Types one character into a text box; returns whether the box took it.
    ''' </summary>
    Public Function Utsu(ByVal t As TextBox, ByVal c As Char) As Boolean
        Dim e As New KeyPressEventArgs(c)
        GetType(Control).GetMethod("OnKeyPress", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(t, {e})
        Return Not e.Handled
    End Function

    ''' <summary>
    ''' Counts the pixels in r of the image that are not white.
    ''' </summary>
    Public Function Sumi(ByVal img As Image, ByVal r As Rectangle) As Integer
        Dim bmp As Bitmap = CType(img, Bitmap)
        Dim n As Integer
        For x = r.Left To r.Right - 1
            For y = r.Top To r.Bottom - 1
                Dim c As Color = bmp.GetPixel(x, y)
                If c.A > 0 AndAlso (c.R < 200 OrElse c.G < 200 OrElse c.B < 200) Then n += 1
            Next
        Next
        Return n
    End Function
End Module
