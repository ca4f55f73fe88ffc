''' <summary>
''' The forecast window (MDI child): the table of row, set, measured and forecast values, and below it
''' the RMS error and correlation per output. A validation window counts in ValiFormCounter.
''' </summary>
Public Class ProgForm
    Inherits TabellenForm

    Friend StatGrid As New DataGridView
    Friend Vali As Boolean

    Public Sub New(ByVal title As String, ByVal table As DataTable, ByVal stat As DataTable, ByVal vali As Boolean)
        MyBase.New(title)
        Me.Vali = vali
        If vali Then ValiFormCounter += 1
        For Each g As DataGridView In {DataGridView1, StatGrid}
            g.ReadOnly = True
            g.AllowUserToAddRows = False
            g.Dock = DockStyle.Fill
            Controls.Add(g)
        Next
        StatGrid.Dock = DockStyle.Bottom
        StatGrid.Height = 110
        DataGridView1.DataSource = table
        StatGrid.DataSource = stat
        Show()
    End Sub

    Private Sub ProgForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Mono raises Disposed twice for a closed MDI child: count off once.
        If Vali Then ValiFormCounter -= 1
        Vali = False
    End Sub

End Class
