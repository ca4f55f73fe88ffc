' Handles the main window's menu, toolbar and window events. Most handlers first refuse to run
' when VersionType is "Demo", then either call an operation on the shared model1 object or open a
' tool form as a maximized MDI child of mdi. Tool forms live in shared variables and are only
' created anew when their counter is below 1, so a later click reuses and reconfigures the same
' instance. Before most tools open, every current MDI child is closed and CCFormCounter is reset
' to 0. User-facing text comes from All_Labels, indexed by label number and Language, and file
' filters and help files switch to their English variants when Language is 4.
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    Private Sub PrognoseValidationsetToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles PrognoseValidationsetToolStripMenuItem.Click
        ' Demo builds stop here with label 246; the same gate opens most handlers below, and the
        ' handlers that lack it run in every VersionType.
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
        Else
            Dim OpenFileDialog1 As New OpenFileDialog
            Dim filename As String
            ' A loaded network is required: without one, label 173 is shown and the method returns
            ' before any dialog or model call.
            If Not model1.Netz1.NetzGeladen Then
                MsgBox(All_Labels(173, Language))
                Exit Sub
            End If
            ' Only while ValiFormCounter is below 1 does the user pick a file; otherwise
            ' ProgValidationset is called with an empty string instead of a file name.
            If (ValiFormCounter < 1) Then
                ' The dialog is seeded with model1.path, a backslash, applicationname and ".vali",
                ' so path "C:\Data" and name "Pump" give "C:\Data\Pump.vali"; cancelling the
                ' dialog skips the model call entirely.
                filename = model1.path & "\" & model1.applicationname & ".vali"
                OpenFileDialog1.FileName = filename
                OpenFileDialog1.Filter = "NNTool-Validationfiles (*.vali)|*.vali|Alle Dateien (*.*)|*.*"
                If Language = 4 Then OpenFileDialog1.Filter = "NNTool Validation Files (*.vali)|*.vali|All Files (*.*)|*.*"
                If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                    filename = OpenFileDialog1.FileName
                    model1.ProgValidationset(filename)
                End If
            Else
                model1.ProgValidationset("")
            End If
        End If

    End Sub
    Private Sub DatenfilesVerkettenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatenfilesVerkettenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
        Else
            model1.PatFilesVerketten()
        End If
    End Sub
    ''' <summary>
    ''' Opens a saved multi-net application; the dialog starts in model1.path with
    ''' model1.applicationname, falling back to DefPath and DefApplicationname when either is empty.
    ''' </summary>
    Private Sub MultinetzanwendungÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MultinetzanwendungÖffnenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim initdir As String
        Dim initname As String
        Dim filename As String
        Dim form As Form
        initdir = DefPath
        If model1.path <> "" Then initdir = model1.path
        initname = DefApplicationname
        If model1.applicationname <> "" Then initname = model1.applicationname

        OpenFileDialog1.InitialDirectory = initdir
        OpenFileDialog1.FileName = initname
        OpenFileDialog1.Filter = "MultiNetzfiles (*.mna)|*.mna|Alle Dateien (*.*)|*.*"
        If Language = 4 Then OpenFileDialog1.Filter = "Multi Net Files (*.mna)|*.mna|All Files (*.*)|*.*"

        If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            filename = OpenFileDialog1.FileName
            ' The other windows are closed only after the user confirms a file, so cancelling the
            ' dialog leaves them open.
            For Each form In Me.MdiChildren
                form.Close()
            Next
            CCFormCounter = 0
            ' A new form is only built when MNAFormCounter is below 1; otherwise the existing
            ' MNAForm is attached to mdi again and reloaded.
            If (MNAFormCounter < 1) Then MNAForm = New MultiNetApplicationForm
            With MNAForm
                .MdiParent = mdi
                .WindowState = FormWindowState.Maximized
                .Icon = mdi.Icon
                ' MNALoad runs before Text and Show, so the caption becomes the chosen path only
                ' after loading returns.
                .MNALoad(filename)
                .Text = filename
                .Show()
            End With
        End If

    End Sub
    ''' <summary>
    ''' Same window handling as opening a multi-net application, but nothing is loaded and the
    ''' caption comes from label 249.
    ''' </summary>
    Private Sub NeueMultinetzanwendungToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NeueMultinetzanwendungToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim form As Form
        For Each form In Me.MdiChildren
            form.Close()
        Next
        CCFormCounter = 0
        If (MNAFormCounter < 1) Then MNAForm = New MultiNetApplicationForm
        With MNAForm
            .MdiParent = mdi
            .WindowState = FormWindowState.Maximized
            .Icon = mdi.Icon
            .Text = All_Labels(249, Language)
            .Show()
        End With

    End Sub
    Private Sub OnlineAnwendungÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnlineAnwendungÖffnenToolStripMenuItem.Click

        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim filename As String
        Dim form As Form

        ' Unlike the multi-net dialog above, this one sets no initial directory or file name.
        OpenFileDialog1.Filter = "MultiNetzfiles (*.mna)|*.mna|Alle Dateien (*.*)|*.*"
        If Language = 4 Then OpenFileDialog1.Filter = "Multi Net Files (*.mna)|*.mna|All Files (*.*)|*.*"

        If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            filename = OpenFileDialog1.FileName
            For Each form In Me.MdiChildren
                form.Close()
            Next
            CCFormCounter = 0
            ' OLAForm is reused while OLAFormCounter is 1 or more, and OLALoad runs before the
            ' caption is set to the chosen path.
            If (OLAFormCounter < 1) Then OLAForm = New OnLineApplicationForm
            With OLAForm
                .MdiParent = mdi
                .WindowState = FormWindowState.Maximized
                .Icon = mdi.Icon
                .OLALoad(filename)
                .Text = filename
                .Show()
            End With
        End If

    End Sub
    ''' <summary>
    ''' Starts an empty online application: no file is loaded and the caption comes from label 250.
    ''' </summary>
    Private Sub NeueOnlineAnwendungToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NeueOnlineAnwendungToolStripMenuItem.Click
        Dim form As Form
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        For Each form In Me.MdiChildren
            form.Close()
        Next
        CCFormCounter = 0
        If (OLAFormCounter < 1) Then OLAForm = New OnLineApplicationForm
        With OLAForm
            .MdiParent = mdi
            .WindowState = FormWindowState.Maximized
            .Icon = mdi.Icon
            .Text = All_Labels(250, Language)
            .Show()
        End With
    End Sub
    Private Sub UsermoduleÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles UsermoduleÖffnenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim filename As String
        Dim form As Form

        OpenFileDialog1.Filter = "Usermodulefiles (*.mod)|*.mod|Alle Dateien (*.*)|*.*"
        If Language = 4 Then OpenFileDialog1.Filter = "User Module Files (*.mod)|*.mod|All Files (*.*)|*.*"

        If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            filename = OpenFileDialog1.FileName
            For Each form In Me.MdiChildren
                form.Close()
            Next
            CCFormCounter = 0
            ' UMAForm is reused while UMAFormCounter is 1 or more; UMLoad reads the chosen .mod
            ' file before the form is shown.
            If (UMAFormCounter < 1) Then UMAForm = New UserModuleApplicationForm
            With UMAForm
                .MdiParent = mdi
                .WindowState = FormWindowState.Maximized
                .Icon = mdi.Icon
                .UMLoad(filename)
                .Text = filename
                .Show()
            End With
        End If
    End Sub
    ''' <summary>
    ''' No caption is set here, so a reused UMAForm keeps whatever Text it already had.
    ''' </summary>
    Private Sub NeuesUsermoduleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NeuesUsermoduleToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim form As Form
        For Each form In Me.MdiChildren
            form.Close()
        Next
        CCFormCounter = 0

        If (UMAFormCounter < 1) Then UMAForm = New UserModuleApplicationForm
        With UMAForm
            .MdiParent = mdi
            .WindowState = FormWindowState.Maximized
            .Icon = mdi.Icon
            .Show()
        End With

    End Sub
    Private Sub BatchdateiErzeugenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BatchdateiErzeugenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        model1.CreateBatchFile()

    End Sub
    ''' <summary>
    ''' Every attempt to close the main window asks a yes/no question from label 183; answering No
    ''' sets e.Cancel, so the window stays open.
    ''' </summary>
    Private Sub MDIParent1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Dim msgboxresult As MsgBoxResult
        msgboxresult = MsgBox(All_Labels(183, Language), MsgBoxStyle.YesNo)
        If msgboxresult = MsgBoxResult.No Then e.Cancel = True

    End Sub
    Private Sub DatenUnterbrechungenMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatenUnterbrechungenMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        ' GroupBox2 on DBForm is switched visible only after model1.DatenBlatt returns, and DBForm
        ' must exist by then for the next line to succeed.
        model1.DatenBlatt()
        DBForm.GroupBox2.Visible = True
    End Sub

    Private Sub ParameterGlaettenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParameterGlaettenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        model1.ParameterGlaetten()
    End Sub

    Private Sub DatenfileReduzierenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatenfileReduzierenToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        model1.PatFileReduzieren()
    End Sub

    ''' <summary>
    ''' Each of the ten recent-file entries passes its own menu text to LoadLastFile, so that text
    ''' has to be the complete path of the file.
    ''' </summary>
    Private Sub LF1ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF1ToolStripMenuItem.Click
        LoadLastFile(LF1ToolStripMenuItem.Text)
    End Sub

    Private Sub LF2ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF2ToolStripMenuItem.Click
        LoadLastFile(LF2ToolStripMenuItem.Text)
    End Sub

    Private Sub LF3ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF3ToolStripMenuItem.Click
        LoadLastFile(LF3ToolStripMenuItem.Text)
    End Sub

    Private Sub LF4ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF4ToolStripMenuItem.Click
        LoadLastFile(LF4ToolStripMenuItem.Text)
    End Sub

    Private Sub LF5ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF5ToolStripMenuItem.Click
        LoadLastFile(LF5ToolStripMenuItem.Text)
    End Sub

    Private Sub LF6ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF6ToolStripMenuItem.Click
        LoadLastFile(LF6ToolStripMenuItem.Text)
    End Sub

    Private Sub LF7ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF7ToolStripMenuItem.Click
        LoadLastFile(LF7ToolStripMenuItem.Text)
    End Sub

    Private Sub LF8ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF8ToolStripMenuItem.Click
        LoadLastFile(LF8ToolStripMenuItem.Text)
    End Sub

    Private Sub LF9ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF9ToolStripMenuItem.Click
        LoadLastFile(LF9ToolStripMenuItem.Text)
    End Sub

    Private Sub LF10ToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LF10ToolStripMenuItem.Click
        LoadLastFile(LF10ToolStripMenuItem.Text)
    End Sub

    ''' <summary>
    ''' Loads a recently used network file by path; the demo check sits inside the Try, so it
    ''' behaves the same as in the other handlers.
    ''' </summary>
    Private Sub LoadLastFile(ByVal DscFileName As String)
        Dim form As Form
        ' Every exception inside is caught and its message shown.
        Try
            If VersionType = "Demo" Then
                MsgBox(All_Labels(246, Language))
                Exit Sub
            End If
            ' A path that no longer exists shows label 159 followed by the path, and the open
            ' windows are left as they are.
            If System.IO.File.Exists(DscFileName) Then
                For Each form In MdiChildren
                    form.Close()
                Next
                CCFormCounter = 0

                ' DscFile must be assigned before NetzLaden, which takes no argument and works
                ' from the model's current settings.
                model1.DscFile = DscFileName
                model1.NetzLaden()
            Else
                MsgBox(All_Labels(159, Language) & DscFileName)
            End If

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Re-applies Stretch on every resize so the background image keeps filling the client area.
    ''' </summary>
    Private Sub MDIParent1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.BackgroundImageLayout = ImageLayout.Stretch
    End Sub

    ''' <summary>
    ''' Calls the model directly, with no demo check and no change to the open windows.
    ''' </summary>
    Private Sub InputOptimierungslaufToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InputOptimierungslaufToolStripMenuItem.Click
        model1.InputOptimieren()
    End Sub

    ''' <summary>
    ''' Chooses the compiled help file by language, German by default and English when Language is
    ''' 4; HelpProvider1 then resolves help against that name.
    ''' </summary>
    Public Sub SetHelpFile()
        helpfilename = "ManuOnlineGerman.chm"
        If Language = 4 Then helpfilename = "ManuOnlineEnglish.chm"
        Me.HelpProvider1.HelpNamespace = helpfilename
    End Sub

    Private Sub ClosedLoopSimuMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ClosedLoopSimuMenuItem.Click
        Dim form As Form
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If

        For Each form In Me.MdiChildren
            form.Close()
        Next
        CCFormCounter = 0

        ' CLSForm is reused while CLSFormCounter is 1 or more; its caption is fixed English text
        ' whatever Language is.
        If (CLSFormCounter < 1) Then CLSForm = New ClosedLoopSimulationForm
        With CLSForm
            .MdiParent = mdi
            .WindowState = FormWindowState.Maximized
            .Icon = mdi.Icon
            .Text = "Closed Loop Simulation"
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' Has no demo check and always closes the open children first; the caption is fixed English
    ''' text.
    ''' </summary>
    Private Sub DataFilterMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DatenFileFilterToolStripMenuItem.Click
        Dim form As Form
        For Each form In Me.MdiChildren
            form.Close()
        Next
        CCFormCounter = 0

        If (DataFilterFormCounter < 1) Then DFilterForm = New DataFilterForm
        With DFilterForm
            .MdiParent = mdi
            .WindowState = FormWindowState.Maximized
            .Icon = mdi.Icon
            .Text = "Data Filter"
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' Opens Handbuch_NNTool.pdf from model1.installverz in AcroRd32.exe. The path is wrapped in
    ''' double quotes so a folder name with spaces stays one argument. If the program cannot be
    ''' started, the exception message is shown instead of being passed on.
    ''' </summary>
    Public Sub ShowHandbuch()
        Dim file As String
        Dim cmd As String
        Try
            file = model1.installverz & "\" & "Handbuch_NNTool.pdf"
            cmd = """" & file & """"
            System.Diagnostics.Process.Start("AcroRd32.exe", cmd)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Works like ShowHandbuch; only the PDF file name differs.
    ''' </summary>
    Public Sub ShowManual()
        Dim file As String
        Dim cmd As String
        Try
            file = model1.installverz & "\" & "Manual_NNTool.pdf"
            cmd = """" & file & """"
            System.Diagnostics.Process.Start("AcroRd32.exe", cmd)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The menu items and the toolbar buttons share the same two methods, so both routes open the
    ''' same document.
    ''' </summary>
    Private Sub HandbuchToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HandbuchToolStripMenuItem.Click
        ShowHandbuch()

    End Sub
    Private Sub ManualToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualToolStripMenuItem.Click
        ShowManual()

    End Sub
    Private Sub HandbuchToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles HandbuchToolStripButton.Click
        ShowHandbuch()
    End Sub

    Private Sub ManualToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ManualToolStripButton.Click
        ShowManual()
    End Sub


    ''' <summary>
    ''' Unlike the tool forms above, open MDI children are not closed and the form is not maximized;
    ''' the instance is reused while EAIManagerFormCounter is 1 or more.
    ''' </summary>
    Private Sub EAI_ManagerToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EAI_ManagerToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        If (EAIManagerFormCounter < 1) Then EAIManagerForm = New EAI_Manager_Form
        With EAIManagerForm
            .MdiParent = mdi
            .Icon = mdi.Icon
            .Text = "Excel Add-In Manager"
            .Show()
        End With

    End Sub

    ''' <summary>
    ''' A fresh form is built on each click and is not tracked by a counter, and the other children
    ''' stay open.
    ''' </summary>
    Private Sub DataReconciliationToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataReconciliationToolStripMenuItem.Click
        Dim creform As DataRec_Create_Form
        creform = New DataRec_Create_Form

        creform.MdiParent = mdi
        creform.Icon = mdi.Icon
        ' The name box and the source file both come from the current application: name "Pump" in
        ' path "C:\Data" gives "Pump_PCA" and "C:\Data\Pump_PCA.pat".
        creform.TextBox1.Text = model1.applicationname & "_PCA"
        creform.OrigPatFileName = model1.path & "\" & model1.applicationname & "_PCA.pat"
        ' When CreatePCAPatfile returns False, the form's ErrorMessage is shown and the form is
        ' never displayed.
        If Not creform.CreatePCAPatfile(creform.OrigPatFileName) Then
            MsgBox(creform.ErrorMessage)
            Exit Sub
        End If
        creform.Show()

    End Sub

    ''' <summary>
    ''' Creates a new instance on every click without closing other children; there is no counter
    ''' check here.
    ''' </summary>
    Private Sub DataReconciliationAnwendungÖffnenToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DataReconciliationAnwendungÖffnenToolStripMenuItem.Click
        Dim draform As DataRec_Application_Form
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        draform = New DataRec_Application_Form
        ' WindowState is set to Maximized both before and after Show, each time followed by
        ' Refresh.
        With draform
            .MdiParent = mdi
            .WindowState = FormWindowState.Maximized
            .Refresh()
            .Icon = mdi.Icon
            .Show()
            .WindowState = FormWindowState.Maximized
            .Refresh()

        End With

    End Sub

End Class
