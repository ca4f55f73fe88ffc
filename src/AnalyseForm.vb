''' <summary>
''' Analysis and parameters (Analyseform1): tab 0 edits each parameter's type, min and max and applies
''' them to the net's parameters; tab 1 shows the statistics of each parameter.
''' </summary>
Public Class AnalyseForm
    Inherits Form

    Friend TabControl1 As New TabControl With {.Dock = DockStyle.Fill}
    Friend DataGridView1 As New DataGridView
    Friend DataGridView2 As New DataGridView
    Friend WithEvents Button1 As New Button With {.Dock = DockStyle.Bottom}
    ''' <summary>Tab 0: name, type, min, max, dead time.</summary>
    Friend Table1 As DataTable

    Public Sub New()
        Text = All_Labels(20, Language)
        Size = New Size(850, 450)
        Button1.Text = All_Labels(5309, Language)
        Dim page0 As New TabPage(All_Labels(21, Language)), page1 As New TabPage(All_Labels(20, Language))
        page0.Controls.Add(DataGridView1)
        page0.Controls.Add(Button1)
        page1.Controls.Add(DataGridView2)
        TabControl1.TabPages.AddRange({page0, page1})
        Controls.Add(TabControl1)
    End Sub

    ''' <summary>Shows the table in the grid; only the columns with the given numbers can be edited.</summary>
    Friend Shared Sub SetGrid(ByVal grid As DataGridView, ByVal table As DataTable, ParamArray editable() As Integer)
        For Each c As DataColumn In table.Columns
            c.ReadOnly = Not editable.Contains(c.Ordinal)
        Next
        grid.Dock = DockStyle.Fill
        grid.AllowUserToAddRows = False
        grid.DataSource = table
    End Sub

    ''' <summary>Fills both tabs from model1.Netz1.</summary>
    Public Sub ShowData()
        Dim L = Function(n As Integer) All_Labels(n, Language)
        Table1 = New DataTable
        Dim t2 As New DataTable
        For Each n As Integer In {5307, 5300, 5301, 5302, 5308}
            Table1.Columns.Add(L(n))
        Next
        t2.Columns.Add(L(5307))
        For Each n As Integer In {5301, 5302, 5303, 5304, 5305, 5306}
            t2.Columns.Add(L(n), GetType(Double))
        Next
        Dim net As NNToolNet = model1.Netz1
        For j As Integer = 1 To net.NNParamsges
            Table1.Rows.Add(net.ParameterNames(j), net.iotyp(j), CStr(net.NNMin(j)), CStr(net.NNMax(j)), CStr(-net.delayptr(j)))
            Dim col As Integer = net.spaltenptr(j)
            Dim cells = Enumerable.Range(1, net.NNDatages).Select(Function(i) net.RawData(i, col)).ToList
            Dim vals = cells.Where(Function(c) IsNumeric(c)).Select(Function(c) CDbl(c)).ToList
            Dim sd As Double = 0
            If vals.Count > 1 Then
                Dim m As Double = vals.Average
                sd = Math.Sqrt(vals.Sum(Function(v) (v - m) ^ 2) / (vals.Count - 1))
            End If
            t2.Rows.Add(net.ParameterNames(j), net.NNMin(j), net.NNMax(j), Math.Round(net.NNMittel(j), 6), Math.Round(sd, 6),
                        cells.Where(Function(c) c = "").Count, net.NNClnum(j))
        Next
        SetGrid(DataGridView1, Table1, 1, 2, 3)
        SetGrid(DataGridView2, t2)
    End Sub

    ''' <summary>Writes type, min and max of every row to the parameters; a wrong entry is refused and nothing changes.</summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        DataGridView1.EndEdit()
        For Each r As DataRow In Table1.Rows
            If Not {"E", "A", "K"}.Contains(r(1).ToString.Trim.ToUpper) OrElse Not IsNumeric(r(2)) OrElse Not IsNumeric(r(3)) Then
                MsgBox(All_Labels(5310, Language) & r(0).ToString)
                Exit Sub
            End If
        Next
        With model1.Netz1
            For j As Integer = 1 To .NNParamsges
                Dim r As DataRow = Table1.Rows(j - 1)
                .iotyp(j) = r(1).ToString.Trim.ToUpper
                .NNMin(j) = CDbl(r(2))
                .NNMax(j) = CDbl(r(3))
            Next
        End With
        model1.ParameterGeaendert()
        ShowData()
    End Sub

End Class
