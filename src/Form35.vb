''' <summary>
''' Form31's example page: ten tiles, tile N makes Form31's set N.
''' </summary>
Public Class Form35
    Inherits ReiBase

    Public Sub New()
        MyBase.New(10)
    End Sub

    Protected Overrides Sub Tsukuru(ByVal n As Integer)
        Form31.Close()
        Form31.Show()
        CallByName(Form31, "Mon" & n.ToString, CallType.Method)
    End Sub
End Class
