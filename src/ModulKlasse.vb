''' <summary>
''' The model (model1): the current data file, its net and the jobs of the menus.
''' </summary>
Partial Public Class ModulKlasse

    ''' <summary>Folder and name (without extension) of the current data file.</summary>
    Public path As String = ""
    Public applicationname As String = ""
    ''' <summary>The program's folder.</summary>
    Public installverz As String = ""
    Public PatFile As String = ""
    Public DscFile As String = ""
    Public Netz1 As New NNToolNet

    ''' <summary>Loads PatFile as a new data file: one parameter per column, no net.</summary>
    Public Sub LoadPatfile()
        AbBlenden()
        Try
            Netz1.LoadData(PatFile)
        Catch ex As Exception
            MsgBox(All_Labels(245, Language) & vbCrLf & ex.Message)
            ShowStatus()
            Exit Sub
        End Try
        Netz1.InitParameters()
        DscFile = ""
        SetFileNames(PatFile)
        Einblenden()
    End Sub

    Private Sub SetFileNames(ByVal file As String)
        path = NNToolNet.pathfile(file)
        applicationname = NNToolNet.appfile(file)
        PatFile = file
    End Sub

    ''' <summary>Drops the loaded data and net and disables the menus that need them.</summary>
    Public Sub AbBlenden()
        Netz1 = New NNToolNet
        SetMenus(False)
    End Sub

    ''' <summary>Enables the menus again and shows the three status texts.</summary>
    Public Sub Einblenden()
        SetMenus(True)
        ShowStatus()
    End Sub

    Private Sub SetMenus(ByVal enabled As Boolean)
        If mdi Is Nothing Then Exit Sub
        With mdi
            For Each item As ToolStripItem In New ToolStripItem() {.EditMenu, .NetztrainingMenu,
                .MischpultToolStripMenuItem, .OptimierungToolStripMenuItem, .VersuchsplanungToolStripMenuItem,
                .DynaSimToolStripMenuItem, .BatchdateiErzeugenToolStripMenuItem,
                .KennungenToolStripButton, .AnalyseToolStripButton, .ParameterSetzenToolStripButton,
                .LernParameterToolStripButton, .StartLernenToolStripButton, .TestSetToolStripButton,
                .EinflussAnalyseToolStripButton, .AutoDokuToolStripButton, .AusreisserToolStripButton1,
                .EinflussPlotToolStripButton, .MischPultToolStripButton, .OptimierungToolStripButton1,
                .VersuchsplanungToolStripButton, .DynaSimToolStripButton}
                item.Enabled = enabled
            Next
        End With
    End Sub

    ''' <summary>Status texts: the file, "rows / parameters" and the net state.</summary>
    Public Sub ShowStatus()
        If mdi Is Nothing Then Exit Sub
        mdi.ToolStripStatusLabel.Text = Netz1.PatFile
        mdi.ToolStripStatusLabel1.Text = Netz1.NNDatages & " / " & Netz1.NNParamsges
        If Netz1.NetzGeladen Then
            mdi.ToolStripStatusLabel2.Text = All_Labels(5001, Language) & Sformat(Netz1.LernFehler, 4) &
                "  " & All_Labels(5002, Language) & Sformat(Netz1.TestFehler, 4)
        Else
            mdi.ToolStripStatusLabel2.Text = All_Labels(5000, Language)
        End If
    End Sub

    ''' <summary>Shows the data in the data sheet (DBForm).</summary>
    Public Sub DatenBlatt()
        If DBForm Is Nothing OrElse DBForm.IsDisposed Then DBForm = New DatenBlattForm
        DBForm.MdiParent = mdi
        DBForm.ShowData()
        DBForm.Show()
        DBForm.BringToFront()
    End Sub

    ''' <summary>Opens the data course chart; i is the 1-based parameter to show, 0 the first one.</summary>
    Public Sub DatenVerlauf(ByVal i As Integer)
        Dim f As New DatenVerlaufForm(i)
        f.MdiParent = mdi
        f.Show()
    End Sub

    ''' <summary>Opens DynaSimForm on the file; "" brings the open one to the front.</summary>
    Public Sub DynaSim(ByVal file As String)
        If file = "" Then
            For Each f As Form In Application.OpenForms
                If TypeOf f Is DynaSimForm Then f.BringToFront() : f.Activate()
            Next
            Exit Sub
        End If
        If Not Enumerable.Range(1, Netz1.NNParamsges).Any(AddressOf Netz1.IsIndependentInput) Then
            MsgBox(All_Labels(5012, Language))
            Exit Sub
        End If
        Dim ds As New DynaSimForm(file)
        ds.MdiParent = mdi
        ds.Show()
    End Sub

    ''' <summary>True when a net is trained or loaded, else message 173.</summary>
    Public Function NetzVorhanden() As Boolean
        If Not Netz1.NetzGeladen Then MsgBox(All_Labels(173, Language))
        Return Netz1.NetzGeladen
    End Function

End Class
