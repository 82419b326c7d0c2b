''' <summary>
''' Form61's example page: ten tiles, tile N makes Form61's set N.
''' </summary>
Public Class Form65
    Inherits ReiBase

    Public Sub New()
        MyBase.New(10)
    End Sub

    Protected Overrides Sub Tsukuru(ByVal n As Integer)
        Form61.Close()
        Form61.Show()
        CallByName(Form61, "Mon" & n.ToString, CallType.Method)
    End Sub
End Class
