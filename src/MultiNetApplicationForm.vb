''' <summary>
''' A multi-net application: a list of nets (.dsc files) saved as a .mna file, one file a line. All
''' nets are computed on a data file and the data is written with every net's outputs appended.
''' </summary>
Public Class MultiNetApplicationForm
    Inherits Form

    Friend ListBox1 As New ListBox With {.Dock = DockStyle.Fill}
    Friend Label1 As New Label With {.Bounds = New Rectangle(10, 50, 900, 20)}
    Friend WithEvents Button1 As New Button   ' add
    Friend WithEvents Button2 As New Button   ' remove
    Friend WithEvents Button3 As New Button   ' save
    Friend WithEvents Button4 As New Button   ' compute

    Public Sub New()
        MNAFormCounter += 1
        Dim top As New Panel With {.Dock = DockStyle.Top, .Height = 80}
        AddButtons(top, {Button1, Button2, Button3, Button4}, {5610, 5611, 5612, 5613})
        top.Controls.Add(Label1)
        Controls.Add(ListBox1)
        Controls.Add(top)
    End Sub

    Private Sub MultiNetApplicationForm_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        MNAFormCounter -= 1
        RemoveHandler Disposed, AddressOf MultiNetApplicationForm_Disposed   ' Mono raises Disposed twice for an MDI child
    End Sub

    ''' <summary>Shows the nets listed in the .mna file.</summary>
    Public Sub MNALoad(ByVal file As String)
        ListBox1.Items.Clear()
        ListBox1.Items.AddRange(ReadNets(file))
    End Sub

    ''' <summary>Writes the listed nets to the .mna file.</summary>
    Public Sub MNASave(ByVal file As String)
        System.IO.File.WriteAllLines(file, ListBox1.Items.Cast(Of String))
    End Sub

    ''' <summary>
    ''' Computes all nets on every row of the data file and writes its columns followed by the
    ''' outputs of each net (named net name_output name) to the result file.
    ''' </summary>
    Public Sub Compute(ByVal datafile As String, ByVal resultfile As String)
        Dim files As List(Of String) = ListBox1.Items.Cast(Of String).ToList
        Dim nets As List(Of NNToolNet) = LoadNets(files)
        Dim data As New NNToolNet
        data.LoadData(datafile)
        Dim lines As New List(Of String) From {String.Join(";", data.ColumnNames.Skip(1).Concat(OutputNames(files, nets)))}
        For r As Integer = 1 To data.NNDatages
            Dim cells As New List(Of String)
            For c As Integer = 1 To data.spaltenzahl
                cells.Add(data.RawData(r, c))
            Next
            lines.Add(String.Join(";", cells.Concat(Outputs(nets, data, r))))
        Next
        System.IO.File.WriteAllLines(resultfile, lines, System.Text.Encoding.Default)
        Label1.Text = All_Labels(5614, Language) & resultfile
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim f As String = AskFile(False, 5690)
        If f <> "" Then ListBox1.Items.Add(f)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        If ListBox1.SelectedIndex >= 0 Then ListBox1.Items.RemoveAt(ListBox1.SelectedIndex)
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Dim f As String = AskFile(True, 5692)
        If f <> "" Then MNASave(f) : Text = f
    End Sub

    Private Sub Button4_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button4.Click
        Dim data As String = AskFile(False, 5693)
        If data = "" Then Exit Sub
        Dim result As String = AskFile(True, 5693, NNToolNet.appfile(data) & "_MNA.pat")
        If result <> "" Then Compute(data, result)
    End Sub

#Region "Shared by the application forms"
    ''' <summary>Puts the buttons in a row, their texts from the labels.</summary>
    Friend Shared Sub AddButtons(ByVal parent As Control, ByVal buttons() As Button, ByVal labels() As Integer)
        For i As Integer = 0 To buttons.Length - 1
            buttons(i).Text = All_Labels(labels(i), Language)
            buttons(i).Bounds = New Rectangle(10 + 160 * i, 10, 150, 28)
            parent.Controls.Add(buttons(i))
        Next
    End Sub

    ''' <summary>A file name from an open or save dialog with the filter of the label; "" when cancelled.</summary>
    Friend Shared Function AskFile(ByVal save As Boolean, ByVal filter As Integer, Optional ByVal name As String = "") As String
        Using d As FileDialog = If(save, CType(New SaveFileDialog, FileDialog), New OpenFileDialog)
            d.Filter = All_Labels(filter, Language)
            d.FileName = name
            If d.ShowDialog(mdi) <> DialogResult.OK Then Return ""
            Return d.FileName
        End Using
    End Function

    ''' <summary>The .dsc files listed in a .mna file.</summary>
    Friend Shared Function ReadNets(ByVal file As String) As String()
        Return System.IO.File.ReadAllLines(file).Where(Function(l) l.Trim <> "").ToArray
    End Function

    ''' <summary>Each .dsc file loaded into its own net.</summary>
    Friend Shared Function LoadNets(ByVal files As IEnumerable(Of String)) As List(Of NNToolNet)
        Return files.Select(Function(f)
                                Dim net As New NNToolNet
                                net.LoadDsc(f)
                                Return net
                            End Function).ToList
    End Function

    ''' <summary>Column names of the nets' outputs: net name, "_", output name.</summary>
    Friend Shared Function OutputNames(ByVal files As List(Of String), ByVal nets As List(Of NNToolNet)) As IEnumerable(Of String)
        Return nets.SelectMany(Function(n, k) Enumerable.Range(1, n.OutputCount).Select(
            Function(o) NNToolNet.appfile(files(k)) & "_" & n.ParameterNames(n.OutputParentIndex(o))))
    End Function

    ''' <summary>
    ''' The outputs of all nets for row r of the data: each input reads the data column named as
    ''' its own column, shifted by its delay as CopyPatFileData does; a missing column counts as the mean.
    ''' </summary>
    Friend Shared Function Outputs(ByVal nets As List(Of NNToolNet), ByVal data As NNToolNet, ByVal r As Integer) As IEnumerable(Of String)
        Dim all As New List(Of String)
        For Each net As NNToolNet In nets
            Dim netin(net.InputCount) As String, outval(net.OutputCount) As String
            For i As Integer = 1 To net.InputCount
                Dim j As Integer = net.InputParentIndex(i)
                Dim c As Integer = Array.IndexOf(data.ColumnNames, net.ParameterNames(net.spaltenptr(j)))
                If c > 0 Then netin(i) = data.RawData(Math.Min(Math.Max(r + net.delayptr(j), 1), data.NNDatages), c)
            Next
            net.NNFunction(netin, outval)
            all.AddRange(outval.Skip(1))
        Next
        Return all
    End Function
#End Region

End Class
