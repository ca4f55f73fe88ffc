<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>Starts the program's globals and main window once, and answers modal dialogs.</summary>
Public Module TestHelpers

    Private started As Boolean

    ''' <summary>Init as Sub Main does, with the main window shown; the edition is set by the caller.</summary>
    Public Sub StartProgram(Optional ByVal edition As String = "Demo")
        If Not started Then
            NNToolModule.Init()
            mdi = New MDIParent1
            mdi.SetLabels()
            mdi.Show()
            started = True
        End If
        For Each f As Form In mdi.MdiChildren
            f.Close()
        Next
        Application.DoEvents()
        VersionType = edition
        Language = 3
    End Sub

    ''' <summary>A new folder for a test's files.</summary>
    Public Function TempDir() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "nntool_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(d)
        Return d
    End Function

    ''' <summary>Writes a .pat file: the header and the rows, values separated by ";".</summary>
    Public Function WritePat(ByVal file As String, ByVal header As String, ByVal rows As IEnumerable(Of String)) As String
        IO.File.WriteAllLines(file, {header}.Concat(rows))
        Return file
    End Function

    ''' <summary>Writes a .pat file of n rows of x1, x2, x3 and y = 2 + 3 x1 - 2 x2 + 0 x3.</summary>
    Public Function LinearPat(ByVal file As String, Optional ByVal n As Integer = 200) As String
        Dim rnd As New Random(7), rows As New List(Of String)
        For i As Integer = 1 To n
            Dim x1 As Double = rnd.NextDouble * 10, x2 As Double = rnd.NextDouble * 10, x3 As Double = rnd.NextDouble * 10
            rows.Add(String.Join(";", {x1, x2, x3, 2 + 3 * x1 - 2 * x2}.Select(Function(v) v.ToString(Globalization.CultureInfo.InvariantCulture))))
        Next
        Return WritePat(file, "x1;x2;x3;y", rows)
    End Function

    ''' <summary>
    ''' Runs action while a timer answers every modal dialog it opens: a message box is closed and its
    ''' text recorded, an input dialog gets the next answer and is accepted (an answer "a|b" fills
    ''' the dialog's text boxes in tab order), a file dialog gets it as file name. Returns the texts seen.
    ''' </summary>
    Public Function AnswerDialogs(ByVal action As Action, ParamArray answers() As String) As List(Of String)
        Dim seen As New List(Of String)
        Dim queue As New Queue(Of String)(answers)
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
                                       If Not f.Modal OrElse f.Tag Is "answered" Then Continue For
                                       f.Tag = "answered"
                                       Dim boxes = AllControls(f).OfType(Of TextBox).Where(Function(t) Not t.ReadOnly).OrderBy(Function(t) t.TabIndex).ToList
                                       Dim fileNameBox = AllControls(f).OfType(Of ComboBox).FirstOrDefault(Function(c) c.DropDownStyle = ComboBoxStyle.DropDown)
                                       If boxes.Count = 0 AndAlso fileNameBox IsNot Nothing AndAlso queue.Count > 0 Then
                                           fileNameBox.Text = queue.Dequeue
                                           seen.Add(f.Text)
                                           GetType(Button).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f.AcceptButton, {EventArgs.Empty})
                                       ElseIf boxes.Count > 0 AndAlso queue.Count > 0 Then
                                           Dim parts() As String = queue.Dequeue.Split("|"c)
                                           For i As Integer = 0 To Math.Min(parts.Length, boxes.Count) - 1
                                               boxes(i).Text = parts(i)
                                           Next
                                           seen.Add(f.Text)
                                           f.DialogResult = DialogResult.OK
                                       Else
                                           seen.Add(MessageText(f))
                                           f.DialogResult = DialogResult.Cancel
                                           f.Close()
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            action()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return seen
    End Function

    Private Function MessageText(ByVal f As Form) As String
        Dim fi = f.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance)
        If fi IsNot Nothing Then Return CStr(fi.GetValue(f))
        Return String.Join(" ", AllControls(f).OfType(Of Label).Select(Function(l) l.Text))
    End Function

    Public Function AllControls(ByVal c As Control) As IEnumerable(Of Control)
        Return c.Controls.Cast(Of Control).SelectMany(Function(x) {x}.Concat(AllControls(x)))
    End Function

    ''' <summary>The open form of type T.</summary>
    Public Function OpenForm(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault
    End Function

    ''' <summary>The table that a result window shows.</summary>
    Public Function Table(ByVal f As TabellenForm) As DataTable
        Return CType(f.DataGridView1.DataSource, DataTable)
    End Function

    ''' <summary>The value of a private field of a window.</summary>
    Public Function FieldOf(ByVal target As Object, ByVal name As String) As Object
        Return target.GetType.GetField(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(target)
    End Function

    ''' <summary>Calls a private member of a window, as its menu handlers and buttons do.</summary>
    Public Function CallPrivate(ByVal target As Object, ByVal name As String, ByVal args() As Object) As Object
        Dim m = target.GetType.GetMethod(name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public Or Reflection.BindingFlags.Instance)
        Return m.Invoke(target, args)
    End Function

End Module
