''' <summary>Net training, forecasts and net files.</summary>
Partial Public Class ModulKlasse

    ''' <summary>Asks for hidden neurons, learning rate, epochs and test share (%); an invalid entry changes nothing.</summary>
    Public Sub LernParameterSetzen()
        With Netz1
            Dim a() As String = EingabeDialog.Ask(All_Labels(35, Language),
                {All_Labels(5100, Language), All_Labels(5101, Language), All_Labels(5102, Language), All_Labels(5103, Language)},
                {CStr(.NNHidden), CStr(.NNLernrate), CStr(.NNEpochen), CStr(.NNTestAnteil)})
            If a Is Nothing Then Exit Sub
            Dim h, ep As Integer, lr, ta As Double
            If Not (Integer.TryParse(a(0), h) AndAlso h > 0 AndAlso Double.TryParse(a(1), lr) AndAlso lr > 0 AndAlso
                    Integer.TryParse(a(2), ep) AndAlso ep > 0 AndAlso Double.TryParse(a(3), ta) AndAlso ta >= 0 AndAlso ta < 100) Then
                MsgBox(All_Labels(5104, Language))
                Exit Sub
            End If
            ' The weights of a trained net only fit its number of hidden neurons.
            If h <> .NNHidden Then .NetzGeladen = False
            .NNHidden = h : .NNLernrate = lr : .NNEpochen = ep : .NNTestAnteil = ta
        End With
        ShowStatus()
    End Sub

    ''' <summary>Trains the net with the progress bar shown, then shows the learn and test error.</summary>
    Public Sub StartLernen()
        If Not LernbereitMeldung() Then Exit Sub
        Trainieren()
        ShowStatus()
    End Sub

    ''' <summary>False with a message when there is no input, no output or no data to train on.</summary>
    Private Function LernbereitMeldung() As Boolean
        If Netz1.InputCount > 0 AndAlso Netz1.OutputCount > 0 AndAlso Netz1.NNDatages > 0 Then Return True
        MsgBox(All_Labels(5105, Language))
        Return False
    End Function

    ''' <summary>Netz1.Train with mdi.ToolStripProgressBar1 shown during the run.</summary>
    Private Sub Trainieren()
        Dim bar As ToolStripProgressBar = mdi.ToolStripProgressBar1
        bar.Value = 0
        bar.Visible = True
        Try
            Netz1.Train(Sub(p)
                            bar.Value = p
                            mdi.StatusStrip.Refresh()
                        End Sub)
        Finally
            bar.Visible = False
        End Try
    End Sub

    ''' <summary>The forecast table of the learn and test rows.</summary>
    Public Sub ProgLernTestSet()
        If Not NetzVorhanden() Then Exit Sub
        Dim AData(,) As String = Nothing
        Netz1.CopyPatFileData(AData)
        PrognoseZeigen(All_Labels(41, Language), AData, False)
    End Sub

    ''' <summary>The rows of prog from FirstValidRow on that have a forecast.</summary>
    Private Function PrognoseZeilen(ByVal prog(,) As Double) As List(Of Integer)
        Dim first As Integer = Netz1.FirstValidRow
        Return Enumerable.Range(first, Math.Max(0, prog.GetUpperBound(0) - first + 1)).Where(Function(i) Not Double.IsNaN(prog(i, 1))).ToList
    End Function

    ''' <summary>RMS error and correlation of output o between measured and forecast values on the rows.</summary>
    Private Function Guete(ByVal AData(,) As String, ByVal prog(,) As Double, ByVal rows As List(Of Integer), ByVal o As Integer) As Double()
        If rows.Count = 0 Then Return {Double.NaN, Double.NaN}
        Dim m() As Double = rows.Select(Function(i) CDbl(AData(i, Netz1.OutputParentIndex(o)))).ToArray
        Dim p() As Double = rows.Select(Function(i) prog(i, o)).ToArray
        Dim ma As Double = m.Average, pa As Double = p.Average
        Dim rms As Double = Math.Sqrt(m.Zip(p, Function(a, b) (a - b) ^ 2).Average)
        Dim r As Double = m.Zip(p, Function(a, b) (a - ma) * (b - pa)).Sum /
            Math.Sqrt(m.Sum(Function(a) (a - ma) ^ 2) * p.Sum(Function(b) (b - pa) ^ 2))
        Return {rms, r}
    End Function

    ''' <summary>Shows the forecast table of AData (parameter columns) and the RMS error and correlation per output.</summary>
    Private Sub PrognoseZeigen(ByVal title As String, ByVal AData(,) As String, ByVal vali As Boolean)
        Dim prog(,) As Double = Netz1.Forecast(AData)
        Dim rows As List(Of Integer) = PrognoseZeilen(prog)
        Dim t As New DataTable, s As New DataTable
        t.Columns.Add(All_Labels(5106, Language), GetType(Integer))
        t.Columns.Add(All_Labels(5107, Language))
        s.Columns.Add(All_Labels(5113, Language))
        s.Columns.Add(All_Labels(5114, Language), GetType(Double))
        s.Columns.Add(All_Labels(5115, Language), GetType(Double))
        For o As Integer = 1 To Netz1.OutputCount
            Dim name As String = Netz1.ParameterNames(Netz1.OutputParentIndex(o))
            t.Columns.Add(name & " " & All_Labels(5111, Language), GetType(Double))
            t.Columns.Add(name & " " & All_Labels(5112, Language), GetType(Double))
            Dim g() As Double = Guete(AData, prog, rows, o)
            s.Rows.Add(name, Math.Round(g(0), 4), Math.Round(g(1), 4))
        Next
        For Each i As Integer In rows
            Dim r As New List(Of Object) From {i, All_Labels(If(vali, 5110, If(Netz1.IsTestRow(i), 5109, 5108)), Language)}
            For o As Integer = 1 To Netz1.OutputCount
                r.Add(Math.Round(CDbl(AData(i, Netz1.OutputParentIndex(o))), 4))
                r.Add(Math.Round(prog(i, o), 4))
            Next
            t.Rows.Add(r.ToArray)
        Next
        Dim f As New ProgForm(title, t, s, vali)
    End Sub

    ''' <summary>Writes the net to the .dsc file name and adds it to the recent list.</summary>
    Public Sub NetzSpeichernUnter(ByVal name As String)
        Netz1.SaveDsc(name)
        DscFile = name
        AddRecentFile(name)
    End Sub

    ''' <summary>Loads the net of DscFile and the data file named in it, and adds it to the recent list.</summary>
    Public Sub NetzLaden()
        AbBlenden()
        Try
            Netz1.LoadDsc(DscFile)
        Catch ex As Exception
            MsgBox(All_Labels(245, Language) & vbCrLf & ex.Message)
            ShowStatus()
            Exit Sub
        End Try
        SetFileNames(Netz1.PatFile)
        Einblenden()
        AddRecentFile(DscFile)
    End Sub

    ''' <summary>The recently used net files kept in the registry, newest first.</summary>
    Public Shared Function RecentFiles() As List(Of String)
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegistryKeyName)
        Dim list As String = CStr(key.GetValue("RecentNets", ""))
        key.Close()
        Return list.Split("|"c).Where(Function(f) f <> "").ToList
    End Function

    ''' <summary>Puts f at the top of the recent list (at most 10) and refreshes LF1..LF10.</summary>
    Private Sub AddRecentFile(ByVal f As String)
        Dim list As List(Of String) = RecentFiles()
        list.Remove(f)
        list.Insert(0, f)
        SaveSetting("RecentNets", String.Join("|", list.Take(10)))
        If mdi IsNot Nothing Then mdi.ShowRecentFiles()
    End Sub

End Class
