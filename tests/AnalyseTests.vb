''' <summary>
''' Covers the analysis features: cross-correlation, dead times, the statistics and parameter table,
''' identifier selection, removing rows with gaps, and smoothing. Each test calls StartProgram,
''' writes a small .pat file and loads it with model1.LoadPatfile before driving any form, because
''' every analysis reads the loaded data in model1.Netz1. Dialogs are answered through
''' AnswerDialogs, which returns the messages shown. Refused entries are therefore checked by exact
''' text: an All_Labels entry followed by the row index and the rejected entry. Results are read
''' back from the shared model1, Analyseform1 and DBForm objects and from the Netz1 arrays, which
''' are indexed from 1.
''' </summary>
Public Class AnalyseTests

    ''' <summary>Loads a .pat of 150 rows x1;x2;y where y follows x1 three rows later.</summary>
    Private Shared Sub LoadLeadPat()
        ' Seed 3 makes the data the same on every run. x1 gets 153 values (0 to 152) so the first
        ' written row, i = 3, can reach x1(0) three rows back; rows 3 to 152 give the 150 rows.
        Dim rnd As New Random(3), x1(152) As Double, rows As New List(Of String)
        For i As Integer = 0 To 152
            x1(i) = rnd.NextDouble * 10
        Next
        For i As Integer = 3 To 152
            Dim x2 As Double = rnd.NextDouble * 10
            ' y(i) = 2*x1(i-3) + 0.3*x2, so y correlates strongly with x1 only at lag 3, and x2 is
            ' fresh noise on every row. InvariantCulture keeps the written numbers independent of
            ' the machine's culture.
            rows.Add(String.Join(";", {x1(i), x2, 2 * x1(i - 3) + 0.3 * x2}.Select(Function(v) v.ToString(Globalization.CultureInfo.InvariantCulture))))
        Next
        model1.PatFile = WritePat(Path.Combine(TempDir(), "lead.pat"), "x1;x2;y", rows)
        model1.LoadPatfile()
    End Sub

    <Fact>
    Public Sub CrossCorrelations_TableOfLags_AndOptimalInputsNamesLag3_CountingWindows()
        StartProgram()
        LoadLeadPat()
        ' CCFormCounter is global and outlives a single test, so the checks below compare against
        ' this starting value.
        Dim c0 As Integer = CCFormCounter
        ' Mode 0 with the answer "5" asks for lags 0 to 5, which gives 6 lag columns after the 2
        ' name columns. Because x1 is random, the x1/y row is high only in column "3" and near
        ' zero at lag "0".
        AnswerDialogs(Sub() model1.CrossCorrelations(0), "5")
        Dim t As DataTable = Table(OpenForm(Of TabellenForm))
        Assert.Equal(2 + 6, t.Columns.Count)
        Assert.True(CDbl(t.Rows(0)("3")) > 0.9)
        Assert.True(Math.Abs(CDbl(t.Rows(0)("0"))) < 0.3)
        ' Mode 2 lists the best lag per input: x1 pairs with y at lag 3, and x2 follows in row 1.
        ' Two tables are now open, so the counter is up by 2, and closing one lowers it by 1.
        AnswerDialogs(Sub() model1.CrossCorrelations(2), "10")
        Dim f As TabellenForm = OpenForm(Of TabellenForm)()
        t = Table(f)
        Assert.Equal({"x1", "y", "3"}, {t.Rows(0)(0), t.Rows(0)(1), t.Rows(0)(2)}.Select(Function(o) o.ToString))
        Assert.Equal("x2", t.Rows(1)(0).ToString)
        Assert.Equal(c0 + 2, CCFormCounter)
        f.Close()
        Assert.Equal(c0 + 1, CCFormCounter)
        ' An answer of -1 is refused with label 5311, "0: " and the entry, and no further table
        ' opens, so the counter stays at c0 + 1.
        Dim seen = AnswerDialogs(Sub() model1.CrossCorrelations(2), "-1")
        Assert.Contains(All_Labels(5311, Language) & "0: -1", seen)
        Assert.Equal(c0 + 1, CCFormCounter)
    End Sub

    <Fact>
    Public Sub DeadTime_RefusesWrongEntry_ShowsInSetParametersAndDataCourse_AndAddsDelayedCopy()
        StartProgram()
        LoadLeadPat()
        ' Table1 row r holds parameter r + 1, which is why delayptr is compared from index 1. Row
        ' 1 is set to a valid 2 first, so the loop shows that one bad row blocks the whole apply.
        model1.TotZeitenSetzen()
        Dim f As TotzeitenForm = OpenForm(Of TotzeitenForm)()
        f.Table1.Rows(1)(1) = "2"
        ' The three entries are a word, a negative number and a fraction; each is refused with row
        ' 0 named, and delayptr stays all zero.
        For Each wrong As String In {"drei", "-3", "1.5"}
            f.Table1.Rows(0)(1) = wrong
            Dim seen = AnswerDialogs(Sub() f.Button1.PerformClick())
            Assert.Equal({All_Labels(5311, Language) & "0: " & wrong}, seen)
            Assert.Equal({0, 0, 0}, model1.Netz1.delayptr.Skip(1))
        Next
        ' A dead time of 3 rows is stored as delay -3. Row 1 goes back to 0 so that only x1 is
        ' shifted.
        f.Table1.Rows(0)(1) = "3"
        f.Table1.Rows(1)(1) = "0"
        f.Button1.PerformClick()
        Assert.Equal({-3, 0, 0}, model1.Netz1.delayptr.Skip(1))
        model1.ShowAnalyseResults()
        Assert.Equal("3", Analyseform1.Table1.Rows(0)(4).ToString)
        model1.DatenVerlauf(0)
        Dim dv As DatenVerlaufForm = OpenForm(Of DatenVerlaufForm)()
        Dim AData(,) As String = CType(FieldOf(dv, "AData"), String(,))
        ' With the 3-row shift, row 10 of the shown data holds raw row 7 (10 - 3) of x1.
        Assert.Equal(model1.Netz1.RawData(7, 1), AData(10, 1))
        dv.Dispose() ' not Close: Mono raises Disposed twice for a closed MDI child, and DVFormCounter would drop by 2

        ' ComboBox index 2 picks y and TextBox1 gives 2 rows. Button2 appends parameter 4,
        ' "y(-2)", reading column 3 with delay -2 as an input, which makes 3 inputs and adds a
        ' fourth table row.
        f.ComboBox1.SelectedIndex = 2
        f.TextBox1.Text = "2"
        f.Button2.PerformClick()
        With model1.Netz1
            Assert.Equal({"y(-2)", "3", "-2", "E"}, {.ParameterNames(4), CStr(.spaltenptr(4)), CStr(.delayptr(4)), .iotyp(4)})
            Assert.Equal(3, .InputCount)
        End With
        Assert.Equal(4, f.Table1.Rows.Count)
    End Sub

    <Fact>
    Public Sub Analyse_ShowsStatistics_AndSetParametersAppliesTypes_OrRefusesWrongEntry()
        StartProgram()
        ' Row "3;;5" leaves b empty, so a holds 1, 3, 5 and b holds only 2 and 6.
        model1.PatFile = WritePat(Path.Combine(TempDir(), "s.pat"), "a;b;c", {"1;2;3", "3;;5", "5;6;7"})
        model1.LoadPatfile()
        model1.Analyse()
        Assert.Equal(1, Analyseform1.TabControl1.SelectedIndex)
        Dim t2 As DataTable = CType(Analyseform1.DataGridView2.DataSource, DataTable)
        ' For a the values are 1, 5 and 3, then 2, which equals the sample standard deviation of
        ' 1, 3, 5: sqrt((4 + 0 + 4) / 2). Column 5 is 0 for a and 1 for b, the column with one
        ' empty cell.
        Assert.Equal({"a", "1", "5", "3", "2", "0", "0"}, t2.Rows(0).ItemArray.Select(Function(o) o.ToString))
        Assert.Equal({"2", "6", "4"}, {t2.Rows(1)(1), t2.Rows(1)(2), t2.Rows(1)(3)}.Select(Function(o) o.ToString))
        Assert.Equal(1.0, CDbl(t2.Rows(1)(5)))

        Analyseform1.TabControl1.SelectedIndex = 0
        Dim t As DataTable = Analyseform1.Table1
        ' Type "X", and type "K" with the minimum "abc", are both refused with label 5310 and the
        ' name "a". iotyp and NNMin(1), still the data minimum 1, stay unchanged.
        For Each wrong As String() In {New String() {"X", "0"}, New String() {"K", "abc"}}
            t.Rows(0)(1) = wrong(0)
            t.Rows(0)(2) = wrong(1)
            Dim seen = AnswerDialogs(Sub() Analyseform1.Button1.PerformClick())
            Assert.Equal({All_Labels(5310, Language) & "a"}, seen)
            Assert.Equal({"E", "E", "A"}, model1.Netz1.iotyp.Skip(1))
            Assert.Equal(1.0, model1.Netz1.NNMin(1))
        Next
        ' Lowercase "k" is stored as "K", the minimum becomes 0, and row 1 column 3 sets b's
        ' maximum to 10. With a as an identifier, only b (index 2) is left in InputParentIndex
        ' after slot 0.
        t.Rows(0)(1) = "k"
        t.Rows(0)(2) = "0"
        t.Rows(1)(3) = "10"
        Analyseform1.Button1.PerformClick()
        With model1.Netz1
            Assert.Equal({"K", "E", "A"}, .iotyp.Skip(1))
            Assert.Equal({0.0, 10.0}, {.NNMin(1), .NNMax(2)})
            Assert.Equal({0, 2}, .InputParentIndex)
            .NNEpochen = 2
            .Train()
            Assert.Equal(1, .W1.GetUpperBound(1))
        End With
        model1.DatenVerlauf(0)
        Dim dv As DatenVerlaufForm = OpenForm(Of DatenVerlaufForm)()
        ' In the data course only b, list index 1, is checked.
        Assert.Equal({1}, dv.CheckedListBox1.CheckedIndices.Cast(Of Integer))
        dv.Dispose() ' not Close, see the dead time test
    End Sub

    <Fact>
    Public Sub Kennungen_CheckedBecomeIdentifiers_UncheckedIdentifiersBecomeInputs()
        StartProgram()
        model1.PatFile = WritePat(Path.Combine(TempDir(), "k.pat"), "a;b;name;y", {"1;2;x;3", "3;4;z;5"})
        model1.LoadPatfile()
        ' The text column "name" (list index 2) arrives pre-checked as an identifier. Swapping the
        ' checks turns b into "K" and name into "E", so a and name are the 2 inputs, and the form
        ' disposes itself after applying.
        model1.kennungen()
        Dim f As ParameterAuswahlForm = OpenForm(Of ParameterAuswahlForm)()
        Assert.Equal({2}, f.CheckedListBox1.CheckedIndices.Cast(Of Integer))
        f.CheckedListBox1.SetItemChecked(1, True)
        f.CheckedListBox1.SetItemChecked(2, False)
        f.Button1.PerformClick()
        Assert.Equal({"E", "K", "E", "A"}, model1.Netz1.iotyp.Skip(1))
        Assert.Equal(2, model1.Netz1.InputCount)
        Assert.True(f.IsDisposed)
    End Sub

    <Fact>
    Public Sub DataInterruptions_RemovesExactlyTheRowsWithEmptyCells()
        StartProgram("Full")
        ' Two rows have gaps: "4;;6" has an empty cell and "10;11" lacks its third cell. The label
        ' therefore shows 2.
        Dim f As String = WritePat(Path.Combine(TempDir(), "u.pat"), "a;b;c", {"1;2;3", "4;;6", "7;8;9", "10;11", "13;14;15"})
        model1.PatFile = f
        model1.LoadPatfile()
        CallPrivate(mdi, "DatenUnterbrechungenMenuItem_Click", {Nothing, EventArgs.Empty})
        Assert.True(DBForm.GroupBox2.Visible)
        Assert.Equal(All_Labels(5011, Language) & "2", DBForm.Label1.Text)
        ' The cleaned copy is written beside the source as u_U.pat with the header and the three
        ' complete rows. It is then loaded, which brings the interruption count down to 0.
        DBForm.Button1.PerformClick()
        Assert.Equal("u_U", model1.applicationname)
        Assert.Equal({"a;b;c", "1;2;3", "7;8;9", "13;14;15"}, File.ReadAllLines(Path.Combine(Path.GetDirectoryName(f), "u_U.pat")))
        Assert.Equal(3, DBForm.DataGridView1.Rows.Count)
        Assert.Equal(All_Labels(5011, Language) & "0", DBForm.Label1.Text)
    End Sub

    <Fact>
    Public Sub ParameterGlaetten_MovingAverageOfChosenColumns_RefusesRowCountBelowOne()
        StartProgram("Full")
        ' Column a is 1, 3, 5, empty, 9, and b stays unchecked, so b must come out unchanged.
        Dim f As String = WritePat(Path.Combine(TempDir(), "g.pat"), "a;b", {"1;1", "3;2", "5;3", ";4", "9;5"})
        model1.PatFile = f
        model1.LoadPatfile()
        model1.ParameterGlaetten()
        Dim g As ParameterAuswahlForm = OpenForm(Of ParameterAuswahlForm)()
        g.CheckedListBox1.SetItemChecked(0, True)
        ' A row count of 0 is refused ("1: 0") and the form stays open for a new entry.
        g.TextBox1.Text = "0"
        Dim seen = AnswerDialogs(Sub() g.Button1.PerformClick())
        Assert.Equal({All_Labels(5311, Language) & "1: 0"}, seen)
        Assert.False(g.IsDisposed)
        g.TextBox1.Text = "2"
        g.Button1.PerformClick()
        Assert.Equal("g_G", model1.applicationname)
        ' A width of 2 averages each row with the row before: 1 stays 1, (1+3)/2 = 2 and (3+5)/2 =
        ' 4. The empty cell stays empty, and 9 stays 9 because its predecessor is empty.
        Assert.Equal({"a;b", "1;1", "2;2", "4;3", ";4", "9;5"}, File.ReadAllLines(Path.Combine(Path.GetDirectoryName(f), "g_G.pat")))
    End Sub

End Class
