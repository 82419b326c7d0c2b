Imports _1年小テスト.My.MyProject

''' <summary>
''' Form61 (方程式) end to end, and the print sheets, example page and checks it rests on.
''' </summary>
Public Class Form61Tests
    Private Shared Function Hiraku() As _1年小テスト.Form61
        Forms.Form61.Close()
        Forms.Form1.Show()
        Forms.Form1.Button4.PerformClick()
        Return Forms.Form61
    End Function

    ''' <summary>Ink on the quiz half where sheet problem k of a sheet with rows kankaku apart stands.</summary>
    Friend Shared Function Gyou(ByVal img As Image, ByVal k As Integer, ByVal kankaku As Integer, Optional ByVal dy As Integer = 0) As Integer
        Return Sumi(img, New Rectangle(650 * ((k - 1) Mod 2), 150 + kankaku * ((k - 1) \ 2) + dy, 600, 50))
    End Function

    <Fact>
    Public Sub MenuOpensForm61AndEverySetButtonMakesTenProblems()
        Dim f = Hiraku()
        Assert.True(f.Visible)
        For Each b In {f.Button1, f.Button2, f.Button3, f.Button4, f.Button5, f.Button6, f.Button7, f.Button8, f.Button9, f.Button11}
            Array.Clear(f.monst, 0, 21)
            b.PerformClick()
            Assert.Equal("次の方程式を解きなさい。", f.monst(0))
            Assert.Equal(3, f.miti(1))
            For i = 1 To 10
                Assert.False(String.IsNullOrEmpty(f.monst(i)), b.Text)
                Assert.False(String.IsNullOrEmpty(f.mkota(i)), b.Text)
            Next
            Assert.True(Sumi(f.PictureBox1.Image, New Rectangle(470, 55, 130, 550)) > 0, b.Text)
        Next
    End Sub

    <Fact>
    Public Sub AnswersOfTheFirstSetSolveItsEquations()
        Dim f = Hiraku()
        Dim dt As New DataTable()
        f.Button1.PerformClick()
        For i = 1 To 10
            Dim kotae() As String = f.mkota(i).Split("="c)
            Dim siki As String = f.monst(i).Replace(kotae(0), "(" & kotae(1) & ")")
            Dim ryouhen() As String = siki.Split("="c)
            Assert.Equal(CInt(dt.Compute(ryouhen(1), "")), CInt(dt.Compute(ryouhen(0), "")))
            Assert.Equal(f.mkota(i), f.stkota(i + 20))
        Next
    End Sub

    <Fact>
    Public Sub ProblemsOnlyHidesAnswersUntil答表示()
        Dim f = Hiraku()
        f.RadioButton6.Checked = True
        f.Button2.PerformClick()
        Assert.True(f.Button12.Visible)
        Assert.Equal(0, Sumi(f.PictureBox1.Image, New Rectangle(470, 55, 130, 550)))
        f.Button12.PerformClick()
        Assert.False(f.Button12.Visible)
        Assert.True(f.RadioButton5.Checked)
        Assert.True(Sumi(f.PictureBox1.Image, New Rectangle(0, 55, 600, 550)) > 0)
    End Sub

    <Fact>
    Public Sub ClickOnThePictureCopiesItToTheClipboard()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        Dim texts = Kotaeru(DialogResult.Yes, Sub() Kurikku(f.PictureBox1))
        Assert.Equal({"クリックボードにコピーしますか？", "クリックボードにコピーしました。"}, texts)
        texts = Kotaeru(DialogResult.No, Sub() Kurikku(f.PictureBox1))
        Assert.Equal({"クリックボードにコピーしますか？"}, texts)
    End Sub

    <Fact>
    Public Sub TenProblemSheetHasEveryProblemAndItsAnswer()
        Dim f = Hiraku()
        f.Button7.PerformClick()
        f.Button10.PerformClick()
        Dim s = Forms.Form62
        Assert.True(s.Visible)
        Assert.Equal(f.monst, s.mondai.Take(21))
        For k = 1 To 10
            Assert.True(Gyou(s.PictureBox1.Image, k, 160) > 0)
            Assert.True(Gyou(s.PictureBox1.Image, k, 160, 1040 + 50) > 0)
        Next
    End Sub

    <Fact>
    Public Sub HalfSheetsHoldTheirProblemsWithAlignedWorking()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        f.Button20.PerformClick()
        Dim img = Forms.Form63.PictureBox1.Image
        For k = 1 To 6
            Assert.True(Gyou(img, k, 250) > 0)
            ' Mon1's working has three lines, indented 350 px for an equation set.
            Assert.True(Sumi(img, New Rectangle(650 * ((k - 1) Mod 2) + 300, 150 + 250 * ((k - 1) \ 2) + 1040 + 50, 300, 150)) > 0)
        Next
        f.Button21.PerformClick()
        img = Forms.Form64.PictureBox1.Image
        Assert.True(Gyou(img, 4, 250) > 0)
        Assert.Equal(0, Gyou(img, 5, 250))
    End Sub

    <Fact>
    Public Sub SelectedSheetsTakeTheNumberedProblemsAndSkipEmptyBoxes()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        f.TextBox3.Text = "3"
        f.TextBox4.Text = ""
        f.TextBox5.Text = "10"
        f.TextBox6.Text = ""
        f.Button14.PerformClick()
        Dim img = Forms.Form67.PictureBox1.Image
        Assert.True(Gyou(img, 1, 250) > 0)
        Assert.True(Gyou(img, 2, 250) > 0)
        Assert.Equal(0, Gyou(img, 3, 250))
        f.Button13.PerformClick()
        Assert.True(Forms.Form66.Visible)
        Assert.True(Gyou(Forms.Form66.PictureBox1.Image, 4, 250) > 0)
        Assert.Equal(0, Gyou(Forms.Form66.PictureBox1.Image, 5, 250))
    End Sub

    <Fact>
    Public Sub SelectionOutside1To10IsRefusedAndOpensNoSheet()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        Forms.Form66.Close()
        Forms.Form67.Close()
        f.TextBox5.Text = "11"
        Assert.Equal({"1～10の数字を入力して下さい。"}, Kotaeru(DialogResult.OK, Sub() f.Button13.PerformClick()))
        Assert.Equal("", f.TextBox5.Text)
        f.TextBox3.Text = "0"
        Assert.Equal({"1～10の数字を入力して下さい。"}, Kotaeru(DialogResult.OK, Sub() f.Button14.PerformClick()))
        Assert.Equal("", f.TextBox3.Text)
        Assert.False(Forms.Form66.Visible)
        Assert.False(Forms.Form67.Visible)
        Assert.True(Utsu(f.TextBox3, "7"c))
        Assert.False(Utsu(f.TextBox3, "a"c))
    End Sub

    <Fact>
    Public Sub SheetOptionsComeFromTheQuizForm()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        f.Button10.PerformClick()
        Dim futoji = Sumi(Forms.Form62.PictureBox1.Image, New Rectangle(0, 0, 700, 80))
        Assert.True(Sumi(Forms.Form62.PictureBox1.Image, New Rectangle(740, 30, 2, 60)) > 0)
        f.RadioButton2.Checked = True
        f.RadioButton4.Checked = True
        f.Button10.PerformClick()
        Assert.True(Sumi(Forms.Form62.PictureBox1.Image, New Rectangle(0, 0, 700, 80)) < futoji)
        Assert.Equal(0, Sumi(Forms.Form62.PictureBox1.Image, New Rectangle(740, 30, 2, 60)))
        f.RadioButton39.Checked = True
        f.TextBox2.Text = ""
        f.Button10.PerformClick()
        Assert.Equal(0, Sumi(Forms.Form62.PictureBox1.Image, New Rectangle(0, 0, 700, 80)))
    End Sub

    <Fact>
    Public Sub ExampleTileReopensForm61AndMakesItsSet()
        Dim f = Hiraku()
        f.Button24.PerformClick()
        Dim rei = Forms.Form65
        Assert.Equal(10, rei.Controls.OfType(Of PictureBox)().Count())
        Kurikku(rei.Controls("PictureBox2"))
        Assert.NotSame(f, Forms.Form61)
        Assert.True(Forms.Form61.Visible)
        For i = 1 To 10
            Assert.Equal(Forms.Form61.mkota(i), Forms.Form61.stkota(i + 10))
            Assert.True(String.IsNullOrEmpty(Forms.Form61.stkota(i + 20)))
        Next
    End Sub

    <Fact>
    Public Sub PrintButtonPrintsTheSheetToThePrinter()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        f.Button10.PerformClick()
        Dim pdf As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before As Integer = If(IO.Directory.Exists(pdf), IO.Directory.GetFiles(pdf).Length, 0)
        Kotaeru(DialogResult.OK, Sub() Forms.Form62.Button1.PerformClick())
        Dim sw = Stopwatch.StartNew()
        While sw.ElapsedMilliseconds < 30000 AndAlso Not (IO.Directory.Exists(pdf) AndAlso IO.Directory.GetFiles(pdf).Length > before)
            Threading.Thread.Sleep(200)
        End While
        Assert.True(IO.Directory.GetFiles(pdf).Length > before)
    End Sub
End Class
