''' <summary>
''' The data of a .pat file, its parameters and the net: one hidden layer (sigmoid), linear outputs,
''' trained by backpropagation. Arrays are 1-based.
''' </summary>
Public Class NNToolNet

    Private Shared ReadOnly Inv As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture

    ' Data file
    Public PatFile As String = ""
    Public spaltenzahl As Integer
    Public NNDatages As Integer
    Public ColumnNames() As String = {""}
    ''' <summary>RawData(row, column): the file's cells as text, numbers in the current culture.</summary>
    Public RawData(,) As String = New String(0, 0) {}

    ' Parameters 1..NNParamsges
    Public NNParamsges As Integer
    Public ParameterNames() As String = {""}
    Public spaltenptr() As Integer = {0}
    Public delayptr() As Integer = {0}
    Public iotyp() As String = {""}
    Public NNClnum() As Integer = {0}
    Public NNMin() As Double = {0}
    Public NNMax() As Double = {0}
    Public NNMittel() As Double = {0}

    ' Inputs and outputs
    Public InputCount As Integer
    Public OutputCount As Integer
    Public InputParentIndex() As Integer = {0}
    Public OutputParentIndex() As Integer = {0}

    ' Learning parameters
    Public NNHidden As Integer = 5
    Public NNLernrate As Double = 0.1
    Public NNEpochen As Integer = 300
    ''' <summary>Share of the rows held out as test set in percent: every k-th row, k = 100 / share.</summary>
    Public NNTestAnteil As Double = 20

    ' The net
    Public NetzGeladen As Boolean = False
    Public LernFehler As Double
    Public TestFehler As Double
    Public W1(,) As Double   ' (hidden, input), input 0 is the bias
    Public W2(,) As Double   ' (output, hidden), hidden 0 is the bias

