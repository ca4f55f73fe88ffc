''' <summary>
''' A checked list of the parameters with an OK button and, when a text for it is given, a value box
''' (TextBox1). OK runs Ausfuehren with the checked parameters (1-based); True closes the window.
''' </summary>
Public Class ParameterAuswahlForm
    Inherits Form

    Friend CheckedListBox1 As New CheckedListBox With {.Dock = DockStyle.Fill, .CheckOnClick = True}
    Friend TextBox1 As New TextBox With {.Width = 60}
    Friend WithEvents Button1 As New Button With {.Text = "OK"}
    Public Ausfuehren As Func(Of List(Of Integer), Boolean)

    Public Sub New(ByVal title As String, ByVal valueText As String)
        Text = title
        MdiParent = mdi
        Size = New Size(400, 400)
        CheckedListBox1.Items.AddRange(model1.Netz1.ParameterNames.Skip(1).ToArray)
        Dim bottom As New FlowLayoutPanel With {.Dock = DockStyle.Bottom, .Height = 36}
        If valueText <> "" Then bottom.Controls.AddRange({New Label With {.Text = valueText, .AutoSize = True}, TextBox1})
        bottom.Controls.Add(Button1)
        Controls.Add(CheckedListBox1)
        Controls.Add(bottom)
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        If Ausfuehren(CheckedListBox1.CheckedIndices.Cast(Of Integer).Select(Function(i) i + 1).ToList) Then Close()
    End Sub

End Class
