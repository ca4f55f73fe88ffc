''' <summary>
''' The About window (MDI child): program name, version and edition (VersionType).
''' </summary>
Public Class InfoForm
    Inherits Form

    Friend Label1 As New Label
    Friend WithEvents Button1 As New Button

    Public Sub New()
        Text = All_Labels(239, Language)
        Size = New Size(360, 190)
        ' A fixed border with no maximize box keeps the window at the 360 by 190 size that the
        ' control bounds are laid out for.
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        Label1.SetBounds(20, 20, 320, 80)
        Label1.Font = New Font(Label1.Font.FontFamily, 10)
        ' Only the text before the first "+" of the version is shown, so "2.1.0+a1b2" appears as
        ' "2.1.0". A version without "+" is shown whole.
        Label1.Text = Application.ProductName & vbCrLf & All_Labels(5800, Language) & Application.ProductVersion.Split("+"c)(0) &
            vbCrLf & All_Labels(5801, Language) & VersionType
        Button1.SetBounds(240, 110, 90, 28)
        Button1.Text = All_Labels(2990, Language)
        Controls.AddRange(New Control() {Label1, Button1})
    End Sub

    Private Sub Button1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Button1.Click
        Close()
    End Sub

End Class
