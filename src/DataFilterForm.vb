''' <summary>
''' Data filter: a .pat file, a parameter (a column of its header), a lower and an upper bound. Rows
''' whose value lies outside the bounds are dropped and the rest is written to file_F.pat.
''' </summary>
Public Class DataFilterForm
    Inherits Form

    Friend WithEvents Button1 As New Button
    Friend WithEvents TextBox1 As New TextBox
    Friend ComboBox1 As New ComboBox
    Friend TextBox2 As New TextBox
    Friend TextBox3 As New TextBox
    Friend WithEvents Button2 As New Button
    Friend Label5 As New Label
    ''' <summary>
    ''' The data of the file named in TextBox1, or Nothing when that file does not exist;
    ''' Button2_Click refuses to filter while it is Nothing.
    ''' </summary>
    Private Data As NNToolNet

    Public Sub New()
        ' Incremented here and decremented in the Disposed handler, so it counts the open filter
        ' windows.
        DataFilterFormCounter += 1
        ' The labels are stacked 35 pixels apart from 20, lining up with the fields at 20, 55, 90
        ' and 125.
        Dim y As Integer = 20
        For Each t As String In {All_Labels(5510, Language), All_Labels(5511, Language), All_Labels(5512, Language), All_Labels(5513, Language)}
            Controls.Add(New Label With {.Text = t, .Left = 20, .Top = y + 3, .Width = 150})
            y += 35
        Next
        TextBox1.SetBounds(180, 20, 400, 24)
        Button1.SetBounds(590, 18, 100, 28)
        Button1.Text = All_Labels(5514, Language)
        ComboBox1.SetBounds(180, 55, 250, 24)
        ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList
        TextBox2.SetBounds(180, 90, 120, 24)
        TextBox3.SetBounds(180, 125, 120, 24)
        Button2.SetBounds(180, 165, 120, 28)
        Button2.Text = All_Labels(5515, Language)
        Label5.SetBounds(20, 210, 700, 60)
        Controls.AddRange(New Control() {TextBox1, Button1, ComboBox1, TextBox2, TextBox3, Button2, Label5})
        ' Setting the text raises TextChanged, so the columns of the model's data file are listed
        ' at once when that file exists.
        TextBox1.Text = model1.PatFile
    End Sub

    Private Sub DataFilterForm_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        DataFilterFormCounter -= 1
        RemoveHandler Disposed, AddressOf DataFilterForm_Disposed   ' Mono raises Disposed twice for an MDI child
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim ofd As New OpenFileDialog With {.Filter = All_Labels(5501, Language), .FileName = TextBox1.Text}
        ' The new name goes through TextChanged, which reloads the data and the column list.
        If ofd.ShowDialog(Me) = DialogResult.OK Then TextBox1.Text = ofd.FileName
    End Sub

    ''' <summary>Reads the chosen file and lists its columns.</summary>
    Private Sub TextBox1_TextChanged(ByVal sender As Object, ByVal e As EventArgs) Handles TextBox1.TextChanged
        ComboBox1.Items.Clear()
        ' Cleared first so that a missing file leaves no data from the previous file behind.
        Data = Nothing
        If Not System.IO.File.Exists(TextBox1.Text) Then Exit Sub
        Data = New NNToolNet
        Data.LoadData(TextBox1.Text)
        ' The first entry of ColumnNames is not listed, so combo item k stands for column k + 1 of
        ' RawData, as Button2_Click computes.
        ComboBox1.Items.AddRange(Data.ColumnNames.Skip(1).ToArray)
        If ComboBox1.Items.Count > 0 Then ComboBox1.SelectedIndex = 0
    End Sub

    ''' <summary>Keeps the rows whose value lies within the bounds and writes them to file_F.pat.</summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        If Data Is Nothing OrElse ComboBox1.SelectedIndex < 0 Then
            MsgBox(All_Labels(159, Language) & TextBox1.Text)
            Exit Sub
        End If
        ' Equal bounds are allowed, since both bounds are inclusive.
        If Not IsNumeric(TextBox2.Text) OrElse Not IsNumeric(TextBox3.Text) OrElse CDbl(TextBox2.Text) > CDbl(TextBox3.Text) Then
            MsgBox(All_Labels(5516, Language))
            Exit Sub
        End If
        Dim lo As Double = CDbl(TextBox2.Text), hi As Double = CDbl(TextBox3.Text)
        Dim col As Integer = ComboBox1.SelectedIndex + 1
        Dim lines As List(Of String) = NNToolNet.PatLines(Data.PatFile)
        Dim kept As New List(Of String) From {lines(0)}
        For i As Integer = 1 To Data.NNDatages
            Dim t As String = Data.RawData(i, col)
            ' Empty or non-numeric cells are dropped too.
            If IsNumeric(t) AndAlso CDbl(t) >= lo AndAlso CDbl(t) <= hi Then kept.Add(lines(i))
        Next
        ' The result goes to the source file's folder with _F added to its name, and WriteAllLines
        ' replaces any earlier file.
        Dim target As String = NNToolNet.pathfile(Data.PatFile) & "\" & NNToolNet.appfile(Data.PatFile) & "_F.pat"
        System.IO.File.WriteAllLines(target, kept, System.Text.Encoding.Default)
        ' The header is not counted: with 100 rows and 80 kept, kept.Count is 81 and 100 - 81 + 1
        ' = 20 rows are reported dropped.
        Label5.Text = All_Labels(5517, Language) & (kept.Count - 1) & "   " & All_Labels(5518, Language) & (Data.NNDatages - kept.Count + 1) & vbCrLf & target
    End Sub

End Class
