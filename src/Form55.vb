''' <summary>
''' Form51's example page: eleven tiles, tile N makes Form51's set N.
''' </summary>
Public Class Form55
    Inherits ReiBase

    Public Sub New()
        MyBase.New(11)
    End Sub

    Protected Overrides Sub Tsukuru(ByVal n As Integer)
        Form51.Close()
        Form51.Show()
        CallByName(Form51, "Mon" & n.ToString, CallType.Method)
    End Sub
End Class
