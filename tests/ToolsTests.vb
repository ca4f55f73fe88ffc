''' <summary>
''' Checks the tools that need a trained net, the options dialog, and the refusal when no net
''' exists. TrainedNet loads LinearPat (y = 2 + 3 x1 − 2 x2), sets x3's type to "K" and trains, so
''' the tools see two active inputs, one rising and one falling. Dialog answers go through
''' AnswerDialogs, where an answer such as "y|1" fills the dialog's text boxes in tab order.
''' </summary>
Public Class ToolsTests

    ''' <summary>Loads y = 2 + 3 x1 - 2 x2 with x3 deactivated and trains the net; returns the data file.</summary>
    Private Function TrainedNet(Optional ByVal edition As String = "Demo") As String
        StartProgram(edition)
        model1.PatFile = LinearPat(Path.Combine(TempDir(), "lin.pat"))
        model1.LoadPatfile()
        model1.Netz1.iotyp(3) = "K"
        ' SetIOIndex follows the type change; the tests then expect only x1 and x2 as inputs, for
        ' example two bars and a header of x1;x2;y.
        model1.Netz1.SetIOIndex()
        model1.Netz1.Train()
        Return model1.PatFile
    End Function

    <Fact>
    Public Sub Mischpult_OutputRisesWithX1_AndFallsWithX2()
        TrainedNet()
        model1.Mischpult()
        Dim f = OpenForm(Of MischpultForm)()
        Assert.Equal(2, f.Bars.Count)
        Dim start As Double = CDbl(f.Ausgabe(1))
        f.Bars(0).Value = 1000
        Dim up As Double = CDbl(f.Ausgabe(1))
        Assert.True(up > start + 10, up & " > " & start)
        f.Bars(1).Value = 1000
        Assert.True(CDbl(f.Ausgabe(1)) < up - 10)
    End Sub

    <Fact>
    Public Sub Optimierung_MaximumNearMaxX1AndMinX2_UnknownOutputRefused()
        TrainedNet()
        AnswerDialogs(Sub() model1.Optimierung(), "y|1")
        Dim t = Table(OpenForm(Of TabellenForm)())
        Assert.Equal({"x1", "x2", "y"}, t.Rows.Cast(Of DataRow).Select(Function(r) CStr(r(0))))
        With model1.Netz1
            ' NNMax and NNMin are indexed by data column (1 = x1, 2 = x2, 4 = y); for x1 spanning
            ' 0 to 10, the optimum must exceed 9.
            Assert.True(CDbl(t.Rows(0)(1)) > .NNMax(1) - 0.1 * (.NNMax(1) - .NNMin(1)))
            Assert.True(CDbl(t.Rows(1)(1)) < .NNMin(2) + 0.1 * (.NNMax(2) - .NNMin(2)))
            Assert.True(CDbl(t.Rows(2)(1)) > .NNMax(4) - 0.1 * (.NNMax(4) - .NNMin(4)))
        End With
        Dim seen = AnswerDialogs(Sub() model1.Optimierung(), "z|1")
        ' An unknown output name gives message 5404 followed by that name.
        Assert.Contains(All_Labels(5404, Language) & "z", seen)
    End Sub

    <Fact>
    Public Sub Versuchsplanung_ThreeLevelsTwoInputsGiveNineRuns_OneLevelRefused()
        Dim file As String = TrainedNet()
        AnswerDialogs(Sub() model1.Versuchsplanung(), "3")
        Dim t = Table(OpenForm(Of TabellenForm)())
        Assert.Equal(9, t.Rows.Count)
        Assert.Equal(model1.Netz1.NNMax(1), CDbl(t.Rows(8)(0)), 4)
        Dim lines() As String = IO.File.ReadAllLines(Path.Combine(Path.GetDirectoryName(file), "lin_VP.pat"))
        Assert.Equal("x1;x2;y", lines(0))
        ' Three levels for two inputs give 3 × 3 = 9 runs, so the file is the header plus nine
        ' lines, without x3 and with y filled in.
        Assert.Equal(10, lines.Length)
        Assert.True(IsNumeric(lines(9).Split(";"c)(2)))
        For Each n As String In {"0", "1"}
            Dim seen = AnswerDialogs(Sub() model1.Versuchsplanung(), n)
            Assert.Contains(All_Labels(5410, Language), seen)
        Next
    End Sub

    <Fact>
    Public Sub CreateBatchFile_CommandRunsBatchMode_DemoRefuses()
        Dim file As String = TrainedNet("Full")
        Dim dir As String = Path.GetDirectoryName(file)
        model1.CreateBatchFile()
        Dim cmd As String = IO.File.ReadAllText(Path.Combine(dir, "lin.bat")).Trim
        ' Splitting on quotes and dropping blank pieces leaves four arguments: the program, an
        ' existing file, the data file and the result file.
        Dim args() As String = cmd.Split(""""c).Where(Function(s) s.Trim <> "").ToArray
        Assert.Equal(4, args.Length)
        Assert.EndsWith("NNTool2018.exe", args(0))
        Assert.True(IO.File.Exists(args(1)))
        Assert.Equal(file, args(2))
        Dim netin() As String = {"", "", ""}, outval() As String = {"", ""}
        Assert.Equal(0, BatchRun(args(1), args(2), args(3)))
        Dim lines() As String = IO.File.ReadAllLines(Path.Combine(dir, "lin_Result.pat"))
        Assert.Equal("x1;x2;x3;y;y_Prog", lines(0))
        Assert.Equal(201, lines.Length)
        Dim c() As String = lines(1).Split(";"c)
        ' Val reads the "." written in the file whatever the current culture, and CStr then
        ' formats the number for that culture; index 0 of both arrays stays unused.
        netin(1) = CStr(Val(c(0))) : netin(2) = CStr(Val(c(1)))
        model1.Netz1.NNFunction(netin, outval)
        ' Column 4 of the result, y_Prog, must equal the net's own output to six decimals.
        Assert.Equal(CDbl(outval(1)), Val(c(4)), 6)

        VersionType = "Demo"
        Dim rc As Integer = 0
        Dim seen = AnswerDialogs(Sub() rc = BatchRun(args(1), args(2), Path.Combine(dir, "demo.pat")))
        Assert.NotEqual(0, rc)
        Assert.Contains(All_Labels(246, Language), seen)
        ' In the Demo edition the batch run returns non-zero with message 246 and writes no
        ' result.
        Assert.False(IO.File.Exists(Path.Combine(dir, "demo.pat")))
    End Sub

    <Fact>
    Public Sub ShowOptions_KeepsFolder_EnglishRelabelsMainWindow()
        StartProgram()
        Dim old As String = DefPath, dir As String = TempDir()
        Try
            AnswerDialogs(Sub() model1.ShowOptions(), dir)
            Assert.Equal(dir, DefPath)
            Assert.Equal("Datei", mdi.FileMenu.Text)
            ' Language 4 relabels the main window, and both settings are stored under
            ' RegistryKeyName.
            model1.OptionenSetzen(4, dir)
            Assert.Equal("File", mdi.FileMenu.Text)
            Assert.Equal("Mixing desk", mdi.MischpultToolStripMenuItem.Text)
            Dim key = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(RegistryKeyName)
            Assert.Equal(4, CInt(key.GetValue("Language")))
            Assert.Equal(dir, CStr(key.GetValue("DefPath")))
        Finally
            ' Restores language 3 and the old folder so that later tests see the previous labels
            ' and path.
            model1.OptionenSetzen(3, old)
        End Try
        Assert.Equal("Datei", mdi.FileMenu.Text)
    End Sub

    <Fact>
    Public Sub ToolsWithoutNet_ShowMessage173()
        StartProgram()
        model1.PatFile = LinearPat(Path.Combine(TempDir(), "lin.pat"))
        model1.LoadPatfile()
        Dim jobs As Action() = {AddressOf model1.Mischpult, AddressOf model1.Optimierung, AddressOf model1.Versuchsplanung, AddressOf model1.CreateBatchFile}
        For Each job As Action In jobs
            ' Data are loaded but no net is trained, so each tool must show only message 173.
            Assert.Equal({All_Labels(173, Language)}, AnswerDialogs(job))
        Next
        Assert.Empty(mdi.MdiChildren)
    End Sub

End Class
