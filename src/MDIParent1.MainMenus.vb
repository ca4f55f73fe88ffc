' Handles the main MDI window's menu and toolbar commands, and most handlers forward to the shared
' model1 object. OpenFile routes the chosen file by extension: .xls and .xlsx files go to an Excel
' viewer form, .csv files are first rewritten into a .pat file by ChangeCsvPat, and everything
' else is loaded straight into the model as a .pat file. Opening a data file or a net first closes
' every MDI child and resets CCFormCounter, the same reset that Close All performs. SetLabels
' fills the captions from All_Labels, indexed by Language. Dialog filters switch to English text
' when Language is 4. Net loading and saving stop early when VersionType is "Demo".
Partial Public Class MDIParent1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The dialog starts in the model's current path and application name. It falls back to DefPath
    ''' and DefApplicationname when the model values are empty. Example: choosing plant.csv gives
    ''' fileTyp "csv". ChangeCsvPat then writes a .pat file and swaps appName to that file, so the
    ''' converted file takes the Else branch below and is loaded like any .pat file.
    ''' </summary>
    Private Sub OpenFile(ByVal sender As Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        Dim tmppath As String = DefPath
        If model1.path <> "" Then tmppath = model1.path
        Dim tmpname As String = DefApplicationname
        If model1.applicationname <> "" Then tmpname = model1.applicationname
        OpenFileDialog1.InitialDirectory = tmppath
        OpenFileDialog1.FileName = tmpname
        ' The filter order sets the dialog's type list: .pat, then Excel, then CSV. Only the
        ' caption text differs between the German and English versions.
        OpenFileDialog1.Filter = "Datenfiles (*.pat)|*.pat|Excel-Dateien (*.xls;*.xlsx)|*.xls;*.xlsx|CSV (Trennzeichen getrennt) (*.csv)|*.csv"
        If Language = 4 Then OpenFileDialog1.Filter = "Data Files (*.pat)|*.pat|Excel-Files (*.xls;*.xlsx)|*.xls;*.xlsx|CSV (Character Separated Values) (*.csv)|*.csv"

        ' On Cancel nothing else happens, so open child windows stay open and the model is left as
        ' it was.
        If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Dim fileTyp As String
            Dim appName As String = OpenFileDialog1.FileName

            'Close all open NN-Tool child windows
            For Each ChildForm As Form In Me.MdiChildren
                ' Every child is closed before the new file is read. This happens even if the CSV
                ' conversion later fails, which leaves the parent with no children.
                ChildForm.Close()
            Next
            ' The counter is reset together with closing the children, as in the Close All and
            ' Load Net handlers, so it starts from zero for the new data.
            CCFormCounter = 0

            'Check if file is excel file or csv file
            fileTyp = LCase(NNToolNet.Extensionfile(appName))

            ' fileTyp has already been lowercased, so only "csv" can match here, whatever case the
            ' extension was typed in.
            If (fileTyp = "csv") Or (fileTyp = "CSV") Then
                ' FileName is passed ByRef, so on success appName now names the written .pat file.
                ' On False the whole open is abandoned, and the message has already been shown
                ' inside ChangeCsvPat.
                If ChangeCsvPat(appName) = False Then
                    Exit Sub
                End If
            End If
            ' The Excel branch does not set model1.PatFile. It calls AbBlenden, clears the three
            ' status labels of mdi and constructs an ExcelViewerForm from the file name, with the
            ' wait cursor shown meanwhile.
            If (fileTyp = "xls") Or (fileTyp = "xlsx") Then
                Me.Cursor = Cursors.WaitCursor
                model1.AbBlenden()
                mdi.ToolStripStatusLabel.Text = ""
                mdi.ToolStripStatusLabel1.Text = ""
                mdi.ToolStripStatusLabel2.Text = ""
                Dim ExcelViewer As New ExcelViewerForm(appName)
                Me.Cursor = Cursors.Default
            Else
                ' This branch takes .pat files, converted CSV files and any other extension the
                ' dialog returns. PatFile must be set before LoadPatfile, and DatenBlatt runs only
                ' after loading.
                model1.PatFile = appName
                model1.LoadPatfile()
                model1.DatenBlatt()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Copies the CSV line by line into a .pat file and replaces the user's list separator with
    ''' ";". It returns True only after the whole file has been copied, and only then is FileName
    ''' replaced by the .pat name. Every early exit and every error returns False and leaves
    ''' FileName unchanged.
    ''' </summary>
    Private Function ChangeCsvPat(ByRef FileName As String) As Boolean
        ' changes list seperator in csv-file and changes the filename to .pat
        Dim myinputfile As System.IO.StreamReader = Nothing
        Dim myoutfile As System.IO.StreamWriter = Nothing
        Try
            myinputfile = New System.IO.StreamReader(FileName)
            ' The target name joins NNToolNet.pathfile and NNToolNet.appfile of the input with a
            ' backslash and the .pat extension. The StreamWriter creates or overwrites this file
            ' before the user is even asked for a separator.
            Dim mypatfile As String = NNToolNet.pathfile(FileName) & "\" & NNToolNet.appfile(FileName) & ".pat"
            myoutfile = New System.IO.StreamWriter(mypatfile)
            ' The result starts as False, so each Exit Function below returns False without
            ' setting it again.
            ChangeCsvPat = False
            'Generate Dialog
            Dim myListSep As String
            ' Only Language 3 gets the German prompt, and every other value gets the English one.
            ' Both versions propose ";" as the default.
            If Language = 3 Then
                myListSep = InputBox("Bitte geben Sie das Listentrennzeichen an," & vbCrLf &
                "d.h. das Zeichen, das die einzelnen Daten in der Datei voneinander trennt." & vbCrLf &
                "Typischerweise ; (Semicolon) oder , (Komma) ", "CSV-Datei einlesen - Listentrennzeichen", ";")
            Else
                myListSep = InputBox("Please enter the list separator, i.e. the character " & vbCrLf &
                "that separates different data items." & vbCrLf &
                "Typically ; (Semicolon) or , (comma) ", "Open CSV-File - List Separator", ";")
            End If
            ' InputBox returns an empty string both on Cancel and on cleared input. Both cases
            ' show label 244, close both streams and return False.
            If myListSep = "" Then
                MsgBox(All_Labels(244, Language))
                myinputfile.Close()
                myoutfile.Close()
                Exit Function
            End If

            ' i only serves to find the first line, which is the one checked against the
            ' separator.
            Dim i As Integer = 0
            Do
                Dim row As String
                i = i + 1
                row = myinputfile.ReadLine
                ' Only the first line is tested. With separator ";", the line "a;b;c" passes and
                ' "a,b,c" is rejected. For an empty file ReadLine returns Nothing, so the Contains
                ' call throws and the Catch block reports label 245 instead.
                If i = 1 And row.Contains(myListSep) = False Then
                    MsgBox(All_Labels(244, Language))
                    myinputfile.Close()
                    myoutfile.Close()
                    Exit Function
                End If
                ' When the separator is already ";", lines are copied unchanged. CType to Char
                ' keeps only the first character of the input, so ", " acts as ",". For example,
                ' "1,5,7" becomes "1;5;7". Every occurrence of the character is replaced,
                ' including any inside quotes.
                If myListSep <> ";" Then
                    'replace list seperator
                    row = row.Replace(CType(myListSep, Char), ";")
                End If
                'write to new file
                myoutfile.WriteLine(row)
            Loop While (myinputfile.EndOfStream = False)
            ' Both streams are closed before FileName changes, so the .pat file is flushed to disk
            ' before OpenFile hands it to LoadPatfile.
            myinputfile.Close()
            myoutfile.Close()
            'Change Filename
            FileName = mypatfile
            ChangeCsvPat = True
        Catch
            ' Any error while opening, reading or writing ends up here. The code closes whichever
            ' streams were created, shows label 245, and the function returns False.
            If myinputfile IsNot Nothing Then myinputfile.Close()
            If myoutfile IsNot Nothing Then myoutfile.Close()
            MsgBox(All_Labels(245, Language))
        End Try

    End Function
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click
        Dim SaveFileDialog1 As New SaveFileDialog

        SaveFileDialog1.InitialDirectory = "E:\temp"

        ' Available file extensions
        SaveFileDialog1.Filter = "Textdateien (*.txt)|*.txt|Alle Dateien (*.*)|*.*"
        ' As in the other dialogs, Language 4 swaps in the English filter captions, and every
        ' other value keeps the German ones.
        If Language = 4 Then SaveFileDialog1.Filter = "Text Files (*.txt)|*.txt|All Files (*.*)|*.*"

        If SaveFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Dim CurFile As String = SaveFileDialog1.FileName
        End If
    End Sub
    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click
        ' Application.Exit asks every open form to close, not just this parent window.
        Application.Exit()
    End Sub
    Private Sub CutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CutToolStripMenuItem.Click
    End Sub
    Private Sub CopyToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CopyToolStripMenuItem.Click
    End Sub
    Private Sub PasteToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PasteToolStripMenuItem.Click
    End Sub
    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        ' Toolbar visibility mirrors the menu item's Checked state as it stands when Click is
        ' raised. The status bar handler below works the same way.
        Me.ToolStrip.Visible = Me.ToolBarToolStripMenuItem.Checked
    End Sub
    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        Me.StatusStrip.Visible = Me.StatusBarToolStripMenuItem.Checked
    End Sub
    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        ' LayoutMdi arranges only the MDI children of this form. The next three handlers do the
        ' same with other layouts.
        Me.LayoutMdi(MdiLayout.Cascade)
    End Sub
    Private Sub TileVerticleToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileVertical)
    End Sub
    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.TileHorizontal)
    End Sub
    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        Me.LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub
    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' Close all child forms of the parent.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
        ' Resets the counter to zero, matching the reset done when a data file or net is opened.
        CCFormCounter = 0
    End Sub
    Private Sub EditMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditMenu.Click

    End Sub
    Private Sub UndoToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles UndoToolStripMenuItem.Click

    End Sub
    Private Sub AnalyseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AnalyseToolStripMenuItem.Click, AnalyseToolStripButton.Click
        ' Any exception from the analysis is shown, as in the handlers for learning parameters and
        ' identifiers.
        Try
            model1.Analyse()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub LernparameterSetzenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LernparameterSetzenToolStripMenuItem.Click, LernParameterToolStripButton.Click
        Try
            model1.LernParameterSetzen()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub LernvorgangStartenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LernvorgangStartenToolStripMenuItem.Click, StartLernenToolStripButton.Click
        Me.Cursor = Cursors.WaitCursor
        ' The wait cursor applies to the parent form while StartLernen runs synchronously on the
        ' UI thread. The same pattern wraps the test-set prognosis, influence analysis, outlier
        ' and cross-correlation handlers.
        model1.StartLernen()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub AutodokuToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AutodokuToolStripMenuItem.Click, AutoDokuToolStripButton.Click
        AutoDoku()
    End Sub
    Private Sub PrognoseLernsetToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PrognoseLernsetToolStripMenuItem.Click, TestSetToolStripButton.Click
        Me.Cursor = Cursors.WaitCursor
        model1.ProgLernTestSet()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub ParameterSetzenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ParameterSetzenToolStripMenuItem.Click, ParameterSetzenToolStripButton.Click
        model1.ShowAnalyseResults()
        ' The tab is selected after ShowAnalyseResults has run, so Analyseform1 shows its first
        ' tab afterwards.
        Analyseform1.TabControl1.SelectedIndex = 0
    End Sub
    Private Sub ExcelToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ExcelToolStripMenuItem.Click, ExcelToolStripButton.Click
        Datenvorverarbeitung()
    End Sub

    ''' <summary>
    ''' InitializeComponent must run first because it creates the menus, status labels and progress
    ''' bar used below. The status labels start empty and the progress bar stays hidden until some
    ''' other code shows it.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        SetHelpFile()
        ToolStripStatusLabel.Text = ""
        ToolStripStatusLabel1.Text = ""
        ToolStripStatusLabel2.Text = ""
        ToolStripProgressBar1.Visible = False
    End Sub

    Private Sub ContentsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ContentsToolStripMenuItem.Click, HelpToolStripButton.Click
        ' The contents, index and search handlers all open the same helpfilename and differ only
        ' in the Help method or navigator used.
        Help.ShowHelp(Me, helpfilename)
    End Sub
    Private Sub HelpMenu_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles HelpMenu.Click
    End Sub
    Private Sub IndexToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles IndexToolStripMenuItem.Click
        Help.ShowHelpIndex(Me, helpfilename)
    End Sub
    Private Sub SearchToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SearchToolStripMenuItem.Click
        ' HelpNavigator.AssociateIndex opens the help file at its index with the first letter of
        ' the search term, rather than at its contents.
        Help.ShowHelp(Me, helpfilename, HelpNavigator.AssociateIndex)
    End Sub
    Private Sub ToolStrip_ItemClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ToolStripItemClickedEventArgs) Handles ToolStrip.ItemClicked

    End Sub
    ''' <summary>
    ''' Each caption is All_Labels at a fixed row, with Language as the column. Calling this again
    ''' after Language changes relabels the whole menu. Wherever a menu item has a matching toolbar
    ''' button, both use the same row so they read alike. For example, row 4 labels both
    ''' OpenToolStripMenuItem and OpenToolStripButton.
    ''' </summary>
    Public Sub SetLabels()
        FileMenu.Text = All_Labels(1, Language)
        EditMenu.Text = All_Labels(9, Language)
        NetztrainingMenu.Text = All_Labels(34, Language)

        ViewMenu.Text = All_Labels(222, Language)
        ToolsMenu.Text = All_Labels(66, Language)
        MultiNetzAnwendungenToolStripMenuItem.Text = All_Labels(223, Language)
        WindowsMenu.Text = All_Labels(76, Language)
        ' The Help menu and its Contents item below share label row 81.
        HelpMenu.Text = All_Labels(81, Language)

        ExcelToolStripMenuItem.Text = All_Labels(2, Language)
        ExcelToolStripButton.Text = All_Labels(2, Language)

        OpenToolStripMenuItem.Text = All_Labels(4, Language)
        OpenToolStripButton.Text = All_Labels(4, Language)
        LoadNetToolStripMenuItem.Text = All_Labels(5, Language)
        LoadNetToolStripButton.Text = All_Labels(5, Language)
        NetzSpeichernUnterToolStripMenuItem.Text = All_Labels(216, Language)

        DatenfilesVerkettenToolStripMenuItem.Text = All_Labels(220, Language)
        DatenfileReduzierenToolStripMenuItem.Text = All_Labels(221, Language)
        DatenFileFilterToolStripMenuItem.Text = All_Labels(256, Language)

        ExitToolStripMenuItem.Text = All_Labels(8, Language)

        DatenblattToolStripMenuItem.Text = All_Labels(10, Language)

        KennungenDeaktivierenToolStripMenuItem.Text = All_Labels(19, Language)
        KennungenToolStripButton.Text = All_Labels(19, Language)

        AnalyseToolStripMenuItem.Text = All_Labels(20, Language)
        AnalyseToolStripButton.Text = All_Labels(20, Language)

        ParameterSetzenToolStripMenuItem.Text = All_Labels(21, Language)
        ParameterSetzenToolStripButton.Text = All_Labels(21, Language)
        DatenverlaufToolStripMenuItem.Text = All_Labels(22, Language)

        CrossCorrelationsToolStripMenuItem.Text = All_Labels(24, Language)
        OptimaleEingaengeToolStripMenuItem.Text = All_Labels(25, Language)

        DatenUnterbrechungenMenuItem.Text = All_Labels(27, Language)
        TotzeitenToolStripMenuItem.Text = All_Labels(28, Language)
        ParameterGlaettenToolStripMenuItem.Text = All_Labels(224, Language)

        LernparameterSetzenToolStripMenuItem.Text = All_Labels(35, Language)
        LernParameterToolStripButton.Text = All_Labels(35, Language)

        LernvorgangStartenToolStripMenuItem.Text = All_Labels(36, Language)
        StartLernenToolStripButton.Text = All_Labels(36, Language)

        PrognoseLernsetToolStripMenuItem.Text = All_Labels(41, Language)
        TestSetToolStripButton.Text = All_Labels(41, Language)
        PrognoseValidationsetToolStripMenuItem.Text = All_Labels(44, Language)

        AusreisserToolStripMenuItem.Text = All_Labels(45, Language)
        AusreisserToolStripButton1.Text = All_Labels(45, Language)
        EinflussanalyseToolStripMenuItem.Text = All_Labels(47, Language)
        EinflussAnalyseToolStripButton.Text = All_Labels(47, Language)
        EinflussplotToolStripMenuItem.Text = All_Labels(48, Language)
        EinflussPlotToolStripButton.Text = All_Labels(48, Language)

        AutodokuToolStripMenuItem.Text = All_Labels(50, Language)
        AutoDokuToolStripButton.Text = All_Labels(50, Language)

        InputOptimierungslaufToolStripMenuItem.Text = All_Labels(225, Language)

        ToolBarToolStripMenuItem.Text = All_Labels(226, Language)
        StatusBarToolStripMenuItem.Text = All_Labels(227, Language)
        MischpultToolStripMenuItem.Text = All_Labels(68, Language)
        MischPultToolStripButton.Text = All_Labels(68, Language)
        OptimierungToolStripMenuItem.Text = All_Labels(69, Language)
        OptimierungToolStripButton1.Text = All_Labels(69, Language)
        VersuchsplanungToolStripMenuItem.Text = All_Labels(70, Language)
        VersuchsplanungToolStripButton.Text = All_Labels(70, Language)

        DynaSimToolStripMenuItem.Text = All_Labels(219, Language)
        DynaSimToolStripButton.Text = All_Labels(219, Language)

        BatchdateiErzeugenToolStripMenuItem.Text = All_Labels(74, Language)

        OptionsToolStripMenuItem.Text = All_Labels(6, Language)

        NeuesUsermoduleToolStripMenuItem.Text = All_Labels(228, Language)
        UsermoduleÖffnenToolStripMenuItem.Text = All_Labels(229, Language)
        NeueMultinetzanwendungToolStripMenuItem.Text = All_Labels(230, Language)
        MultinetzanwendungÖffnenToolStripMenuItem.Text = All_Labels(231, Language)
        NeueOnlineAnwendungToolStripMenuItem.Text = All_Labels(232, Language)
        OnlineAnwendungÖffnenToolStripMenuItem.Text = All_Labels(233, Language)
        DataReconciliationAnwendungÖffnenToolStripMenuItem.Text = All_Labels(4481, Language)

        CascadeToolStripMenuItem.Text = All_Labels(77, Language)
        TileVerticalToolStripMenuItem.Text = All_Labels(234, Language)
        TileHorizontalToolStripMenuItem.Text = All_Labels(78, Language)
        CloseAllToolStripMenuItem.Text = All_Labels(235, Language)
        ArrangeIconsToolStripMenuItem.Text = All_Labels(79, Language)

        ContentsToolStripMenuItem.Text = All_Labels(81, Language)
        HelpToolStripButton.Text = All_Labels(81, Language)
        IndexToolStripMenuItem.Text = All_Labels(237, Language)
        SearchToolStripMenuItem.Text = All_Labels(238, Language)
        AboutToolStripMenuItem.Text = All_Labels(239, Language)
    End Sub
    Private Sub LoadNetToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles LoadNetToolStripMenuItem.Click, LoadNetToolStripButton.Click
        ' In the Demo version, label 246 is shown and the handler returns before any dialog opens.
        ' Save Net As does the same.
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim OpenFileDialog1 As New OpenFileDialog
        ' The initial folder and name use the same fallback rules as OpenFile, only with the .dsc
        ' net filter.
        Dim tmppath As String = DefPath
        If model1.path <> "" Then tmppath = model1.path
        Dim tmpname As String = DefApplicationname
        If model1.applicationname <> "" Then tmpname = model1.applicationname
        OpenFileDialog1.InitialDirectory = tmppath
        OpenFileDialog1.FileName = tmpname
        OpenFileDialog1.Filter = "NN-Tool Netzfiles (*.dsc)|*.dsc|Alle Dateien (*.*)|*.*"
        If Language = 4 Then OpenFileDialog1.Filter = "NN-Tool Net Files (*.dsc)|*.dsc|All Files (*.*)|*.*"

        If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
            Dim dscName As String = OpenFileDialog1.FileName

            'Close all open NN-Tool child windows
            For Each ChildForm As Form In Me.MdiChildren
                ChildForm.Close()
            Next
            CCFormCounter = 0

            ' DscFile has to be set before NetzLaden runs, and the MDI children are already closed
            ' and the counter reset at this point.
            model1.DscFile = dscName
            model1.NetzLaden()
        End If
    End Sub
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        model1.ShowOptions()
    End Sub
    Private Sub KennungenDeaktivierenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KennungenDeaktivierenToolStripMenuItem.Click, KennungenToolStripButton.Click
        Try
            ' Any exception from kennungen is reported in a message box instead of escaping the
            ' event handler.
            model1.kennungen()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub
    Private Sub EinflussanalyseToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EinflussanalyseToolStripMenuItem.Click, EinflussAnalyseToolStripButton.Click
        Me.Cursor = Cursors.WaitCursor
        model1.Einflussanalyse()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub TotzeitenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TotzeitenToolStripMenuItem.Click
        model1.TotZeitenSetzen()
    End Sub
    Private Sub AusreisserToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AusreisserToolStripMenuItem.Click, AusreisserToolStripButton1.Click
        Me.Cursor = Cursors.WaitCursor
        model1.Ausreisser()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub EinflussplotToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EinflussplotToolStripMenuItem.Click, EinflussPlotToolStripButton.Click
        model1.Einflussplot()

    End Sub
    Private Sub MischpultToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MischpultToolStripMenuItem.Click, MischPultToolStripButton.Click
        model1.Mischpult()
    End Sub
    Private Sub OptimierungToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptimierungToolStripButton1.Click, OptimierungToolStripMenuItem.Click
        model1.Optimierung()
    End Sub
    Private Sub VersuchsplanungToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VersuchsplanungToolStripMenuItem.Click, VersuchsplanungToolStripButton.Click
        model1.Versuchsplanung()
    End Sub
    Private Sub NetzSpeichernUnterToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NetzSpeichernUnterToolStripMenuItem.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If
        Dim SaveFileDialog1 As New SaveFileDialog
        Try
            ' The suggested name is path\applicationname.dsc from the current model. Cancelling
            ' the dialog leaves without saving, and any exception while saving is shown.
            Dim selectname = model1.path & "\" & model1.applicationname & ".dsc"
            SaveFileDialog1.FileName = selectname
            SaveFileDialog1.Filter = "NNTool-Files (*.dsc)|*.dsc|Alle Dateien (*.*)|*.*"
            If Language = 4 Then SaveFileDialog1.Filter = "NNTool-Files (*.dsc)|*.dsc|All Files (*.*)|*.*"

            ' Cancel leaves through Exit Sub, so NetzSpeichernUnter runs only with a name the user
            ' confirmed. If model1.path is empty, the suggested name starts with a backslash, such
            ' as "\name.dsc".
            If SaveFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                selectname = SaveFileDialog1.FileName

            Else
                Exit Sub
            End If
            model1.NetzSpeichernUnter(selectname)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click
        ' The About form is made a child of mdi rather than of Me. WindowState is set after Show,
        ' so a child window that opened minimized or maximized comes back to normal size.
        Dim AboutDialog1 As New InfoForm
        AboutDialog1.MdiParent = mdi
        AboutDialog1.Icon = mdi.Icon
        AboutDialog1.Show()
        AboutDialog1.WindowState = FormWindowState.Normal

    End Sub
    Private Sub DynaSimToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DynaSimToolStripMenuItem.Click, DynaSimToolStripButton.Click
        Dim OpenFileDialog1 As New OpenFileDialog
        ' Nothing happens without a loaded net except message 173.
        If model1.Netz1.NetzGeladen = False Then
            MsgBox(All_Labels(173, Language))
            Exit Sub
        End If
        ' While DSFormCounter is below 1, the user picks a .pat file, suggested as
        ' path\applicationname.pat, and its name goes to DynaSim. Cancel calls nothing.
        If DSFormCounter < 1 Then
            Dim selectname = model1.path & "\" & model1.applicationname & ".pat"
            OpenFileDialog1.FileName = selectname
            OpenFileDialog1.Filter = "NNTool-Datenfiles (*.pat)|*.pat|Alle Dateien (*.*)|*.*"
            If Language = 4 Then OpenFileDialog1.Filter = "NNTool Data Files (*.pat)|*.pat|All Files (*.*)|*.*"

            If OpenFileDialog1.ShowDialog(Me) = System.Windows.Forms.DialogResult.OK Then
                selectname = OpenFileDialog1.FileName
                model1.DynaSim(selectname)
            End If
        Else
            ' When DSFormCounter is 1 or more, no dialog is shown and DynaSim receives an empty
            ' name.
            model1.DynaSim("")
        End If
    End Sub
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click
    End Sub
    Private Sub DatenblattToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatenblattToolStripMenuItem.Click
        model1.DatenBlatt()
    End Sub
    Private Sub DatenverlaufToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DatenverlaufToolStripMenuItem.Click
        ' DatenVerlauf is called with the argument 0.
        model1.DatenVerlauf(0)
    End Sub
    Private Sub CrossCorrelationsToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CrossCorrelationsToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        ' This handler and the next both call CrossCorrelations and differ only in the argument, 0
        ' here and 2 in the next one.
        model1.CrossCorrelations(0)
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub OptimaleEingaengeToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OptimaleEingaengeToolStripMenuItem.Click
        Me.Cursor = Cursors.WaitCursor
        model1.CrossCorrelations(2)
        Me.Cursor = Cursors.Default
    End Sub
End Class
