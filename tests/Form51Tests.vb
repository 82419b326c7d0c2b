Imports _1年小テスト.My.MyProject
Imports System.Text.RegularExpressions

''' <summary>
''' Form51 (文字式の計算) end to end: its sets, sheets and example page.
''' </summary>
Public Class Form51Tests
    Private Shared Function Hiraku() As _1年小テスト.Form51
        Forms.Form51.Close()
        Forms.Form1.Show()
        Forms.Form1.Button3.PerformClick()
        Assert.True(Forms.Form51.Visible)
        Return Forms.Form51
    End Function

    <Fact>
    Public Sub MenuOpensForm51AndElevenSetButtonsMakeCalculations()
        Dim f = Hiraku()
        SetWoTsukuru(f, f.PictureBox1, "次の計算をしなさい。", f.Button1, f.Button2, f.Button3, f.Button4, f.Button5, f.Button6, f.Button7, f.Button8, f.Button9, f.Button11, f.Button15)
        Assert.Equal(1, f.miti(1))
        MondaiNomi(f.PictureBox1, f.Button15, f.RadioButton6, f.RadioButton5, f.Button12)
        Kopi(f.PictureBox1)
    End Sub

    <Fact>
    Public Sub SetSevensFirstStepAddsTheProblemsWholeCoefficients()
        Dim f = Hiraku()
        ' Problems are random, so twenty sets are drawn to reach several bracket working lines.
        For kai = 1 To 20
            f.Button7.PerformClick()
            For n = 1 To 10
                Dim st As String = f.stkota(n)
                If Not st.StartsWith("(") Then Continue For
                ' "(a+c)x..." stands for a problem "ax...+cx...": its letters follow the bracket.
                Dim moji As String = Regex.Match(st, "\)([^+\-]*)").Groups(1).Value
                ' Splitting the problem on its letters leaves the coefficients as pieces. For
                ' example, "3x-5x" splits to {"3", "-5", ""}.
                Dim bu() As String = f.monst(n).Split({moji}, StringSplitOptions.None)
                ' keisu turns a coefficient written without digits into a number: nothing or "+"
                ' becomes 1, and "-" becomes -1.
                Dim keisu = Function(s As String) If(s = "" Or s = "+", 1, If(s = "-", -1, CInt(s)))
                ' bu(1) may hold other terms before the second coefficient, so only the signed
                ' number at its end is taken. In the example, 3 + (-5) = -2, which must equal
                ' Atai("3-5") taken from inside the bracket.
                Assert.Equal(keisu(bu(0)) + keisu(Regex.Match(bu(1), "[+-]\d*$").Value), CInt(Atai(st.Substring(1, st.IndexOf(")") - 1))))
            Next
        Next
    End Sub

    <Fact>
    Public Sub RootBarOfAShortNumeratorCoversTheRootAlone()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        ' Both renderers are checked. Gyou2 draws on the form's picture at y 100, and Gyou23 draws
        ' on the img3 field at y 10.
        Assert.Equal({True, False}, Ne(AddressOf f.Gyou2, f.PictureBox1.Image, 100))
        Assert.Equal({True, False}, Ne(AddressOf f.Gyou23, Img3(f), 10))
    End Sub

    <Fact>
    Public Sub PrintButtonsOpenTheirSheetsWithEqualsPrefixedWorking()
        Dim f = Hiraku()
        f.Button6.PerformClick()
        Insatu(f, f.Button10, Function() Forms.Form52)
        ' Insatu's result is kept because only this sheet's answer half is inspected further.
        ' 1040+50 moves the check from the quiz half to the answer half.
        Dim s = Insatu(f, f.Button20, Function() Forms.Form53)
        ' A calculation's working lines stand 70 px in, starting with "=".
        Assert.True(Sumi(s.PictureBox1.Image, New Rectangle(70, 150 + 1040 + 50, 60, 50)) > 0)
        Insatu(f, f.Button21, Function() Forms.Form54)
        Insatu(f, f.Button13, Function() Forms.Form56)
        Insatu(f, f.Button14, Function() Forms.Form57)
        ' TextBox8 guards Button13 and TextBox6 guards Button14, and each is tested with one
        ' out-of-range number.
        Kyohi(f.TextBox8, f.Button13, Function() Forms.Form56, "11")
        Kyohi(f.TextBox6, f.Button14, Function() Forms.Form57, "0")
    End Sub

    <Fact>
    Public Sub ElevenTilesAndTheLastMakesSetEleven()
        Dim f = Hiraku()
        ' Form55 has eleven tiles. Tile 11 must reopen Form51 with set eleven, which keeps the
        ' calculation heading.
        Dim g As _1年小テスト.Form51 = Rei(f.Button24, Function() Forms.Form55, 11, 11, Function() Forms.Form51)
        Assert.Equal("次の計算をしなさい。", g.monst(0))
    End Sub
End Class
