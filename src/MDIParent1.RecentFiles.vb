Partial Public Class MDIParent1

    Private Sub MDIParent1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        model1.AbBlenden()
        ShowRecentFiles()
    End Sub

    ''' <summary>Shows the recent net files in LF1..LF10, newest first; an entry with no file is hidden.</summary>
    Public Sub ShowRecentFiles()
        Dim list As List(Of String) = ModulKlasse.RecentFiles()
        Dim items() As ToolStripMenuItem = {LF1ToolStripMenuItem, LF2ToolStripMenuItem, LF3ToolStripMenuItem, LF4ToolStripMenuItem,
            LF5ToolStripMenuItem, LF6ToolStripMenuItem, LF7ToolStripMenuItem, LF8ToolStripMenuItem, LF9ToolStripMenuItem, LF10ToolStripMenuItem}
        For i As Integer = 0 To items.Length - 1
            items(i).Visible = i < list.Count
            If i < list.Count Then items(i).Text = list(i)
        Next
    End Sub

End Class
