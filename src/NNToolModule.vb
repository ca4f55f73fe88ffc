''' <summary>
''' Globals of NN-Tool 2018: the model, the main window, labels, settings, colours, form counters
''' and the program start.
''' </summary>
Partial Public Module NNToolModule

    Public model1 As ModulKlasse
    Public mdi As MDIParent1
    ''' <summary>3 German (default), 4 English.</summary>
    Public Language As Integer = 3
    ''' <summary>All_Labels(number, Language): the label texts read from Labels.txt.</summary>
    Public All_Labels(,) As String
    ''' <summary>The edition. Nothing in the program changes it.</summary>
    Public VersionType As String = "Demo"
    Public DefPath As String = ""
    Public DefApplicationname As String = ""
    Public Const RegistryKeyName As String = "Software\NNTool2018"

    ' Colours as ARGB integers
    Public Linienfarbe() As Integer = {Color.Black.ToArgb, Color.Blue.ToArgb, Color.Red.ToArgb, Color.Green.ToArgb,
        Color.Magenta.ToArgb, Color.DarkOrange.ToArgb, Color.DarkCyan.ToArgb, Color.Brown.ToArgb,
        Color.Olive.ToArgb, Color.Purple.ToArgb, Color.Gray.ToArgb}
    Public AxisFarbe As Integer = Color.DarkBlue.ToArgb
    Public ChartBackFarbe As Integer = Color.White.ToArgb

    ' Form counters: each form adds 1 when created and takes 1 off when disposed
    Public CCFormCounter, DSFormCounter, DVFormCounter, ValiFormCounter, MNAFormCounter, OLAFormCounter,
        UMAFormCounter, CLSFormCounter, EAIManagerFormCounter, DataFilterFormCounter As Integer

    ' Form variables
    Public MNAForm As MultiNetApplicationForm
    Public OLAForm As OnLineApplicationForm
    Public UMAForm As UserModuleApplicationForm
    Public CLSForm As ClosedLoopSimulationForm
    Public DFilterForm As DataFilterForm
    Public EAIManagerForm As EAI_Manager_Form
    Public DBForm As DatenBlattForm
    Public Analyseform1 As AnalyseForm

    Public Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        Init()
        If args.Length = 3 Then
            Environment.ExitCode = BatchRun(args(0), args(1), args(2))
            Exit Sub
        End If
        mdi = New MDIParent1
        mdi.SetLabels()
        Application.Run(mdi)
    End Sub

    ''' <summary>Loads the labels and the settings kept in the registry and creates the model.</summary>
    Public Sub Init()
        LoadLabels(System.IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Labels.txt"))
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegistryKeyName)
        Language = CInt(key.GetValue("Language", 3))
        DefPath = CStr(key.GetValue("DefPath", ""))
        key.Close()
        model1 = New ModulKlasse
        model1.installverz = AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\"c, "/"c)
    End Sub

    ''' <summary>Reads lines "number;German;English" into All_Labels.</summary>
    Public Sub LoadLabels(ByVal file As String)
        Dim lines() As String = System.IO.File.ReadAllLines(file, System.Text.Encoding.UTF8)
        Dim maxnum As Integer = 0
        For Each line As String In lines
            Dim p() As String = line.Split(";"c)
            If p.Length >= 3 AndAlso IsNumeric(p(0)) Then maxnum = Math.Max(maxnum, CInt(p(0)))
        Next
        ReDim All_Labels(maxnum, 4)
        For Each line As String In lines
            Dim p() As String = line.Split(New Char() {";"c}, 3)
            If p.Length >= 3 AndAlso IsNumeric(p(0)) Then
                All_Labels(CInt(p(0)), 3) = p(1).Replace("\n", vbCrLf)
                All_Labels(CInt(p(0)), 4) = p(2).Replace("\n", vbCrLf)
            End If
        Next
    End Sub

    ''' <summary>Stores one setting under HKEY_CURRENT_USER\Software\NNTool2018.</summary>
    Public Sub SaveSetting(ByVal name As String, ByVal value As Object)
        Dim key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RegistryKeyName)
        key.SetValue(name, value)
        key.Close()
    End Sub

    ''' <summary>The value rounded to n decimals, as text.</summary>
    Public Function Sformat(ByVal value As Double, ByVal n As Integer) As String
        Return CStr(Math.Round(value, n))
    End Function

    ''' <summary>"," when the data rows of a .pat file use a decimal comma, else ".".</summary>
    Public Function DetermineDecSep(ByVal file As String) As String
        Dim sr As New System.IO.StreamReader(file)
        Try
            sr.ReadLine()
            Do Until sr.EndOfStream
                Dim line As String = sr.ReadLine
                If line.Contains(",") Then Return ","
                If line.Contains(".") Then Return "."
            Loop
        Finally
            sr.Close()
        End Try
        Return "."
    End Function

End Module
