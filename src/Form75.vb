''' <summary>
''' Form71's example page: twelve tiles, tile N makes Form71's set N.
''' </summary>
Public Class Form75
    Inherits ReiBase

    Public Sub New()
        MyBase.New(12)
    End Sub

    Protected Overrides Sub Tsukuru(ByVal n As Integer)
        Form71.Close()
        Form71.Show()
        CallByName(Form71, "Mon" & n.ToString, CallType.Method)
    End Sub
End Class
