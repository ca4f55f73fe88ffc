''' <summary>Data file tools and Excel.</summary>
Partial Public Class ModulKlasse

    ''' <summary>Asks for several .pat files and a target file, then concatenates them.</summary>
    Public Sub PatFilesVerketten()
        Dim ofd As New OpenFileDialog With {.Multiselect = True, .Filter = All_Labels(5501, Language), .InitialDirectory = path}
        If ofd.ShowDialog(mdi) <> DialogResult.OK Then Exit Sub
        Dim sfd As New SaveFileDialog With {.Filter = All_Labels(5501, Language), .InitialDirectory = path}
        If sfd.ShowDialog(mdi) <> DialogResult.OK Then Exit Sub
        PatFilesVerketten(ofd.FileNames, sfd.FileName)
    End Sub

    ''' <summary>
    ''' Writes the rows of the files one after another under their common header to target. A file
    ''' with another header is refused with a message and nothing is written.
    ''' </summary>
    Public Function PatFilesVerketten(ByVal files() As String, ByVal target As String) As Boolean
        Dim lines As List(Of String) = NNToolNet.PatLines(files(0))
        For Each f As String In files.Skip(1)
            Dim more As List(Of String) = NNToolNet.PatLines(f)
            If more(0).Trim <> lines(0).Trim Then
                MsgBox(All_Labels(5502, Language) & f)
                Return False
            End If
            lines.AddRange(more.Skip(1))
        Next
        System.IO.File.WriteAllLines(target, lines, System.Text.Encoding.Default)
        MsgBox(target & vbCrLf & All_Labels(5503, Language) & (lines.Count - 1))
        Return True
    End Function

    ''' <summary>Keeps row 1 and every n-th row after it (n asked), writes path\applicationname_R.pat and loads it.</summary>
    Public Sub PatFileReduzieren()
        If Not System.IO.File.Exists(PatFile) Then
            MsgBox(All_Labels(159, Language) & PatFile)
            Exit Sub
        End If
        Dim answer As String = InputBox(All_Labels(5504, Language), All_Labels(221, Language), "2")
        If Not IsNumeric(answer) OrElse CInt(answer) < 1 Then Exit Sub
        Dim n As Integer = CInt(answer)
        Dim lines As List(Of String) = NNToolNet.PatLines(PatFile)
        Dim target As String = path & "\" & applicationname & "_R.pat"
        System.IO.File.WriteAllLines(target, lines.Where(Function(l, i) i = 0 OrElse (i - 1) Mod n = 0), System.Text.Encoding.Default)
        LoadAndShow(target)
    End Sub

    ''' <summary>Loads the .pat file as File > Open does and shows the data sheet.</summary>
    Public Sub LoadAndShow(ByVal file As String)
        PatFile = file
        LoadPatfile()
        DatenBlatt()
    End Sub

End Class

Partial Public Module NNToolModule
    ''' <summary>Starts Excel, makes it visible and opens the current data file in it (a new workbook when none is loaded).</summary>
    Public Sub Datenvorverarbeitung()
        Dim xl As Object = CreateObject("Excel.Application")
        xl.Visible = True
        If model1.Netz1.PatFile <> "" Then
            xl.Workbooks.Open(model1.Netz1.PatFile)
        Else
            xl.Workbooks.Add()
        End If
    End Sub
End Module
