''' <summary>
''' A user module: a title and a net saved in a .mod file (title line, .dsc line). The form shows a
''' text box per input, filled with its mean, and computes the net's outputs.
''' </summary>
Public Class UserModuleApplicationForm
    Inherits Form

    Friend TextBox1 As New TextBox With {.Bounds = New Rectangle(80, 45, 400, 26)}   ' title
    Friend Label1 As New Label With {.Bounds = New Rectangle(490, 50, 600, 20)}      ' net file
    Friend WithEvents Button1 As New Button   ' choose net
    Friend WithEvents Button2 As New Button   ' save module
    Friend WithEvents Button3 As New Button   ' compute
    Friend Panel1 As New Panel With {.Dock = DockStyle.Fill, .AutoScroll = True}
    Friend InBoxes As New List(Of TextBox), OutBoxes As New List(Of TextBox)
    Public Netz As NNToolNet
    Public DscFile As String = ""

    Public Sub New()
        UMAFormCounter += 1
        Dim top As New Panel With {.Dock = DockStyle.Top, .Height = 80}
        MultiNetApplicationForm.AddButtons(top, {Button1, Button2, Button3}, {5601, 5602, 5603})
        TextBox1.Font = New Font(TextBox1.Font.FontFamily, 12, FontStyle.Bold)
        top.Controls.AddRange(New Control() {New Label With {.Text = All_Labels(5600, Language), .Bounds = New Rectangle(10, 50, 70, 20)}, TextBox1, Label1})
        Button2.Enabled = False
        Button3.Enabled = False
        Controls.Add(Panel1)
        Controls.Add(top)
    End Sub

    Private Sub UserModuleApplicationForm_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        UMAFormCounter -= 1
        RemoveHandler Disposed, AddressOf UserModuleApplicationForm_Disposed   ' Mono raises Disposed twice for an MDI child
    End Sub

    ''' <summary>Opens a .mod file: its title and its net.</summary>
    Public Sub UMLoad(ByVal file As String)
        Dim lines() As String = System.IO.File.ReadAllLines(file)
        TextBox1.Text = lines(0)
        SetNet(lines(1))
    End Sub

    ''' <summary>Writes the title and the net file to the .mod file.</summary>
    Public Sub SaveModule(ByVal file As String)
        System.IO.File.WriteAllLines(file, {TextBox1.Text, DscFile})
    End Sub

    ''' <summary>Loads the net and shows a text box per input (its mean) and per output.</summary>
    Public Sub SetNet(ByVal file As String)
        Netz = MultiNetApplicationForm.LoadNets({file})(0)
        DscFile = file
        Label1.Text = All_Labels(5604, Language) & file
        Panel1.Controls.Clear()
        InBoxes.Clear()
        OutBoxes.Clear()
        For i As Integer = 1 To Netz.InputCount
            Dim j As Integer = Netz.InputParentIndex(i)
            InBoxes.Add(AddRow(i, 0, Netz.ParameterNames(j), Sformat(Netz.NNMittel(j), 4)))
        Next
        For o As Integer = 1 To Netz.OutputCount
            OutBoxes.Add(AddRow(o, 1, Netz.ParameterNames(Netz.OutputParentIndex(o)), ""))
        Next
        Panel1.Controls.Add(New Label With {.Text = All_Labels(5605, Language), .Bounds = New Rectangle(10, 10, 300, 20), .Font = New Font(Font, FontStyle.Bold)})
        Panel1.Controls.Add(New Label With {.Text = All_Labels(5606, Language), .Bounds = New Rectangle(410, 10, 300, 20), .Font = New Font(Font, FontStyle.Bold)})
        Button2.Enabled = True
        Button3.Enabled = True
        Compute()
    End Sub

    Private Function AddRow(ByVal i As Integer, ByVal col As Integer, ByVal name As String, ByVal value As String) As TextBox
        Dim y As Integer = 15 + 30 * i
        Panel1.Controls.Add(New Label With {.Text = name, .Bounds = New Rectangle(10 + 400 * col, y + 3, 170, 20)})
        Dim box As New TextBox With {.Text = value, .Bounds = New Rectangle(190 + 400 * col, y, 150, 24), .ReadOnly = col = 1}
        Panel1.Controls.Add(box)
        Return box
    End Function

    ''' <summary>The outputs for the inputs in the text boxes.</summary>
    Public Sub Compute()
        Dim netin() As String = {""}.Concat(InBoxes.Select(Function(b) b.Text)).ToArray
        Dim outval(Netz.OutputCount) As String
        Netz.NNFunction(netin, outval)
        For o As Integer = 1 To Netz.OutputCount
            OutBoxes(o - 1).Text = Sformat(CDbl(outval(o)), 4)
        Next
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim f As String = MultiNetApplicationForm.AskFile(False, 5690)
        If f <> "" Then SetNet(f)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim f As String = MultiNetApplicationForm.AskFile(True, 5691, TextBox1.Text & ".mod")
        If f <> "" Then SaveModule(f) : Text = f
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Compute()
    End Sub

End Class
