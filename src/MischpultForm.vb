''' <summary>
''' The mixing desk (MDI child): a slider per input from min to max, starting at the mean, with its
''' value; the net's outputs are recomputed whenever a slider moves.
''' </summary>
Public Class MischpultForm
    Inherits Form

    ''' <summary>The sliders, one per input, 0..1000 over min..max.</summary>
    Friend Bars As New List(Of TrackBar)
    ''' <summary>The outputs last computed (1-based), as NNFunction returns them.</summary>
    Friend Ausgabe() As String
    Private WertLabels As New List(Of Label), AusgabeLabels As New List(Of Label)
    ''' <summary>
    ''' Holds the net that model1.Netz1 refers to when the form is built, and every later use of
    ''' Netz reads that same object.
    ''' </summary>
    Private Netz As NNToolNet = model1.Netz1

    Public Sub New()
        Text = All_Labels(68, Language)
        MdiParent = mdi
        If mdi IsNot Nothing Then Icon = mdi.Icon
        AutoScroll = True
        ' Sized to OutputCount + 1 so outputs sit at 1..OutputCount; index 0 is not read here.
        ReDim Ausgabe(Netz.OutputCount)
        Dim bold As New Font(Font, FontStyle.Bold)
        Dim top As Integer = 10
        Controls.Add(New Label With {.Text = All_Labels(5401, Language), .Font = bold, .Left = 10, .Top = top})
        For i As Integer = 1 To Netz.InputCount
            ' Input i maps to parameter j, and the min, max, mean and name are all looked up by j.
            Dim j As Integer = Netz.InputParentIndex(i)
            top += 45
            Controls.Add(New Label With {.Text = Netz.ParameterNames(j), .Left = 10, .Top = top + 5, .Width = 120})
            Controls.Add(New Label With {.Text = Sformat(Netz.NNMin(j), 3), .Left = 130, .Top = top + 5, .Width = 70, .TextAlign = ContentAlignment.TopRight})
            Dim bar As New TrackBar With {.Minimum = 0, .Maximum = 1000, .TickFrequency = 100, .LargeChange = 50, .Left = 205, .Top = top, .Width = 300}
            ' Places the mean on the 0..1000 scale: min 0, max 10 and mean 2.5 give 250. When max
            ' <= min the division is skipped and the slider stays at 0.
            If Netz.NNMax(j) > Netz.NNMin(j) Then bar.Value = CInt((Netz.NNMittel(j) - Netz.NNMin(j)) / (Netz.NNMax(j) - Netz.NNMin(j)) * 1000)
            Controls.Add(bar)
            Controls.Add(New Label With {.Text = Sformat(Netz.NNMax(j), 3), .Left = 510, .Top = top + 5, .Width = 70})
            Dim wert As New Label With {.Left = 590, .Top = top + 5, .Width = 90, .Font = bold}
            Controls.Add(wert)
            Bars.Add(bar)
            WertLabels.Add(wert)
            ' Any slider move recomputes every input value and all outputs.
            AddHandler bar.ValueChanged, Sub() Berechnen()
        Next
        top += 55
        Controls.Add(New Label With {.Text = All_Labels(5400, Language), .Font = bold, .Left = 10, .Top = top})
        For o As Integer = 1 To Netz.OutputCount
            top += 30
            Controls.Add(New Label With {.Text = Netz.ParameterNames(Netz.OutputParentIndex(o)), .Left = 10, .Top = top, .Width = 120})
            Dim aus As New Label With {.Left = 205, .Top = top, .Width = 150, .Font = bold}
            Controls.Add(aus)
            AusgabeLabels.Add(aus)
        Next
        ' Height is capped at 600; AutoScroll covers the rest.
        ClientSize = New Size(700, Math.Min(top + 40, 600))
        ' Runs once here so the value and output labels are filled before any slider moves.
        Berechnen()
    End Sub

    ''' <summary>The input values from the sliders, the outputs from the net.</summary>
    Private Sub Berechnen()
        Dim netin(Netz.InputCount) As String
        For i As Integer = 1 To Netz.InputCount
            Dim j As Integer = Netz.InputParentIndex(i)
            Dim v As Double = Netz.NNMin(j) + (Netz.NNMax(j) - Netz.NNMin(j)) * Bars(i - 1).Value / 1000
            netin(i) = CStr(v)
            WertLabels(i - 1).Text = Sformat(v, 3)
        Next
        Netz.NNFunction(netin, Ausgabe)
        For o As Integer = 1 To Netz.OutputCount
            AusgabeLabels(o - 1).Text = Sformat(CDbl(Ausgabe(o)), 4)
        Next
    End Sub

End Class
