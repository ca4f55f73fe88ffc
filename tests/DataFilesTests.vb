''' <summary>
''' Tests the data-file tools: joining and thinning .pat files, filtering rows by bounds, reading
''' .xlsx files into .pat files, and the spreadsheet view of the loaded data. Each test writes its
''' input files into TempDir, runs the tool through model1, a private menu handler or the form's
''' buttons, and compares the written file line by line. Where the tool loads its result, the loaded
''' net and DBForm are checked too. Refusals are checked through the single message returned by
''' AnswerDialogs and by the absence of an output file.
''' </summary>
Public Class DataFilesTests

    Private Shared Function Rows(ByVal n As Integer, ByVal fmt As Func(Of Integer, String)) As IEnumerable(Of String)
        ' Yields n lines, fmt(1) to fmt(n).
        Return Enumerable.Range(1, n).Select(fmt)
    End Function

    <Fact>
    Public Sub PatFilesVerketten_JoinsSameHeader_RefusesOtherHeader()
        StartProgram("Full")
        Dim dir As String = TempDir()
        Dim a As String = WritePat(Path.Combine(dir, "a.pat"), "x;y", Rows(10, Function(i) i & ";" & 2 * i))
        ' b ends with two empty lines, which must not reach the joined file. c's header is x;z
        ' instead of x;y.
        Dim b As String = WritePat(Path.Combine(dir, "b.pat"), "x;y", Rows(15, Function(i) 100 + i & ";" & 2 * i).Concat({"", ""}))
        Dim c As String = WritePat(Path.Combine(dir, "c.pat"), "x;z", Rows(3, Function(i) i & ";" & i))
        Dim result As Boolean
        AnswerDialogs(Sub() result = model1.PatFilesVerketten({a, b}, Path.Combine(dir, "ab.pat")))
        Assert.True(result)
        Dim lines() As String = File.ReadAllLines(Path.Combine(dir, "ab.pat"))
        Assert.Equal(26, lines.Length)
        ' 26 lines are the header, 10 lines from a and 15 from b, with b's rows starting at 101.
        Assert.Equal({"x;y", "1;2", "10;20", "101;2", "115;30"}, {lines(0), lines(1), lines(10), lines(11), lines(25)})

        Dim seen = AnswerDialogs(Sub() result = model1.PatFilesVerketten({a, c}, Path.Combine(dir, "ac.pat")))
        Assert.False(result)
        ' The other header is refused with label 5502 and c's path, and no output file is written.
        Assert.Equal(All_Labels(5502, Language) & c, seen.Single)
        Assert.False(File.Exists(Path.Combine(dir, "ac.pat")))
    End Sub

    <Fact>
    Public Sub PatFileReduzieren_KeepsEveryNthRow_AndLoadsIt()
        StartProgram("Full")
        model1.PatFile = WritePat(Path.Combine(TempDir(), "r.pat"), "i;y", Rows(100, Function(i) i & ";" & i * 0.5))
        model1.LoadPatfile()
        ' Keeping every 4th of 100 rows gives rows 1, 5, ..., 97, which is 25 rows, loaded as r_R.
        AnswerDialogs(AddressOf model1.PatFileReduzieren, "4")
        Assert.Equal("r_R", model1.applicationname)
        With model1.Netz1
            Assert.Equal(25, .NNDatages)
            Assert.Equal({"1", "5", "97"}, {.RawData(1, 1), .RawData(2, 1), .RawData(25, 1)})
        End With
        Assert.Equal(25, DBForm.DataGridView1.Rows.Count)

        model1.PatFile = Path.Combine(TempDir(), "missing.pat")
        ' A missing data file is reported with label 159 and its path.
        Assert.Equal({All_Labels(159, Language) & model1.PatFile}, AnswerDialogs(AddressOf model1.PatFileReduzieren, "4"))
    End Sub

    <Fact>
    Public Sub DataFilterForm_KeepsRowsWithinBounds_AndRefusesWrongBounds()
        StartProgram()
        ' y runs from 10,5 down to 1,5 with decimal commas, and one extra row has an empty x.
        Dim f As String = WritePat(Path.Combine(TempDir(), "f.pat"), "x;y", Rows(10, Function(i) i & ";" & (11 - i) & ",5").Concat({";1,5"}))
        CallPrivate(mdi, "DataFilterMenuItem_Click", {Nothing, EventArgs.Empty})
        Dim form As DataFilterForm = OpenForm(Of DataFilterForm)()
        Assert.Equal(1, DataFilterFormCounter)
        form.TextBox1.Text = f
        Assert.Equal({"x", "y"}, form.ComboBox1.Items.Cast(Of String))
        form.TextBox2.Text = "3"
        form.TextBox3.Text = "7"
        Dim seen = AnswerDialogs(AddressOf form.Button2.PerformClick)
        Assert.Empty(seen)
        Dim target As String = Path.Combine(Path.GetDirectoryName(f), "f_F.pat")
        ' Bounds 3 to 7 keep x = 3 to 7, written beside the source as f_F.pat.
        Assert.Equal({"x;y", "3;8,5", "4;7,5", "5;6,5", "6;5,5", "7;4,5"}, File.ReadAllLines(target))
        ' 5 rows are kept and 6 are removed, the 5 outside the bounds plus the row with empty x.
        Assert.Contains(All_Labels(5517, Language) & "5", form.Label5.Text)
        Assert.Contains(All_Labels(5518, Language) & "6", form.Label5.Text)

        File.Delete(target)
        ' A lower bound of 8 above the upper bound 7 is refused with label 5516, and nothing is
        ' written.
        form.TextBox2.Text = "8"
        seen = AnswerDialogs(AddressOf form.Button2.PerformClick)
        Assert.Equal({All_Labels(5516, Language)}, seen)
        Assert.False(File.Exists(target))
    End Sub

    ''' <summary>Writes a minimal .xlsx: one sheet, the first row as text, the others as numbers.</summary>
    Private Shared Sub WriteXlsx(ByVal target As String, ByVal header() As String, ByVal data()() As Double)
        Const main As String = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Const rel As String = "http://schemas.openxmlformats.org/package/2006/relationships"
        Const ordoc As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        ' Header cells use inline strings, so the package needs no shared-strings part, and
        ' numbers are written with invariant formatting.
        Dim sheet As New Text.StringBuilder("<worksheet xmlns=""" & main & """><sheetData><row>")
        For Each h As String In header
            sheet.Append("<c t=""inlineStr""><is><t>" & h & "</t></is></c>")
        Next
        sheet.Append("</row>")
        For Each r As Double() In data
            sheet.Append("<row>" & String.Concat(r.Select(Function(v) "<c><v>" & v.ToString(Globalization.CultureInfo.InvariantCulture) & "</v></c>")) & "</row>")
        Next
        Dim parts As New Dictionary(Of String, String) From {
            {"[Content_Types].xml", "<Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types""><Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/><Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/><Override PartName=""/xl/worksheets/sheet1.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/></Types>"},
            {"_rels/.rels", "<Relationships xmlns=""" & rel & """><Relationship Id=""rId1"" Type=""" & ordoc & "/officeDocument"" Target=""xl/workbook.xml""/></Relationships>"},
            {"xl/workbook.xml", "<workbook xmlns=""" & main & """ xmlns:r=""" & ordoc & """><sheets><sheet name=""Tabelle1"" sheetId=""1"" r:id=""rId1""/></sheets></workbook>"},
            {"xl/_rels/workbook.xml.rels", "<Relationships xmlns=""" & rel & """><Relationship Id=""rId1"" Type=""" & ordoc & "/worksheet"" Target=""worksheets/sheet1.xml""/></Relationships>"},
            {"xl/worksheets/sheet1.xml", sheet.ToString & "</sheetData></worksheet>"}}
        ' ZipArchive in Create mode allows only one open entry stream at a time, so each writer is
        ' disposed before the next entry. Disposing the archive then finishes the file.
        Using zip As New Compression.ZipArchive(File.Create(target), Compression.ZipArchiveMode.Create)
            For Each p In parts
                Using w As New StreamWriter(zip.CreateEntry(p.Key).Open)
                    w.Write(p.Value)
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub ExcelViewerForm_ShowsXlsx_SavesPatAndLoadsIt()
        StartProgram()
        Dim dir As String = TempDir()
        Dim xlsx As String = Path.Combine(dir, "mess.xlsx")
        ' Rows hold t = i, p = 1.5i and q = 10 - i for i = 1 to 6, so the maximum of p is 9.
        WriteXlsx(xlsx, {"t", "p", "q"}, Enumerable.Range(1, 6).Select(Function(i) New Double() {i, i * 1.5, 10 - i}).ToArray)
        ' The constructor alone opens the viewer as a child of mdi.
        Dim viewer As New ExcelViewerForm(xlsx)
        Assert.Same(viewer, OpenForm(Of ExcelViewerForm)())
        Assert.Same(mdi, viewer.MdiParent)
        Assert.Equal(6, viewer.DataGridView1.Rows.Count)
        Assert.Equal("q", viewer.DataGridView1.Columns(2).HeaderText)
        viewer.Button1.PerformClick()
        Assert.Equal("t;p;q", File.ReadAllLines(Path.Combine(dir, "mess.pat"))(0))
        Assert.Equal("mess", model1.applicationname)
        With model1.Netz1
            Assert.Equal(6, .NNDatages)
            Assert.Equal(3, .NNParamsges)
            Assert.Equal(9.0, .NNMax(2))
            ' The last column, q, becomes the output.
            Assert.Equal("A", .iotyp(3))
        End With
        Assert.Equal(6, DBForm.DataGridView1.Rows.Count)

        Dim broken As String = Path.Combine(dir, "broken.xlsx")
        File.WriteAllText(broken, "no workbook")
        ' A file that is not a workbook gives a message starting with label 245, and the viewer
        ' ends up disposed.
        Dim seen = AnswerDialogs(Sub() viewer = New ExcelViewerForm(broken))
        Assert.StartsWith(All_Labels(245, Language), seen.Single)
        Assert.True(viewer.IsDisposed)
    End Sub

    <Fact>
    Public Sub Datenvorverarbeitung_ShowsDataFileInExcel_OrNewWorkbook()
        StartProgram()
        model1.PatFile = WritePat(Path.Combine(TempDir(), "e.pat"), "x;y", Rows(4, Function(i) i & ";" & i))
        model1.LoadPatfile()
        Datenvorverarbeitung()
        Dim sheet As TabellenForm = OpenForm(Of TabellenForm)()
        Assert.Equal("Excel - e.pat", sheet.Text)
        ' The sheet shows 5 rows, the header in row 0 and the 4 data rows.
        Assert.Equal(5, sheet.DataGridView1.Rows.Count)
        Assert.Equal("y", sheet.DataGridView1.Rows(0).Cells(1).Value)
        model1.AbBlenden()
        Datenvorverarbeitung()
        ' After model1.AbBlenden, a new workbook is shown, titled with label 5500 and 1.
        Assert.Equal("Excel - " & All_Labels(5500, Language) & "1", OpenForm(Of TabellenForm)().Text)
    End Sub

End Class
