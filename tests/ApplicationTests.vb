''' <summary>
''' Tests the application builders: user modules, multi-net files, online runs and closed-loop
''' simulation. SavedNet loads the linear data written by LinearPat, optionally edits the net,
''' trains it and saves a .dsc, and every test starts from such files. Each application form is
''' opened through a private MDI menu handler, saved and reloaded where it has a file format, and
''' run. Its outputs are then compared with a net reloaded from the same .dsc through NNFunction or
''' Forecast, so a mismatch points at the application rather than at training.
''' </summary>
Public Class ApplicationTests

    ''' <summary>Trains a net on the linear data (edit may change its parameters first) and saves it.</summary>
    Private Function SavedNet(ByVal dsc As String, Optional ByVal edit As Action(Of NNToolNet) = Nothing) As String
        ' lin.pat goes into the .dsc's directory because the multi-net test later reads it from
        ' there. edit runs after the load and before Train, so its changes are part of the trained
        ' net.
        model1.PatFile = LinearPat(Path.Combine(Path.GetDirectoryName(dsc), "lin.pat"))
        model1.LoadPatfile()
        If edit IsNot Nothing Then edit(model1.Netz1)
        model1.Netz1.Train()
        model1.Netz1.SaveDsc(dsc)
        Return dsc
    End Function

    ''' <summary>Net 2: without x2, with x1 of the row before as input.</summary>
    Private Sub DelayedNet(ByVal n As NNToolNet)
        ' Parameter 2 (x2) becomes an identifier, and SetIOIndex is called right after that type
        ' change, before AddParameter appends x1 read from column 1 with delay -1 as an input.
        n.iotyp(2) = "K"
        n.SetIOIndex()
        n.AddParameter("x1(-1)", 1, -1, "E")
    End Sub

    Private Function Loaded(ByVal dsc As String) As NNToolNet
        Dim n As New NNToolNet
        n.LoadDsc(dsc)
        Return n
    End Function

    Private Sub Menu(ByVal handler As String)
        ' Private menu handlers are called by name with a null sender and empty arguments, as a
        ' click would call them.
        CallPrivate(mdi, handler, {Nothing, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub UserModule_MadeFromSavedNet_ComputesAsTheNet()
        StartProgram()
        ' Outside the "Full" version, the menu only shows label 246 and opens no form. VersionType
        ' is set afterwards so the same menu then works.
        Assert.Equal({All_Labels(246, Language)}, AnswerDialogs(Sub() Menu("NeuesUsermoduleToolStripMenuItem_Click")))
        Assert.Null(OpenForm(Of UserModuleApplicationForm)())
        VersionType = "Full"
        Dim dir As String = TempDir()
        Dim dsc As String = SavedNet(Path.Combine(dir, "net1.dsc"))
        Menu("NeuesUsermoduleToolStripMenuItem_Click")
        Dim f As UserModuleApplicationForm = OpenForm(Of UserModuleApplicationForm)()
        f.SetNet(dsc)
        f.TextBox1.Text = "Pump"
        f.SaveModule(Path.Combine(dir, "pump.mod"))
        f.Close()
        ' A counter of 0 after Close shows the form released itself.
        Assert.Equal(0, UMAFormCounter)

        ' A fresh form loads pump.mod, so the name and the default input box must come from the
        ' file. The default is the mean of parameter 2 at 4 decimals.
        Dim m As New UserModuleApplicationForm With {.MdiParent = mdi}
        m.UMLoad(Path.Combine(dir, "pump.mod"))
        m.Show()
        Assert.Equal("Pump", m.TextBox1.Text)
        Assert.Equal(Sformat(model1.Netz1.NNMittel(2), 4), m.InBoxes(1).Text)
        m.InBoxes(0).Text = "7"
        m.InBoxes(1).Text = "3"
        m.Button3.PerformClick()
        Dim outval(1) As String
        ' The reference call leaves index 0 empty, passes 7 and 3, and uses whatever the third box
        ' shows, matching what Button3 computed from.
        model1.Netz1.NNFunction({"", "7", "3", m.InBoxes(2).Text}, outval)
        Assert.Equal(Sformat(CDbl(outval(1)), 4), m.OutBoxes(0).Text)
        Assert.InRange(CDbl(m.OutBoxes(0).Text), 16.0, 18.0)
    End Sub

    <Fact>
    Public Sub MultiNet_WritesBothNetsOutputs_OnEveryRow()
        StartProgram("Full")
        Dim dir As String = TempDir()
        Dim dsc1 As String = SavedNet(Path.Combine(dir, "net1.dsc"))
        Dim dsc2 As String = SavedNet(Path.Combine(dir, "net2.dsc"), AddressOf DelayedNet)
        Menu("NeueMultinetzanwendungToolStripMenuItem_Click")
        Dim f As MultiNetApplicationForm = OpenForm(Of MultiNetApplicationForm)()
        ' dsc1 is listed twice; removing the selected entry at index 2 leaves one each, so the
        ' result has exactly two output columns.
        f.ListBox1.Items.AddRange({dsc1, dsc2, dsc1})
        f.ListBox1.SelectedIndex = 2
        f.Button2.PerformClick()
        f.MNASave(Path.Combine(dir, "both.mna"))
        f.Close()

        Dim g As New MultiNetApplicationForm With {.MdiParent = mdi}
        g.MNALoad(Path.Combine(dir, "both.mna"))
        g.Show()
        ' the data file has its columns in another order
        Dim data As String = WritePat(Path.Combine(dir, "data.pat"), "x3;y;x1;x2",
            File.ReadAllLines(Path.Combine(dir, "lin.pat")).Skip(1).Select(Function(l) l.Split(";"c)).Select(Function(c) String.Join(";", c(2), c(3), c(0), c(1))))
        g.Compute(data, Path.Combine(dir, "result.pat"))
        Dim lines() As String = File.ReadAllLines(Path.Combine(dir, "result.pat"))
        Assert.Equal("x3;y;x1;x2;net1_y;net2_y", lines(0))
        ' The 201 lines are the header plus the 200 data rows.
        Assert.Equal(201, lines.Length)
        ' Each net's forecast on its own data is the reference: column 4 for net1 and column 5 for
        ' net2, to 8 decimals.
        For Each t In {Tuple.Create(dsc1, 4), Tuple.Create(dsc2, 5)}
            Dim n As NNToolNet = Loaded(t.Item1), AData(,) As String = Nothing
            n.CopyPatFileData(AData)
            Dim p(,) As Double = n.Forecast(AData)
            For r As Integer = 1 To 200
                Assert.Equal(p(r, 1), CDbl(lines(r).Split(";"c)(t.Item2)), 8)
            Next
        Next
    End Sub

    <Fact>
    Public Sub OnLine_AppendsALinePerTick_UntilStop_AndRefusesMissingInput()
        StartProgram("Full")
        Dim dir As String = TempDir()
        Dim dsc1 As String = SavedNet(Path.Combine(dir, "net1.dsc"))
        Dim dsc2 As String = SavedNet(Path.Combine(dir, "net2.dsc"), AddressOf DelayedNet)
        ' The .mna file is written by hand as one .dsc path per line.
        File.WriteAllLines(Path.Combine(dir, "both.mna"), {dsc1, dsc2})
        Menu("NeueOnlineAnwendungToolStripMenuItem_Click")
        Dim f As OnLineApplicationForm = OpenForm(Of OnLineApplicationForm)()
        f.OLALoad(Path.Combine(dir, "both.mna"))
        Dim input As String = Path.Combine(dir, "in.pat"), output As String = Path.Combine(dir, "out.pat")
        f.TextBox1.Text = input
        f.TextBox2.Text = output
        f.TextBox3.Text = "0.1"
        ' Starting before the input file exists is refused with label 159 and the path. The timer
        ' stays off and no output file appears.
        Assert.Equal({All_Labels(159, Language) & input}, AnswerDialogs(Sub() f.Button4.PerformClick()))
        Assert.False(f.Timer1.Enabled)
        Assert.False(File.Exists(output))

        WritePat(input, "x1;x2;x3", {"1;1;1"})
        f.Button4.PerformClick()
        ' With a 0.1 s interval, three lines means the header and at least two ticks. The appended
        ' row must then show up within two further lines.
        WaitFor(Function() File.ReadAllLines(output).Length >= 3)
        File.AppendAllText(input, "5;2;1" & vbLf)
        Dim n As Integer = File.ReadAllLines(output).Length
        WaitFor(Function() File.ReadAllLines(output).Length >= n + 2)
        f.Button5.PerformClick()
        Dim lines() As String = File.ReadAllLines(output)
        Assert.Equal(All_Labels(5625, Language) & ";net1_y;net2_y", lines(0))
        Dim last() As String = lines.Last.Split(";"c), outval(1) As String
        Loaded(dsc1).NNFunction({"", "5", "2", "1"}, outval)
        Assert.Equal(CDbl(outval(1)), CDbl(last(1)), 8)
        ' For net2 the second value is 1, the x1 of the row before 5;2;1, which its x1(-1) input
        ' reads.
        Loaded(dsc2).NNFunction({"", "5", "1", "1"}, outval)
        Assert.Equal(CDbl(outval(1)), CDbl(last(2)), 8)
        ' Every written line is also echoed in TextBox4. After half a second the file has not
        ' grown, which shows that Button5 stopped the timer.
        Assert.Equal(lines.Length, f.TextBox4.Lines.Count(Function(l) l <> ""))
        WaitFor(Function() False, 0.5)
        Assert.Equal(lines.Length, File.ReadAllLines(output).Length)
    End Sub

    <Fact>
    Public Sub ClosedLoop_ReachesSetPoint_AndClampsActuator()
        StartProgram("Full")
        Dim dsc As String = SavedNet(Path.Combine(TempDir(), "net1.dsc"))
        Menu("ClosedLoopSimuMenuItem_Click")
        Dim f As ClosedLoopSimulationForm = OpenForm(Of ClosedLoopSimulationForm)()
        f.LoadNet(dsc)
        ' The set point starts at the mean of parameter 4, y.
        Assert.Equal(Sformat(model1.Netz1.NNMittel(4), 4), f.TextBox1.Text)
        f.TextBox1.Text = "12"
        f.Button2.PerformClick()
        ' The run has 101 points and ends within 0.01 of 12, with the actuator settled between 6
        ' and 7.4 and three curves drawn.
        Assert.Equal(101, f.Y.Length)
        Assert.InRange(f.Y.Last, 11.99, 12.01)
        Assert.InRange(f.U.Last, 6.0, 7.4)
        Assert.Equal(3, f.Plot.Curves.Count)
        ' A set point of 100 is out of reach, so the actuator is expected to stop at the maximum
        ' of parameter 1 and go no higher.
        f.TextBox1.Text = "100"
        f.Simulate()
        Assert.Equal(model1.Netz1.NNMax(1), f.U.Max)
    End Sub

    Private Sub WaitFor(ByVal cond As Func(Of Boolean), Optional ByVal seconds As Double = 10)
        Dim t As Date = Now
        ' The loop pumps messages so timer ticks run on this thread. After the time limit it
        ' returns without failing, and the caller's asserts report the miss.
        Do Until cond() OrElse (Now - t).TotalSeconds > seconds
            Application.DoEvents()
            Threading.Thread.Sleep(20)
        Loop
    End Sub

    <Fact>
    Public Sub OpenUserModule_Cancelled_KeepsTheOpenWindows()
        StartProgram("Full")
        model1.PatFile = LinearPat(Path.Combine(TempDir(), "lin.pat"), 30)
        model1.LoadPatfile()
        model1.DatenVerlauf(0)
        Dim dv As DatenVerlaufForm = OpenForm(Of DatenVerlaufForm)()
        ' The open-module dialog is cancelled; the data course window must survive and no module
        ' form may appear.
        AnswerDialogs(Sub() Menu("UsermoduleÖffnenToolStripMenuItem_Click"))
        Assert.False(dv.IsDisposed)
        Assert.Null(OpenForm(Of UserModuleApplicationForm)())
    End Sub

End Class