#Region "File names"
    ''' <summary>The folder of f, without a trailing separator.</summary>
    Public Shared Function pathfile(ByVal f As String) As String
        Dim p As Integer = Math.Max(f.LastIndexOf("\"c), f.LastIndexOf("/"c))
        If p < 0 Then Return ""
        Return f.Substring(0, p)
    End Function

    ''' <summary>The name of f without folder and extension.</summary>
    Public Shared Function appfile(ByVal f As String) As String
        Dim name As String = f.Substring(pathfile(f).Length).TrimStart("\"c, "/"c)
        Dim d As Integer = name.LastIndexOf("."c)
        If d < 0 Then Return name
        Return name.Substring(0, d)
    End Function

    ''' <summary>The extension of f without the dot.</summary>
    Public Shared Function Extensionfile(ByVal f As String) As String
        Dim name As String = f.Substring(pathfile(f).Length)
        Dim d As Integer = name.LastIndexOf("."c)
        If d < 0 Then Return ""
        Return name.Substring(d + 1)
    End Function
#End Region

#Region "Data and parameters"
    ''' <summary>The lines of a .pat file (header first) without trailing empty lines.</summary>
    Public Shared Function PatLines(ByVal file As String) As List(Of String)
        Dim lines As New List(Of String)(System.IO.File.ReadAllLines(file, System.Text.Encoding.Default))
        Do While lines.Count > 1 AndAlso lines(lines.Count - 1).Trim = ""
            lines.RemoveAt(lines.Count - 1)
        Loop
        Return lines
    End Function

    ''' <summary>Reads a .pat file: the header's column names and the data rows.</summary>
    Public Sub LoadData(ByVal file As String)
        Dim ci As System.Globalization.CultureInfo = Inv
        If DetermineDecSep(file) = "," Then ci = System.Globalization.CultureInfo.GetCultureInfo("de-DE")
        Dim lines As List(Of String) = PatLines(file)
        Dim header() As String = lines(0).Split(";"c)
        spaltenzahl = header.Length
        NNDatages = lines.Count - 1
        ReDim ColumnNames(spaltenzahl)
        For j As Integer = 1 To spaltenzahl
            ColumnNames(j) = header(j - 1).Trim
        Next
        ReDim RawData(NNDatages, spaltenzahl)
        Dim d As Double
        For i As Integer = 1 To NNDatages
            Dim cells() As String = lines(i).Split(";"c)
            For j As Integer = 1 To spaltenzahl
                Dim t As String = ""
                If j <= cells.Length Then t = cells(j - 1).Trim
                If Double.TryParse(t, System.Globalization.NumberStyles.Float, ci, d) Then t = d.ToString
                RawData(i, j) = t
            Next
        Next
        PatFile = file
    End Sub

    ''' <summary>One parameter per column: text columns "K", the last numeric column "A", the others "E".</summary>
    Public Sub InitParameters()
        NNParamsges = spaltenzahl
        ReDim ParameterNames(NNParamsges), spaltenptr(NNParamsges), delayptr(NNParamsges), iotyp(NNParamsges)
        ReDim NNClnum(NNParamsges), NNMin(NNParamsges), NNMax(NNParamsges), NNMittel(NNParamsges)
        Dim lastnum As Integer = 0
        For j As Integer = 1 To NNParamsges
            ParameterNames(j) = ColumnNames(j)
            spaltenptr(j) = j
            delayptr(j) = 0
        Next
        ComputeStatistics()
        For j As Integer = 1 To NNParamsges
            If NNClnum(j) = 0 Then iotyp(j) = "E" : lastnum = j Else iotyp(j) = "K"
        Next
        If lastnum > 0 Then iotyp(lastnum) = "A"
        NetzGeladen = False
        SetIOIndex()
    End Sub

    ''' <summary>NNClnum, NNMin, NNMax and NNMittel of every parameter from its file column.</summary>
    Public Sub ComputeStatistics()
        For j As Integer = 1 To NNParamsges
            Dim col As Integer = spaltenptr(j)
            Dim n As Integer = 0, sum As Double = 0, mn As Double = 1.0E+30, mx As Double = -1.0E+30
            Dim texts As New HashSet(Of String)
            For i As Integer = 1 To NNDatages
                Dim t As String = RawData(i, col)
                If t = "" Then Continue For
                If IsNumeric(t) Then
                    Dim v As Double = CDbl(t)
                    n += 1 : sum += v : mn = Math.Min(mn, v) : mx = Math.Max(mx, v)
                Else
                    texts.Add(t)
                End If
            Next
            NNClnum(j) = texts.Count
            If texts.Count > 0 Then
                NNMin(j) = 1.0E+30 : NNMax(j) = -1.0E+30 : NNMittel(j) = 0
            Else
                NNMin(j) = mn : NNMax(j) = mx
                NNMittel(j) = If(n > 0, sum / n, 0)
            End If
        Next
    End Sub

    ''' <summary>Adds a parameter that reads file column col shifted by delay rows.</summary>
    Public Function AddParameter(ByVal name As String, ByVal col As Integer, ByVal delay As Integer, ByVal typ As String) As Integer
        NNParamsges += 1
        Dim n As Integer = NNParamsges
        ReDim Preserve ParameterNames(n), spaltenptr(n), delayptr(n), iotyp(n), NNClnum(n), NNMin(n), NNMax(n), NNMittel(n)
        ParameterNames(n) = name : spaltenptr(n) = col : delayptr(n) = delay : iotyp(n) = typ
        ComputeStatistics()
        SetIOIndex()
        Return n
    End Function

    ''' <summary>Rebuilds InputCount, OutputCount and the maps to the parameters from iotyp.</summary>
    Public Sub SetIOIndex()
        Dim ins As New List(Of Integer), outs As New List(Of Integer)
        For j As Integer = 1 To NNParamsges
            If iotyp(j) = "E" Then ins.Add(j)
            If iotyp(j) = "A" Then outs.Add(j)
        Next
        InputCount = ins.Count
        OutputCount = outs.Count
        ins.Insert(0, 0) : outs.Insert(0, 0)
        InputParentIndex = ins.ToArray
        OutputParentIndex = outs.ToArray
    End Sub

    ''' <summary>
    ''' Fills AData(0..NNDatages, 0..NNParamsges) with the data as text: parameter j at row i is file
    ''' row i + delayptr(j) of column spaltenptr(j), row 1 where that is before row 1.
    ''' </summary>
    Public Sub CopyPatFileData(ByRef AData(,) As String)
        ReDim AData(NNDatages, NNParamsges)
        For i As Integer = 1 To NNDatages
            For j As Integer = 1 To NNParamsges
                Dim r As Integer = i + delayptr(j)
                If r < 1 Then r = 1
                If r > NNDatages Then r = NNDatages
                AData(i, j) = RawData(r, spaltenptr(j))
            Next
        Next
    End Sub

    ''' <summary>True for an input DynaSim can vary: type "E", no identifier, no dead time, NNMin below NNMax.</summary>
    Public Function IsIndependentInput(ByVal i As Integer) As Boolean
        Return NNClnum(i) = 0 AndAlso NNMin(i) < NNMax(i) AndAlso delayptr(i) = 0 AndAlso iotyp(i) = "E"
    End Function

    ''' <summary>The first data row at which every parameter reads its own shifted row.</summary>
    Public Function FirstValidRow() As Integer
        Dim first As Integer = 1
        For j As Integer = 1 To NNParamsges
            first = Math.Max(first, 1 - delayptr(j))
        Next
        Return first
    End Function

    ''' <summary>True when row i is a test row: every k-th row, k from NNTestAnteil.</summary>
    Public Function IsTestRow(ByVal i As Integer) As Boolean
        If NNTestAnteil <= 0 Then Return False
        Dim k As Integer = Math.Max(2, CInt(Math.Round(100 / NNTestAnteil)))
        Return i Mod k = 0
    End Function

    ''' <summary>True when all inputs and outputs of row i of AData are numeric.</summary>
    Public Function RowComplete(ByVal AData(,) As String, ByVal i As Integer) As Boolean
        For k As Integer = 1 To InputCount
            If Not IsNumeric(AData(i, InputParentIndex(k))) Then Return False
        Next
        For k As Integer = 1 To OutputCount
            If Not IsNumeric(AData(i, OutputParentIndex(k))) Then Return False
        Next
        Return True
    End Function
#End Region

#Region "The net"
    Private Function ScaleIn(ByVal j As Integer, ByVal v As Double) As Double
        If NNMax(j) <= NNMin(j) Then Return 0
        Return 2 * (v - NNMin(j)) / (NNMax(j) - NNMin(j)) - 1
    End Function

    Private Function ScaleOut(ByVal j As Integer, ByVal v As Double) As Double
        If NNMax(j) <= NNMin(j) Then Return 0
        Return (v - NNMin(j)) / (NNMax(j) - NNMin(j))
    End Function

    Private Function UnscaleOut(ByVal j As Integer, ByVal v As Double) As Double
        Return NNMin(j) + v * (NNMax(j) - NNMin(j))
    End Function

    ''' <summary>Forward pass on scaled inputs x(1..InputCount); h gets the hidden outputs, y the scaled outputs.</summary>
    Private Sub Forward(ByVal x() As Double, ByVal h() As Double, ByVal y() As Double)
        For k As Integer = 1 To NNHidden
            Dim s As Double = W1(k, 0)
            For i As Integer = 1 To InputCount
                s += W1(k, i) * x(i)
            Next
            h(k) = 1 / (1 + Math.Exp(-s))
        Next
        For o As Integer = 1 To OutputCount
            Dim s As Double = W2(o, 0)
            For k As Integer = 1 To NNHidden
                s += W2(o, k) * h(k)
            Next
            y(o) = s
        Next
    End Sub

    Private Function ScaledInputs(ByVal netin() As String) As Double()
        Dim x(InputCount) As Double
        For i As Integer = 1 To InputCount
            Dim j As Integer = InputParentIndex(i)
            Dim v As Double = NNMittel(j)
            If IsNumeric(netin(i)) Then v = CDbl(netin(i))
            x(i) = ScaleIn(j, v)
        Next
        Return x
    End Function

    ''' <summary>The net's outputs outval(1..OutputCount) for the inputs netin(1..InputCount), as text.</summary>
    Public Sub NNFunction(ByVal netin() As String, ByVal outval() As String)
        Dim h(NNHidden) As Double, y(OutputCount) As Double
        Forward(ScaledInputs(netin), h, y)
        For o As Integer = 1 To OutputCount
            outval(o) = CStr(UnscaleOut(OutputParentIndex(o), y(o)))
        Next
    End Sub

    ''' <summary>The forecasts Prog(row, output) for the rows of AData (parameter columns); NaN where a row is incomplete.</summary>
    Public Function Forecast(ByVal AData(,) As String) As Double(,)
        Dim n As Integer = AData.GetUpperBound(0)
        Dim prog(n, OutputCount) As Double
        Dim netin(InputCount) As String, outval(OutputCount) As String
        For r As Integer = 1 To n
            For i As Integer = 1 To InputCount
                netin(i) = AData(r, InputParentIndex(i))
            Next
            NNFunction(netin, outval)
            For o As Integer = 1 To OutputCount
                prog(r, o) = If(RowComplete(AData, r), CDbl(outval(o)), Double.NaN)
            Next
        Next
        Return prog
    End Function

    ''' <summary>
    ''' Trains the net on the learn rows (every k-th row is held out as test set) with a fixed seed,
    ''' then sets LernFehler and TestFehler (RMS error, mean over the outputs). progress gets 0..100.
    ''' </summary>
    Public Sub Train(Optional ByVal progress As Action(Of Integer) = Nothing)
        SetIOIndex()
        Dim AData(,) As String = Nothing
        CopyPatFileData(AData)
        Dim rows As New List(Of Integer)
        For i As Integer = FirstValidRow() To NNDatages
            If Not IsTestRow(i) AndAlso RowComplete(AData, i) Then rows.Add(i)
        Next
        Dim Xs(rows.Count - 1)() As Double, Ts(rows.Count - 1)() As Double
        For r As Integer = 0 To rows.Count - 1
            Dim netin(InputCount) As String
            For i As Integer = 1 To InputCount
                netin(i) = AData(rows(r), InputParentIndex(i))
            Next
            Xs(r) = ScaledInputs(netin)
            Ts(r) = New Double(OutputCount) {}
            For o As Integer = 1 To OutputCount
                Ts(r)(o) = ScaleOut(OutputParentIndex(o), CDbl(AData(rows(r), OutputParentIndex(o))))
            Next
        Next
        Dim rnd As New Random(1)
        ReDim W1(NNHidden, InputCount), W2(OutputCount, NNHidden)
        For k As Integer = 1 To NNHidden
            For i As Integer = 0 To InputCount
                W1(k, i) = rnd.NextDouble - 0.5
            Next
        Next
        For o As Integer = 1 To OutputCount
            For k As Integer = 0 To NNHidden
                W2(o, k) = rnd.NextDouble - 0.5
            Next
        Next
        Dim h(NNHidden) As Double, y(OutputCount) As Double, dy(OutputCount) As Double
        Dim order(rows.Count - 1) As Integer
        For r As Integer = 0 To rows.Count - 1
            order(r) = r
        Next
        For ep As Integer = 1 To NNEpochen
            For r As Integer = rows.Count - 1 To 1 Step -1
                Dim s As Integer = rnd.Next(r + 1)
                Dim tmp As Integer = order(r) : order(r) = order(s) : order(s) = tmp
            Next
            For Each r As Integer In order
                Dim x() As Double = Xs(r)
                Forward(x, h, y)
                For o As Integer = 1 To OutputCount
                    dy(o) = y(o) - Ts(r)(o)
                Next
                For k As Integer = 1 To NNHidden
                    Dim dh As Double = 0
                    For o As Integer = 1 To OutputCount
                        dh += dy(o) * W2(o, k)
                    Next
                    dh *= h(k) * (1 - h(k)) * NNLernrate
                    W1(k, 0) -= dh
                    For i As Integer = 1 To InputCount
                        W1(k, i) -= dh * x(i)
                    Next
                Next
                For o As Integer = 1 To OutputCount
                    W2(o, 0) -= NNLernrate * dy(o)
                    For k As Integer = 1 To NNHidden
                        W2(o, k) -= NNLernrate * dy(o) * h(k)
                    Next
                Next
            Next
            If progress IsNot Nothing Then progress(CInt(100 * ep / NNEpochen))
        Next
        NetzGeladen = True
        LernFehler = RmsError(AData, False)
        TestFehler = RmsError(AData, True)
    End Sub

    ''' <summary>RMS error of the learn rows (test = False) or the test rows, mean over the outputs.</summary>
    Public Function RmsError(ByVal AData(,) As String, ByVal test As Boolean) As Double
        Dim prog(,) As Double = Forecast(AData)
        Dim total As Double = 0
        For o As Integer = 1 To OutputCount
            Dim sum As Double = 0, n As Integer = 0
            For i As Integer = FirstValidRow() To NNDatages
                If IsTestRow(i) = test AndAlso Not Double.IsNaN(prog(i, o)) Then
                    sum += (CDbl(AData(i, OutputParentIndex(o))) - prog(i, o)) ^ 2
                    n += 1
                End If
            Next
            If n > 0 Then total += Math.Sqrt(sum / n)
        Next
        If OutputCount = 0 Then Return 0
        Return total / OutputCount
    End Function
#End Region

#Region ".dsc net file"
    Private Shared Function Num(ByVal v As Double) As String
        Return v.ToString("R", Inv)
    End Function

    ''' <summary>Writes the data file name, the parameters, the learning parameters and the weights.</summary>
    Public Sub SaveDsc(ByVal file As String)
        Dim sb As New System.Text.StringBuilder
        sb.AppendLine("NNTool2018 net")
        sb.AppendLine("PatFile=" & PatFile)
        sb.AppendLine("Params=" & NNParamsges)
        For j As Integer = 1 To NNParamsges
            sb.AppendLine(String.Join(";", New String() {"P", ParameterNames(j), CStr(spaltenptr(j)), CStr(delayptr(j)), iotyp(j),
                CStr(NNClnum(j)), Num(NNMin(j)), Num(NNMax(j)), Num(NNMittel(j))}))
        Next
        sb.AppendLine(String.Join(";", New String() {"L", CStr(NNHidden), Num(NNLernrate), CStr(NNEpochen), Num(NNTestAnteil),
            CStr(NetzGeladen), Num(LernFehler), Num(TestFehler)}))
        If NetzGeladen Then
            For k As Integer = 1 To NNHidden
                Dim w As New List(Of String) From {"W1"}
                For i As Integer = 0 To InputCount
                    w.Add(Num(W1(k, i)))
                Next
                sb.AppendLine(String.Join(";", w))
            Next
            For o As Integer = 1 To OutputCount
                Dim w As New List(Of String) From {"W2"}
                For k As Integer = 0 To NNHidden
                    w.Add(Num(W2(o, k)))
                Next
                sb.AppendLine(String.Join(";", w))
            Next
        End If
        System.IO.File.WriteAllText(file, sb.ToString)
    End Sub

    ''' <summary>Restores what SaveDsc wrote; loads the data file named in it when it exists.</summary>
    Public Sub LoadDsc(ByVal file As String)
        Dim lines() As String = System.IO.File.ReadAllLines(file)
        If lines.Length = 0 OrElse lines(0) <> "NNTool2018 net" Then Throw New System.IO.InvalidDataException(file)
        PatFile = lines(1).Substring("PatFile=".Length)
        If PatFile <> "" AndAlso System.IO.File.Exists(PatFile) Then LoadData(PatFile)
        NNParamsges = 0
        Dim h1 As Integer = 0, h2 As Integer = 0
        For Each line As String In lines
            Dim p() As String = line.Split(";"c)
            Select Case p(0)
                Case "P"
                    Dim n As Integer = NNParamsges + 1
                    NNParamsges = n
                    ReDim Preserve ParameterNames(n), spaltenptr(n), delayptr(n), iotyp(n), NNClnum(n), NNMin(n), NNMax(n), NNMittel(n)
                    ParameterNames(n) = p(1) : spaltenptr(n) = CInt(p(2)) : delayptr(n) = CInt(p(3)) : iotyp(n) = p(4)
                    NNClnum(n) = CInt(p(5))
                    NNMin(n) = Double.Parse(p(6), Inv) : NNMax(n) = Double.Parse(p(7), Inv) : NNMittel(n) = Double.Parse(p(8), Inv)
                Case "L"
                    NNHidden = CInt(p(1)) : NNLernrate = Double.Parse(p(2), Inv) : NNEpochen = CInt(p(3))
                    NNTestAnteil = Double.Parse(p(4), Inv) : NetzGeladen = CBool(p(5))
                    LernFehler = Double.Parse(p(6), Inv) : TestFehler = Double.Parse(p(7), Inv)
                    SetIOIndex()
                    ReDim W1(NNHidden, InputCount), W2(OutputCount, NNHidden)
                Case "W1"
                    h1 += 1
                    For i As Integer = 0 To InputCount
                        W1(h1, i) = Double.Parse(p(i + 1), Inv)
                    Next
                Case "W2"
                    h2 += 1
                    For k As Integer = 0 To NNHidden
                        W2(h2, k) = Double.Parse(p(k + 1), Inv)
                    Next
            End Select
        Next
    End Sub
#End Region

End Class
