''' <summary>Net evaluation.</summary>
Partial Public Class ModulKlasse

    ''' <summary>The forecast table for a validation file with the data file's columns; "" brings the open one to the front.</summary>
    Public Sub ProgValidationset(ByVal file As String)
        ' An empty file name builds nothing new and only brings to the front every open forecast
        ' window whose Vali is set. ToList collects those windows before any of them is touched.
        If file = "" Then
            For Each f As ProgForm In Application.OpenForms.OfType(Of ProgForm).Where(Function(p) p.Vali).ToList
                f.BringToFront() : f.Activate()
            Next
            Exit Sub
        End If
        If Not NetzVorhanden() Then Exit Sub
        ' The validation file is read into its own NNToolNet, so Netz1 keeps its loaded data and
        ' only borrows the raw rows and row count below.
        Dim v As New NNToolNet
        Try
            v.LoadData(file)
        Catch ex As Exception
            MsgBox(All_Labels(245, Language) & vbCrLf & ex.Message)
            Exit Sub
        End Try
        ' The net's parameter mapping read from the validation file's rows.
        Dim raw(,) As String = Netz1.RawData, n As Integer = Netz1.NNDatages
        Dim AData(,) As String = Nothing
        ' The swap happens only after the originals are held in raw and n. The Finally block puts
        ' them back whether the copy succeeds or throws, so Netz1 always ends with its own data.
        Netz1.RawData = v.RawData : Netz1.NNDatages = v.NNDatages
        Try
            Netz1.CopyPatFileData(AData)
        Catch ex As Exception
            MsgBox(All_Labels(245, Language) & vbCrLf & ex.Message)
            Exit Sub
        Finally
            Netz1.RawData = raw : Netz1.NNDatages = n
        End Try
        ' True is passed on to ProgForm and makes PrognoseZeigen give every row the validation
        ' label instead of a learn or test label.
        PrognoseZeigen(All_Labels(44, Language) & ": " & file, AData, True)
    End Sub

    ''' <summary>The rows whose forecast error is more than 3 times the RMS error of that output.</summary>
    Public Sub Ausreisser()
        If Not NetzVorhanden() Then Exit Sub
        Dim AData(,) As String = Nothing
        Netz1.CopyPatFileData(AData)
        Dim prog(,) As Double = Netz1.Forecast(AData)
        ' Only rows from FirstValidRow on that have a forecast for the first output are checked.
        Dim rows As List(Of Integer) = PrognoseZeilen(prog)
        Dim t As New DataTable
        t.Columns.Add(All_Labels(5106, Language), GetType(Integer))
        t.Columns.Add(All_Labels(5113, Language))
        t.Columns.Add(All_Labels(5111, Language), GetType(Double))
        t.Columns.Add(All_Labels(5112, Language), GetType(Double))
        For o As Integer = 1 To Netz1.OutputCount
            Dim j As Integer = Netz1.OutputParentIndex(o)
            ' The limit uses the RMS over those same rows. With an RMS of 0.5, a row is listed
            ' when its measured value and forecast differ by more than 1.5.
            Dim rms As Double = Guete(AData, prog, rows, o)(0)
            For Each i As Integer In rows
                ' AData is read at the parameter column j, while prog is read at the output number
                ' o. A row that is off on two outputs appears twice, once per output.
                If Math.Abs(CDbl(AData(i, j)) - prog(i, o)) > 3 * rms Then t.Rows.Add(i, Netz1.ParameterNames(j), CDbl(AData(i, j)), Math.Round(prog(i, o), 4))
            Next
        Next
        TabellenForm.ShowTable(All_Labels(45, Language), t)
    End Sub

    ''' <summary>Output o over input i swept from its min to its max in n steps, the other inputs at their mean.</summary>
    Friend Function EinflussKurve(ByVal i As Integer, ByVal o As Integer, ByVal n As Integer) As Tuple(Of Double(), Double())
        Dim xs(n - 1) As Double, ys(n - 1) As Double
        With Netz1
            ' netin and outval are indexed from 1, like the net's inputs and outputs, so element 0
            ' goes unused.
            Dim netin(.InputCount) As String, outval(.OutputCount) As String
            For k As Integer = 1 To .InputCount
                ' Every input starts at its mean, looked up by parameter index. netin is reused
                ' across steps, so the inputs that are not swept keep their mean.
                netin(k) = CStr(.NNMittel(.InputParentIndex(k)))
            Next
            Dim j As Integer = .InputParentIndex(i)
            For s As Integer = 0 To n - 1
                ' The steps run evenly from NNMin to NNMax, both ends included. With min 0, max 10
                ' and n 21, step 5 gives 5*10/20 = 2.5 and step 20 gives 10.
                xs(s) = .NNMin(j) + s * (.NNMax(j) - .NNMin(j)) / (n - 1)
                netin(i) = CStr(xs(s))
                .NNFunction(netin, outval)
                ys(s) = CDbl(outval(o))
            Next
        End With
        Return Tuple.Create(xs, ys)
    End Function

    ''' <summary>Per input and output the span of the output over the input's range, in % of the output's range.</summary>
    Public Function EinflussTabelle() As DataTable
        Dim t As New DataTable
        t.Columns.Add(All_Labels(5116, Language))
        For o As Integer = 1 To Netz1.OutputCount
            t.Columns.Add(Netz1.ParameterNames(Netz1.OutputParentIndex(o)) & " (%)", GetType(Double))
        Next
        For i As Integer = 1 To Netz1.InputCount
            Dim r As New List(Of Object) From {Netz1.ParameterNames(Netz1.InputParentIndex(i))}
            For o As Integer = 1 To Netz1.OutputCount
                Dim j As Integer = Netz1.OutputParentIndex(o)
                ' 21 points split the input range into 20 equal steps.
                Dim ys() As Double = EinflussKurve(i, o, 21).Item2
                ' A curve spanning 3 to 5 on an output ranging from 0 to 20 gives 100*2/20 = 10.
                r.Add(Math.Round(100 * (ys.Max - ys.Min) / (Netz1.NNMax(j) - Netz1.NNMin(j)), 2))
            Next
            t.Rows.Add(r.ToArray)
        Next
        Return t
    End Function

    ''' <summary>The influence table.</summary>
    Public Sub Einflussanalyse()
        If Not NetzVorhanden() Then Exit Sub
        TabellenForm.ShowTable(All_Labels(47, Language), EinflussTabelle())
    End Sub

    ''' <summary>A plot window with an output and an input to choose and the curve of the output over the input.</summary>
    Public Sub Einflussplot()
        If Not NetzVorhanden() Then Exit Sub
        Dim f As TabellenForm = TabellenForm.ShowPlot(All_Labels(48, Language), "")
        Dim bar As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 32}
        Dim boxes As New List(Of ComboBox)
        For Each k As Integer In {5113, 5116}
            Dim cb As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Width = 180}
            ' The first box lists outputs and the second lists inputs. Skip(1) drops element 0, so
            ' list index k-1 stands for net index k, which is why the handler adds 1.
            Dim map() As Integer = If(k = 5113, Netz1.OutputParentIndex, Netz1.InputParentIndex)
            cb.Items.AddRange(map.Skip(1).Select(Function(j) Netz1.ParameterNames(j)).ToArray)
            bar.Controls.Add(New Label With {.Text = All_Labels(k, Language), .AutoSize = True, .Padding = New Padding(0, 6, 0, 0)})
            bar.Controls.Add(cb)
            boxes.Add(cb)
        Next
        Dim zeichnen As EventHandler = Sub()
                                           ' The handler also fires while only the first box has a
                                           ' selection, and it waits until both boxes are set.
                                           If boxes(0).SelectedIndex < 0 OrElse boxes(1).SelectedIndex < 0 Then Exit Sub
                                           Dim c = EinflussKurve(boxes(1).SelectedIndex + 1, boxes(0).SelectedIndex + 1, 51)
                                           f.Curves.Clear()
                                           f.Curves.Add(Tuple.Create(CStr(boxes(0).SelectedItem), c.Item1, c.Item2))
                                           f.XTitle = CStr(boxes(1).SelectedItem)
                                           f.PictureBox1.Refresh()
                                       End Sub
        For Each cb As ComboBox In boxes
            AddHandler cb.SelectedIndexChanged, zeichnen
            ' The handler is attached before SelectedIndex is set, so the curve is drawn as soon
            ' as the second box gets its first entry.
            cb.SelectedIndex = 0
        Next
        f.Controls.Add(bar)
    End Sub

    ''' <summary>
    ''' Trains once without each input (set to "K" for the run) and lists the test errors; inputs whose
    ''' removal does not raise the test error are marked. A smaller net starts from other random weights,
    ''' so a rise within 1% of the output range counts as none. The net is restored afterwards.
    ''' </summary>
    Public Sub InputOptimieren()
        If Not NetzVorhanden() OrElse Not LernbereitMeldung() Then Exit Sub
        ' Each training run overwrites the weights and both errors, so they are kept here and
        ' written back after the loop.
        Dim w1(,) As Double = Netz1.W1, w2(,) As Double = Netz1.W2, lf As Double = Netz1.LernFehler, tf As Double = Netz1.TestFehler
        ' The tolerance is 1% of the mean output range. Outputs spanning 0..10 and 0..30 give
        ' 0.01*20 = 0.2.
        Dim tol As Double = 0.01 * Netz1.OutputParentIndex.Skip(1).Average(Function(j) Netz1.NNMax(j) - Netz1.NNMin(j))
        Dim t As New DataTable
        t.Columns.Add(All_Labels(5116, Language))
        t.Columns.Add(All_Labels(5117, Language), GetType(Double))
        t.Columns.Add(All_Labels(5118, Language))
        t.Rows.Add(All_Labels(5126, Language), Math.Round(tf, 4), "")
        ' ToList copies the input indices before the loop changes iotyp, because each input is
        ' switched to "K" for just one run.
        For Each j As Integer In Netz1.InputParentIndex.Skip(1).ToList
            Netz1.iotyp(j) = "K"
            Try
                Trainieren()
            Finally
                ' Finally sets the type back to "E" even when training throws, so the next pass
                ' starts with this input included again.
                Netz1.iotyp(j) = "E"
            End Try
            ' An input gets "X" when the test error without it stays at or below the original test
            ' error plus the tolerance.
            t.Rows.Add(Netz1.ParameterNames(j), Math.Round(Netz1.TestFehler, 4), If(Netz1.TestFehler <= tf + tol, "X", ""))
        Next
        ' This is called once every input is back to "E", before the kept weights and errors are
        ' put back.
        Netz1.SetIOIndex()
        Netz1.W1 = w1 : Netz1.W2 = w2 : Netz1.LernFehler = lf : Netz1.TestFehler = tf
        ShowStatus()
        TabellenForm.ShowTable(All_Labels(225, Language), t)
    End Sub

