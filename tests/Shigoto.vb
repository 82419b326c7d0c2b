Imports _1年小テスト

''' <summary>
''' The jobs every quiz form offers, checked through that form's own controls. A quiz form's arrays
''' are read late bound, as the quiz forms share no type.
''' </summary>
Public Module Shigoto
    ''' <summary>
    ''' Each set button makes ten problems with their answers under the heading midasi and draws them
    ''' down to the tenth row.
    ''' </summary>
    Public Sub SetWoTsukuru(ByVal f As Object, ByVal e As PictureBox, ByVal midasi As String, ByVal ParamArray botan() As Button)
        For Each b In botan
            Array.Clear(f.monst, 0, 21)
            b.PerformClick()
            Assert.Equal(midasi, f.monst(0))
            For i = 1 To 10
                Assert.False(String.IsNullOrEmpty(f.monst(i)), b.Text)
                Assert.False(String.IsNullOrEmpty(f.mkota(i)), b.Text)
            Next
            Assert.True(Sumi(e.Image, New Rectangle(0, 550, 600, 50)) > 0, b.Text)
        Next
    End Sub

    ''' <summary>
    ''' 問題のみ draws the problems alone and shows 答表示, which adds the answers and goes back to
    ''' 問題+答え.
    ''' </summary>
    Public Sub MondaiNomi(ByVal e As PictureBox, ByVal botan As Button, ByVal nomi As RadioButton, ByVal ari As RadioButton, ByVal kotae As Button)
        nomi.Checked = True
        botan.PerformClick()
        Assert.True(kotae.Visible)
        Dim mondai = Sumi(e.Image, New Rectangle(0, 55, 600, 555))
        kotae.PerformClick()
        Assert.False(kotae.Visible)
        Assert.True(ari.Checked)
        Assert.True(Sumi(e.Image, New Rectangle(0, 55, 600, 555)) > mondai)
    End Sub

    ''' <summary>
    ''' A click on the picture asks, and copies it on Yes only.
    ''' </summary>
    Public Sub Kopi(ByVal e As PictureBox)
        Assert.Equal({"クリックボードにコピーしますか？", "クリックボードにコピーしました。"}, Kotaeru(DialogResult.Yes, Sub() Kurikku(e)))
        Assert.Equal({"クリックボードにコピーしますか？"}, Kotaeru(DialogResult.No, Sub() Kurikku(e)))
    End Sub

    ''' <summary>
    ''' The print button opens a fresh sheet holding f's set, with its problems drawn on the page.
    ''' </summary>
    Public Function Insatu(ByVal f As Object, ByVal botan As Button, ByVal sheet As Func(Of InsatuBase)) As InsatuBase
        Dim old = sheet()
        botan.PerformClick()
        Dim s = sheet()
        Assert.NotSame(old, s)
        Assert.True(s.Visible)
        Assert.Equal(CType(f.monst, String()), s.mondai.Take(21))
        Assert.Equal(CType(f.stkota, String()), s.monstkota.Take(101))
        Assert.True(Sumi(s.PictureBox1.Image, New Rectangle(0, 150, 600, 50)) > 0)
        Return s
    End Function

    ''' <summary>
    ''' A number outside 1 to 10 in box is refused with the message, the box is cleared, and the
    ''' button opens no sheet.
    ''' </summary>
    Public Sub Kyohi(ByVal box As TextBox, ByVal botan As Button, ByVal sheet As Func(Of Form), ByVal bangou As String)
        sheet().Close()
        box.Text = bangou
        Assert.Equal({"1～10の数字を入力して下さい。"}, Kotaeru(DialogResult.OK, Sub() botan.PerformClick()))
        Assert.Equal("", box.Text)
        Assert.False(sheet().Visible)
        Assert.True(Utsu(box, "7"c))
        Assert.False(Utsu(box, "a"c))
    End Sub

    ''' <summary>
    ''' The example page has one tile per set; tile n closes and reopens the quiz form, whose new
    ''' instance then holds a new set.
    ''' </summary>
    Public Function Rei(ByVal botan As Button, ByVal page As Func(Of Form), ByVal kazu As Integer, ByVal n As Integer, ByVal quiz As Func(Of Form)) As Object
        Dim old = quiz()
        botan.PerformClick()
        Assert.Equal(kazu, page().Controls.OfType(Of PictureBox)().Count())
        Kurikku(page().Controls("PictureBox" & n))
        Dim f As Object = quiz()
        Assert.NotSame(old, f)
        Assert.True(f.Visible)
        Assert.False(String.IsNullOrEmpty(f.monst(10)))
        Return f
    End Function

    ''' <summary>
    ''' Draws √2+1 over 12345, a fraction whose shorter numerator holds a root and then a sign, with
    ''' the renderer gyou at (700, y) on img; returns whether the root's bar stands over the 2 and
    ''' over the 1.
    ''' </summary>
    Public Function Ne(ByVal gyou As Action(Of Integer, Integer, String, Integer), ByVal img As Image, ByVal y As Integer) As Boolean()
        gyou(700, y, "#√2+1/12345#", 30)
        Return {Sumi(img, New Rectangle(733, y, 10, 3)) > 0, Sumi(img, New Rectangle(761, y, 10, 3)) > 0}
    End Function

    ''' <summary>
    ''' The picture that a quiz form's Gyou23 draws on.
    ''' </summary>
    Public Function Img3(ByVal f As Form) As Image
        Return CType(f.GetType().GetField("img3", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), Image)
    End Function

    ''' <summary>
    ''' The value of a problem made of integers, brackets, +, -, × and ÷.
    ''' </summary>
    Public Function Atai(ByVal siki As String) As Double
        Return CDbl(New DataTable().Compute(siki.Replace("×", "*").Replace("÷", "/"), ""))
    End Function
End Module
