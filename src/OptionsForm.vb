''' <summary>The options dialog: language (German/English) and default folder.</summary>
Public Class OptionsForm
    Inherits Form

    ''' <summary>0 German, 1 English.</summary>
    Friend ComboBox1 As New ComboBox
    ''' <summary>The default folder.</summary>
    Friend TextBox1 As New TextBox
    ''' <summary>
    ''' Clicking opens a folder browser that starts at the path in TextBox1; only a confirmed choice
    ''' replaces that text, so cancelling keeps the old path.
    ''' </summary>
    Friend WithEvents Button3 As New Button

    Public Sub New()
        Text = All_Labels(6, Language)
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        MaximizeBox = False
        MinimizeBox = False
        Controls.Add(New Label With {.Text = All_Labels(5412, Language), .Left = 10, .Top = 15, .Width = 120})
        ComboBox1.DropDownStyle = ComboBoxStyle.DropDownList
        ComboBox1.Items.AddRange({All_Labels(5414, Language), All_Labels(5415, Language)})
        ' A Language of 4 selects the second entry (English); every other value selects the first
        ' (German). Nothing in this form writes Language or DefPath back: the choices stay in
        ' ComboBox1 and TextBox1.
        ComboBox1.SelectedIndex = If(Language = 4, 1, 0)
        ComboBox1.SetBounds(140, 12, 200, 24)
        Controls.Add(New Label With {.Text = All_Labels(5413, Language), .Left = 10, .Top = 50, .Width = 120})
        TextBox1.Text = DefPath
        TextBox1.SetBounds(140, 47, 250, 24)
        Button3.Text = "..."
        Button3.SetBounds(395, 46, 30, 24)
        ' Each button carries a DialogResult, so clicking either one closes the dialog with that
        ' result when it is shown modally. AcceptButton and CancelButton bind Enter and Esc to
        ' them.
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Left = 240, .Top = 90}
        Dim cancel As New Button With {.Text = All_Labels(2990, Language), .DialogResult = DialogResult.Cancel, .Left = 330, .Top = 90}
        Controls.AddRange(New Control() {ComboBox1, TextBox1, Button3, ok, cancel})
        AcceptButton = ok
        CancelButton = cancel
        ClientSize = New Size(440, 130)
    End Sub

    Private Sub Button3_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button3.Click
        Using d As New FolderBrowserDialog With {.SelectedPath = TextBox1.Text}
            If d.ShowDialog(Me) = DialogResult.OK Then TextBox1.Text = d.SelectedPath
        End Using
    End Sub

End Class
