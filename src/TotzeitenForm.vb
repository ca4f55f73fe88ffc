''' <summary>
''' Dead times: each parameter's dead time in rows (stored as delayptr = -dead time), and adding a
''' delayed copy of a parameter as a new input that reads the same file column.
''' </summary>
Public Class TotzeitenForm
    Inherits Form

    Friend DataGridView1 As New DataGridView
    ''' <summary>Name and dead time of each parameter.</summary>
    Friend Table1 As DataTable
    Friend WithEvents Button1 As New Button With {.AutoSize = True}
    Friend ComboBox1 As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
    Friend TextBox1 As New TextBox With {.Text = "1", .Width = 50}
    Friend WithEvents Button2 As New Button With {.AutoSize = True}

    Public Sub New()
        Text = All_Labels(28, Language)
        MdiParent = mdi
        Size = New Size(760, 400)
        Button1.Text = All_Labels(5309, Language)
        Button2.Text = All_Labels(5312, Language)
        Dim bottom As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36}
        bottom.Controls.AddRange({Button1, ComboBox1, New Label With {.Text = All_Labels(5308, Language), .AutoSize = True}, TextBox1, Button2})
        Controls.Add(DataGridView1)
        Controls.Add(bottom)
    End Sub

    ''' <summary>Fills the grid and the parameter list from model1.Netz1.</summary>
    Public Sub ShowData()
        Table1 = New DataTable
        Table1.Columns.Add(All_Labels(5307, Language))
        Table1.Columns.Add(All_Labels(5308, Language))
        ComboBox1.Items.Clear()
        With model1.Netz1
            For j As Integer = 1 To .NNParamsges
                Table1.Rows.Add(.ParameterNames(j), CStr(-.delayptr(j)))
                ComboBox1.Items.Add(.ParameterNames(j))
            Next
        End With
        ComboBox1.SelectedIndex = 0
        AnalyseForm.SetGrid(DataGridView1, Table1, 1)
    End Sub

    ''' <summary>Sets the dead times; one that is not a whole number >= 0 is refused and nothing changes.</summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        DataGridView1.EndEdit()
        Dim d As New List(Of Integer)
        For Each r As DataRow In Table1.Rows
            d.Add(model1.GanzeZahl(r(1).ToString, 0))
            If d.Last < 0 Then Exit Sub
        Next
        For j As Integer = 1 To d.Count
            model1.Netz1.delayptr(j) = -d(j - 1)
        Next
        model1.ParameterGeaendert()
        ShowData()
    End Sub

    ''' <summary>Adds the chosen parameter's file column, delayed by the given rows, as a new input.</summary>
    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim d As Integer = model1.GanzeZahl(TextBox1.Text, 1)
        If d < 1 Then Exit Sub
        Dim j As Integer = ComboBox1.SelectedIndex + 1
        With model1.Netz1
            .AddParameter(.ParameterNames(j) & "(-" & d & ")", .spaltenptr(j), -d, "E")
        End With
        model1.ParameterGeaendert()
        ShowData()
    End Sub

End Class
