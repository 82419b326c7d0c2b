Imports _1年小テスト.My.MyProject

''' <summary>
''' Form71 (方程式 かっこ・小数・分数, 比例式) end to end: its sets, sheets and example page.
''' </summary>
Public Class Form71Tests
    ''' <summary>
    ''' Closing first makes menu Button5 open a fresh Form71 each time.
    ''' </summary>
    Private Shared Function Hiraku() As _1年小テスト.Form71
        Forms.Form71.Close()
        Forms.Form1.Show()
        Forms.Form1.Button5.PerformClick()
        Assert.True(Forms.Form71.Visible)
        Return Forms.Form71
    End Function

    <Fact>
    Public Sub MenuOpensForm71AndTwelveSetButtonsMakeEquationsAndProportions()
        Dim f = Hiraku()
        ' The eleven equation set buttons share one heading. Button16 alone makes the proportions,
        ' which carry their own heading.
        SetWoTsukuru(f, f.PictureBox1, "次の方程式を解きなさい。", f.Button1, f.Button2, f.Button3, f.Button4, f.Button5, f.Button6, f.Button7, f.Button8, f.Button9, f.Button11, f.Button15)
        ' The equation sets leave miti(1) at 3, as Form61's do.
        Assert.Equal(3, f.miti(1))
        SetWoTsukuru(f, f.PictureBox1, "次の比例式を解きなさい。", f.Button16)
        MondaiNomi(f.PictureBox1, f.Button16, f.RadioButton6, f.RadioButton5, f.Button12)
        Kopi(f.PictureBox1)
    End Sub

    <Fact>
    Public Sub FirstSetsLeftSideHasASignedConstant()
        Dim f = Hiraku()
        ' A left constant of 0 came in about one set in thirteen.
        For kai = 1 To 200
            ' Two hundred sets give room for the rare zero constant to show up.
            f.Button1.PerformClick()
            For j = 1 To 10
                ' The left side must be an optional minus, optional digits and one letter,
                ' followed by a signed number and then "=". For example, "3x-5=7" passes, while
                ' "3x=7" fails.
                Assert.Matches("^-?\d*[abxy][+-]\d+=", f.monst(j))
            Next
        Next
    End Sub

    <Fact>
    Public Sub RootBarOfAShortNumeratorCoversTheRootAlone()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        Assert.Equal({True, False}, Ne(AddressOf f.Gyou2, f.PictureBox1.Image, 100))
    End Sub

    <Fact>
    Public Sub PrintButtonsOpenTheirSheetsWithAlignedWorking()
        Dim f = Hiraku()
        ' Set 6 supplies the problems whose working is examined on Form73.
        f.Button6.PerformClick()
        Insatu(f, f.Button10, Function() Forms.Form72)
        Dim s = Insatu(f, f.Button20, Function() Forms.Form73)
        ' An equation's working stands 350 px in, with no "=" line at 70.
        Assert.Equal(0, Sumi(s.PictureBox1.Image, New Rectangle(70, 150 + 1040 + 50, 60, 50)))
        ' The working's ink lies in the band from x 300, where an equation's lines stand.
        Assert.True(Sumi(s.PictureBox1.Image, New Rectangle(300, 150 + 1040 + 50, 300, 150)) > 0)
        Insatu(f, f.Button21, Function() Forms.Form74)
        Insatu(f, f.Button13, Function() Forms.Form76)
        Insatu(f, f.Button14, Function() Forms.Form77)
        Kyohi(f.TextBox7, f.Button13, Function() Forms.Form76, "11")
        Kyohi(f.TextBox4, f.Button14, Function() Forms.Form77, "0")
    End Sub

    <Fact>
    Public Sub TwelveTilesAndTheLastMakesTheProportions()
        Dim f = Hiraku()
        ' Form75 has twelve tiles, and tile 12 must reopen Form71 with the proportion set.
        Dim g As _1年小テスト.Form71 = Rei(f.Button24, Function() Forms.Form75, 12, 12, Function() Forms.Form71)
        Assert.Equal("次の比例式を解きなさい。", g.monst(0))
    End Sub
End Class
