''' <summary>
''' A result window (MDI child): a table in a grid, a text, or curves drawn over x.
''' </summary>
Public Class TabellenForm
    Inherits Form

    ''' <summary>
    ''' Every window creates all three display controls, but only the one that a Show function adds
    ''' to Controls appears.
    ''' </summary>
    Friend WithEvents DataGridView1 As New DataGridView
    Friend TextBox1 As New TextBox
    Friend WithEvents PictureBox1 As New PictureBox
    ''' <summary>Curves to draw: name, x values, y values.</summary>
    Public Curves As New List(Of Tuple(Of String, Double(), Double()))
    ''' <summary>
    ''' Drawn under the middle of the x axis of a plot.
    ''' </summary>
    Public XTitle As String = ""

    ''' <summary>
    ''' When mdi is Nothing the window opens top-level and keeps the default icon.
    ''' </summary>
    Public Sub New(ByVal title As String)
        Text = title
        MdiParent = mdi
        If mdi IsNot Nothing Then Icon = mdi.Icon
        Size = New Size(800, 500)
    End Sub

    ''' <summary>Shows the table in a read-only grid.</summary>
    Public Shared Function ShowTable(ByVal title As String, ByVal table As DataTable) As TabellenForm
        ' The form is returned after Show, so the caller keeps a reference to the open window.
        Dim f As New TabellenForm(title)
        f.DataGridView1.Dock = DockStyle.Fill
        f.DataGridView1.ReadOnly = True
        f.DataGridView1.AllowUserToAddRows = False
        f.DataGridView1.DataSource = table
        f.Controls.Add(f.DataGridView1)
        f.Show()
        Return f
    End Function

    ''' <summary>Shows the text in a read-only text box.</summary>
    Public Shared Function ShowText(ByVal title As String, ByVal content As String) As TabellenForm
        Dim f As New TabellenForm(title)
        f.TextBox1.Multiline = True
        f.TextBox1.ReadOnly = True
        f.TextBox1.ScrollBars = ScrollBars.Both
        f.TextBox1.Font = New Font(FontFamily.GenericMonospace, 9)
        f.TextBox1.Dock = DockStyle.Fill
        f.TextBox1.Text = content
        f.Controls.Add(f.TextBox1)
        f.Show()
        Return f
    End Function

    ''' <summary>A window that draws Curves over x; add the curves, then call Refresh.</summary>
    Public Shared Function ShowPlot(ByVal title As String, ByVal xtitle As String) As TabellenForm
        ' Paint reads Curves every time it runs, so curves added after Show appear only once the
        ' box is repainted.
        Dim f As New TabellenForm(title)
        f.XTitle = xtitle
        f.PictureBox1.Dock = DockStyle.Fill
        f.Controls.Add(f.PictureBox1)
        f.Show()
        Return f
    End Function

    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles PictureBox1.Paint
        Dim g As Graphics = e.Graphics
        g.Clear(Color.FromArgb(ChartBackFarbe))
        ' Pairs each curve's x and y values with Zip, so any surplus values in the longer array
        ' are ignored. Points whose y is NaN or infinite are left out of the axis range, but their
        ' x is not checked.
        Dim all = Curves.SelectMany(Function(c) c.Item2.Zip(c.Item3, Function(x, y) New PointF(CSng(x), CSng(y)))).
            Where(Function(p) Not Single.IsNaN(p.Y) AndAlso Not Single.IsInfinity(p.Y)).ToList
        If all.Count = 0 Then Exit Sub
        Dim xu As Single = all.Min(Function(p) p.X), xo As Single = all.Max(Function(p) p.X)
        Dim yu As Single = all.Min(Function(p) p.Y), yo As Single = all.Max(Function(p) p.Y)
        ' A zero range is widened by 1 so the divisions in tx and ty stay finite. If every y is 5,
        ' the range becomes 5 to 6 and the curve lies on the bottom edge.
        If xo <= xu Then xo = xu + 1
        If yo <= yu Then yo = yu + 1
        ' Margins in pixels: the left one holds the y labels and the right one holds the legend.
        Dim l As Integer = 70, r As Integer = 150, t As Integer = 20, b As Integer = 40
        Dim w As Integer = Math.Max(10, PictureBox1.Width - l - r), h As Integer = Math.Max(10, PictureBox1.Height - t - b)
        ' tx maps xu to l and xo to l+w. ty flips the axis so that yu sits at the bottom. With
        ' yu=0, yo=10, t=20 and h=100, y=5 gives 20+100-50=70.
        Dim tx = Function(x As Single) l + (x - xu) / (xo - xu) * w
        Dim ty = Function(y As Single) t + h - (y - yu) / (yo - yu) * h
        Dim axis As New Pen(Color.FromArgb(AxisFarbe), 1.5F)
        g.DrawRectangle(axis, l, t, w, h)
        Dim fnt As New Font("arial", 9)
        g.DrawString(Sformat(yo, 3), fnt, Brushes.Black, 2, t)
        g.DrawString(Sformat(yu, 3), fnt, Brushes.Black, 2, t + h - 12)
        g.DrawString(Sformat(xu, 3), fnt, Brushes.Black, l, t + h + 4)
        g.DrawString(Sformat(xo, 3), fnt, Brushes.Black, l + w - 40, t + h + 4)
        g.DrawString(XTitle, fnt, Brushes.Black, l + w \ 2 - 20, t + h + 4)
        For k As Integer = 0 To Curves.Count - 1
            ' Colours start at Linienfarbe index 1 and wrap around with Mod, so index 0 is used
            ' only by every Length-th curve.
            Dim pen As New Pen(Color.FromArgb(Linienfarbe((k + 1) Mod Linienfarbe.Length)), 1.3F)
            Dim c = Curves(k)
            For i As Integer = 1 To c.Item2.Length - 1
                ' A segment with a NaN end is skipped and leaves a gap; infinite values are not
                ' skipped here.
                If Double.IsNaN(c.Item3(i - 1)) OrElse Double.IsNaN(c.Item3(i)) Then Continue For
                g.DrawLine(pen, tx(CSng(c.Item2(i - 1))), ty(CSng(c.Item3(i - 1))), tx(CSng(c.Item2(i))), ty(CSng(c.Item3(i))))
            Next
            ' Legend entries sit in the right margin, 15 pixels apart, each in its curve's colour.
            g.DrawString(c.Item1, fnt, New SolidBrush(pen.Color), l + w + 10, t + 15 * k)
        Next
    End Sub

End Class

''' <summary>A dialog that asks for several named values.</summary>
Public Class EingabeDialog
    Inherits Form

    ''' <summary>
    ''' Holds the text boxes in the order of names, and Ask returns their texts in that same order.
    ''' </summary>
    Friend Boxes As New List(Of TextBox)

    ''' <summary>
    ''' Needs values to hold at least as many entries as names, because values(i) is read for each
    ''' name.
    ''' </summary>
    Public Sub New(ByVal title As String, ByVal names() As String, ByVal values() As String)
        Text = title
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterParent
        For i As Integer = 0 To names.Length - 1
            Dim lbl As New Label With {.Text = names(i), .Left = 10, .Top = 15 + 30 * i, .Width = 220}
            Dim box As New TextBox With {.Text = values(i), .Left = 240, .Top = 12 + 30 * i, .Width = 150, .TabIndex = i}
            Controls.Add(lbl)
            Controls.Add(box)
            Boxes.Add(box)
        Next
        Dim ok As New Button With {.Text = "OK", .DialogResult = DialogResult.OK, .Left = 240, .Top = 20 + 30 * names.Length}
        Dim cancel As New Button With {.Text = All_Labels(2990, Language), .DialogResult = DialogResult.Cancel, .Left = 320, .Top = ok.Top}
        Controls.Add(ok)
        Controls.Add(cancel)
        AcceptButton = ok
        CancelButton = cancel
        ClientSize = New Size(410, ok.Top + 40)
    End Sub

    ''' <summary>Shows the dialog; the entered texts, or Nothing when it is cancelled.</summary>
    Public Shared Function Ask(ByVal title As String, ByVal names() As String, ByVal values() As String) As String()
        Using d As New EingabeDialog(title, names, values)
            ' Closing the window or cancelling returns Nothing. The texts are read before Using
            ' disposes the dialog.
            If d.ShowDialog(mdi) <> DialogResult.OK Then Return Nothing
            Return d.Boxes.Select(Function(b) b.Text).ToArray
        End Using
    End Function

End Class
