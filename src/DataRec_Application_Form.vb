''' <summary>
''' Opens a data reconciliation application (.drc) and a data file with its columns, and shows per row
''' and parameter the measured value, the reconciled value and the residual; saves the reconciled data.
''' </summary>
Public Class DataRec_Application_Form
    Inherits Form

    Friend WithEvents Button1 As New Button
    Friend WithEvents Button2 As New Button
    Friend WithEvents Button3 As New Button
    Friend Label1 As New Label
    Friend DataGridView1 As New DataGridView
    ''' <summary>
    ''' Set by LoadApplication; Button2 is enabled only after that, so LoadDataFile can rely on it.
    ''' </summary>
    Public PCA As DataRecPCA
    Public AppFile As String = ""
    ''' <summary>
    ''' Gives the default name in Button3_Click.
    ''' </summary>
    Public DataFile As String = ""
    ''' <summary>The reconciled data as .pat lines (rows with a non-numeric value keep their measured values).</summary>
    Private Result As New List(Of String)

    Public Sub New()
        Text = All_Labels(5711, Language)
        Dim top As New Panel With {.Dock = DockStyle.Top, .Height = 70}
        Button1.SetBounds(10, 8, 200, 28)
        Button1.Text = All_Labels(5712, Language)
        Button2.SetBounds(220, 8, 200, 28)
        Button2.Text = All_Labels(4, Language)
        ' The buttons open up in order: application first, then data file, then saving.
        Button2.Enabled = False
        Button3.SetBounds(430, 8, 200, 28)
        Button3.Text = All_Labels(5713, Language)
        Button3.Enabled = False
        Label1.SetBounds(10, 44, 900, 20)
        top.Controls.AddRange(New Control() {Button1, Button2, Button3, Label1})
        DataGridView1.Dock = DockStyle.Fill
        DataGridView1.ReadOnly = True
        DataGridView1.AllowUserToAddRows = False
        ' Shows six significant digits; the values in the table are not rounded.
        DataGridView1.DefaultCellStyle.Format = "G6"
        Controls.Add(DataGridView1)
        ' The grid is added before the panel so that the panel takes the top edge and the grid
        ' fills the rest.
        Controls.Add(top)
    End Sub

    Private Function AskFile(ByVal dlg As FileDialog, ByVal filter As Integer) As String
        dlg.Filter = All_Labels(filter, Language)
        dlg.InitialDirectory = model1.path
        ' An empty string means the dialog was cancelled, and every caller then does nothing.
        If dlg.ShowDialog(Me) <> DialogResult.OK Then Return ""
        Return dlg.FileName
    End Function

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Dim f As String = AskFile(New OpenFileDialog, 5715)
        If f <> "" Then LoadApplication(f)
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        Dim f As String = AskFile(New OpenFileDialog, 5716)
        If f <> "" Then LoadDataFile(f)
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        ' Proposes the data file's name with _DR.pat and uses the same filter as for opening data.
        Dim f As String = AskFile(New SaveFileDialog With {.FileName = NNToolNet.appfile(DataFile) & "_DR.pat"}, 5716)
        If f <> "" Then SaveReconciled(f)
    End Sub

    ''' <summary>Reads the application file; then a data file can be opened.</summary>
    Public Sub LoadApplication(ByVal file As String)
        Try
            ' On failure PCA and AppFile keep their earlier values.
            PCA = DataRecPCA.Load(file)
        Catch ex As Exception
            MsgBox(All_Labels(245, Language) & vbCrLf & ex.Message)
            Exit Sub
        End Try
        AppFile = file
        Label1.Text = AppFile & "   " & All_Labels(5719, Language) & PCA.Kept
        Button2.Enabled = True
    End Sub

    ''' <summary>Reconciles every row of the data file (columns found by name) and shows measured, reconciled and residual values.</summary>
    Public Sub LoadDataFile(ByVal file As String)
        Dim net As New NNToolNet
        Try
            net.LoadData(file)
        Catch ex As Exception
            MsgBox(All_Labels(245, Language) & vbCrLf & ex.Message)
            Exit Sub
        End Try
        Dim p As Integer = PCA.Names.Length
        Dim cols(p - 1) As Integer
        Dim table As New DataTable
        table.Columns.Add("#", GetType(Integer))
        For j As Integer = 0 To p - 1
            ' The search starts at 1, so entry 0 of ColumnNames never matches; a missing name
            ' gives -1 and stops before Result, DataFile or the grid change.
            cols(j) = Array.IndexOf(net.ColumnNames, PCA.Names(j), 1)
            If cols(j) < 1 Then
                MsgBox(All_Labels(5714, Language) & PCA.Names(j))
                Exit Sub
            End If
            table.Columns.Add(PCA.Names(j), GetType(Double))
            ' Each parameter j fills row entries 3j+1 to 3j+3 after the row number, so two
            ' parameters give a row of 7 entries.
            table.Columns.Add(PCA.Names(j) & All_Labels(5717, Language), GetType(Double))
            table.Columns.Add(PCA.Names(j) & All_Labels(5718, Language), GetType(Double))
        Next
        ' Result follows the application's column order, not the data file's.
        Result = New List(Of String) From {String.Join(";", PCA.Names)}
        For i As Integer = 1 To net.NNDatages
            Dim r As Integer = i
            Dim cells() As String = cols.Select(Function(c) net.RawData(r, c)).ToArray
            Dim row(3 * p) As Object
            row(0) = i
            ' Only rows with every value numeric are reconciled, since Reconcile needs a full
            ' vector.
            If cells.All(Function(t) IsNumeric(t)) Then
                Dim x() As Double = cells.Select(Function(t) CDbl(t)).ToArray
                Dim xr() As Double = PCA.Reconcile(x)
                For j As Integer = 0 To p - 1
                    ' The residual is measured minus reconciled: 10.2 measured and 10.0 reconciled
                    ' give 0.2.
                    row(3 * j + 1) = x(j) : row(3 * j + 2) = xr(j) : row(3 * j + 3) = x(j) - xr(j)
                Next
                ' Num writes round-trip invariant text, so the values read back exactly in any
                ' locale.
                Result.Add(String.Join(";", xr.Select(AddressOf DataRecPCA.Num)))
            Else
                For j As Integer = 0 To p - 1
                    ' Reconciled and residual cells stay empty in such rows.
                    If IsNumeric(cells(j)) Then row(3 * j + 1) = CDbl(cells(j))
                Next
                ' Non-numeric cells are written as read; numeric ones go through Num.
                Result.Add(String.Join(";", cells.Select(Function(t) If(IsNumeric(t), DataRecPCA.Num(CDbl(t)), t))))
            End If
            table.Rows.Add(row)
        Next
        DataGridView1.DataSource = table
        DataFile = file
        Label1.Text = AppFile & "   " & All_Labels(5719, Language) & PCA.Kept & "   " & DataFile
        ' Saving becomes possible only once a data file has been read completely.
        Button3.Enabled = True
    End Sub

    ''' <summary>Writes the reconciled data as a .pat file.</summary>
    Public Sub SaveReconciled(ByVal file As String)
        ' Writes the header line and one line per data row.
        System.IO.File.WriteAllLines(file, Result)
    End Sub

End Class
