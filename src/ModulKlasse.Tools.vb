''' <summary>Tools: mixing desk, optimisation, design of experiments, batch file and options.</summary>
Partial Public Class ModulKlasse

    ''' <summary>Number of random trials of the optimisation.</summary>
    Private Const OptimierungVersuche As Integer = 10000

    ''' <summary>Opens the mixing desk: a slider per input, the outputs recomputed as a slider moves.</summary>
    Public Sub Mischpult()
        If Not NetzVorhanden() Then Exit Sub
        Dim f As New MischpultForm
        f.Show()
    End Sub

    ''' <summary>Asks for an output (name or number) and whether to maximise it, then runs the search.</summary>
    Public Sub Optimierung()
        If Not NetzVorhanden() Then Exit Sub
        Dim a() As String = EingabeDialog.Ask(All_Labels(69, Language), {All_Labels(5402, Language), All_Labels(5403, Language)},
            {Netz1.ParameterNames(Netz1.OutputParentIndex(1)), "1"})
        If a Is Nothing Then Exit Sub
        Dim o As Integer = 0
        For k As Integer = 1 To Netz1.OutputCount
            If Netz1.ParameterNames(Netz1.OutputParentIndex(k)) = a(0).Trim OrElse a(0).Trim = CStr(k) Then o = k : Exit For
        Next
        If o = 0 Then
            MsgBox(All_Labels(5404, Language) & a(0))
            Exit Sub
        End If
        OptimierungRechnen(o, Val(a(1)) <> 0)
    End Sub

    ''' <summary>
    ''' Random search (fixed seed) within the inputs' min..max for the largest (maximieren) or smallest
    ''' value of output o; shows the best inputs and the output reached.
    ''' </summary>
    Public Sub OptimierungRechnen(ByVal o As Integer, ByVal maximieren As Boolean)
        Dim rnd As New Random(1)
        Dim n As Integer = Netz1.InputCount
        Dim netin(n) As String, best(n) As String, outval(Netz1.OutputCount) As String
        Dim bestval As Double = Double.NaN
        For t As Integer = 1 To OptimierungVersuche
            For i As Integer = 1 To n
                Dim j As Integer = Netz1.InputParentIndex(i)
                netin(i) = CStr(Netz1.NNMin(j) + rnd.NextDouble * (Netz1.NNMax(j) - Netz1.NNMin(j)))
            Next
            Netz1.NNFunction(netin, outval)
            Dim v As Double = CDbl(outval(o))
            If Double.IsNaN(bestval) OrElse (maximieren AndAlso v > bestval) OrElse (Not maximieren AndAlso v < bestval) Then
                bestval = v
                best = CType(netin.Clone, String())
            End If
        Next
        Dim table As New DataTable
        table.Columns.Add(All_Labels(5405, Language), GetType(String))
        table.Columns.Add(All_Labels(5406, Language), GetType(Double))
        For i As Integer = 1 To n
            table.Rows.Add(Netz1.ParameterNames(Netz1.InputParentIndex(i)), G6(CDbl(best(i))))
        Next
        Dim oname As String = Netz1.ParameterNames(Netz1.OutputParentIndex(o))
        table.Rows.Add(oname, G6(bestval))
        TabellenForm.ShowTable(All_Labels(69, Language) & " - " & oname & " " & All_Labels(If(maximieren, 5407, 5408), Language), table)
    End Sub

    ''' <summary>Asks for the number of levels per input and makes the design plan.</summary>
    Public Sub Versuchsplanung()
        If Not NetzVorhanden() Then Exit Sub
        Dim a() As String = EingabeDialog.Ask(All_Labels(70, Language), {All_Labels(5409, Language)}, {"3"})
        If a Is Nothing Then Exit Sub
        VersuchsplanungRechnen(CInt(Val(a(0))))
    End Sub

    ''' <summary>
    ''' Full factorial plan with n levels per input between min and max and the forecast of each run,
    ''' written to path\applicationname_VP.pat and shown. Fewer than 2 levels are refused.
    ''' </summary>
    Public Sub VersuchsplanungRechnen(ByVal n As Integer)
        If n < 2 Then
            MsgBox(All_Labels(5410, Language))
            Exit Sub
        End If
        Dim k As Integer = Netz1.InputCount
        Dim table As New DataTable
        For i As Integer = 1 To k
            table.Columns.Add(Netz1.ParameterNames(Netz1.InputParentIndex(i)), GetType(Double))
        Next
        For o As Integer = 1 To Netz1.OutputCount
            table.Columns.Add(Netz1.ParameterNames(Netz1.OutputParentIndex(o)), GetType(Double))
        Next
        Dim netin(k) As String, outval(Netz1.OutputCount) As String
        For run As Integer = 0 To CInt(n ^ k) - 1
            Dim row(k + Netz1.OutputCount - 1) As Object
            Dim rest As Integer = run
            For i As Integer = 1 To k
                Dim j As Integer = Netz1.InputParentIndex(i)
                Dim v As Double = Netz1.NNMin(j) + (Netz1.NNMax(j) - Netz1.NNMin(j)) * (rest Mod n) / (n - 1)
                rest \= n
                netin(i) = CStr(v)
                row(i - 1) = G6(v)
            Next
            Netz1.NNFunction(netin, outval)
            For o As Integer = 1 To Netz1.OutputCount
                row(k + o - 1) = G6(CDbl(outval(o)))
            Next
            table.Rows.Add(row)
        Next
        Dim file As String = path & "\" & applicationname & "_VP.pat"
        PatSchreiben(file, table)
        TabellenForm.ShowTable(All_Labels(70, Language) & " - " & file, table)
    End Sub

    ''' <summary>
    ''' Writes path\applicationname.bat: one command that runs the program on the current net (saved to
    ''' path\applicationname.dsc first when it has no file) and data file, result path\applicationname_Result.pat.
    ''' </summary>
    Public Sub CreateBatchFile()
        If Not NetzVorhanden() Then Exit Sub
        If DscFile = "" OrElse Not System.IO.File.Exists(DscFile) Then
            DscFile = path & "\" & applicationname & ".dsc"
            Netz1.SaveDsc(DscFile)
        End If
        Dim batfile As String = path & "\" & applicationname & ".bat"
        Dim cmd As String = """" & installverz & "\NNTool2018.exe"" """ & DscFile & """ """ & PatFile & """ """ &
            path & "\" & applicationname & "_Result.pat"""
        System.IO.File.WriteAllText(batfile, cmd & vbCrLf)
        TabellenForm.ShowText(All_Labels(74, Language) & " - " & batfile, cmd)
    End Sub

    ''' <summary>Shows the options dialog and applies it.</summary>
    Public Sub ShowOptions()
        Using f As New OptionsForm
            If f.ShowDialog(mdi) <> DialogResult.OK Then Exit Sub
            OptionenSetzen(If(f.ComboBox1.SelectedIndex = 1, 4, 3), f.TextBox1.Text)
        End Using
    End Sub

    ''' <summary>Keeps language (3 German, 4 English) and default folder in the registry; a new language relabels the main window.</summary>
    Public Sub OptionenSetzen(ByVal lang As Integer, ByVal folder As String)
        SaveSetting("Language", lang)
        SaveSetting("DefPath", folder)
        DefPath = folder
        If lang = Language Then Exit Sub
        Language = lang
        mdi.SetLabels()
        mdi.SetHelpFile()
    End Sub

    ''' <summary>v rounded to 6 significant digits, for the result tables.</summary>
    Private Shared Function G6(ByVal v As Double) As Double
        Return Double.Parse(v.ToString("G6"))
    End Function

    ''' <summary>Writes a table as a .pat file: column names, then the rows; numbers with a decimal point.</summary>
    Friend Shared Sub PatSchreiben(ByVal file As String, ByVal table As DataTable)
        Dim lines As New List(Of String) From {String.Join(";", table.Columns.Cast(Of DataColumn).Select(Function(c) c.ColumnName))}
        For Each r As DataRow In table.Rows
            lines.Add(String.Join(";", r.ItemArray.Select(Function(v) If(TypeOf v Is Double,
                CDbl(v).ToString(System.Globalization.CultureInfo.InvariantCulture), CStr(v)))))
        Next
        System.IO.File.WriteAllLines(file, lines)
    End Sub

End Class

Partial Public Module NNToolModule
    ''' <summary>
    ''' Batch mode: loads the net, reads the data file (the columns of the net's data file) and writes
    ''' its rows with the forecast of every output appended to the result file. Returns the exit code;
    ''' the demo edition refuses with message 246.
    ''' </summary>
    Public Function BatchRun(ByVal netfile As String, ByVal datafile As String, ByVal resultfile As String) As Integer
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Return 1
        End If
        Dim net As New NNToolNet
        net.LoadDsc(netfile)
        net.LoadData(datafile)
        Dim AData(,) As String = Nothing
        net.CopyPatFileData(AData)
        Dim prog(,) As Double = net.Forecast(AData)
        Dim table As New DataTable
        For j As Integer = 1 To net.spaltenzahl
            table.Columns.Add(net.ColumnNames(j), GetType(Object))
        Next
        For o As Integer = 1 To net.OutputCount
            table.Columns.Add(net.ParameterNames(net.OutputParentIndex(o)) & "_Prog", GetType(Object))
        Next
        For i As Integer = 1 To net.NNDatages
            Dim row As New List(Of Object)
            For j As Integer = 1 To net.spaltenzahl
                Dim t As String = net.RawData(i, j)
                row.Add(If(IsNumeric(t), CObj(CDbl(t)), t))
            Next
            For o As Integer = 1 To net.OutputCount
                row.Add(If(Double.IsNaN(prog(i, o)), "", CObj(prog(i, o))))
            Next
            table.Rows.Add(row.ToArray)
        Next
        ModulKlasse.PatSchreiben(resultfile, table)
        Return 0
    End Function
End Module
