Imports _1年小テスト.My.MyProject

''' <summary>
''' Form61 (方程式) end to end, and the print sheets, example page and checks it rests on.
''' </summary>
Public Class Form61Tests
    ''' <summary>
    ''' Unlike the other quiz tests, this Hiraku does not assert visibility. The first test checks
    ''' that separately.
    ''' </summary>
    Private Shared Function Hiraku() As _1年小テスト.Form61
        Forms.Form61.Close()
        Forms.Form1.Show()
        Forms.Form1.Button4.PerformClick()
        Return Forms.Form61
    End Function

    ''' <summary>Ink on the quiz half where sheet problem k of a sheet with rows kankaku apart stands.</summary>
    Friend Shared Function Gyou(ByVal img As Image, ByVal k As Integer, ByVal kankaku As Integer, Optional ByVal dy As Integer = 0) As Integer
        ' Odd k falls in the left column and even k in the right column, 650 px over. Each pair of
        ' problems moves down by kankaku from y 150. For example, k 4 with kankaku 160 gives the
        ' band x 650 to 1250, y 310 to 360, and dy moves that band onto the answer half.
        Return Sumi(img, New Rectangle(650 * ((k - 1) Mod 2), 150 + kankaku * ((k - 1) \ 2) + dy, 600, 50))
    End Function

    <Fact>
    Public Sub MenuOpensForm61AndEverySetButtonMakesTenProblems()
        Dim f = Hiraku()
        Assert.True(f.Visible)
        SetWoTsukuru(f, f.PictureBox1, "次の方程式を解きなさい。", f.Button1, f.Button2, f.Button3, f.Button4, f.Button5, f.Button6, f.Button7, f.Button8, f.Button9, f.Button11)
        ' This form's sets leave miti(1) at 3, where the calculation forms leave 1.
        Assert.Equal(3, f.miti(1))
        MondaiNomi(f.PictureBox1, f.Button2, f.RadioButton6, f.RadioButton5, f.Button12)
        Kopi(f.PictureBox1)
    End Sub

    <Fact>
    Public Sub AnswersOfTheFirstSetSolveItsEquations()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        For i = 1 To 10
            ' An answer has the form "letter=value", so kotae(0) is the unknown and kotae(1) is
            ' its value.
            Dim kotae() As String = f.mkota(i).Split("="c)
            ' Every occurrence of the letter is replaced with the value in brackets, which keeps a
            ' negative value's sign. A true solution then gives both sides the same value under
            ' Atai.
            Dim siki As String = f.monst(i).Replace(kotae(0), "(" & kotae(1) & ")")
            Dim ryouhen() As String = siki.Split("="c)
            Assert.Equal(Atai(ryouhen(1)), Atai(ryouhen(0)))
            ' In set 1 the third working line, at index i+20, is the answer itself.
            Assert.Equal(f.mkota(i), f.stkota(i + 20))
        Next
    End Sub



    <Fact>
    Public Sub Gyou23DrawsRaisedAndItalicMarkupOnItsOwnPicture()
        Dim f = Hiraku()
        ' The markup is drawn at x 850, y 10. The check looks only in img3, so ink from x 865
        ' shows that Gyou23 draws there and not on PictureBox1.
        f.Gyou23(850, 10, "xÒ$ab$", 30)
        Assert.True(Sumi(Img3(f), New Rectangle(865, 0, 100, 60)) > 0)
    End Sub

    <Fact>
    Public Sub TenProblemSheetHasEveryProblemAndItsAnswer()
        Dim f = Hiraku()
        f.Button7.PerformClick()
        Dim s = Insatu(f, f.Button10, Function() Forms.Form62)
        For k = 1 To 10
            ' The ten-problem sheet spaces its rows 160 px apart. The second check uses the same
            ' slot on the answer half, 1040+50 lower.
            Assert.True(Gyou(s.PictureBox1.Image, k, 160) > 0)
            Assert.True(Gyou(s.PictureBox1.Image, k, 160, 1040 + 50) > 0)
        Next
        ' The copy prompt on a sheet's picture behaves as it does on the quiz form's picture.
        Kopi(s.PictureBox1)
    End Sub

    <Fact>
    Public Sub HalfSheetsHoldTheirProblemsWithAlignedWorking()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        Dim img = Insatu(f, f.Button20, Function() Forms.Form63).PictureBox1.Image
        For k = 1 To 6
            Assert.True(Gyou(img, k, 250) > 0)
            ' Mon1's working has three lines, indented 350 px for an equation set.
            Assert.True(Sumi(img, New Rectangle(650 * ((k - 1) Mod 2) + 300, 150 + 250 * ((k - 1) \ 2) + 1040 + 50, 300, 150)) > 0)
        Next
        ' Form64 holds four problems, so slot 5 on the quiz half must stay blank.
        img = Insatu(f, f.Button21, Function() Forms.Form64).PictureBox1.Image
        Assert.True(Gyou(img, 4, 250) > 0)
        Assert.Equal(0, Gyou(img, 5, 250))
    End Sub

    <Fact>
    Public Sub SelectedSheetsTakeTheNumberedProblemsAndSkipEmptyBoxes()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        ' Two boxes hold numbers in range and two are emptied. An empty box is skipped without the
        ' out-of-range message, so Form67 gets exactly two problems and slot 3 stays blank.
        f.TextBox3.Text = "3"
        f.TextBox4.Text = ""
        f.TextBox5.Text = "10"
        f.TextBox6.Text = ""
        f.Button14.PerformClick()
        Dim img = Forms.Form67.PictureBox1.Image
        Assert.True(Gyou(img, 1, 250) > 0)
        Assert.True(Gyou(img, 2, 250) > 0)
        Assert.Equal(0, Gyou(img, 3, 250))
        ' Form66 is then opened with the same boxes and draws four rows, with slot 5 left empty.
        f.Button13.PerformClick()
        Assert.True(Forms.Form66.Visible)
        Assert.True(Gyou(Forms.Form66.PictureBox1.Image, 4, 250) > 0)
        Assert.Equal(0, Gyou(Forms.Form66.PictureBox1.Image, 5, 250))
    End Sub

    <Fact>
    Public Sub SelectionOutside1To10IsRefusedAndOpensNoSheet()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        Kyohi(f.TextBox5, f.Button13, Function() Forms.Form66, "11")
        Kyohi(f.TextBox3, f.Button14, Function() Forms.Form67, "0")
    End Sub

    <Fact>
    Public Sub SheetOptionsComeFromTheQuizForm()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        f.Button10.PerformClick()
        ' futoji records the ink in the top band under the default options. The 2 px strip at x
        ' 740 is also inked by default.
        Dim futoji = Sumi(Forms.Form62.PictureBox1.Image, New Rectangle(0, 0, 700, 80))
        Assert.True(Sumi(Forms.Form62.PictureBox1.Image, New Rectangle(740, 30, 2, 60)) > 0)
        ' Changing these two options must thin the top band's ink and clear the strip at x 740
        ' entirely.
        f.RadioButton2.Checked = True
        f.RadioButton4.Checked = True
        f.Button10.PerformClick()
        Assert.True(Sumi(Forms.Form62.PictureBox1.Image, New Rectangle(0, 0, 700, 80)) < futoji)
        Assert.Equal(0, Sumi(Forms.Form62.PictureBox1.Image, New Rectangle(740, 30, 2, 60)))
        ' RadioButton39 combined with an empty TextBox2 leaves the top band with no ink at all.
        f.RadioButton39.Checked = True
        f.TextBox2.Text = ""
        f.Button10.PerformClick()
        Assert.Equal(0, Sumi(Forms.Form62.PictureBox1.Image, New Rectangle(0, 0, 700, 80)))
    End Sub

    <Fact>
    Public Sub ExampleTileReopensForm61AndMakesItsSet()
        Dim f = Hiraku()
        ' Form65 has ten tiles, and tile 2 must reopen Form61 holding set 2.
        Dim g As _1年小テスト.Form61 = Rei(f.Button24, Function() Forms.Form65, 10, 2, Function() Forms.Form61)
        ' Set 2 (ax = b) ends its working with the answer on the second line.
        For i = 1 To 10
            Assert.Equal(g.mkota(i), g.stkota(i + 10))
            ' The working stops after the second line, so the third line's slot is null or empty.
            Assert.True(String.IsNullOrEmpty(g.stkota(i + 20)))
        Next
    End Sub

    <Fact>
    Public Sub PrintButtonPrintsTheSheetToThePrinter()
        Dim f = Hiraku()
        f.Button1.PerformClick()
        f.Button10.PerformClick()
        ' The print is counted as a file in the PDF folder under the user's profile. The files
        ' there are counted before printing.
        Dim pdf As String = IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "PDF")
        Dim before As Integer = If(IO.Directory.Exists(pdf), IO.Directory.GetFiles(pdf).Length, 0)
        ' Kotaeru clicks OK on the print dialog that the sheet's print button opens.
        Kotaeru(DialogResult.OK, Sub() Forms.Form62.Button1.PerformClick())
        Dim sw = Stopwatch.StartNew()
        ' The file may appear after the click returns, so the folder is polled every 200 ms for up
        ' to 30 s.
        While sw.ElapsedMilliseconds < 30000 AndAlso Not (IO.Directory.Exists(pdf) AndAlso IO.Directory.GetFiles(pdf).Length > before)
            Threading.Thread.Sleep(200)
        End While
        Assert.True(IO.Directory.GetFiles(pdf).Length > before)
        ' Mono's libgdiplus may crash at exit when it finalizes a printed bitmap before the Graphics
        ' still drawing on it, so the page's Graphics goes first here.
        For Each namae In {"g", "img"}
            ' The fields are read through InsatuBase's own type because GetField with NonPublic
            ' does not return private fields declared on a base class. "g" is disposed before
            ' "img".
            CType(GetType(_1年小テスト.InsatuBase).GetField(namae, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(Forms.Form62), IDisposable).Dispose()
        Next
    End Sub
End Class
