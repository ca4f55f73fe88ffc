' Stand-in for Microsoft Excel's automation object "Excel.Application" (there is no Excel and no COM
' here): CreateObject("Excel.Application") makes this class through its ProgId. It has only the members
' NN-Tool calls: Visible, Workbooks.Open(file), Workbooks.Add(), Worksheets(i).UsedRange.Value and Quit.
' .xls and .xlsx are read with the NuGet package ExcelDataReader, .pat and .csv as text. When visible,
' sheet 1 of each open workbook is shown in a result window (TabellenForm).

''' <summary>Stands in for Excel.Application.</summary>
<System.Runtime.InteropServices.ProgId("Excel.Application")>
Public Class ExcelApplication
    Public ReadOnly Workbooks As New ExcelWorkbooks(Me)
    Private _visible As Boolean

    ''' <summary>True shows sheet 1 of every open workbook.</summary>
    Public Property Visible As Boolean
        Get
            Return _visible
        End Get
        Set(ByVal value As Boolean)
            _visible = value
            If value Then Workbooks.Items.ForEach(Sub(wb) wb.Show())
        End Set
    End Property

    ''' <summary>Closes the windows of all workbooks.</summary>
    Public Sub Quit()
        For Each wb As ExcelWorkbook In Workbooks.Items
            If wb.Window IsNot Nothing Then wb.Window.Close()
        Next
        Workbooks.Items.Clear()
    End Sub
End Class

''' <summary>The open workbooks.</summary>
Public Class ExcelWorkbooks
    Friend ReadOnly Items As New List(Of ExcelWorkbook)
    Private ReadOnly App As ExcelApplication

    Friend Sub New(ByVal app As ExcelApplication)
        Me.App = app
    End Sub

    ''' <summary>Reads every sheet of an .xls or .xlsx file; any other file as text, values separated by ";" (or "," when the first line has no ";").</summary>
    Public Function Open(ByVal Filename As String) As ExcelWorkbook
        Dim wb As New ExcelWorkbook(System.IO.Path.GetFileName(Filename))
        Dim ext As String = LCase(NNToolNet.Extensionfile(Filename))
        If ext = "xls" OrElse ext = "xlsx" Then
            Using stream As System.IO.Stream = System.IO.File.OpenRead(Filename),
                    reader As ExcelDataReader.IExcelDataReader = ExcelDataReader.ExcelReaderFactory.CreateReader(stream)
                Do
                    Dim rows As New List(Of Object())
                    Do While reader.Read
                        Dim row(reader.FieldCount - 1) As Object
                        For c As Integer = 0 To reader.FieldCount - 1
                            row(c) = reader.GetValue(c)
                        Next
                        rows.Add(row)
                    Loop
                    wb.Sheets.Add(New ExcelWorksheet(rows))
                Loop While reader.NextResult
            End Using
        Else
            Dim lines() As String = System.IO.File.ReadAllLines(Filename, System.Text.Encoding.Default)
            Dim sep As Char = If(lines.Length = 0 OrElse lines(0).Contains(";"), ";"c, ","c)
            wb.Sheets.Add(New ExcelWorksheet(lines.Select(Function(l) CType(l.Split(sep), Object())).ToList))
        End If
        Return Add(wb)
    End Function

    ''' <summary>A new workbook with one empty sheet.</summary>
    Public Function Add() As ExcelWorkbook
        Dim wb As New ExcelWorkbook(All_Labels(5500, Language) & (Items.Count + 1))
        wb.Sheets.Add(New ExcelWorksheet(New List(Of Object())))
        Return Add(wb)
    End Function

    Private Function Add(ByVal wb As ExcelWorkbook) As ExcelWorkbook
        Items.Add(wb)
        If App.Visible Then wb.Show()
        Return wb
    End Function
End Class

''' <summary>One workbook: its sheets.</summary>
Public Class ExcelWorkbook
    Public ReadOnly Name As String
    Friend ReadOnly Sheets As New List(Of ExcelWorksheet)
    Friend Window As TabellenForm

    Friend Sub New(ByVal name As String)
        Me.Name = name
    End Sub

    ''' <summary>Sheet index, 1-based.</summary>
    Public Function Worksheets(ByVal index As Integer) As ExcelWorksheet
        Return Sheets(index - 1)
    End Function

    ''' <summary>Shows sheet 1 in a result window, columns named A, B, C ...</summary>
    Friend Sub Show()
        Dim table As New DataTable
        For c As Integer = 1 To Sheets(0).UsedRange.Value.GetUpperBound(1)
            table.Columns.Add(If(c <= 26, ChrW(64 + c), CStr(c)))
        Next
        Sheets(0).Rows.ForEach(Sub(row) table.Rows.Add(row))
        Window = TabellenForm.ShowTable("Excel - " & Name, table)
    End Sub
End Class

''' <summary>One sheet; UsedRange.Value holds its cells as a 1-based array, as Excel gives them.</summary>
Public Class ExcelWorksheet
    Public ReadOnly UsedRange As New ExcelRange
    Friend ReadOnly Rows As List(Of Object())

    Friend Sub New(ByVal rows As List(Of Object()))
        Me.Rows = rows
        Dim cols As Integer = If(rows.Count = 0, 0, rows.Max(Function(r) r.Length))
        Dim v As Array = Array.CreateInstance(GetType(Object), New Integer() {rows.Count, cols}, New Integer() {1, 1})
        For r As Integer = 0 To rows.Count - 1
            For c As Integer = 0 To rows(r).Length - 1
                v.SetValue(rows(r)(c), r + 1, c + 1)
            Next
        Next
        UsedRange.Value = v
    End Sub
End Class

''' <summary>A range of cells.</summary>
Public Class ExcelRange
    Public Value As Object
End Class
