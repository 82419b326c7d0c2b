''' <summary>
''' An example page of Form15's kind for a quiz form: one coloured tile per problem set, five to a
''' row, in Form15's colours. The tiles' pictures are missing art and stay blank. A click on tile N
''' makes set N through Tsukuru.
''' </summary>
Public MustInherit Class ReiBase
    Inherits System.Windows.Forms.Form

    Private Shared ReadOnly iro() As Color = {Color.Snow, Color.Yellow, Color.Ivory, Color.FromArgb(255, 192, 255), Color.Aquamarine, Color.Cyan, Color.Pink, Color.SeaShell, Color.PaleGreen, Color.Cornsilk}

    Protected Sub New(ByVal kazu As Integer)
        Dim i As Integer
        For i = 1 To kazu
            Dim pb As New PictureBox()
            pb.BackColor = iro((i - 1) Mod iro.Length)
            pb.Location = New Point(6 + 167 * ((i - 1) Mod 5), 6 + 154 * ((i - 1) \ 5))
            pb.Name = "PictureBox" & i.ToString
            pb.Size = New Size(161, 148)
            pb.SizeMode = PictureBoxSizeMode.Zoom
            pb.Tag = i
            AddHandler pb.Click, AddressOf PictureBox_Click
            Controls.Add(pb)
        Next
        ClientSize = New Size(843, 12 + 154 * ((kazu + 4) \ 5))
        Text = Me.GetType().Name
    End Sub

    Private Sub PictureBox_Click(sender As Object, e As EventArgs)
        Tsukuru(CInt(CType(sender, PictureBox).Tag))
    End Sub

    ''' <summary>
    ''' Closes and reopens the quiz form and makes its set n, as Form15's tiles do for Form11.
    ''' </summary>
    Protected MustOverride Sub Tsukuru(ByVal n As Integer)
End Class
