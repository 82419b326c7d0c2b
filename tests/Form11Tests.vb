Imports _1年小テスト.My.MyProject

''' <summary>
''' Form11 (正負の数 加法・減法) end to end: its sets, sheets and example page Form15.
''' </summary>
Public Class Form11Tests
    ''' <summary>
    ''' Hiraku closes the default Form11 before clicking the menu. A closed default instance is
    ''' replaced by a new one, so every test starts from a freshly opened quiz form and not from
    ''' state that an earlier test left behind.
    ''' </summary>
    Private Shared Function Hiraku() As _1年小テスト.Form11
        Forms.Form11.Close()
        Forms.Form1.Show()
        Forms.Form1.Button1.PerformClick()
        Assert.True(Forms.Form11.Visible)
        Return Forms.Form11
    End Function

    <Fact>
    Public Sub MenuOpensForm11AndTenSetButtonsMakeCalculations()
        Dim f = Hiraku()
        ' SetWoTsukuru clicks each of the ten set buttons in turn. Each click must fill problems 1
        ' to 10 and their answers under this heading, and ink must reach the tenth row of the
        ' picture.
        SetWoTsukuru(f, f.PictureBox1, "次の計算をしなさい。", f.Button1, f.Button2, f.Button3, f.Button4, f.Button5, f.Button6, f.Button7, f.Button8, f.Button9, f.Button11)
        ' Button11 is the last set made, so miti(1) is the value that set leaves behind.
        Assert.Equal(1, f.miti(1))
        ' Button6 is drawn with the problems-only option. The answer button then has to add ink
        ' and switch the option back.
        MondaiNomi(f.PictureBox1, f.Button6, f.RadioButton6, f.RadioButton5, f.Button12)
        Kopi(f.PictureBox1)
    End Sub

    <Fact>
    Public Sub AnswersOfTheIntegerSetsAreTheValuesOfTheirProblems()
        Dim f = Hiraku()
        ' Only these four sets are checked this way. Atai evaluates with DataTable.Compute after
        ' mapping × and ÷, so it can read only integers, brackets and the four signs.
        For Each b In {f.Button4, f.Button5, f.Button6, f.Button9}
            b.PerformClick()
            For i = 1 To 10
                ' The answer text must equal the problem's value. For example, a problem "(-3)+5"
                ' evaluates to 2, so mkota must read "2".
                Assert.Equal(Atai(f.monst(i)), CDbl(f.mkota(i)))
            Next
        Next
    End Sub

    <Fact>
    Public Sub PrintButtonsOpenTheirSheets()
        Dim f = Hiraku()
        f.Button5.PerformClick()
        ' Insatu needs a set in place, made by Button5 above. Each print button must open a new
        ' sheet instance that carries the first 21 problem strings and the first 101 working
        ' strings.
        Insatu(f, f.Button10, Function() Forms.Form12)
        Insatu(f, f.Button20, Function() Forms.Form13)
        Insatu(f, f.Button21, Function() Forms.Form14)
        Insatu(f, f.Button13, Function() Forms.Form16)
        Insatu(f, f.Button14, Function() Forms.Form17)
        ' The refused inputs are 11 and 0, which lie outside 1 to 10, and 3.5, which is not a
        ' whole number.
        Kyohi(f.TextBox4, f.Button13, Function() Forms.Form16, "11")
        Kyohi(f.TextBox5, f.Button14, Function() Forms.Form17, "0")
        Kyohi(f.TextBox6, f.Button14, Function() Forms.Form17, "3.5")
    End Sub

    <Fact>
    Public Sub RootBarOfAShortNumeratorStopsAtTheSign()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        ' The figure is drawn at y 100 on the quiz picture. Ne tests the strip x 733 to 742 over
        ' the 2 and the strip x 761 to 770 over the 1, so {True, False} means the bar covers the
        ' root only.
        Assert.Equal({True, False}, Ne(AddressOf f.Gyou2, f.PictureBox1.Image, 100))
    End Sub

    <Fact>
    Public Sub Form15TileMakesItsSet()
        Dim f = Hiraku()
        ' Button24 opens Form15 with ten tiles. Tile 6 closes Form11 and reopens it, and g is the
        ' new instance holding set 6, whose answers must match their problems' values as the
        ' integer sets do.
        Dim g As _1年小テスト.Form11 = Rei(f.Button24, Function() Forms.Form15, 10, 6, Function() Forms.Form11)
        For i = 1 To 10
            Assert.Equal(Atai(g.monst(i)), CDbl(g.mkota(i)))
        Next
    End Sub
End Class
