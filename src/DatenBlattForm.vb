''' <summary>
''' The data sheet: the data in a grid with the parameter names as headers. GroupBox2, shown by
''' Data interruptions, tells how many rows have empty cells and removes them.
''' </summary>
Public Class DatenBlattForm
    Inherits Form

    Friend WithEvents DataGridView1 As New DataGridView
    Friend WithEvents GroupBox2 As New GroupBox
    Friend WithEvents Label1 As New Label
    Friend WithEvents Button1 As New Button

    Public Sub New()
        Text = All_Labels(10, Language)
        DataGridView1.Dock = DockStyle.Fill
        DataGridView1.ReadOnly = True
        DataGridView1.AllowUserToAddRows = False
        GroupBox2.Dock = DockStyle.Top
        GroupBox2.Height = 60
        GroupBox2.Visible = False
        GroupBox2.Text = All_Labels(27, Language)
        Label1.SetBounds(10, 25, 300, 20)
        Button1.SetBounds(320, 20, 200, 28)
        Button1.Text = All_Labels(5010, Language)
        GroupBox2.Controls.AddRange(New Control() {Label1, Button1})
        Controls.Add(DataGridView1)
        Controls.Add(GroupBox2)
        WindowState = FormWindowState.Maximized
    End Sub

    ''' <summary>Fills the grid from model1.Netz1 and counts the rows with empty cells.</summary>
    Public Sub ShowData()
        Dim AData(,) As String = Nothing
        With model1.Netz1
            .CopyPatFileData(AData)
            Dim table As New DataTable
            table.Columns.Add("#", GetType(Integer))
            For j As Integer = 1 To .NNParamsges
                table.Columns.Add(.ParameterNames(j) & If(.delayptr(j) <> 0, " (" & .delayptr(j) & ")", ""), GetType(String))
            Next
            For i As Integer = 1 To .NNDatages
                Dim row(.NNParamsges) As Object
                row(0) = i
                For j As Integer = 1 To .NNParamsges
                    row(j) = AData(i, j)
                Next
                table.Rows.Add(row)
            Next
            DataGridView1.DataSource = table
            Text = All_Labels(10, Language) & " - " & .PatFile
        End With
        Label1.Text = All_Labels(5011, Language) & model1.LeereZeilen.Count
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        model1.DatenUnterbrechungenEntfernen()
    End Sub

End Class
