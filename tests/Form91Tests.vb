Imports _1年小テスト.My.MyProject

''' <summary>
''' Form91's mixed quiz and the layouts and headings that Form94 gives each mix.
''' </summary>
Public Class Form91Tests
    ''' <summary>
    ''' Makes a calculation set in Form11, an equation set in Form61 and the proportions in Form71,
    ''' then opens Form91 from the menu with its slots set to syu (0 Form11, 3 Form61, 4 Form71).
    ''' </summary>
    Private Shared Function Hiraku(ByVal ParamArray syu() As Integer) As _1年小テスト.Form91
        ' Form91 copies problems from these three forms, so each is shown and given a set first:
        ' Form11 set 6, Form61 set 1 and Form71's proportions.
        For Each q As Form In {Forms.Form11, Forms.Form61, Forms.Form71}
            q.Show()
        Next
        Forms.Form11.Button6.PerformClick()
        Forms.Form61.Button1.PerformClick()
        Forms.Form71.Button16.PerformClick()
        ' Closing Form91 makes the menu's Button6 open a fresh instance with its slots unset.
        Forms.Form91.Close()
        Forms.Form1.Show()
        Forms.Form1.Button6.PerformClick()
        Dim f = Forms.Form91
        Dim combos() As ComboBox = {f.ComboBox1, f.ComboBox2, f.ComboBox3, f.ComboBox4, f.ComboBox5, f.ComboBox6}
        ' Slot i takes syu(i), so syu must hold at least six entries.
        For i = 0 To 5
            combos(i).SelectedIndex = syu(i)
        Next
        Return f
    End Function

    Private Shared Function Midasi(ByVal x As Integer, ByVal y As Integer) As Integer
        ' Midasi counts the ink in a 400 by 30 band 12 px below (x, y) on Form94, where a heading
        ' would stand.
        Return Sumi(Forms.Form94.PictureBox1.Image, New Rectangle(x, y + 12, 400, 30))
    End Function

    <Fact>
    Public Sub SixCalculationsMakeOneSheetWithTheOptionsOfForm91()
        Dim f = Hiraku(0, 0, 0, 0, 0, 0)
        ' The out-of-range number is refused with the message. The box is cleared and Form94 stays
        ' hidden, and a non-digit key is refused too.
        f.TextBox3.Text = "11"
        Assert.Equal({"1～10の数字を入力して下さい。"}, Kotaeru(DialogResult.OK, Sub() f.Button1.PerformClick()))
        Assert.Equal("", f.TextBox3.Text)
        Assert.False(Forms.Form94.Visible)
        Assert.False(Utsu(f.TextBox3, "x"c))
        ' With 9 entered, Form94's mondai(3) is Form11's problem 9, and monstkota2(3) is that
        ' problem's third working line, stkota(29).
        f.TextBox3.Text = "9"
        ' RadioButton4 leaves the strip at x 740 empty while the top band keeps its ink, which
        ' matches Form61's option test.
        f.RadioButton4.Checked = True
        f.Button1.PerformClick()
        Dim s = Forms.Form94
        Assert.True(s.Visible)
        ' No slot is an equation, so Eqnum is 0.
        Assert.Equal(0, f.Eqnum)
        Assert.Equal(Forms.Form11.monst(9), s.mondai(3))
        Assert.Equal(Forms.Form11.stkota(29), s.monstkota2(3))
        Assert.Equal("次の計算をしなさい。", s.mondai(0))
        Assert.Equal(0, Sumi(s.PictureBox1.Image, New Rectangle(740, 30, 2, 60)))
        Assert.True(Sumi(s.PictureBox1.Image, New Rectangle(0, 0, 700, 80)) > 0)
        ' Working lines on the answer half, "="-prefixed 70 px in.
        Assert.True(Sumi(s.PictureBox1.Image, New Rectangle(70, 150 + 1040 + 50, 60, 50)) > 0)
    End Sub

    <Fact>
    Public Sub FourCalculationsThenTwoEquationsGetTheirOwnHeadingBelow()
        ' Two equation slots give Eqnum 2. Their heading band appears at (0, 600), below the four
        ' calculations.
        Hiraku(0, 0, 0, 0, 3, 3).Button1.PerformClick()
        Assert.Equal(2, Forms.Form91.Eqnum)
        Assert.Equal("次の方程式を解きなさい。", Forms.Form94.mondai(0))
        Assert.True(Midasi(0, 600) > 0)
    End Sub

    <Fact>
    Public Sub ThreeAndThreeStandInTwoColumnsAndNameTheProportion()
        ' One proportion gives hireinum 1. The second heading is placed in the right column at
        ' (650, 90), and none appears at (0, 600).
        Hiraku(0, 0, 0, 3, 3, 4).Button1.PerformClick()
        Assert.Equal(1, Forms.Form91.hireinum)
        Assert.Equal("次の方程式の解，比例式の値を求めなさい。", Forms.Form94.mondai(0))
        Assert.True(Midasi(650, 90) > 0)
        Assert.Equal(0, Midasi(0, 600))
    End Sub

    <Fact>
    Public Sub SixEquationsShareOneHeading()
        ' All six slots are equations, so there is one heading and the right column at (650, 90)
        ' stays without one.
        Hiraku(3, 3, 3, 3, 3, 3).Button1.PerformClick()
        Assert.Equal(6, Forms.Form91.Eqnum)
        Assert.Equal("次の方程式を解きなさい。", Forms.Form94.mondai(0))
        Assert.Equal(0, Midasi(650, 90))
    End Sub

    <Fact>
    Public Sub AnotherMixGetsTheMixedHeading()
        ' A mix that includes a proportion gets the longer heading. Dropping the proportion gives
        ' the equations-and-calculations heading.
        Hiraku(3, 0, 4, 0, 0, 0).Button1.PerformClick()
        Assert.Equal("方程式は解，比例式は値を求め，他は計算しなさい。", Forms.Form94.mondai(0))
        Hiraku(3, 0, 0, 0, 0, 0).Button1.PerformClick()
        Assert.Equal("方程式は解を求め，他は計算しなさい。", Forms.Form94.mondai(0))
    End Sub
End Class
