''' <summary>
''' Closed loop simulation: a PI controller drives one input of a net (the actuator, the other
''' inputs at their mean) so that one output reaches its set point; u(k) = Kp (e + sum(e) / Tn),
''' clamped to the actuator's min..max, y(k) = net(u(k)), e = set point - y(k-1).
''' </summary>
Public Class ClosedLoopSimulationForm
    Inherits Form

    Friend Label1 As New Label With {.Bounds = New Rectangle(170, 15, 800, 20)}   ' net file
    Friend ComboBox1 As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}   ' output
    Friend ComboBox2 As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}   ' actuator
    Friend TextBox1 As New TextBox   ' set point
    Friend TextBox2 As New TextBox With {.Text = "0.1"}   ' gain
    Friend TextBox3 As New TextBox With {.Text = "1"}     ' reset time in steps
    Friend TextBox4 As New TextBox With {.Text = "100"}   ' steps
    Friend WithEvents Button1 As New Button   ' load net
    Friend WithEvents Button2 As New Button   ' run
    ''' <summary>The plot window of the runs.</summary>
    Friend Plot As TabellenForm
    Public Netz As NNToolNet
    ''' <summary>The last run: output Y(0..n) and actuator U(0..n).</summary>
    Public Y(), U() As Double

    Public Sub New()
        CLSFormCounter += 1
        Dim top As New Panel With {.Dock = DockStyle.Top, .Height = 110}
        MultiNetApplicationForm.AddButtons(top, {Button1}, {5630})
        Dim fields() As Control = {ComboBox1, TextBox1, ComboBox2, TextBox2, TextBox3, TextBox4, Button2}
        Dim names() As Integer = {5631, 5632, 5633, 5634, 5635, 5636, 0}
        For i As Integer = 0 To fields.Length - 1
            top.Controls.Add(New Label With {.Text = All_Labels(names(i), Language), .Bounds = New Rectangle(10 + 160 * i, 50, 150, 20)})
            fields(i).Bounds = New Rectangle(10 + 160 * i, 72, 150, 26)
            top.Controls.Add(fields(i))
        Next
        Button2.Text = All_Labels(5637, Language)
        Button2.Enabled = False
        top.Controls.Add(Label1)
        Controls.Add(top)
        AddHandler ComboBox1.SelectedIndexChanged, Sub() TextBox1.Text = Sformat(Netz.NNMittel(Netz.OutputParentIndex(ComboBox1.SelectedIndex + 1)), 4)
    End Sub

    Private Sub ClosedLoopSimulationForm_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        CLSFormCounter -= 1
        RemoveHandler Disposed, AddressOf ClosedLoopSimulationForm_Disposed   ' Mono raises Disposed twice for an MDI child
    End Sub

    ''' <summary>Loads the net and lists its outputs and inputs; the set point starts at the output's mean.</summary>
    Public Sub LoadNet(ByVal file As String)
        Netz = MultiNetApplicationForm.LoadNets({file})(0)
        Label1.Text = file
        ComboBox1.Items.Clear()
        ComboBox2.Items.Clear()
        For o As Integer = 1 To Netz.OutputCount
            ComboBox1.Items.Add(Netz.ParameterNames(Netz.OutputParentIndex(o)))
        Next
        For i As Integer = 1 To Netz.InputCount
            ComboBox2.Items.Add(Netz.ParameterNames(Netz.InputParentIndex(i)))
        Next
        ComboBox1.SelectedIndex = 0
        ComboBox2.SelectedIndex = 0
        Button2.Enabled = True
    End Sub

    ''' <summary>Runs the loop over the steps from the actuator at its mean and plots output, set point and actuator in a plot window.</summary>
    Public Sub Simulate()
        Dim o As Integer = ComboBox1.SelectedIndex + 1, a As Integer = ComboBox2.SelectedIndex + 1
        Dim ja As Integer = Netz.InputParentIndex(a)
        Dim w As Double = CDbl(TextBox1.Text), kp As Double = CDbl(TextBox2.Text), tn As Double = CDbl(TextBox3.Text)
        Dim n As Integer = CInt(TextBox4.Text)
        Dim netin(Netz.InputCount) As String, outval(Netz.OutputCount) As String
        ReDim Y(n), U(n)
        Dim esum As Double = 0
        For k As Integer = 0 To n
            If k = 0 Then
                U(0) = Netz.NNMittel(ja)
            Else
                Dim e As Double = w - Y(k - 1)
                esum += e
                U(k) = Math.Min(Math.Max(kp * (e + esum / tn), Netz.NNMin(ja)), Netz.NNMax(ja))
            End If
            netin(a) = CStr(U(k))
            Netz.NNFunction(netin, outval)
            Y(k) = CDbl(outval(o))
        Next
        Dim xs() As Double = Enumerable.Range(0, n + 1).Select(Function(k) CDbl(k)).ToArray
        If Plot Is Nothing OrElse Plot.IsDisposed Then Plot = TabellenForm.ShowPlot(All_Labels(5639, Language), All_Labels(5638, Language))
        Plot.Curves.Clear()
        Plot.Curves.Add(Tuple.Create(CStr(ComboBox1.SelectedItem), xs, Y))
        Plot.Curves.Add(Tuple.Create(All_Labels(5632, Language), xs, xs.Select(Function(x) w).ToArray))
        Plot.Curves.Add(Tuple.Create(CStr(ComboBox2.SelectedItem), xs, U))
        Plot.Refresh()
        Plot.BringToFront()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim f As String = MultiNetApplicationForm.AskFile(False, 5690)
        If f <> "" Then LoadNet(f)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Simulate()
    End Sub

End Class
