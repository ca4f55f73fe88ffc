''' <summary>
''' Exercises data reconciliation on a synthetic file in which c equals a + b up to noise of at most
''' ±0.01, so the numeric columns lie close to a plane. CreateApplication loads that file, opens the
''' creation window from the main menu with its dialogs answered, and clicks its first button. The
''' tests then read the PCA data file and plant_PCA.drc that are left in model1.path. The
''' application test reloads that model and data, checks the residual of each cell and the saved
''' reconciled file. The last test covers refusals: no data, too few numeric columns, and a model
''' column the data lack.
''' </summary>
Public Class DataRecTests

    ''' <summary>a, b, c = a + b + small noise and a text column; row 50 has a gross error of +5 in c, row 10 an empty cell.</summary>
    Private Function SumPat(ByVal file As String) As String
        Dim rnd As New Random(3), rows As New List(Of String)
        For i As Integer = 1 To 200
            Dim a As Double = rnd.NextDouble * 10, b As Double = rnd.NextDouble * 10
            ' Noise is (NextDouble − 0.5) × 0.02, within ±0.01; only i = 50 adds 5 to c, the gross
            ' error the application test must find.
            Dim c As Double = a + b + (rnd.NextDouble - 0.5) * 0.02 + If(i = 50, 5, 0)
            rows.Add(String.Join(";", {a, b, c}.Select(Function(v) v.ToString(Globalization.CultureInfo.InvariantCulture))) & ";s" & (i Mod 3))
        Next
        ' Keeps only a from the tenth row, giving "a;;1;s" with b empty, so this row cannot enter
        ' the PCA file.
        rows(9) = rows(9).Substring(0, rows(9).IndexOf(";"c)) & ";;1;s"
        Return WritePat(file, "a;b;c;name", rows)
    End Function

    Private Function CreateApplication(ByVal dir As String) As DataRec_Create_Form
        model1.PatFile = SumPat(Path.Combine(dir, "plant.pat"))
        model1.LoadPatfile()
        AnswerDialogs(Sub() CallPrivate(mdi, "DataReconciliationToolStripMenuItem_Click", {Nothing, EventArgs.Empty}))
        Dim f = OpenForm(Of DataRec_Create_Form)()
        f.Button1.PerformClick()
        Return f
    End Function

    <Fact>
    Public Sub DataReconciliation_WritesPcaFileOfCompleteNumericRows_AndSavesKeptComponents()
        StartProgram()
        Dim dir As String = TempDir()
        Dim f = CreateApplication(dir)
        Dim lines() As String = File.ReadAllLines(f.OrigPatFileName)
        Assert.Equal("a;b;c", lines(0))
        ' 200 lines are the header plus 199 rows: the tenth row with its empty cell is dropped,
        ' and so is the text column.
        Assert.Equal(200, lines.Length)
        Assert.Equal(3, f.DataGridView1.Rows.Count)
        Assert.Equal(100.0, CDbl(f.DataGridView1.Rows(2).Cells(3).Value), 1)
        Dim pca = DataRecPCA.Load(model1.path & "\plant_PCA.drc")
        ' Because c is nearly a + b, only two independent directions carry variance.
        Assert.Equal(2, pca.Kept)
        Assert.Equal({"a", "b", "c"}, pca.Names)
    End Sub

    <Fact>
    Public Sub Application_FindsGrossError_AndSavesReconciledData()
        StartProgram("Full")
        Dim dir As String = TempDir()
        CreateApplication(dir)
        CallPrivate(mdi, "DataReconciliationAnwendungÖffnenToolStripMenuItem_Click", {Nothing, EventArgs.Empty})
        Dim app = OpenForm(Of DataRec_Application_Form)()
        app.LoadApplication(model1.path & "\plant_PCA.drc")
        app.LoadDataFile(model1.PatFile)
        Dim grid As DataGridView = app.DataGridView1
        Assert.Equal(200, grid.Rows.Count)
        Dim best As Tuple(Of Double, Integer, Integer) = Tuple.Create(0.0, 0, 0)
        For i As Integer = 0 To 199
            If i = 9 Then Continue For
            For j As Integer = 0 To 2
                ' Residuals sit in cells 3, 6 and 9 for a, b and c (3 × j + 3); index 49 is the +5
                ' row and index 9 the incomplete one.
                Dim res As Double = Math.Abs(CDbl(grid.Rows(i).Cells(3 * j + 3).Value))
                If i <> 49 Then Assert.True(res < 0.2, "row " & (i + 1) & " residual " & res)
                If res > best.Item1 Then best = Tuple.Create(res, i + 1, j)
            Next
        Next
        Assert.Equal(50, best.Item2)
        Assert.Equal(2, best.Item3)
        Assert.Equal(DBNull.Value, grid.Rows(9).Cells(5).Value)
        Dim outfile As String = Path.Combine(dir, "rec.pat")
        app.SaveReconciled(outfile)
        Dim lines() As String = File.ReadAllLines(outfile)
        ' 201 lines are the header and all 200 rows, so the incomplete row is saved as well.
        Assert.Equal(201, lines.Length)
        Assert.Equal("a;b;c", lines(0))
        Dim v() As Double = lines(50).Split(";"c).Select(Function(t) Double.Parse(t, Globalization.CultureInfo.InvariantCulture)).ToArray
        ' In row 50, c − a − b was about 5 in the input and must now be below 0.2.
        Assert.True(Math.Abs(v(2) - v(0) - v(1)) < 0.2)
    End Sub

    <Fact>
    Public Sub DataReconciliation_RefusesNoDataAndTooFewParameters_ApplicationRefusesMissingColumn()
        StartProgram("Full")
        model1.AbBlenden()
        Dim seen = AnswerDialogs(Sub() CallPrivate(mdi, "DataReconciliationToolStripMenuItem_Click", {Nothing, EventArgs.Empty}))
        Assert.Equal({All_Labels(5700, Language)}, seen)
        Assert.Null(OpenForm(Of DataRec_Create_Form)())

        Dim dir As String = TempDir()
        model1.PatFile = WritePat(Path.Combine(dir, "one.pat"), "x;name", {"1;a", "2;b"})
        model1.LoadPatfile()
        Dim f As New DataRec_Create_Form
        Assert.False(f.CreatePCAPatfile(Path.Combine(dir, "one_PCA.pat")))
        Assert.Equal(All_Labels(5701, Language), f.ErrorMessage)
        Assert.False(File.Exists(Path.Combine(dir, "one_PCA.pat")))

        Dim drc As String = Path.Combine(dir, "t.drc")
        File.WriteAllLines(drc, {"NNTool2018 data reconciliation", "Columns;x;y", "Mean;0;0", "Std;1;1", "V;1;0"})
        Dim app As New DataRec_Application_Form
        app.LoadApplication(drc)
        seen = AnswerDialogs(Sub() app.LoadDataFile(model1.PatFile))
        ' The message is label 5714 followed by the missing column name, y, which the data file
        ' lacks.
        Assert.Equal({All_Labels(5714, Language) & "y"}, seen)
        Assert.Null(app.DataGridView1.DataSource)
        Assert.False(app.Button3.Enabled)
        app.Dispose()
    End Sub

End Class
