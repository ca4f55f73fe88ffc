''' <summary>Data analysis and parameters.</summary>
Partial Public Class ModulKlasse

    ''' <summary>Recomputes the statistics of every parameter and shows them (Analyseform1, tab 1).</summary>
    Public Sub Analyse()
        Netz1.ComputeStatistics()
        ShowAnalyseResults()
        Analyseform1.TabControl1.SelectedIndex = 1
    End Sub

    ''' <summary>Shows Analyseform1 with the parameters and their statistics.</summary>
    Public Sub ShowAnalyseResults()
        If Analyseform1 Is Nothing OrElse Analyseform1.IsDisposed Then Analyseform1 = New AnalyseForm
        Analyseform1.MdiParent = mdi
        Analyseform1.ShowData()
        Analyseform1.Show()
        Analyseform1.BringToFront()
    End Sub

    ''' <summary>After a change of types, ranges or dead times: new input/output maps; the net must be trained again.</summary>
    Friend Sub ParameterGeaendert()
        Netz1.SetIOIndex()
        Netz1.NetzGeladen = False
        ShowStatus()
    End Sub

    ''' <summary>The text as a whole number >= min, or -1 after a message.</summary>
    Friend Function GanzeZahl(ByVal t As String, ByVal min As Integer) As Integer
        Dim n As Integer
        If Integer.TryParse(t.Trim, n) AndAlso n >= min Then Return n
        MsgBox(All_Labels(5311, Language) & min & ": " & t)
        Return -1
    End Function

    ''' <summary>A checked list of the parameters (identifiers checked); the checked ones become "K", unchecked identifiers "E".</summary>
    Public Sub kennungen()
        Dim f As New ParameterAuswahlForm(All_Labels(19, Language), "")
        For j As Integer = 1 To Netz1.NNParamsges
            f.CheckedListBox1.SetItemChecked(j - 1, Netz1.iotyp(j) = "K")
        Next
        f.Ausfuehren = Function(sel)
                           For j As Integer = 1 To Netz1.NNParamsges
                               Netz1.iotyp(j) = If(sel.Contains(j), "K", If(Netz1.iotyp(j) = "K", "E", Netz1.iotyp(j)))
                           Next
                           ParameterGeaendert()
                           Return True
                       End Function
        f.Show()
    End Sub

    ''' <summary>Opens the dead time window (TotzeitenForm).</summary>
    Public Sub TotZeitenSetzen()
        Dim f As New TotzeitenForm
        f.ShowData()
        f.Show()
    End Sub

    ''' <summary>
    ''' Correlation of each input, lagged 0..n rows behind, with each output. Mode 0: the table of all
    ''' lags; mode 2: per input and output the lag of the largest absolute correlation, sorted by it.
    ''' </summary>
    Public Sub CrossCorrelations(ByVal mode As Integer)
        Dim title As String = All_Labels(If(mode = 0, 24, 25), Language)
        Dim a() As String = EingabeDialog.Ask(title, {All_Labels(5317, Language)}, {"10"})
        If a Is Nothing Then Exit Sub
        Dim n As Integer = GanzeZahl(a(0), 0)
        If n < 0 Then Exit Sub
        Dim AData(,) As String = Nothing
        Netz1.CopyPatFileData(AData)
        Dim t As New DataTable
        t.Columns.Add(All_Labels(5313, Language))
        t.Columns.Add(All_Labels(5314, Language))
        If mode = 0 Then
            For k As Integer = 0 To n
                t.Columns.Add(CStr(k), GetType(Double))
            Next
        Else
            t.Columns.Add(All_Labels(5315, Language), GetType(Integer))
            t.Columns.Add(All_Labels(5316, Language), GetType(Double))
        End If
        Dim rows As New List(Of Object())
        With Netz1
            For i As Integer = 1 To .InputCount
                For o As Integer = 1 To .OutputCount
                    Dim jx As Integer = .InputParentIndex(i), jy As Integer = .OutputParentIndex(o)
                    Dim r() As Double = Enumerable.Range(0, n + 1).Select(Function(k) Math.Round(Korrelation(AData, jx, jy, k), 4)).ToArray
                    Dim names() As Object = {.ParameterNames(jx), .ParameterNames(jy)}
                    Dim best As Integer = Array.IndexOf(r, r.OrderByDescending(Function(v) Math.Abs(v)).First)
                    rows.Add(If(mode = 0, names.Concat(r.Cast(Of Object)).ToArray, names.Concat(New Object() {best, r(best)}).ToArray))
                Next
            Next
        End With
        If mode <> 0 Then rows = rows.OrderByDescending(Function(r) Math.Abs(CDbl(r(3)))).ToList
        For Each r As Object() In rows
            t.Rows.Add(r)
        Next
        Dim f As TabellenForm = TabellenForm.ShowTable(title, t)
        CCFormCounter += 1
        ' Mono raises Disposed twice when an MDI child is closed: the handler removes itself.
        Dim h As EventHandler = Nothing
        h = Sub()
                CCFormCounter -= 1
                RemoveHandler f.Disposed, h
            End Sub
        AddHandler f.Disposed, h
    End Sub

    ''' <summary>Correlation of parameter jx, k rows earlier, with parameter jy over the rows where both are numeric.</summary>
    Private Function Korrelation(ByVal AData(,) As String, ByVal jx As Integer, ByVal jy As Integer, ByVal k As Integer) As Double
        Dim xs As New List(Of Double), ys As New List(Of Double)
        For i As Integer = Netz1.FirstValidRow + k To Netz1.NNDatages
            If IsNumeric(AData(i - k, jx)) AndAlso IsNumeric(AData(i, jy)) Then xs.Add(CDbl(AData(i - k, jx))) : ys.Add(CDbl(AData(i, jy)))
        Next
        If xs.Count < 2 Then Return Double.NaN
        Dim mx As Double = xs.Average, my As Double = ys.Average, sxy As Double = 0, sxx As Double = 0, syy As Double = 0
        For m As Integer = 0 To xs.Count - 1
            sxy += (xs(m) - mx) * (ys(m) - my)
            sxx += (xs(m) - mx) ^ 2
            syy += (ys(m) - my) ^ 2
        Next
        Return sxy / Math.Sqrt(sxx * syy)
    End Function

    ''' <summary>Chosen parameters smoothed by a moving average over n rows; writes applicationname_G.pat and loads it.</summary>
    Public Sub ParameterGlaetten()
        Dim f As New ParameterAuswahlForm(All_Labels(224, Language), All_Labels(5318, Language))
        f.TextBox1.Text = "3"
        f.Ausfuehren = Function(sel)
                           Dim n As Integer = GanzeZahl(f.TextBox1.Text, 1)
                           If n < 1 Then Return False
                           Glaetten(sel, n)
                           Return True
                       End Function
        f.Show()
    End Sub

    ''' <summary>Each numeric cell of the chosen parameters' columns becomes the mean of the numeric cells of it and the n - 1 rows before.</summary>
    Private Sub Glaetten(ByVal sel As List(Of Integer), ByVal n As Integer)
        Dim raw(,) As String = Netz1.RawData
        Dim data(,) As String = CType(raw.Clone, String(,))
        For Each col As Integer In sel.Select(Function(j) Netz1.spaltenptr(j)).Distinct
            For i As Integer = 1 To Netz1.NNDatages
                If Not IsNumeric(raw(i, col)) Then Continue For
                Dim first As Integer = Math.Max(1, i - n + 1)
                data(i, col) = CStr(Enumerable.Range(first, i - first + 1).Where(Function(r) IsNumeric(raw(r, col))).Average(Function(r) CDbl(raw(r, col))))
            Next
        Next
        PatSchreibenUndLaden("_G", data, Enumerable.Range(1, Netz1.NNDatages))
    End Sub

    ''' <summary>The data rows (1-based) that have an empty cell.</summary>
    Public Function LeereZeilen() As List(Of Integer)
        Dim rows As New List(Of Integer)
        For i As Integer = 1 To Netz1.NNDatages
            For j As Integer = 1 To Netz1.spaltenzahl
                If Netz1.RawData(i, j) = "" Then rows.Add(i) : Exit For
            Next
        Next
        Return rows
    End Function

    ''' <summary>Removes the rows with empty cells: writes applicationname_U.pat without them and loads it.</summary>
    Public Sub DatenUnterbrechungenEntfernen()
        Dim leer As New HashSet(Of Integer)(LeereZeilen())
        PatSchreibenUndLaden("_U", Netz1.RawData, Enumerable.Range(1, Netz1.NNDatages).Where(Function(i) Not leer.Contains(i)))
    End Sub

    ''' <summary>Writes the rows of data (file columns) as path\applicationname + suffix + .pat, loads it and shows the data sheet.</summary>
    Private Sub PatSchreibenUndLaden(ByVal suffix As String, ByVal data(,) As String, ByVal rows As IEnumerable(Of Integer))
        Dim lines As New List(Of String) From {String.Join(";", Netz1.ColumnNames.Skip(1))}
        For Each i As Integer In rows
            lines.Add(String.Join(";", Enumerable.Range(1, Netz1.spaltenzahl).Select(Function(j) data(i, j))))
        Next
        Dim file As String = System.IO.Path.Combine(path, applicationname & suffix & ".pat")
        System.IO.File.WriteAllLines(file, lines, System.Text.Encoding.Default)
        PatFile = file
        LoadPatfile()
        DatenBlatt()
    End Sub

End Class
