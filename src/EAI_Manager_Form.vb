''' <summary>
''' The Excel Add-In manager: the nets published to the Excel add-in as worksheet functions
''' (function name and .dsc file). The list is kept in EAI_Functions.txt in the program folder,
''' one line "name;file", written after every change and read when the manager opens.
''' </summary>
Public Class EAI_Manager_Form
    Inherits Form

    Friend ListView1 As New ListView
    Friend Label1 As New Label
    Friend TextBox1 As New TextBox
    Friend WithEvents Button1 As New Button
    Friend WithEvents Button2 As New Button

    Public Sub New()
        EAIManagerFormCounter += 1
        Size = New Size(620, 320)
        ListView1.View = View.Details
        ListView1.FullRowSelect = True
        ListView1.Columns.Add(All_Labels(5802, Language), 160)
        ListView1.Columns.Add(All_Labels(5803, Language), 420)
        ListView1.Dock = DockStyle.Fill
        Dim panel As New Panel With {.Dock = DockStyle.Bottom, .Height = 45}
        Label1.SetBounds(10, 14, 110, 20)
        Label1.Text = All_Labels(5802, Language)
        TextBox1.SetBounds(120, 10, 150, 24)
        Button1.SetBounds(280, 8, 160, 28)
        Button1.Text = All_Labels(5804, Language)
        Button2.SetBounds(450, 8, 120, 28)
        Button2.Text = All_Labels(5805, Language)
        panel.Controls.AddRange(New Control() {Label1, TextBox1, Button1, Button2})
        Controls.Add(ListView1)
        Controls.Add(panel)
        LoadFunctions()
    End Sub

    ''' <summary>The list file in the program folder.</summary>
    Public Shared Function FunctionsFile() As String
        Return System.IO.Path.Combine(model1.installverz, "EAI_Functions.txt")
    End Function

    ''' <summary>Fills the list from the list file.</summary>
    Public Sub LoadFunctions()
        ListView1.Items.Clear()
        If Not System.IO.File.Exists(FunctionsFile()) Then Exit Sub
        For Each line As String In System.IO.File.ReadAllLines(FunctionsFile())
            Dim p() As String = line.Split(New Char() {";"c}, 2)
            If p.Length = 2 Then ListView1.Items.Add(New ListViewItem(p))
        Next
    End Sub

    ''' <summary>Writes the list to the list file.</summary>
    Public Sub SaveFunctions()
        System.IO.File.WriteAllLines(FunctionsFile(),
            ListView1.Items.Cast(Of ListViewItem).Select(Function(it) it.Text & ";" & it.SubItems(1).Text))
    End Sub

    ''' <summary>Publishes the net in dscfile under the function name.</summary>
    Public Sub AddFunction(ByVal name As String, ByVal dscfile As String)
        ListView1.Items.Add(New ListViewItem(New String() {name, dscfile}))
        SaveFunctions()
    End Sub

    ''' <summary>Removes the selected functions from the list.</summary>
    Public Sub RemoveSelected()
        For Each it As ListViewItem In ListView1.SelectedItems.Cast(Of ListViewItem).ToList
            ListView1.Items.Remove(it)
        Next
        SaveFunctions()
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If TextBox1.Text.Trim = "" Then
            MsgBox(All_Labels(5806, Language))
            Exit Sub
        End If
        Dim dlg As New OpenFileDialog
        dlg.Filter = All_Labels(5807, Language)
        dlg.InitialDirectory = DefPath
        If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
        AddFunction(TextBox1.Text.Trim, dlg.FileName)
        TextBox1.Text = ""
    End Sub

    Private Sub Button2_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button2.Click
        RemoveSelected()
    End Sub

    Private Sub EAI_Manager_Form_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        EAIManagerFormCounter -= 1
        RemoveHandler Disposed, AddressOf EAI_Manager_Form_Disposed   ' Mono raises Disposed twice for an MDI child
    End Sub

End Class
