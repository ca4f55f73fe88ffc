''' <summary>
''' An online application: the nets of a .mna file run on the newest row of an input file (a .pat
''' file that stands in for the process data source) every interval; each tick appends the time
''' and the nets' outputs to the output file and shows them.
''' </summary>
Public Class OnLineApplicationForm
    Inherits Form

    Friend ListBox1 As New ListBox With {.Bounds = New Rectangle(10, 50, 500, 100)}
    Friend TextBox1 As New TextBox   ' input file
    Friend TextBox2 As New TextBox   ' output file
    Friend TextBox3 As New TextBox With {.Text = "1"}   ' interval in seconds
    Friend TextBox4 As New TextBox With {.Dock = DockStyle.Fill, .Multiline = True, .ReadOnly = True, .ScrollBars = ScrollBars.Both}
    Friend WithEvents Button1 As New Button   ' nets
    Friend WithEvents Button2 As New Button   ' input file
    Friend WithEvents Button3 As New Button   ' output file
    Friend WithEvents Button4 As New Button   ' start
    Friend WithEvents Button5 As New Button   ' stop
    Friend WithEvents Timer1 As New Timer
    Dim Nets As List(Of NNToolNet)

    Public Sub New()
        OLAFormCounter += 1
        Dim top As New Panel With {.Dock = DockStyle.Top, .Height = 270}
        MultiNetApplicationForm.AddButtons(top, {Button1, Button4, Button5}, {5620, 5623, 5624})
        Dim rows() As Control = {TextBox1, TextBox2, TextBox3}
        Dim names() As Integer = {5621, 5622, 2684}
        For i As Integer = 0 To 2
            top.Controls.Add(New Label With {.Text = All_Labels(names(i), Language), .Bounds = New Rectangle(10, 163 + 33 * i, 170, 20)})
            rows(i).Bounds = New Rectangle(180, 160 + 33 * i, 330, 24)
        Next
        Button2.Bounds = New Rectangle(520, 159, 40, 26)
        Button3.Bounds = New Rectangle(520, 192, 40, 26)
        Button2.Text = "..."
        Button3.Text = "..."
        TextBox4.Font = New Font(FontFamily.GenericMonospace, 9)
        Button5.Enabled = False
        top.Controls.AddRange(New Control() {ListBox1, TextBox1, TextBox2, TextBox3, Button2, Button3})
        Controls.Add(TextBox4)
        Controls.Add(top)
    End Sub

    Private Sub OnLineApplicationForm_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        Timer1.Dispose()
        OLAFormCounter -= 1
        RemoveHandler Disposed, AddressOf OnLineApplicationForm_Disposed   ' Mono raises Disposed twice for an MDI child
    End Sub

    ''' <summary>Shows the nets listed in the .mna file.</summary>
    Public Sub OLALoad(ByVal file As String)
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(MultiNetApplicationForm.ReadNets(file))
    End Sub

    ''' <summary>
    ''' Loads the nets, writes the header to a new output file and starts the timer; a missing
    ''' input file is reported and nothing runs.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        If Not System.IO.File.Exists(TextBox1.Text) Then
            MsgBox(All_Labels(159, Language) & TextBox1.Text)
            Exit Sub
        End If
        Dim files As List(Of String) = ListBox1.Items.Cast(Of String).ToList
        Nets = MultiNetApplicationForm.LoadNets(files)
        Dim header As String = String.Join(";", {All_Labels(5625, Language)}.Concat(MultiNetApplicationForm.OutputNames(files, Nets)))
        If Not System.IO.File.Exists(TextBox2.Text) Then System.IO.File.WriteAllText(TextBox2.Text, header & vbCrLf)
        TextBox4.Text = header & vbCrLf
        Timer1.Interval = Math.Max(1, CInt(CDbl(TextBox3.Text) * 1000))
        Timer1.Start()
        Button4.Enabled = False
        Button5.Enabled = True
    End Sub

    Private Sub Button5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button5.Click
        Timer1.Stop()
        Button4.Enabled = True
        Button5.Enabled = False
    End Sub

    ''' <summary>Reads the newest row of the input file and appends the time and the outputs.</summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Timer1.Tick
        Dim data As New NNToolNet
        data.LoadData(TextBox1.Text)
        Dim line As String = String.Join(";", {Now.ToString("yyyy-MM-dd HH:mm:ss")}.Concat(MultiNetApplicationForm.Outputs(Nets, data, data.NNDatages)))
        System.IO.File.AppendAllText(TextBox2.Text, line & vbCrLf)
        TextBox4.AppendText(line & vbCrLf)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim f As String = MultiNetApplicationForm.AskFile(False, 5692)
        If f <> "" Then OLALoad(f) : Text = f
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim f As String = MultiNetApplicationForm.AskFile(False, 5693)
        If f <> "" Then TextBox1.Text = f
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Dim f As String = MultiNetApplicationForm.AskFile(True, 5693)
        If f <> "" Then TextBox2.Text = f
    End Sub

End Class
