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
