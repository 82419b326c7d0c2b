''' <summary>
''' The mixed quiz: six slots, each naming a quiz form and a problem 1 to 10 of its current set.
''' 印刷 copies them into the public arrays that Form94 reads and opens Form94.
''' </summary>
Public Class Form91
    ''' <summary>
    ''' Bound 120, as Form94's. Slot i fills index i; monstkota0, 1 and 2 hold its three working lines.
    ''' </summary>
    Public moniti(120) As Integer
    Public monkotas(120), mondai(120), monstkota0(120), monstkota1(120), monstkota2(120) As String
    ''' <summary>
    ''' Eqnum counts the slots that are equations (moniti 3), hireinum those taken from a 比例式 set.
    ''' </summary>
    Public Eqnum, hireinum As Integer

    Private Sub Form91_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        For Each c In {ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5, ComboBox6}
            c.Items.AddRange(New Object() {"正負の数 加法・減法", "正負の数 乗法・除法", "文字式の計算", "方程式", "方程式(かっこ・小数・分数)・比例式"})
            c.SelectedIndex = 0
        Next
    End Sub

    ''' <summary>
    ''' The quiz form of a slot, in the order of the menu.
    ''' </summary>
    Private Function Mondaisyu(ByVal k As Integer) As Object
        Select Case k
            Case 0
                Return Form11
            Case 1
                Return Form31
            Case 2
                Return Form51
            Case 3
                Return Form61
            Case Else
                Return Form71
        End Select
    End Function

    ''' <summary>
    ''' Each slot's number must be 1 to 10; the first that is not is cleared and focused, and nothing
    ''' is opened.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim boxes() As TextBox = {TextBox1, TextBox2, TextBox3, TextBox4, TextBox5, TextBox6}
        Dim combos() As ComboBox = {ComboBox1, ComboBox2, ComboBox3, ComboBox4, ComboBox5, ComboBox6}
        Dim i, n As Integer
        For i = 0 To 5
            If Not Integer.TryParse(boxes(i).Text, n) Or n < 1 Or n > 10 Then
                MessageBox.Show("1～10の数字を入力して下さい。")
                boxes(i).Text = ""
                boxes(i).Focus()
                Exit Sub
            End If
        Next

        Eqnum = 0
        hireinum = 0
        For i = 1 To 6
            Dim f As Object = Mondaisyu(combos(i - 1).SelectedIndex)
            n = CInt(boxes(i - 1).Text)
            mondai(i) = f.monst(n)
            monkotas(i) = f.mkota(n)
            moniti(i) = f.miti(1)
            monstkota0(i) = f.stkota(n)
            monstkota1(i) = f.stkota(n + 10)
            monstkota2(i) = f.stkota(n + 20)
            If moniti(i) = 3 Then Eqnum += 1
            If f.monst(0) = "次の比例式を解きなさい。" Then hireinum += 1
        Next

        Form94.Close()
        Form94.Show()
    End Sub

    ''' <summary>
    ''' Typing is limited to digits and backspace.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs) Handles TextBox1.KeyPress, TextBox2.KeyPress, TextBox3.KeyPress, TextBox4.KeyPress, TextBox5.KeyPress, TextBox6.KeyPress
        If (e.KeyChar < "0"c OrElse "9"c < e.KeyChar) AndAlso e.KeyChar <> ControlChars.Back Then
            e.Handled = True
        End If
    End Sub
End Class
