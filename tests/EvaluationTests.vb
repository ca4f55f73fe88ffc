''' <summary>
''' Checks the evaluation jobs that run on a trained net, judging each result against the known
''' LinearPat data, y = 2 + 3 x1 − 2 x2 with x3 having no effect. TrainLinear starts the program,
''' writes that data, optionally raises one y value by 40, then loads the file and trains. Each test
''' reads its result from the last opened window through OpenForm and Table.
''' </summary>
Public Class EvaluationTests

    ''' <summary>Loads LinearPat (y of row 50 made wrong by +40 when asked) and trains the net.</summary>
    Private Function TrainLinear(Optional ByVal wrongRow As Boolean = False) As String
        StartProgram()
        Dim f As String = LinearPat(Path.Combine(TempDir(), "lin.pat"))
        If wrongRow Then
            Dim lines = File.ReadAllLines(f)
            ' lines(50) is data row 50 after the header, and c(3) is its y column.
            Dim c = lines(50).Split(";"c)
            c(3) = (Double.Parse(c(3), Globalization.CultureInfo.InvariantCulture) + 40).ToString(Globalization.CultureInfo.InvariantCulture)
            lines(50) = String.Join(";", c)
            File.WriteAllLines(f, lines)
        End If
        model1.PatFile = f
        model1.LoadPatfile()
        model1.StartLernen()
        Return f
    End Function

    <Fact>
    Public Sub JobsWithoutNet_ShowMessage173()
        StartProgram()
        model1.AbBlenden()
        For Each job As Action In {Sub() model1.ProgLernTestSet(), Sub() model1.ProgValidationset("x.pat"), Sub() model1.Ausreisser(),
                                   Sub() model1.Einflussanalyse(), Sub() model1.Einflussplot(), Sub() model1.InputOptimieren(), Sub() AutoDoku()}
            ' After AbBlenden there is no net, so each job must show exactly message 173 and open
            ' nothing.
            Assert.Equal({All_Labels(173, Language)}, AnswerDialogs(job))
        Next
        Assert.Empty(mdi.MdiChildren)
    End Sub

    <Fact>
    Public Sub ProgValidationset_CountsWindow_AndEmptyNameBringsItToFront()
        TrainLinear()
        ' Same seed as the training file, so these 50 rows are the first 50 training rows.
        Dim vali As String = LinearPat(Path.Combine(TempDir(), "lin.vali"), 50)
        model1.ProgValidationset(vali)
        Dim f = OpenForm(Of ProgForm)()
        Assert.Equal(1, ValiFormCounter)
        Assert.Equal(50, Table(f).Rows.Count)
        Assert.Equal(All_Labels(5110, Language), Table(f).Rows(0)(1))
        Assert.InRange(CDbl(CType(f.StatGrid.DataSource, DataTable).Rows(0)(2)), 0.99, 1)
        Assert.Equal(200, model1.Netz1.NNDatages)
        model1.ProgLernTestSet()
        Assert.NotSame(f, mdi.ActiveMdiChild)
        ' An empty name opens no file; the test expects it to bring the existing validation window
        ' back to the front.
        model1.ProgValidationset("")
        Assert.Same(f, mdi.ActiveMdiChild)
        f.Close()
        Assert.Equal(0, ValiFormCounter)
    End Sub

    <Fact>
    Public Sub ProgValidationset_FileWithoutAColumnOfTheNet_Refused()
        StartProgram()
        Dim dir As String = TempDir()
        Dim lines() As String = File.ReadAllLines(LinearPat(Path.Combine(dir, "lin.pat"), 60))
        ' Appends a text column named batch, valued b1, to every row, so the net is trained on a
        ' column that lin.pat does not have.
        model1.PatFile = WritePat(Path.Combine(dir, "batch.pat"), lines(0) & ";batch", lines.Skip(1).Select(Function(l) l & ";b1"))
        model1.LoadPatfile()
        model1.StartLernen()
        Dim seen = AnswerDialogs(Sub() model1.ProgValidationset(Path.Combine(dir, "lin.pat")))
        Assert.StartsWith(All_Labels(245, Language), seen.Single)
        Assert.Empty(mdi.MdiChildren)
        ' RawData(60, 5) is row 60 of the fifth column, batch; it and the count of 60 rows must
        ' survive the refused load.
        Assert.Equal({"60", "b1"}, {CStr(model1.Netz1.NNDatages), model1.Netz1.RawData(60, 5)})
    End Sub

    <Fact>
    Public Sub Ausreisser_ListsTheRowMadeWrong()
        TrainLinear(True)
        model1.Ausreisser()
        Dim t = Table(OpenForm(Of TabellenForm)())
        Assert.Equal(1, t.Rows.Count)
        ' Only row 50, whose y was raised by 40, is listed, and it is listed against column y.
        Assert.Equal({"50", "y"}, {CStr(t.Rows(0)(0)), CStr(t.Rows(0)(1))})
    End Sub

    <Fact>
    Public Sub Einflussanalyse_InputWithoutEffectNearZero()
        TrainLinear()
        model1.Einflussanalyse()
        Dim t = Table(OpenForm(Of TabellenForm)())
        Assert.Equal({"x1", "x2", "x3"}, t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        ' The ranges follow the coefficients 3, −2 and 0 on inputs spanning 0 to 10: x1 outweighs
        ' x2, and x3 stays near zero.
        Assert.InRange(CDbl(t.Rows(0)(1)), 40, 80)
        Assert.InRange(CDbl(t.Rows(1)(1)), 25, 60)
        Assert.InRange(CDbl(t.Rows(2)(1)), 0, 5)
    End Sub

    <Fact>
    Public Sub Einflussplot_LinearInputsGiveRisingAndFallingLines()
        TrainLinear()
        model1.Einflussplot()
        Dim f = OpenForm(Of TabellenForm)()
        Dim boxes = AllControls(f).OfType(Of ComboBox).ToList
        Assert.Equal("y", boxes(0).SelectedItem)
        Dim ys = f.Curves.Single.Item3
        ' Compares each point with the next; along x1 the curve must rise strictly, and after
        ' index 1 selects x2 it must fall strictly.
        Assert.True(ys.Zip(ys.Skip(1), Function(a, b) b > a).All(Function(b) b))
        boxes(1).SelectedIndex = 1
        Assert.Equal("x2", f.XTitle)
        ys = f.Curves.Single.Item3
        Assert.True(ys.Zip(ys.Skip(1), Function(a, b) b < a).All(Function(b) b))
    End Sub

    <Fact>
    Public Sub InputOptimieren_MarksInputWithoutEffect_AndKeepsTheNet()
        TrainLinear()
        Dim AData(,) As String = Nothing
        model1.Netz1.CopyPatFileData(AData)
        Dim before = model1.Netz1.Forecast(AData)
        Dim tf As Double = model1.Netz1.TestFehler
        model1.InputOptimieren()
        Dim t = Table(OpenForm(Of TabellenForm)())
        ' Only the fourth row carries the mark, while the net's types, input count, test error and
        ' forecasts are expected to stay as they were.
        Assert.Equal({"", "", "", "X"}, t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(2))))
        Assert.Equal({"E", "E", "E", "A"}, model1.Netz1.iotyp.Skip(1))
        Assert.Equal(3, model1.Netz1.InputCount)
        Assert.Equal(tf, model1.Netz1.TestFehler)
        Assert.Equal(before, model1.Netz1.Forecast(AData))
    End Sub

    <Fact>
    Public Sub AutoDoku_WritesFileWithParametersErrorsAndInfluences()
        Dim pat As String = TrainLinear()
        AutoDoku()
        Dim doku As String = Path.Combine(Path.GetDirectoryName(pat), "lin_Doku.txt")
        Dim text As String = File.ReadAllText(doku)
        Assert.Contains(pat, text)
        Assert.Contains(Sformat(model1.Netz1.TestFehler, 4), text)
        Assert.Contains("x3", text)
        Dim x3 As DataRow = model1.EinflussTabelle().Rows(2)
        ' The documentation line pads the name to 16 characters before the value taken from
        ' EinflussTabelle.
        Assert.Contains("x3".PadRight(16) & CStr(x3(1)), text)
        Assert.Equal(text, OpenForm(Of TabellenForm)().TextBox1.Text)
    End Sub

End Class
