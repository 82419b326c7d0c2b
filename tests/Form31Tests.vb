Imports _1年小テスト.My.MyProject

''' <summary>
''' Form31 (正負の数 乗法・除法) end to end: its sets, sheets and example page.
''' </summary>
Public Class Form31Tests
    Private Shared Function Hiraku() As _1年小テスト.Form31
        Forms.Form31.Close()
        Forms.Form1.Show()
        Forms.Form1.Button2.PerformClick()
        Assert.True(Forms.Form31.Visible)
        Return Forms.Form31
    End Function

    <Fact>
    Public Sub MenuOpensForm31AndTenSetButtonsMakeCalculations()
        Dim f = Hiraku()
        SetWoTsukuru(f, f.PictureBox1, "次の計算をしなさい。", f.Button1, f.Button2, f.Button3, f.Button4, f.Button5, f.Button6, f.Button7, f.Button8, f.Button9, f.Button11)
        Assert.Equal(1, f.miti(1))
        MondaiNomi(f.PictureBox1, f.Button1, f.RadioButton6, f.RadioButton5, f.Button12)
        Kopi(f.PictureBox1)
    End Sub

    <Fact>
    Public Sub PrintButtonsOpenTheirSheets()
        Dim f = Hiraku()
        f.Button2.PerformClick()
        Insatu(f, f.Button10, Function() Forms.Form32)
        Insatu(f, f.Button20, Function() Forms.Form33)
        Insatu(f, f.Button21, Function() Forms.Form34)
        Insatu(f, f.Button13, Function() Forms.Form36)
        Insatu(f, f.Button14, Function() Forms.Form37)
        Kyohi(f.TextBox8, f.Button13, Function() Forms.Form36, "11")
        Kyohi(f.TextBox3, f.Button14, Function() Forms.Form37, "0")
        Kyohi(f.TextBox5, f.Button13, Function() Forms.Form36, "12345678901")
    End Sub

    <Fact>
    Public Sub WorkingStepsKeepTheAnswersSign()
        Dim f = Hiraku()
        For kai = 1 To 30
            ' Set 9's problems 1 to 3 divide by a whole number: the working's fraction has the
            ' answer's sign.
            f.Button9.PerformClick()
            For i = 1 To 3
                If f.stkota(i + 10) <> "" Then Assert.Equal(f.mkota(i).StartsWith("-"), f.stkota(i).Contains("-"))
            Next
        Next
        ' Set 6's problem 7 divides by a bracket, then multiplies with the answer's sign; a whole
        ' answer, where that sign went astray, comes in about one set in forty.
        For kai = 1 To 400
            f.Button6.PerformClick()
            If f.stkota(27) <> "" Then Assert.Equal(f.mkota(7).StartsWith("-"), f.stkota(17).Contains("=-"))
        Next
    End Sub

    <Fact>
    Public Sub RootBarOfAShortNumeratorCoversTheRootAlone()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        Assert.Equal({True, False}, Ne(AddressOf f.Gyou2, f.PictureBox1.Image, 100))
        Assert.Equal({True, False}, Ne(AddressOf f.Gyou23, Img3(f), 10))
    End Sub

    <Fact>
    Public Sub TileFourMakesTheMixedOperationsWithTheirValues()
        Dim f = Hiraku()
        Dim g As _1年小テスト.Form31 = Rei(f.Button24, Function() Forms.Form35, 10, 4, Function() Forms.Form31)
        ' Problem n of this set is of kind n; kinds 1, 3 and 4 use no powers or braces.
        For Each i In {1, 3, 4}
            Assert.Equal(Atai(g.monst(i)), CDbl(g.mkota(i)))
        Next
    End Sub
End Class