End Class

Partial Public Module NNToolModule

    ''' <summary>Writes path\applicationname_Doku.txt (data file, parameters, learning parameters, errors, influences) and shows it.</summary>
    Public Sub AutoDoku()
        If Not model1.NetzVorhanden() Then Exit Sub
        Dim net As NNToolNet = model1.Netz1
        Dim p As New DataTable
        ' The five columns hold name, type, min, max and delay, in the order the rows are filled
        ' below.
        For Each k As Integer In {5124, 5120, 5121, 5122, 5123}
            p.Columns.Add(All_Labels(k, Language))
        Next
        For j As Integer = 1 To net.NNParamsges
            ' The delay column shows delayptr negated.
            p.Rows.Add(net.ParameterNames(j), net.iotyp(j), Sformat(net.NNMin(j), 4), Sformat(net.NNMax(j), 4), -net.delayptr(j))
        Next
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine(All_Labels(50, Language) & "  " & Now.ToString)
        sb.AppendLine(All_Labels(5119, Language) & net.PatFile)
        sb.AppendLine(All_Labels(5127, Language) & net.NNDatages & " / " & net.NNParamsges)
        sb.AppendLine().AppendLine(TabellenText(p))
        sb.AppendLine(All_Labels(5125, Language))
        sb.AppendLine(All_Labels(5100, Language) & ": " & net.NNHidden)
        sb.AppendLine(All_Labels(5101, Language) & ": " & net.NNLernrate)
        sb.AppendLine(All_Labels(5102, Language) & ": " & net.NNEpochen)
        sb.AppendLine(All_Labels(5103, Language) & ": " & net.NNTestAnteil)
        sb.AppendLine(All_Labels(5001, Language) & Sformat(net.LernFehler, 4) & "  " & All_Labels(5002, Language) & Sformat(net.TestFehler, 4))
        sb.AppendLine().AppendLine(All_Labels(47, Language) & " (%)")
        ' The influence table is recomputed from the current net while the text is being written,
        ' through EinflussKurve.
        sb.AppendLine(TabellenText(model1.EinflussTabelle()))
        ' The file is overwritten on each run and is then shown with the same text.
        Dim file As String = System.IO.Path.Combine(model1.path, model1.applicationname & "_Doku.txt")
        System.IO.File.WriteAllText(file, sb.ToString)
        TabellenForm.ShowText(All_Labels(50, Language) & ": " & file, sb.ToString)
    End Sub

    ''' <summary>The table as text, one line a row, columns padded.</summary>
    Private Function TabellenText(ByVal t As DataTable) As String
        ' The first sequence holds the column names, followed by one sequence per row with each
        ' value as a string.
        Dim lines = {t.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName)}.Concat(
            t.Rows.Cast(Of DataRow).Select(Function(r) r.ItemArray.Select(Function(v) CStr(v))))
        ' Each cell is padded to 15 characters plus a space, so "abc" takes 16 characters. Longer
        ' values are not cut and push the later columns to the right.
        Return String.Join(vbCrLf, lines.Select(Function(l) String.Concat(l.Select(Function(s) s.PadRight(15) & " "))))
    End Function

End Module
