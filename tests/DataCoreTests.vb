''' <summary>
''' Tests the data core: loading .pat files, the start-up menu state, failed loads, CSV conversion,
''' delayed parameters and the data course window. Each test calls StartProgram, then loads data
''' through model1 and reads the results from model1.Netz1, the shared DBForm and mdi, and the forms
''' found with OpenForm. Private form handlers are reached through CallPrivate and private fields
''' through FieldOf, so the tests follow the same paths a click would take.
''' </summary>
Public Class DataCoreTests

    <Fact>
    Public Sub LoadPatfile_FillsParametersAndDataSheet()
        StartProgram()
        ' "2,5" is read as 2.5. The text column "name" becomes an identifier with 2 distinct
        ' values, x and y, and the last numeric column c becomes the output.
        Dim f As String = WritePat(Path.Combine(TempDir(), "demo.pat"), "a;b;c;name", {"1;2,5;3;x", "4;5,5;6;y", "7;8,5;9;x"})
        model1.PatFile = f
        model1.LoadPatfile()
        model1.DatenBlatt()
        With model1.Netz1
            Assert.Equal(4, .NNParamsges)
            Assert.Equal(3, .NNDatages)
            Assert.Equal({"E", "E", "A", "K"}, .iotyp.Skip(1))
            Assert.Equal(2, .NNClnum(4))
            Assert.Equal(2.5, .NNMin(2))
            Assert.Equal(8.5, .NNMax(2))
            Assert.Equal(5.5, .NNMittel(2), 6)
            Assert.Equal(2, .InputCount)
            Assert.Equal(3, .OutputParentIndex(1))
        End With
        Assert.Equal("demo", model1.applicationname)
        Assert.Equal(3, DBForm.DataGridView1.Rows.Count)
        Assert.Equal("b", DBForm.DataGridView1.Columns(2).HeaderText)
        ' The status shows rows / parameters: 3 / 4.
        Assert.Equal("3 / 4", mdi.ToolStripStatusLabel1.Text)
    End Sub

    <Fact>
    Public Sub Start_DisablesTheMenusThatNeedData()
        StartProgram()
        Dim main As MDIParent1 = mdi
        ' A second main window is built so the menus can be checked before any data is loaded. The
        ' shared mdi is restored in Finally so later tests keep the original.
        mdi = New MDIParent1
        Try
            mdi.Show()
            Assert.False(mdi.EditMenu.Enabled)
            Assert.False(mdi.DynaSimToolStripButton.Enabled)
            Assert.True(mdi.ToolsMenu.Enabled)
            Assert.True(mdi.OptionsToolStripMenuItem.Enabled)
            Assert.False(mdi.DynaSimToolStripMenuItem.Enabled)
        Finally
            mdi.Dispose()
            mdi = main
        End Try
    End Sub

    <Fact>
    Public Sub FailedLoads_StatusShowsNoFileAndNoNet()
        StartProgram()
        Dim dir As String = TempDir()
        Dim pat As String = LinearPat(Path.Combine(dir, "lin.pat"), 20)
        Dim notAFile As String = Path.Combine(dir, "empty.pat")
        File.WriteAllText(notAFile, "")
        ' Each round first restores a loaded and trained state and then points both file paths at
        ' an empty file. This way the failed load must actively clear the status texts and disable
        ' the Edit menu.
        For Each failed As Action In {Sub() model1.LoadPatfile(), Sub() model1.NetzLaden()}
            model1.PatFile = pat
            model1.LoadPatfile()
            model1.StartLernen()
            model1.PatFile = notAFile : model1.DscFile = notAFile
            Assert.StartsWith(All_Labels(245, Language), AnswerDialogs(failed).Single)
            Assert.Equal({"", "0 / 0", All_Labels(5000, Language)}, {mdi.ToolStripStatusLabel.Text, mdi.ToolStripStatusLabel1.Text, mdi.ToolStripStatusLabel2.Text})
            Assert.False(mdi.EditMenu.Enabled)
        Next
    End Sub

    <Fact>
    Public Sub ChangeCsvPat_ConvertsCommaSeparatedFile_AndRefusesEmptySeparator()
        StartProgram()
        Dim dir As String = TempDir()
        Dim csv As String = Path.Combine(dir, "data.csv")
        File.WriteAllLines(csv, {"a,b", "1,2", "3,4"})
        Dim args() As Object = {csv}
        Dim result As Object = Nothing
        ' The argument array is kept so the ByRef path can be read back. After a successful
        ' conversion it holds data.pat, with separators normalised for comparison.
        AnswerDialogs(Sub() result = CallPrivate(mdi, "ChangeCsvPat", args), ",")
        Assert.True(CBool(result))
        Assert.Equal(Path.Combine(dir, "data.pat"), CStr(args(0)).Replace("\", "/"))
        Assert.Equal({"a;b", "1;2", "3;4"}, File.ReadAllLines(CStr(args(0))))

        Dim args2() As Object = {csv}
        ' An empty separator is refused with label 244, returns False and leaves the path
        ' untouched.
        Dim seen = AnswerDialogs(Sub() result = CallPrivate(mdi, "ChangeCsvPat", args2), "")
        Assert.False(CBool(result))
        Assert.Contains(All_Labels(244, Language), seen)
        Assert.Equal(csv, CStr(args2(0)))
    End Sub

    <Fact>
    Public Sub CopyPatFileData_ShiftsDelayedParameter_AndDataCourseShowsIt()
        StartProgram()
        Dim f As String = WritePat(Path.Combine(TempDir(), "d.pat"), "x;y", {"1;10", "2;20", "3;30", "4;40"})
        model1.PatFile = f
        model1.LoadPatfile()
        ' x(-2) reads x two rows back. Rows 1 and 2 have no earlier value and take the first
        ' value, which gives 1, 1, 1, 2, while y's row 3 keeps 30.
        Dim p As Integer = model1.Netz1.AddParameter("x(-2)", 1, -2, "E")
        Dim AData(,) As String = Nothing
        model1.Netz1.CopyPatFileData(AData)
        Assert.Equal({"1", "1", "1", "2"}, Enumerable.Range(1, 4).Select(Function(i) AData(i, p)))
        Assert.Equal("30", AData(3, 2))
        Dim before As Integer = DVFormCounter
        model1.DatenVerlauf(0)
        Dim dv As DatenVerlaufForm = OpenForm(Of DatenVerlaufForm)()
        Assert.Equal(before + 1, DVFormCounter)
        dv.Close()
        ' DoEvents lets the close events run before the counter is checked.
        Application.DoEvents()
        Assert.Equal(before, DVFormCounter)
    End Sub

    <Fact>
    Public Sub ScrollBarPaging_KeepsTheWidth_InDataCourseAndDynaSim()
        StartProgram()
        model1.PatFile = LinearPat(Path.Combine(TempDir(), "lin.pat"), 60)
        model1.LoadPatfile()
        model1.StartLernen()
        model1.DatenVerlauf(0)
        AnswerDialogs(Sub() model1.DynaSim(model1.PatFile))
        For Each f As Form In {OpenForm(Of DatenVerlaufForm)(), OpenForm(Of DynaSimForm)()}
            ' The same control names exist on both forms, so one lookup by name serves both.
            Dim c = Function(name As String) AllControls(f).First(Function(x) x.Name = name)
            Dim shown = Function() CInt(c("TextBox2").Text) - CInt(c("TextBox1").Text)
            ' A window of rows 10 to 20 is set and drawn once. Each simulated scroll then has to
            ' keep the width within one row.
            c("TextBox1").Text = "10" : c("TextBox2").Text = "20"
            c("PictureBox1").Refresh()
            For Each click As String In {"LargeIncrement", "SmallIncrement", "SmallIncrement", "LargeDecrement"}
                Dim width As Integer = shown()
                ' The scroll methods are protected, so they are invoked by reflection to act like
                ' clicks on the bar.
                GetType(ScrollBar).GetMethod(click, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(c("HScrollBar1"), Nothing)
                Assert.InRange(shown(), width, width + 1)
            Next
        Next
    End Sub

    <Fact>
    Public Sub DataCourse_ConstantColumn_IsDrawn_ValueEntryTakesTheCurveValue_AxisEntryChecked()
        StartProgram()
        model1.PatFile = WritePat(Path.Combine(TempDir(), "c.pat"), "x;c;y", Enumerable.Range(1, 30).Select(Function(i) i & ";5;" & 2 * i))
        model1.LoadPatfile()
        model1.DatenVerlauf(2)
        Dim dv As DatenVerlaufForm = OpenForm(Of DatenVerlaufForm)()
        dv.PictureBox1.Refresh()
        ' Column c is always 5, yet the top of the axis must lie above the bottom, so a constant
        ' curve still gets a drawable range.
        Assert.True(CSng(FieldOf(dv, "YO")) > CSng(FieldOf(dv, "YU")))
        ' A left click in the middle followed by the value menu item puts the curve's value, 5,
        ' into TextBox5.
        CallPrivate(dv, "picturebox1_MouseUp", {Nothing, New MouseEventArgs(MouseButtons.Left, 1, dv.PictureBox1.Width \ 2, dv.PictureBox1.Height \ 2, 0)})
        CallPrivate(dv, "WertToolStripMenuItem_Click", {Nothing, EventArgs.Empty})
        Assert.Equal(5.0, CDbl(dv.TextBox5.Text))
        dv.TextBox6.Text = ""
        ' An empty axis entry is refused with label 2690.
        Assert.Equal({All_Labels(2690, Language)}, AnswerDialogs(Sub() CallPrivate(dv, "Button10_Click", {Nothing, EventArgs.Empty})))
    End Sub

    <Fact>
    Public Sub DataCourse_OriginalValuesWithNet_PlotsTheForecast()
        StartProgram()
        model1.PatFile = LinearPat(Path.Combine(TempDir(), "lin.pat"), 60)
        model1.LoadPatfile()
        model1.StartLernen()
        model1.DatenVerlauf(4)
        Dim dv As DatenVerlaufForm = OpenForm(Of DatenVerlaufForm)()
        dv.PictureBox1.Refresh()
        CallPrivate(dv, "Button5_Click", {Nothing, EventArgs.Empty})
        Dim AData(,) As String = Nothing
        model1.Netz1.CopyPatFileData(AData)
        Dim outval(1) As String
        model1.Netz1.NNFunction({"", AData(5, 1), AData(5, 2), AData(5, 3)}, outval)
        Dim YP(,) As Single = CType(FieldOf(dv, "YP"), Single(,))
        ' With the net, the plotted value for row 5 matches NNFunction on that row's inputs to 3
        ' decimals and differs from the measured y.
        Assert.Equal(CSng(outval(1)), YP(1, 5), 3)
        Assert.NotEqual(CSng(AData(5, 4)), YP(1, 5))
    End Sub

End Class
