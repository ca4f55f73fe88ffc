''' <summary>
''' Shows sheet 1 of an Excel file (read through the Excel automation object) as an MDI child, row 1
''' as column names; a button saves it as a .pat file next to it and loads that file.
''' </summary>
Public Class ExcelViewerForm
    Inherits TabellenForm

    Friend WithEvents Button1 As New Button
    Private ReadOnly FileName As String

    Public Sub New(ByVal file As String)
        MyBase.New("Excel - " & file)
        Me.FileName = file
        Dim v As Object
        Try
            Dim xl As Object = CreateObject("Excel.Application")
            v = xl.Workbooks.Open(file).Worksheets(1).UsedRange.Value
            xl.Quit()
        Catch ex As Exception
            MsgBox(All_Labels(245, Language) & vbCrLf & ex.Message)
            Dispose()
            Exit Sub
        End Try
        With DataGridView1
            .Dock = DockStyle.Fill
            .ReadOnly = True
            .AllowUserToAddRows = False
            .ColumnCount = UBound(v, 2)
            For c As Integer = 1 To UBound(v, 2)
                .Columns(c - 1).HeaderText = CStr(v(1, c))
            Next
            For r As Integer = 2 To UBound(v, 1)
                .Rows.Add()
                For c As Integer = 1 To UBound(v, 2)
                    .Rows(r - 2).Cells(c - 1).Value = v(r, c)
                Next
            Next
        End With
        Button1.Text = All_Labels(5520, Language)
        Button1.Dock = DockStyle.Top
        Controls.Add(DataGridView1)
        Controls.Add(Button1)
        WindowState = FormWindowState.Maximized
        Show()
    End Sub

    ''' <summary>Writes the grid as file.pat (header, then the rows) and loads it as File > Open does.</summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim inv As System.Globalization.CultureInfo = System.Globalization.CultureInfo.InvariantCulture
        Dim lines As New List(Of String)
        lines.Add(String.Join(";", DataGridView1.Columns.Cast(Of DataGridViewColumn).Select(Function(c) c.HeaderText)))
        For Each row As DataGridViewRow In DataGridView1.Rows
            lines.Add(String.Join(";", row.Cells.Cast(Of DataGridViewCell).Select(Function(c) Convert.ToString(c.Value, inv))))
        Next
        Dim target As String = NNToolNet.pathfile(FileName) & "\" & NNToolNet.appfile(FileName) & ".pat"
        System.IO.File.WriteAllLines(target, lines, System.Text.Encoding.Default)
        model1.LoadAndShow(target)
    End Sub

End Class
