''' <summary>
''' Covers training and what follows it: the learning parameters, StartLernen and its refusals,
''' forecasts for the training rows, and saving and reopening a net. It also covers DynaSim with
''' delayed columns and saving into a missing folder. LoadLinear starts the program and loads the
''' LinearPat data; most tests then train with StartLernen. Results are read from the last opened
''' window, or from private fields through FieldOf. Tests that set VersionType to Full rely on
''' StartProgram resetting the edition for the next test.
''' </summary>
Public Class TrainingTests

    Private Function LoadLinear() As String
        StartProgram()
        model1.PatFile = LinearPat(Path.Combine(TempDir(), "lin.pat"))
        model1.LoadPatfile()
        Return model1.PatFile
    End Function

    <Fact>
    Public Sub LernParameterSetzen_SetsValues_AndRefusesInvalidEntry()
        LoadLinear()
        ' CStr(0.2) writes the decimal with the current culture's separator, and the four parts
        ' become NNHidden, NNLernrate, NNEpochen and NNTestAnteil in tab order.
        AnswerDialogs(Sub() model1.LernParameterSetzen(), "8|" & CStr(0.2) & "|100|25")
        With model1.Netz1
            Assert.Equal({8, 100}, {.NNHidden, .NNEpochen})
            Assert.Equal({0.2, 25}, {.NNLernrate, .NNTestAnteil})
            ' Each entry breaks one rule (a non-number, rate 0, epochs −1, test share 100); each
            ' must give 5104 and change nothing.
            For Each bad As String In {"x|0.2|100|25", "8|0|100|25", "8|0.2|-1|25", "8|0.2|100|100"}
                Dim seen = AnswerDialogs(Sub() model1.LernParameterSetzen(), bad.Replace("0.2", CStr(0.2)))
                Assert.Contains(All_Labels(5104, Language), seen)
            Next
            Assert.Equal({8, 100}, {.NNHidden, .NNEpochen})
            Assert.Equal({0.2, 25}, {.NNLernrate, .NNTestAnteil})
        End With
    End Sub

    <Fact>
    Public Sub StartLernen_ShowsErrorsInStatusBar_AndRefusesWithoutDataInputOrOutput()
        StartProgram()
        model1.AbBlenden()
        Assert.Contains(All_Labels(5105, Language), AnswerDialogs(Sub() model1.StartLernen()))
        LoadLinear()
        ' Making y an input leaves no output, so training is refused and no net exists.
        model1.Netz1.iotyp(4) = "E"
        model1.Netz1.SetIOIndex()
        Assert.Contains(All_Labels(5105, Language), AnswerDialogs(Sub() model1.StartLernen()))
        Assert.False(model1.Netz1.NetzGeladen)

        model1.Netz1.iotyp(4) = "A"
        model1.Netz1.SetIOIndex()
        model1.StartLernen()
        Assert.True(model1.Netz1.NetzGeladen)
        Assert.InRange(model1.Netz1.TestFehler, 0, 1)
        Assert.Contains(All_Labels(5002, Language) & Sformat(model1.Netz1.TestFehler, 4), mdi.ToolStripStatusLabel2.Text)
        Assert.False(mdi.ToolStripProgressBar1.Available)
    End Sub

    <Fact>
    Public Sub ProgLernTestSet_ShowsForecastsCloseToMeasured()
        LoadLinear()
        model1.StartLernen()
        model1.ProgLernTestSet()
        Dim f = OpenForm(Of ProgForm)()
        Dim t = CType(f.DataGridView1.DataSource, DataTable)
        Assert.Equal(200, t.Rows.Count)
        ' 40 of the 200 rows, one fifth, are marked as the set named by label 5109.
        Assert.Equal(40, t.Select("Set = '" & All_Labels(5109, Language) & "'").Length)
        Dim s = CType(f.StatGrid.DataSource, DataTable)
        Assert.Equal("y", s.Rows(0)(0))
        Assert.InRange(CDbl(s.Rows(0)(1)), 0, 1)
        Assert.InRange(CDbl(s.Rows(0)(2)), 0.99, 1)
        Assert.InRange(CDbl(t.Rows(5)(2)) - CDbl(t.Rows(5)(3)), -2, 2)
    End Sub

    <Fact>
    Public Sub NetSavedAndLoaded_GivesSameForecasts_AndRecentEntryReopensIt()
        Dim pat As String = LoadLinear()
        model1.StartLernen()
        Dim AData(,) As String = Nothing
        model1.Netz1.CopyPatFileData(AData)
        Dim before = model1.Netz1.Forecast(AData)
        Dim dsc As String = Path.Combine(Path.GetDirectoryName(pat), "lin.dsc")
        model1.NetzSpeichernUnter(dsc)
        Assert.Equal(dsc, mdi.LF1ToolStripMenuItem.Text)
        Assert.True(mdi.LF1ToolStripMenuItem.Available)

        ' After AbBlenden, the recent entry must restore the net, data file, application name and
        ' identical forecasts.
        model1.AbBlenden()
        VersionType = "Full"
        mdi.LF1ToolStripMenuItem.PerformClick()
        Assert.True(model1.Netz1.NetzGeladen)
        Assert.Equal(pat, model1.PatFile)
        Assert.Equal("lin", model1.applicationname)
        Assert.Equal(before, model1.Netz1.Forecast(AData))
        Assert.Equal("200 / 4", mdi.ToolStripStatusLabel1.Text)

        Using m As New MDIParent1
            m.Show()
            Assert.Equal(dsc, m.LF1ToolStripMenuItem.Text)
            Dim n As Integer = ModulKlasse.RecentFiles().Count
            ' LF10 is expected to be visible only when ten recent files are stored; a fresh
            ' MDIParent1 shows the same first entry.
            Assert.Equal(n < 10, Not m.LF10ToolStripMenuItem.Available)
        End Using
    End Sub

    <Fact>
    Public Sub DynaSim_WithAutoregression_PlateauChangesForecast()
        Dim pat As String = LoadLinear()
        ' Adds column 4, y, with delay −1 as an extra input.
        model1.Netz1.AddParameter("y(-1)", 4, -1, "E")
        model1.StartLernen()
        Dim n As Integer = DSFormCounter
        Dim seen = AnswerDialogs(Sub() model1.DynaSim(pat))
        Assert.Contains(All_Labels(2969, Language), seen)
        Dim f = OpenForm(Of DynaSimForm)()
        Assert.Equal(n + 1, DSFormCounter)
        ' Reads rows 10 to 29 of column 4 from the private simulation array, because Range(10, 20)
        ' yields 20 indices.
        Dim y = Function() Enumerable.Range(10, 20).Select(Function(i) CDbl(CType(FieldOf(f, "ADataSimu"), String(,))(i, 4))).ToArray
        Dim before = y()
        f.RadioButton2.Checked = True
        f.ComboBox1.SelectedIndex = 0
        f.TextBox3.Text = "1" : f.TextBox4.Text = "100" : f.TextBox5.Text = "9"
        f.Button6.PerformClick()
        Dim after = y()
        ' With 1, 100 and 9 entered and the run started, the mean of those rows must rise by more
        ' than 5.
        Assert.True(after.Average > before.Average + 5)
    End Sub

    <Fact>
    Public Sub DynaSim_NetWithEveryInputDelayed_Refused()
        StartProgram()
        Dim rows = Enumerable.Range(1, 40).Select(Function(i) (i Mod 7) & ";" & 2 * ((i + 4) Mod 7))
        model1.PatFile = WritePat(Path.Combine(TempDir(), "uv.pat"), "u;v", rows)
        model1.LoadPatfile()
        model1.TotZeitenSetzen()
        Dim f As TotzeitenForm = OpenForm(Of TotzeitenForm)()
        ' Delay 3 in the table's only row delays every input, so DynaSim must refuse with 5012 and
        ' open no window.
        f.Table1.Rows(0)(1) = "3"
        f.Button1.PerformClick()
        model1.StartLernen()
        Dim n As Integer = DSFormCounter
        Assert.Equal({All_Labels(5012, Language)}, AnswerDialogs(Sub() model1.DynaSim(model1.PatFile)))
        Assert.Equal(n, DSFormCounter)
    End Sub

    <Fact>
    Public Sub DynaSim_DelaysOfBothSigns_ShiftTheRows_SimulationFromRow1_AxisEntryChecked()
        Dim pat As String = LoadLinear()
        Dim ahead As Integer = model1.Netz1.AddParameter("x1(+2)", 1, 2, "E")
        model1.Netz1.AddParameter("y(-2)", 4, -2, "E")
        model1.StartLernen()
        AnswerDialogs(Sub() model1.DynaSim(pat))
        Dim f = OpenForm(Of DynaSimForm)()
        Dim AData(,) As String = Nothing
        model1.Netz1.CopyPatFileData(AData)
        Dim sim = Function() CType(FieldOf(f, "ADataSimu"), String(,))
        For Each i As Integer In {10, 199, 200}
            ' The simulation copy of the +2 column must equal the loaded data at rows 10, 199 and
            ' 200, the last two being where a shift of 2 reaches the end.
            Assert.Equal(CDbl(AData(i, ahead)), CDbl(sim()(i, ahead)), 6)
        Next
        f.RadioButton2.Checked = True
        f.ComboBox1.SelectedIndex = 0
        f.TextBox3.Text = "1" : f.TextBox4.Text = "50" : f.TextBox5.Text = "9"
        f.Button6.PerformClick()
        Assert.Equal(9.0, CDbl(sim()(1, ahead)))
        Dim u, o As Single, t As Integer
        f.optimum_plotrange(5, 5, u, o, t)
        Assert.True(o > u)
        f.TextBox6.Text = "x"
        ' A non-numeric axis entry must give message 2988.
        Assert.Equal({All_Labels(2988, Language)}, AnswerDialogs(Sub() CallPrivate(f, "Button10_Click", {Nothing, EventArgs.Empty})))
    End Sub

    <Fact>
    Public Sub SaveNetAs_FolderMissing_ShowsTheError()
        LoadLinear()
        model1.StartLernen()
        VersionType = "Full"
        Dim dsc As String = Path.Combine(TempDir(), "missing", "lin.dsc")
        Dim seen = AnswerDialogs(Sub() CallPrivate(mdi, "NetzSpeichernUnterToolStripMenuItem_Click", {Nothing, EventArgs.Empty}), dsc)
        ' Two texts are recorded: the file dialog's title, then an error that names the missing
        ' folder.
        Assert.Equal(2, seen.Count)
        Assert.Contains("missing", seen(1))
    End Sub

End Class
