''' <summary>
''' Checks two windows opened through the main window's private click handlers. One is the About
''' window, shown as an MDI child with the edition and version. The other is the EAI manager, whose
''' function list is expected to survive closing and reopening.
''' </summary>
Public Class HelpTests

    <Fact>
    Public Sub About_ShowsNameVersionAndEdition()
        StartProgram()
        CallPrivate(mdi, "AboutToolStripMenuItem_Click", {Nothing, EventArgs.Empty})
        Dim f As InfoForm = OpenForm(Of InfoForm)()
        Assert.True(f.IsMdiChild)
        Assert.Contains("Demo", f.Label1.Text)
        Assert.Contains("2018.1.0", f.Label1.Text)
    End Sub

    <Fact>
    Public Sub EAIManager_RefusesEmptyName_AndKeepsListWhenOpenedAgain()
        StartProgram("Full")
        ' Deleting the functions file first makes the list start empty; the last line deletes it
        ' again for later runs.
        File.Delete(EAI_Manager_Form.FunctionsFile())
        Dim open As Func(Of EAI_Manager_Form) = Function()
                                                    CallPrivate(mdi, "EAI_ManagerToolStripMenuItem_Click", {Nothing, EventArgs.Empty})
                                                    Return OpenForm(Of EAI_Manager_Form)()
                                                End Function
        Dim f As EAI_Manager_Form = open()
        ' A blank name must be refused with message 5806 and must add nothing.
        f.TextBox1.Text = " "
        Dim seen = AnswerDialogs(Sub() f.Button1.PerformClick())
        Assert.Equal({All_Labels(5806, Language)}, seen)
        Assert.Equal(0, f.ListView1.Items.Count)

        f.AddFunction("NNForecast", "C:\nets\a.dsc")
        f.AddFunction("NNOther", "b.dsc")
        f.Close()
        f = open()
        Assert.Equal({"NNForecast;C:\nets\a.dsc", "NNOther;b.dsc"},
                     f.ListView1.Items.Cast(Of ListViewItem).Select(Function(it) it.Text & ";" & it.SubItems(1).Text))
        f.ListView1.Items(0).Selected = True
        f.Button2.PerformClick()
        f.Close()
        f = open()
        Assert.Equal("NNOther", f.ListView1.Items.Cast(Of ListViewItem).Single.Text)
        f.Close()
        ' DoEvents lets the closed window finish before EAIManagerFormCounter is checked.
        Application.DoEvents()
        Assert.Equal(0, EAIManagerFormCounter)
        File.Delete(EAI_Manager_Form.FunctionsFile())
    End Sub

End Class
