''' <summary>
''' Shows the simulated values of a neural network's parameters as line curves over the data rows,
''' and lets the user change one independent input and run the net again. The constructor reads a
''' semicolon-separated file into AData, remaps delayed columns with SetDelays, copies everything
''' into ADataSimu and runs the net once over every row. SetPlotData then copies the checked
''' parameters from ADataSimu into YP, which both the Paint handler and GenerateBitmap draw. Mouse,
''' scroll and text box handlers only set zoom and info fields and ask for a repaint, so the
''' painting code computes XU, XO, YU, YO, von and bis, and XTrafo, YTrafo and their inverses read
''' them afterwards. Simulation writes a plateau or ramp into the chosen input column, copies it
''' into delayed inputs that read the same file column, and recomputes that range before redrawing.
''' </summary>
Public Class DynaSimForm

    ''' <summary>
    ''' Path of the data file; LoadFile opens it twice, once to count lines and once to parse them.
    ''' </summary>
    Dim PatFile As String
    ''' <summary>
    ''' Number of data rows, that is the file's line count minus the header line; rows are numbered
    ''' 1 to DataCount in every data array.
    ''' </summary>
    Dim DataCount As Integer
    ''' <summary>
    ''' File values as text, indexed from 1 by row and column; after SetDelays there is one column
    ''' per network parameter. It stays as loaded and is the source that DynaSimReset copies back.
    ''' </summary>
    Dim AData(,) As String
    ''' <summary>
    ''' Working copy of AData that the net writes its outputs into and that Simulation edits;
    ''' SetPlotData draws from this array, not from AData.
    ''' </summary>
    Dim ADataSimu(,) As String
    ''' <summary>
    ''' One entry per parameter: 1 when it is drawn as a curve, 0 otherwise. SetPlotData fills it
    ''' from the checked list, and Button8 and Button9 save and load it.
    ''' </summary>
    Dim AusgabeStatus() As Integer

    ''' <summary>
    ''' Gr holds the Graphics of the current Paint event only while that handler runs.
    ''' </summary>
    Dim Gr, Gr2 As Graphics
    ''' <summary>
    ''' Bitmap last built by GenerateBitmap; Button1 puts it on the clipboard.
    ''' </summary>
    Dim Bm As Bitmap
    ''' <summary>
    ''' Pixel margins around the plot area. XTrafo and YTrafo start at LRand and ORand, and the area
    ''' between the margins becomes Xhelp by yhelp. RRand grows to 200 under ScaleType 2 to make
    ''' room for the right axis labels.
    ''' </summary>
    Dim ORand As Integer = 60                      'oberer Rand
    Dim URand As Integer = 50                      'unterer Rand
    Dim SRand As Integer = 55                      'Rand Skalenbeschriftung
    Dim LRand As Integer = 70                      'linker Rand
    Dim RRand As Integer = 150                     'rechter Rand

    Dim XP() As Single                      'X-Array
    ''' <summary>
    ''' Values to draw, YP(curve, row), with curves 1 to iLinesCount and rows 1 to iPointsCount;
    ''' SetPlotData rebuilds it.
    ''' </summary>
    Dim YP(,) As Single                     'Y-Array
    Dim DataSetPointer() As Integer         'akt. Datensatz bei Mausklick
    Dim iPointsCount As Integer             'Anzahl Punkte
    Dim iLinesCount As Integer              'Anzahl Linien
    Dim iLineNames() As String              'Namen der Kurven
    ''' <summary>
    ''' Visible x range in row numbers. The paint code sets it and XTrafo and XReTrafo read it, so
    ''' the mouse handlers convert pixels with the range of the last paint.
    ''' </summary>
    Dim XU, XO As Single                    'Unter und Obergrenze auf Rohdatenbasis
    Dim YU, YO As Single
    ''' <summary>
    ''' First and last row drawn, kept within 1 to iPointsCount. Button5 recomputes exactly this
    ''' range, and Simulation falls back to it when its own range boxes hold no number.
    ''' </summary>
    Dim von, bis As Integer                 'Plotbereich Indexe
    Dim XUopt, XOopt, YUopt, YOopt As Single
    ''' <summary>
    ''' YoptTicks is the number of equal y intervals, so YoptTicks + 1 labels are drawn.
    ''' </summary>
    Dim XoptTicks, YoptTicks As Integer     'ganzzahlige Ticks
    ''' <summary>
    ''' Pixel width and height of the plot area between the margins.
    ''' </summary>
    Dim Xhelp, yhelp As Integer             'Hilfsvariable zur Variation der Bereichsgrenzen
    ''' <summary>
    ''' XAxisY is the y value at which the horizontal axis is drawn; YAxisX is the x value of the
    ''' vertical axis.
    ''' </summary>
    Dim XAxisY As Single                    'X-Achsentrennung
    Dim YAxisX As Single
    Public DiagramTitle As String               'Titlestext
    Public Parametername As String              'Paramter des x-y-Diagramms
    Public A0Coeff, A1Coeff, RCoeff As Single   'Regressionsfunktion

    Dim fnt As New Font("arial", 10)
    Dim Titlefnt As New Font("arial", 15)
    ''' <summary>
    ''' Position of the last left click in data units, except that y stays a raw pixel value under
    ''' ScaleType 2. MouseDown and MouseMove declare locals with the same names, so only MouseUp
    ''' changes these fields.
    ''' </summary>
    Dim MouseX, MouseY As Single                'Maus-Position
    Dim MouseButton As Integer                  'Maus-Button
    Dim XNext, YNext As Single                  'nächstgelegener Punkt
    Dim Distance, NewDistance As Single         'Distanz zum nächsten Punkt
    Dim iXNextU, iXNextO As Integer             'Hilfspointer
    ''' <summary>
    ''' DataSetNextIndex, DataSetNextCurve and DataSetNextValue hold the result of the nearest point
    ''' search in the paint code; the context menu items read them.
    ''' </summary>
    Dim DataSetNextIndex As Integer             'Datenindex nächstgelegener Punkt
    Dim DataSetNextCurve As Integer          'Kurvenindex nächstgelegener Punkt
    Dim DataSetNextValue As Single           'Y-Wert nächtgelegener Punkt
    ''' <summary>
    ''' Corners of the zoom selection in data units. When ZoomOption is set, the paint code takes
    ''' its row range from X0Zoom and X1Zoom, in either order.
    ''' </summary>
    Dim X0Zoom, Y0Zoom, X1Zoom, Y1Zoom As Single    'Werte X0, Y0 und X1, Y1 gezoomtes Bild
    ''' <summary>
    ''' Moving corner of a right-button drag, updated on each mouse move and drawn as the red
    ''' rectangle.
    ''' </summary>
    Dim X0ZoomMove, Y0ZoomMove, X1ZoomMove, Y1ZoomMove As Single 'Schiebehelp

    ''' <summary>
    ''' InfoOption makes the next paint search the nearest point and open the context menu there.
    ''' ZoomOption makes it use X0Zoom to X1Zoom. MouseMoveOption marks a running right drag, during
    ''' which the paint code keeps the previous ranges. HScrollBarMoveOption stops the paint code
    ''' from overwriting the scroll bar's LargeChange and is cleared at the end of each paint.
    ''' </summary>
    Dim InfoOption As Boolean               'Anzeige von nächsten Datensatz
    Dim ZoomOption As Boolean               'Bildbereich von ZoomX0 bis ZoomX1
    Dim MouseMoveOption As Boolean          ' = 1: Mouse-Move,  = 0: Mouse-Zoom
    Dim HScrollBarMoveOption As Boolean     ' scroll Bar moved
    Dim ZoomW, ZoomH As Single
    Dim X0, X1, Y0, Y1 As Single
    Dim MouseLeftClickCount As Integer

    ''' <summary>
    ''' Set to 1 by CheckAutoReg when an output of the net shares a file column with one of its
    ''' inputs.
    ''' </summary>
    Dim AutoReg As Integer              ' > 0 Autoregression

    ''' <summary>
    ''' IndependentInput(i) is the parameter index behind ComboBox1 item i - 1; the array is filled
    ''' from position 1 upward.
    ''' </summary>
    Dim IndependentInput() As Integer   ' indep. inputs (Editierbar);
    Dim IndependentInputCount As Integer
    Dim PaintCount As Integer

    ''' <summary>
    ''' SetPlotData converts values to percent for type 1, and the paint code replaces the computed
    ''' y range for types 1 and 2.
    ''' </summary>
    Dim ScaleType As Integer        ' =0: Rohwerte, = 1 : 0-100, = 2 spec. Scale rechte u. linke Y-Achse
    ''' <summary>
    ''' PlotPtr(curve) is the parameter index of a curve, so YAxisStatus(PlotPtr(j)) gives the axis
    ''' of curve j.
    ''' </summary>
    Dim PlotPtr() As Integer        ' pointer to Data Array
    Dim YAxisStatus() As Integer    ' = 0 left , = 1 right

    ''' <summary>
    ''' A pair that is 0 and 0 counts as not set; switching to ScaleType 2 then fills it from the
    ''' current YU and YO.
    ''' </summary>
    Dim YLAU, YLAO, YRAU, YRAO As Single 'user defined max min values
    Dim YAxisTicks As Integer       ' user defined YAxisTicks
    ''' <summary>
    ''' Index of ComboBox2: 0 row numbers, 1 seconds, 2 minutes, 3 hours, 4 days.
    ''' </summary>
    Dim XAxisType As Integer

    ''' <summary>
    ''' Seconds per data row, entered in TextBox11; multiplying a row number by it gives a time in
    ''' seconds.
    ''' </summary>
    Dim AbTastIntervall As Single
    ''' <summary>
    ''' Each repaint first computes the ranges, unless a drag is running. It then draws each curve,
    ''' the axes with ticks, grid and labels, the title and the legend, and finally the info menu
    ''' and the zoom rectangle when they are requested. Every later pixel conversion in the mouse
    ''' handlers depends on the XU, XO, YU, YO, Xhelp and yhelp that this handler leaves behind.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' Any runtime error skips the rest of the drawing but still reaches Aufraeumen, which
        ' disposes the pens and clears the mouse and scroll flags.
        On Error GoTo Aufraeumen

        Gr = e.Graphics

        Dim Stift As New Pen(Color.FromArgb(Linienfarbe(1)), 1.3)
        Dim AxisStift As New Pen(Color.FromArgb(AxisFarbe), 1.5)
        Dim GridLinePen As New Pen(Color.DarkGreen, 1)
        Dim SP() As PointF
        Dim ZoomDataPoints(4) As PointF                 'gezoomtes Bild Bildrand
        Dim i, j, k As Integer

        Gr.Clear(Color.FromArgb(ChartBackFarbe))  '-> alle Grafiken löschen

        'bestimme X-Min, X-Max, Y-Min, Y-Max

        If Not MouseMoveOption Then
            ' During a right drag this block is skipped, so the rectangle is drawn in the same
            ' coordinates as when the drag began. Otherwise x spans all rows and y spans the
            ' minimum and maximum over every curve and every row, not only the visible ones, so
            ' zooming changes the x scale but not the y scale.
            XU = 1
            XO = iPointsCount
            ' Starting from the first value of the first curve needs at least one curve and one
            ' row.
            YU = YP(1, 1)
            YO = YP(1, 1)
            For j = 1 To iLinesCount
                For i = 1 To iPointsCount
                    If YP(j, i) < YU Then YU = YP(j, i)
                    If YP(j, i) > YO Then YO = YP(j, i)
                Next i
            Next j

            ' The drag may run to the left, so the smaller of the two zoom values becomes the
            ' lower bound.
            If ZoomOption Then
                XU = X0Zoom
                If X1Zoom < XU Then XU = X1Zoom
                XO = X1Zoom
                If X0Zoom > XO Then XO = X0Zoom
            End If

            ' YU and YO are widened to round numbers; values from 3 to 47 become 0 to 50 with 5
            ' intervals.
            optimum_plotrange(YU, YO, YUopt, YOopt, YoptTicks)
            YU = YUopt
            YO = YOopt

            ' The lower row is rounded down and the upper row up, then both are clamped to the
            ' data; a zoom from 12.4 to 87.2 shows rows 12 to 88.
            von = Math.Floor(XU)     'Kurvendiskussion von bis
            If von < 1 Then von = 1
            XU = von

            bis = Math.Ceiling(XO)
            If bis > iPointsCount Then bis = iPointsCount
            XO = bis
            ' The scroll bar works in thousandths of the row count. With 2000 rows and rows 501 to
            ' 1000 visible, Value is 250 and LargeChange is 250.
            HScrollBar1.Value = (1000 * (von - 1)) / iPointsCount
            ' While the user drags the scroll bar, its thumb width is left as it is.
            If Not HScrollBarMoveOption Then HScrollBar1.LargeChange = (1000 * (bis + 1 - von)) / iPointsCount
        End If

        ' The percent scale always spans 0 to 100 in 5 steps of 20, whatever optimum_plotrange
        ' returned.
        If ScaleType = 1 Then ' 0 .. 100 % 
            YU = 0
            YO = 100
            YoptTicks = 5
        End If

        ' The left axis takes the user range; curves assigned to the right axis are mapped by
        ' YRATrafo from their own range.
        If ScaleType = 2 Then ' linear skaliert 
            YU = YLAU
            YO = YLAO
            YoptTicks = YAxisTicks
        End If
        ' Must come before the first XTrafo or YTrafo call, because both scale by these sizes.
        Xhelp = PictureBox1.Width - LRand - RRand     'Hilfsvariable
        yhelp = PictureBox1.Height - ORand - URand     'Hilfsvariable

        ' One point per drawn row, with index 0 for row von.
        ReDim SP(bis - von)
        ' Writing these boxes raises their TextChanged handlers when the text differs. Those
        ' handlers copy von and bis into X0Zoom and X1Zoom and set ZoomOption, so the shown range
        ' stays in place on later paints.
        TextBox1.Text = von
        TextBox2.Text = bis

        For j = 1 To iLinesCount
            For i = von To bis
                ' Types 0 and 1 share the YU to YO mapping; type 2 picks the left or right axis
                ' mapping from the parameter's YAxisStatus.
                If ScaleType < 2 Then
                    SP(i - von).X = XTrafo(i)       'ok
                    SP(i - von).Y = YTrafo(YP(j, i))
                End If

                If ScaleType = 2 Then
                    SP(i - von).X = XTrafo(i)       'ok
                    If YAxisStatus(PlotPtr(j)) = 0 Then
                        SP(i - von).Y = YLATrafo(YP(j, i))
                    Else
                        SP(i - von).Y = YRATrafo(YP(j, i))
                    End If
                End If

            Next i
            ' The colour index cycles through 1 to 10: curve 1 takes 2, curve 9 takes 10 and curve
            ' 10 takes 1. The legend uses the same formula, so the colours match.
            k = 1 + j Mod 10
            Stift.Color = Color.FromArgb(Linienfarbe(k))
            Gr.DrawLines(Stift, SP)
        Next j

        ' From here on, SP is reused as a two-point segment for the axes, ticks, grid lines and
        ' legend marks.
        ReDim SP(1)
        XAxisY = YU
        ' The axis sits at zero when the y range spans zero, otherwise along the bottom edge.
        If YU < 0 And YO > 0 Then XAxisY = 0 ' Zentrierung

        SP(0).X = XTrafo(XU)          'X-Achse ziechnen
        SP(0).Y = YTrafo(XAxisY)
        SP(1).X = XTrafo(XO)
        SP(1).Y = YTrafo(XAxisY)
        Gr.DrawLines(AxisStift, SP)

        'X-Achse:
        Dim Steps As Integer
        Dim XStepsize As Integer
        Dim xs As Single
        Dim ys As Single
        Dim ysa As Single
        Dim Beschriftung As String
        ' Steps is the number of intervals between visible rows; the tick loop visits each row
        ' from von to bis.
        Steps = bis - von           'Anzahl der Schritte

        XStepsize = 1

        ' Small ticks get sparser as more rows become visible. With 300 visible rows Steps is 299,
        ' so a small tick falls on every 10th row and a long, labelled tick on every 50th.
        If Steps > 50 And Steps <= 100 Then XStepsize = 5
        If Steps > 100 And Steps <= 500 Then XStepsize = 10
        If Steps > 500 And Steps <= 2000 Then XStepsize = 20
        If Steps > 2000 And Steps <= 5000 Then XStepsize = 100
        If Steps > 5000 And Steps <= 20000 Then XStepsize = 200
        If Steps > 20000 And Steps <= 50000 Then XStepsize = 1000
        If Steps > 50000 Then XStepsize = 10000

        ' On time axes the step is the number of rows per minute, hour or day. With 10 seconds per
        ' row and minutes chosen it is 6, so labels fall every 30 rows, which is every 5 minutes.
        If ScaleType = 2 Then
            If XAxisType = 2 Then XStepsize = 60 / AbTastIntervall
            If XAxisType = 3 Then XStepsize = 3600 / AbTastIntervall
            If XAxisType = 4 Then XStepsize = 86400 / AbTastIntervall
        End If

        ' An interval longer than the unit rounds the step to 0, for example 60 / 200 = 0.3; it is
        ' set to 1 so that Mod never divides by zero.
        If XStepsize = 0 Then XStepsize = 1
        For i = 0 To Steps
            ' Because XU and XO equal von and bis here, xs steps through whole row numbers.
            xs = XU + i * (XO - XU) / Steps   ': aktuelle Laufvariable; in User-Scale
            If CInt(xs) Mod XStepsize = 0 Then    'Zeichnen der Skalteilstriche
                SP(0).X = XTrafo(xs)
                SP(0).Y = YTrafo(XAxisY)
                SP(1).X = XTrafo(xs)
                SP(1).Y = YTrafo(XAxisY) + 5

                Gr.DrawLines(AxisStift, SP)              '->runde Ticks

                ' Every fifth small tick is drawn longer and labelled; with the vertical grid
                ' switched on, a full-height line replaces the long tick.
                If CInt(xs) Mod (5 * XStepsize) = 0 Then
                    SP(0).X = XTrafo(xs)    'intervall = 5 * Intervall
                    SP(0).Y = YTrafo(XAxisY)
                    SP(1).X = XTrafo(xs)
                    SP(1).Y = YTrafo(XAxisY) + 10
                    If CheckBoxVertikal.Checked Then 'Zeichnen der Vertikalen bei den Skaltielstrichen
                        SP(0).X = XTrafo(xs)
                        SP(0).Y = YTrafo(YU)
                        SP(1).X = XTrafo(xs)
                        SP(1).Y = YTrafo(YO)
                    End If
                    Gr.DrawLines(AxisStift, SP)
                    ' The label is the row number, or on a time axis the time in the chosen unit.
                    ' Row 120 at 0.5 seconds per row reads 60 on a seconds axis and 1 on a minutes
                    ' axis.
                    Beschriftung = xs
                    If ScaleType = 2 And XAxisType > 0 Then
                        If XAxisType = 1 Then Beschriftung = xs * AbTastIntervall
                        If XAxisType = 2 Then Beschriftung = xs * AbTastIntervall / 60
                        If XAxisType = 3 Then Beschriftung = xs * AbTastIntervall / 3600
                        If XAxisType = 4 Then Beschriftung = xs * AbTastIntervall / 86400
                    End If

                    Gr.DrawString(Beschriftung, fnt, Brushes.Black, XTrafo(xs) - 5, YTrafo(XAxisY) + 10)
                End If
            End If
        Next i

        ' The axis title sits below the labels, starting 40 pixels left of the middle of the axis.
        xs = XTrafo(((XO + XU) / 2)) - 40
        ys = YTrafo(XAxisY) + 25
        Beschriftung = All_Labels(2974, Language)
        If ScaleType = 2 And XAxisType > 0 Then
            If XAxisType = 1 Then Beschriftung = All_Labels(2970, Language)
            If XAxisType = 2 Then Beschriftung = All_Labels(2971, Language)
            If XAxisType = 3 Then Beschriftung = All_Labels(2972, Language)
            If XAxisType = 4 Then Beschriftung = All_Labels(2973, Language)
        End If
        Gr.DrawString(Beschriftung, fnt, Brushes.Black, xs, ys)

        ' XU is at least 1 after clamping, so the vertical axis sits at the left edge of the plot.
        YAxisX = XU
        If XU < 0 And XO > 0 Then YAxisX = 0 ' Trennung zentrieren
        SP(0).X = XTrafo(YAxisX)
        SP(0).Y = YTrafo(YU)
        SP(1).X = XTrafo(YAxisX)
        SP(1).Y = YTrafo(YO)
        Gr.DrawLines(AxisStift, SP)

        'Y-Achse linke
        For i = 0 To YoptTicks
            ' Tick values split YU to YO into YoptTicks equal parts.
            ys = YU + i * (YO - YU) / YoptTicks   ': aktuelle Laufvariable; in User-Scale
            ' Floating point error can give a tiny value instead of 0, such as 1E-8 on a range
            ' from -0.3 to 0.7; anything below a ten-thousandth of the range is shown as 0.
            If Math.Abs(ys) < 0.0001 * (YO - YU) Then ys = 0 'Korrektur Rundungsfehler
            SP(0).X = XTrafo(YAxisX)
            SP(0).Y = YTrafo(ys)
            SP(1).X = XTrafo(YAxisX) - 5
            SP(1).Y = YTrafo(ys)

            ' With the horizontal grid on, the short tick is replaced by a line across the whole
            ' plot width.
            If CheckBoxHorizontal.Checked Then
                SP(0).X = XTrafo(XU)
                SP(0).Y = YTrafo(ys)
                SP(1).X = XTrafo(XO)
                SP(1).Y = YTrafo(ys)
            End If
            Gr.DrawLines(AxisStift, SP)
            Gr.DrawString(ys, fnt, Brushes.Black, XTrafo(YAxisX) - 60, YTrafo(ys) - 5)
        Next i

        'Y-Achse rechte
        If ScaleType = 2 Then
            ' The right axis runs along the right edge, with ticks at the same heights as the left
            ' ones, but its labels count from YRAU to YRAO. With 0 to 100 on the left, 0 to 10 on
            ' the right and 5 intervals, the left label 40 sits beside the right label 4.
            YAxisX = XO
            SP(0).X = XTrafo(YAxisX)
            SP(0).Y = YTrafo(YU)
            SP(1).X = XTrafo(YAxisX)
            SP(1).Y = YTrafo(YO)
            Gr.DrawLines(AxisStift, SP)

            For i = 0 To YoptTicks
                ys = YU + i * (YO - YU) / YoptTicks   ': aktuelle Laufvariable; in User-Scale
                If Math.Abs(ys) < 0.0001 * (YO - YU) Then ys = 0 'Korrektur Rundungsfehler
                SP(0).X = XTrafo(YAxisX)
                SP(0).Y = YTrafo(ys)
                SP(1).X = XTrafo(YAxisX) + 5
                SP(1).Y = YTrafo(ys)
                Gr.DrawLines(AxisStift, SP)
                ysa = YRAU + i * (YRAO - YRAU) / YoptTicks
                Gr.DrawString(ysa, fnt, Brushes.Black, XTrafo(YAxisX) + 10, YTrafo(ys) - 5)
            Next i
        End If

        'Diagrammtitel
        Beschriftung = Parametername
        Beschriftung &= ", R = " & Sformat(RCoeff, 4)
        xs = XTrafo(XU)
        ys = 5
        ' The title starts 20 pixels left of the plot area and 5 pixels below the top.
        Gr.DrawString(DiagramTitle, Titlefnt, Brushes.Black, xs - 20, ys)
        Dim sb As SolidBrush

        ' The legend lists one entry per curve to the right of the plot, 20 pixels apart, in the
        ' order of YP. Under ScaleType 2 it moves 50 pixels further right to clear the right axis
        ' labels.
        For j = 1 To iLinesCount
            xs = XTrafo(XO) + 10
            If ScaleType = 2 Then xs += 50
            ys = ORand + (j - 1) * 20
            SP(0).X = xs
            SP(0).Y = ys
            SP(1).X = xs + 10
            SP(1).Y = ys

            k = 1 + j Mod 10
            Stift.Color = Color.FromArgb(Linienfarbe(k))
            Stift.Width = 2
            Gr.DrawLines(Stift, SP)                    'Linientrennlinie
            sb = New SolidBrush(Stift.Color)

            Beschriftung = iLineNames(j)
            ' Curves drawn against the right axis are marked with RA.
            If ScaleType = 2 And YAxisStatus(PlotPtr(j)) = 1 Then Beschriftung += "  RA"

            Gr.DrawString(Beschriftung, fnt, sb, xs + 20, ys - 10)
            sb.Dispose()
        Next j

        'oben rechts: info der Datenreihe
        If InfoOption Then
            ' Picks the row nearest the click: MouseX 12.4 gives row 12, and MouseX 12.6 gives row
            ' 13.
            iXNextU = Math.Floor(MouseX)      'Untergrenze auszuwerten
            iXNextO = iXNextU + 1             'Obergrenze auszuwerten
            DataSetNextIndex = iXNextU

            If Math.Abs(MouseX - iXNextO) < Math.Abs(MouseX - iXNextU) Then DataSetNextIndex = iXNextO

            If DataSetNextIndex > DataCount Then DataSetNextIndex = DataCount

            ' The start distance is huge, so the first curve is always taken before the others are
            ' compared.
            DataSetNextValue = 1E+30
            'suche dichtesten Punkt:
            For j = 1 To iLinesCount
                ' Compares each curve's value in that row with the click height. Under ScaleType 2
                ' MouseY is in pixels, so the value is mapped to pixels first; for types 0 and 1
                ' both are in data units.
                ys = YP(j, DataSetNextIndex)
                If ScaleType = 2 Then
                    If YAxisStatus(PlotPtr(j)) = 0 Then
                        ys = YLATrafo(ys)
                    Else
                        ys = YRATrafo(ys)
                    End If
                End If
                If Math.Abs(ys - MouseY) < DataSetNextValue Then
                    DataSetNextCurve = j
                    DataSetNextValue = Math.Abs(ys - MouseY)
                End If
            Next j
            ' This value of the chosen curve, rounded to 3 places, is what WertToolStripMenuItem
            ' copies into TextBox5.
            DataSetNextValue = Sformat(YP(DataSetNextCurve, DataSetNextIndex), 3)
            Dim point As System.Drawing.Point
            ' The menu opens at the click position, converted back to pixels; under ScaleType 2
            ' MouseY already is a pixel value.
            point.X = XTrafo(MouseX)
            point.Y = YTrafo(MouseY)
            If ScaleType = 2 Then point.Y = MouseY

            With ContextMenuStrip1
                .PointToScreen(point)
                .Show(Me.PictureBox1, point)
            End With

            ' The menu items show the curve name, its value and the row number of the chosen
            ' point.
            KurveToolStripMenuItem.Text = iLineNames(DataSetNextCurve)
            WertToolStripMenuItem.Text = All_Labels(2975, Language) & Sformat(YP(DataSetNextCurve, DataSetNextIndex), 3)
            SatzToolStripMenuItem.Text = All_Labels(2976, Language) & DataSetNextIndex
        End If


        ' Draws the drag rectangle from the start corner to the current cursor; the fifth point
        ' repeats the first to close the outline.
        If MouseMoveOption Then     'Zoomen
            X0 = XTrafo(X0Zoom)
            Y0 = YTrafo(Y0Zoom)
            X1 = XTrafo(X1ZoomMove)
            Y1 = YTrafo(Y1ZoomMove)
            ZoomDataPoints(0).X = X0
            ZoomDataPoints(0).Y = Y0
            ZoomDataPoints(1).X = X1
            ZoomDataPoints(1).Y = Y0
            ZoomDataPoints(2).X = X1
            ZoomDataPoints(2).Y = Y1
            ZoomDataPoints(3).X = X0
            ZoomDataPoints(3).Y = Y1
            ZoomDataPoints(4).X = X0
            ZoomDataPoints(4).Y = Y0
            Gr.DrawLines(Pens.Red, ZoomDataPoints)  'Zoombereichsbegrenzung
        End If
Aufraeumen:
        ' Reached both at the normal end and after any error.
        Stift.Dispose() : AxisStift.Dispose() : GridLinePen.Dispose()
        ' Clearing HScrollBarMoveOption lets the next paint that is not caused by scrolling set
        ' LargeChange again.
        MouseButton = 0
        HScrollBarMoveOption = False

        PaintCount += 1
    End Sub

    ''' <summary>
    ''' Maps a row number to a pixel x: XU lands on LRand and XO on LRand + Xhelp. With XU 1, XO
    ''' 101, Xhelp 500 and LRand 70, row 51 lands at 320. XU and XO must differ.
    ''' </summary>
    Private Function XTrafo(ByVal X As Single) As Single
        XTrafo = LRand + Xhelp * (X - XU) / (XO - XU)
    End Function

    ''' <summary>
    ''' Pixel y grows downward, so YU maps to the bottom edge ORand + yhelp and YO to the top edge
    ''' ORand. With ORand 60, yhelp 300, YU 0 and YO 50, a value of 10 lands at 300.
    ''' </summary>
    Private Function YTrafo(ByVal Y As Single) As Single
        YTrafo = ORand + yhelp - yhelp * (Y - YU) / (YO - YU)
    End Function

    ''' <summary>
    ''' Same mapping with the user range of the left axis; under ScaleType 2, YU and YO equal YLAU
    ''' and YLAO, so it matches YTrafo.
    ''' </summary>
    Private Function YLATrafo(ByVal Y As Single) As Single
        YLATrafo = ORand + yhelp - yhelp * (Y - YLAU) / (YLAO - YLAU)
    End Function

    ''' <summary>
    ''' Same mapping with the right axis range, so a right-axis curve fills the plot height from
    ''' YRAU to YRAO independently of the left axis.
    ''' </summary>
    Private Function YRATrafo(ByVal Y As Single) As Single
        YRATrafo = ORand + yhelp - yhelp * (Y - YRAU) / (YRAO - YRAU)
    End Function


    ''' <summary>
    ''' Inverse of XTrafo, using the range of the last paint: pixel 320 in the example above gives
    ''' row 51.
    ''' </summary>
    Private Function XReTrafo(ByVal XScale As Single) As Single
        XReTrafo = XU + (XScale - LRand) * (XO - XU) / Xhelp
    End Function

    ''' <summary>
    ''' Inverse of YTrafo: pixel 300 in the example above gives 10.
    ''' </summary>
    Private Function YReTrafo(ByVal YScale As Single) As Single
        YReTrafo = YU - (YScale - ORand - yhelp) * (YO - YU) / yhelp
    End Function

    'Liefert von xu nach unten abgerundeten Wert, obere Gernze analog
    'alle Werte sind Rohdaten!
    Public Sub optimum_plotrange(ByVal xu As Single, ByVal xo As Single, ByRef xuopt As Single, ByRef xoopt As Single, ByRef optticks As Integer)
        ' xu and xo are passed by value, so widening them below leaves the caller's values alone;
        ' only xuopt, xoopt and optticks are returned.
        Dim dx, max As Double
        Dim h As Single
        Dim i As Integer
        ' When xu equals xo there is no span (Log10(0)), so the range is widened on both sides by half
        ' the value, or by 0.5 around 0, and the curve runs through the middle.
        If xo = xu Then h = Math.Max(Math.Abs(xu), 1) / 2 : xu -= h : xo += h
        h = xo - xu
        ' Picks a tick step from the decade of the span. With xu 3 and xo 47 the span is 44 and dx
        ' is 10, giving 0 to 50 with 5 ticks. With 12 to 18 dx is 1, giving 12 to 19 with 7 ticks.
        i = Math.Floor(Math.Log10(h))
        max = 10 ^ i
        dx = max
        If max > 0.5 * h Then dx = max / 2
        If max > 0.7 * h Then dx = max / 5
        ' The lower bound rounds down to a multiple of dx, and the upper bound to the next
        ' multiple strictly above xo, so 50 with dx 10 gives 60. From -7 to -2, dx is 1, giving -7
        ' to -1 with 6 ticks.
        xuopt = Math.Floor(xu / dx) * dx
        xoopt = Math.Floor(xo / dx + 1) * dx
        ' The lower bound already comes out as 0 for a zero xu; for a zero xo, this keeps the top
        ' at 0 instead of one step above.
        If xu = 0 Then xuopt = 0
        If xo = 0 Then xoopt = 0

        ' Keeps the data inside the range, whatever the rounding did.
        If xuopt > xu Then xuopt = xu
        If xoopt < xo Then xoopt = xo

        ' Number of dx steps between the bounds.
        optticks = Math.Truncate((xoopt - xuopt) / dx)
    End Sub

    ''' <summary>
    ''' Order matters here. LoadFile builds AData and ADataSimu before DynaSimCalc runs the net over
    ''' every row, and AusgabeStatus, YAxisStatus and IndependentInput must exist before SetPlotData
    ''' draws. Throughout the form, item i - 1 of CheckedListBox1 and ListBox1 stands for parameter
    ''' i.
    ''' </summary>
    Public Sub New(ByVal filename As String)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Counts open forms of this kind; the Disposed handler takes the count back down.
        DSFormCounter += 1
        ' Add any initialization after the InitializeComponent() call.
        SetLabels()

        PatFile = filename
        LoadFile()
        DynaSimCalc(1, DataCount)

        Dim i, j As Integer
        Dim Netz As NNToolNet = model1.Netz1  'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen

        ReDim AusgabeStatus(Netz.NNParamsges)
        For i = 1 To Netz.NNParamsges
            CheckedListBox1.Items.Add(Netz.ParameterNames(i))
            AusgabeStatus(i) = 0
            ' A parameter is checked by default when NNClnum is 0, delayptr is 0, iotyp is not K
            ' and NNMax lies above -1E+30. SetPlotData uses the same test without the delay
            ' condition.
            If Netz.NNClnum(i) = 0 And Netz.delayptr(i) = 0 And Netz.iotyp(i) <> "K" And Netz.NNMax(i) > -1E+30 Then CheckedListBox1.SetItemChecked(i - 1, True)
        Next i

        IndependentInputCount = 0
        ReDim IndependentInput(Netz.NNParamsges)
        For i = 1 To Netz.NNParamsges
            If Netz.IsIndependentInput(i) Then
                IndependentInputCount += 1
                ' Filled from position 1, so ComboBox1 index i - 1 matches IndependentInput(i).
                IndependentInput(IndependentInputCount) = i
                ComboBox1.Items.Add(Netz.ParameterNames(i))
            End If
        Next i
        ' Needs at least one independent input; model1.DynaSim opens no window for a net without one.
        ComboBox1.SelectedIndex = 0

        ' All entries start at 0, so every curve begins on the left axis and every name goes into
        ' ListBox1, the left axis list.
        ReDim YAxisStatus(Netz.NNParamsges)
        For i = 1 To Netz.NNParamsges
            ListBox1.Items.Add(Netz.ParameterNames(i))
        Next i

        ' Zero pairs mean no user range yet; RadioButton5 and AusgabeSpecific fill them from the
        ' current plot range.
        YLAU = 0
        YLAO = 0
        YRAU = 0
        YRAO = 0
        YAxisTicks = 0

        ' The item order has to match the XAxisType values that the drawing code tests.
        ComboBox2.Items.Add(All_Labels(2688, Language)) ' No
        ComboBox2.Items.Add(All_Labels(2970, Language)) ' Second
        ComboBox2.Items.Add(All_Labels(2971, Language)) ' Minute
        ComboBox2.Items.Add(All_Labels(2972, Language)) ' Hour
        ComboBox2.Items.Add(All_Labels(2973, Language)) ' Day

        ' The simulation range starts as all rows, and the value box starts with NNMittel of the
        ' first independent input, the one selected in ComboBox1.
        TextBox3.Text = "1"
        TextBox4.Text = DataCount
        j = IndependentInput(1)
        TextBox5.Text = Netz.NNMittel(j)
        Netz = Nothing

        SetPlotData()
        CheckAutoReg()
    End Sub

    Private Sub DynaSimForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        DSFormCounter -= 1
        RemoveHandler Disposed, AddressOf DynaSimForm_Disposed ' Mono raises Disposed twice for a closed MDI child
    End Sub

    ''' <summary>
    ''' Reads which parameters are checked, builds YP, iLineNames and PlotPtr in parameter order,
    ''' and repaints at once. Under ScaleType 1 each value becomes a percent of its NNMin to NNMax
    ''' span; otherwise values are copied as they are.
    ''' </summary>
    Public Sub SetPlotData()
        Dim i, j, k As Integer
        Dim m As String
        Dim Netz As NNToolNet = model1.Netz1     'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen

        'Lesen der Status der Parameter
        iPointsCount = DataCount

        For j = 1 To Netz.NNParamsges
            AusgabeStatus(j) = 0
            ' Compares each parameter against every checked index, so a checked item counts only
            ' when it also passes the plot test.
            For i = 0 To CheckedListBox1.CheckedIndices.Count - 1
                If CheckedListBox1.CheckedIndices(i) = j - 1 Then
                    If Netz.NNClnum(j) = 0 And Netz.iotyp(j) <> "K" And Netz.NNMax(j) > -1E+30 Then AusgabeStatus(j) = 1
                End If
            Next
        Next j

        For j = 1 To Netz.NNParamsges
            ' Items that failed the test are unchecked, so the list shows exactly what is drawn.
            If AusgabeStatus(j) = 0 Then CheckedListBox1.SetItemChecked(j - 1, False)
        Next j

        Netz = Nothing
        Netz = model1.Netz1     'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen

        iLinesCount = 0
        For j = 1 To Netz.NNParamsges
            If AusgabeStatus(j) = 1 Then iLinesCount += 1
        Next j

        ' With nothing drawable checked, a message appears and the default selection from the
        ' constructor is restored.
        If iLinesCount = 0 Then
            MsgBox(All_Labels(2977, Language))

            For j = 1 To Netz.NNParamsges
                AusgabeStatus(j) = 0
                If Netz.NNClnum(j) = 0 And Netz.delayptr(j) = 0 And Netz.iotyp(j) <> "K" And Netz.NNMax(j) > -1E+30 Then
                    AusgabeStatus(j) = 1
                    iLinesCount += 1
                    CheckedListBox1.SetItemChecked(j - 1, True)
                End If
            Next j
        End If

        ' YP is rebuilt from scratch for the new curve count, and earlier contents are discarded.
        ReDim YP(iLinesCount, iPointsCount)
        ReDim iLineNames(iLinesCount)
        ReDim PlotPtr(iLinesCount)
        k = 0

        For j = 1 To Netz.NNParamsges
            If AusgabeStatus(j) = 1 Then
                k += 1
                iLineNames(k) = Netz.ParameterNames(j)
                PlotPtr(k) = j
                If ScaleType = 0 Or ScaleType = 2 Then
                    For i = 1 To DataCount
                        m = ADataSimu(i, j)
                        ' Cells that are not numeric are drawn as 0.
                        If IsNumeric(m) Then
                            YP(k, i) = m
                        Else
                            YP(k, i) = 0
                        End If
                    Next i
                End If
                If ScaleType = 1 Then
                    For i = 1 To DataCount
                        m = ADataSimu(i, j)
                        If IsNumeric(m) Then
                            ' With NNMin 10 and NNMax 30, a value of 25 becomes 100 * 15 / 20 =
                            ' 75.
                            YP(k, i) = 100 * ((CSng(m) - Netz.NNMin(j)) / (Netz.NNMax(j) - Netz.NNMin(j)))
                        Else
                            YP(k, i) = 0
                        End If
                    Next i
                End If
            End If
        Next j
        Netz = Nothing

        PictureBox1.Refresh()  'refresh wird sofort ausgeführt,invalidate wartet auf timer event
    End Sub

    ''' <summary>
    ''' Reads the file in two passes, first counting lines and then parsing. It then remaps delayed
    ''' columns, fills gaps with NNMin and finally copies AData into ADataSimu. Read errors and
    ''' later errors are caught separately, each with a message.
    ''' </summary>
    Public Sub LoadFile()
        Dim datei As New System.IO.StreamReader(PatFile)
        Dim A() As String
        Dim dm, i, j, k As Integer
        Dim Zelle As String
        Dim ci As System.Globalization.CultureInfo

        Try
            ' DetermineDecSep decides the culture for parsing: a comma selects the German number
            ' format, and anything else selects the invariant one.
            If DetermineDecSep(PatFile) = "," Then
                ci = System.Globalization.CultureInfo.GetCultureInfo("de-DE")
            Else
                ci = System.Globalization.CultureInfo.InvariantCulture
            End If
            'zählen der Zeilenzahl:
            DataCount = 0
            ' Counts every line including the header, so DataCount ends as the number of data
            ' rows; a file holding only a header gives 0.
            Do
                datei.ReadLine()
                DataCount += 1
            Loop Until datei.EndOfStream
            datei.Close()
            DataCount -= 1
            Dim Netz As NNToolNet = model1.Netz1     'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen
            ' Columns follow the file layout, with spaltenzahl fields per line; a line with fewer
            ' fields raises an error that the Catch below reports.
            ReDim AData(DataCount, Netz.spaltenzahl)
            datei = New System.IO.StreamReader(PatFile)

            'überlese 1. Zeile: Spaltenbezeichnung
            datei.ReadLine()
            For i = 1 To DataCount
                A = Split(datei.ReadLine, ";")
                For j = 1 To Netz.spaltenzahl
                    Zelle = A(j - 1)
                    If IsNumeric(Zelle) Then
                        ' Numbers are parsed with the file's culture and stored again through
                        ' ToString, which uses the current culture, so later IsNumeric and CSng
                        ' calls read them back.
                        AData(i, j) = Double.Parse(Zelle, ci).ToString
                    Else
                        AData(i, j) = Zelle
                    End If
                Next j
            Next i
            datei.Close()
            Netz = Nothing

        Catch
            datei.Close()
            MsgBox(All_Labels(2978, Language))
        End Try

        Try
            ' Runs before the gap check, because it changes AData to one column per parameter when
            ' delays exist.
            SetDelays()             'set Delay Offset
            'check Data 
            Dim Netz As NNToolNet = model1.Netz1     'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen
            dm = 0
            For j = 1 To Netz.NNParamsges
                If Netz.NNClnum(j) = 0 And Netz.iotyp(j) <> "K" And Netz.NNMax(j) > -1E+30 Then
                    For i = 1 To DataCount
                        ' Empty cells of plottable parameters are filled with the parameter's
                        ' NNMin and counted for the message.
                        If AData(i, j) = "" Then
                            dm += 1
                            AData(i, j) = Netz.NNMin(j)
                        End If
                    Next i
                End If
            Next j
            If dm > 0 Then
                MsgBox(All_Labels(2979, Language) & dm & All_Labels(2980, Language))
            End If

            ' Array.Copy treats both two-dimensional arrays as flat row-major sequences, so k is
            ' the full element count of ADataSimu, including row 0 and column 0.
            k = (DataCount + 1) * (Netz.NNParamsges + 1)
            ReDim ADataSimu(DataCount, Netz.NNParamsges)
            Array.Copy(AData, ADataSimu, k)
            Netz = Nothing

        Catch
            MsgBox(All_Labels(2978, Language))
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds AData with one column per network parameter. Parameter j at row i takes file column
    ''' spaltenptr(j) at row i + delayptr(j); for example delay -2 reads row 3 when i is 5. Targets
    ''' before row 1 fall back to row 1, targets past the last row to the last row.
    ''' </summary>
    Public Sub SetDelays()
        Dim r As String
        Dim i, j, k, DM As Integer
        Dim ADataTemp(,) As String

        Dim Netz As NNToolNet = model1.Netz1     'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen

        ' Only decides whether any parameter has a delay; the sum itself is not used further.
        DM = 0
        For i = 1 To Netz.NNParamsges
            DM += Math.Abs(Netz.delayptr(i))
        Next
        ' Without any delay there is no remapping, and AData keeps the file's column layout.
        If DM = 0 Then Exit Sub

        ' Keeps the file layout, so the new AData can read from shifted rows of it.
        ReDim ADataTemp(DataCount, Netz.spaltenzahl)
        For i = 1 To DataCount
            For j = 1 To Netz.spaltenzahl
                ADataTemp(i, j) = AData(i, j)
            Next j
        Next i

        ReDim AData(DataCount, Netz.NNParamsges)

        For i = 1 To DataCount
            For j = 1 To Netz.NNParamsges
                k = i + Netz.delayptr(j)
                If k > DataCount Then k = DataCount
                If k < 1 Then
                    r = ADataTemp(1, Netz.spaltenptr(j))
                Else
                    r = ADataTemp(k, Netz.spaltenptr(j))
                End If
                AData(i, j) = r
            Next j
        Next i

        ReDim ADataTemp(1, 1)   'clear space

        Netz = Nothing
    End Sub

    Private Sub DynaSimForm_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load

    End Sub

    ''' <summary>
    ''' Closes the info menu so it does not reopen at a stale spot, and repaints so that Xhelp and
    ''' yhelp follow the new size.
    ''' </summary>
    Private Sub DynaSimForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ContextMenuStrip1.Close()
        InfoOption = 0
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' A right press starts a zoom drag; the start corner is converted to data units with the
    ''' ranges of the last paint.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            ContextMenuStrip1.Close()
            InfoOption = 0
            Dim MouseX, MouseY As Single
            MouseX = e.X
            MouseY = e.Y
            X0Zoom = XReTrafo(MouseX)
            Y0Zoom = YReTrafo(MouseY)
            X0ZoomMove = X0Zoom
            ' The moving corner begins at the previous end until the first mouse move replaces it.
            X1ZoomMove = X1Zoom
        End If
    End Sub

    ''' <summary>
    ''' A left click stores the point for the info menu, a middle click resets the view, and a right
    ''' release ends a zoom. After a right drag from row 40 to row 15, the next paint shows rows 15
    ''' to 40, because the paint code orders the two values.
    ''' </summary>
    Private Sub picturebox1_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Dim PixelX, PixelY As Single
        If e.Button = Windows.Forms.MouseButtons.Left Then
            PixelX = e.X
            PixelY = e.Y
            MouseX = XReTrafo(PixelX)
            MouseY = YReTrafo(PixelY)
            ' Under ScaleType 2, MouseY stays in pixels, because the nearest point search compares
            ' it with pixel heights.
            If ScaleType = 2 Then MouseY = PixelY
            MouseButton = 1
            InfoOption = 1
            MouseLeftClickCount += 1
        End If

        If e.Button = Windows.Forms.MouseButtons.Middle Then
            GrafikReset()
        End If

        If e.Button = Windows.Forms.MouseButtons.Right Then
            PixelX = e.X
            PixelY = e.Y
            X1Zoom = XReTrafo(PixelX)
            Y1Zoom = YReTrafo(PixelY)
            X1ZoomMove = X1Zoom
            Y1ZoomMove = Y1Zoom
            MouseButton = 3
            ZoomOption = True
            ' Ending the drag lets the next paint recompute its ranges from X0Zoom and X1Zoom.
            MouseMoveOption = False
        End If
        PictureBox1.Refresh()
    End Sub

    Private Sub PictureBox1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        'Zoom: 
        Dim MouseX, MouseY As Single
        ' Cancels the zoom when the visible x span has shrunk to almost nothing: below a
        ' ten-thousandth of the larger bound, or below 1E-6 when both bounds are near zero. XU 100
        ' and XO 100.005 give 5E-5 and reset the view.
        Dim xmax As Single
        xmax = Math.Abs(XO)
        If Math.Abs(XU) > xmax Then xmax = Math.Abs(XU)
        If xmax > 0.000001 Then
            If Math.Abs(XO - XU) / xmax < 0.0001 Then
                ZoomOption = False
                PictureBox1.Refresh()
                Exit Sub
            End If
        ElseIf Math.Abs(XO - XU) < 0.000001 Then
            ZoomOption = False
            PictureBox1.Refresh()
            Exit Sub
        End If
        ' Only a held right button moves the zoom corner, but every move repaints anyway.
        If e.Button = Windows.Forms.MouseButtons.Right Then
            MouseX = e.X
            MouseY = e.Y
            X1ZoomMove = XReTrafo(MouseX)
            Y1ZoomMove = YReTrafo(MouseY)
            MouseMoveOption = True            'Move
        End If
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Clears the info, zoom and drag state, so the next paint shows every row again.
    ''' </summary>
    Private Sub GrafikReset()
        InfoOption = False
        ZoomOption = False
        MouseMoveOption = False
        MouseLeftClickCount = 0
        PictureBox1.Refresh()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        GrafikReset()
    End Sub

    Private Sub HScrollBar1_Scroll(sender As System.Object, e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        ' Reverse of the mapping in the paint handler. Value 250 with 2000 rows gives row 501, and
        ' the end adds the window width LargeChange * rows / 1000 to the new start.
        X0Zoom = (HScrollBar1.Value * iPointsCount) / 1000 + 1 ' von
        X1Zoom = (HScrollBar1.LargeChange * iPointsCount) / 1000 + X0Zoom - 1 ' bis

        ' Makes the next paint keep LargeChange while it sets Value from the new range.
        HScrollBarMoveOption = True
        ContextMenuStrip1.Close()
        InfoOption = 0
        PictureBox1.Refresh()
    End Sub
    ''' <summary>
    ''' Grid options are read only while painting, so a repaint applies them.
    ''' </summary>
    Private Sub CheckBoxHorizontal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxHorizontal.CheckedChanged
        PictureBox1.Refresh()
    End Sub

    Private Sub CheckBoxVertikal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxVertikal.CheckedChanged
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Text that is not a number, or is below 1, falls back to row 1. Nothing repaints here; the
    ''' range is applied on the next paint.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        X0Zoom = 1
        If IsNumeric(TextBox1.Text) Then X0Zoom = TextBox1.Text
        If X0Zoom < 1 Then X0Zoom = 1
        ZoomOption = True
    End Sub

    ''' <summary>
    ''' Text that is not a number, or lies beyond the last row, falls back to the last row; as
    ''' above, the next paint applies it.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        X1Zoom = iPointsCount
        If IsNumeric(TextBox2.Text) Then X1Zoom = TextBox2.Text
        If X1Zoom > iPointsCount Then X1Zoom = iPointsCount
        ZoomOption = True
    End Sub

    ''' <summary>
    ''' Demo versions stop here with a message; otherwise the chart is drawn into Bm and put on the
    ''' clipboard.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If

        GenerateBitmap()
        Clipboard.SetDataObject(Bm)
    End Sub

    ''' <summary>
    ''' Draws the same chart as the paint handler onto a fixed 1000 by 500 bitmap, without the info
    ''' menu or zoom rectangle. It also writes the shared range and size fields, the range text
    ''' boxes and the scroll bar, so until PictureBox1 paints again, XReTrafo and YReTrafo work with
    ''' the bitmap's geometry.
    ''' </summary>
    Public Function GenerateBitmap() As Bitmap
        Dim wi, hi As Integer
        Dim i, j, k As Integer
        Dim Stift, AxisStift, GridLinePen As Pen
        Dim sb As SolidBrush
        Dim LP() As PointF
        Dim ZoomDataPoints(4) As PointF                 'gezoomtes Bild Bildrand
        Dim xs, ys, ysa As Single
        Dim Beschriftung As String
        ' This local hides the Gr2 field of the form.
        Dim Gr2 As Graphics

        wi = 1000
        hi = 500
        Bm = New Bitmap(wi, hi)
        Gr2 = Graphics.FromImage(Bm)

        Stift = New Pen(Color.FromArgb(Linienfarbe(1)), 1.3)
        AxisStift = New Pen(Color.FromArgb(AxisFarbe), 1.5)
        GridLinePen = New Pen(Color.DarkGreen, 1)

        Gr2.Clear(Color.FromArgb(ChartBackFarbe))  '-> alle Grafiken löschen

        'bestimme X-Min, X-Max, Y-Min, Y-Max
        If Not MouseMoveOption Then
            XU = 1
            XO = iPointsCount
            YU = YP(1, 1)
            YO = YP(1, 1)
            For j = 1 To iLinesCount
                For i = 1 To iPointsCount
                    If YP(j, i) < YU Then YU = YP(j, i)
                    If YP(j, i) > YO Then YO = YP(j, i)
                Next i
            Next j

            If ZoomOption Then
                XU = X0Zoom
                If X1Zoom < XU Then XU = X1Zoom
                XO = X1Zoom
                If X0Zoom > XO Then XO = X0Zoom
            End If

            optimum_plotrange(YU, YO, YUopt, YOopt, YoptTicks)
            YU = YUopt
            YO = YOopt

            von = Math.Floor(XU)     'Kurvendiskussion von bis
            If von < 1 Then von = 1
            XU = von

            bis = Math.Ceiling(XO)
            If bis > iPointsCount Then bis = iPointsCount
            XO = bis
            HScrollBar1.Value = (1000 * (von - 1)) / iPointsCount
            If Not HScrollBarMoveOption Then HScrollBar1.LargeChange = (1000 * (bis + 1 - von)) / iPointsCount
        End If

        If ScaleType = 1 Then ' 0 .. 100 % 
            YU = 0
            YO = 100
            YoptTicks = 5
        End If

        If ScaleType = 2 Then ' linear skaliert 
            YU = YLAU
            YO = YLAO
            YoptTicks = YAxisTicks
        End If
        ' The plot area follows the bitmap size, not the window.
        Xhelp = wi - LRand - RRand     'Hilfsvariable
        yhelp = hi - ORand - URand     'Hilfsvariable

        ReDim LP(bis - von)
        TextBox1.Text = von
        TextBox2.Text = bis

        For j = 1 To iLinesCount
            For i = von To bis
                If ScaleType < 2 Then
                    LP(i - von).X = XTrafo(i)       'ok
                    LP(i - von).Y = YTrafo(YP(j, i))
                End If

                If ScaleType = 2 Then
                    LP(i - von).X = XTrafo(i)       'ok
                    If YAxisStatus(PlotPtr(j)) = 0 Then
                        LP(i - von).Y = YLATrafo(YP(j, i))
                    Else
                        LP(i - von).Y = YRATrafo(YP(j, i))
                    End If
                End If

            Next i
            k = 1 + j Mod 10
            Stift.Color = Color.FromArgb(Linienfarbe(k))
            Gr2.DrawLines(Stift, LP)
        Next j

        ReDim LP(1)
        XAxisY = YU
        If YU < 0 And YO > 0 Then XAxisY = 0 ' Zentrierung

        LP(0).X = XTrafo(XU)          'X-Achse ziechnen
        LP(0).Y = YTrafo(XAxisY)
        LP(1).X = XTrafo(XO)
        LP(1).Y = YTrafo(XAxisY)
        Gr2.DrawLines(AxisStift, LP)

        'X-Achse:
        Dim Steps As Integer
        Dim XStepsize As Integer
        Steps = bis - von           'Anzahl der Schritte

        XStepsize = 1

        If Steps > 50 And Steps <= 100 Then XStepsize = 5
        If Steps > 100 And Steps <= 500 Then XStepsize = 10
        If Steps > 500 And Steps <= 2000 Then XStepsize = 20
        If Steps > 2000 And Steps <= 5000 Then XStepsize = 100
        If Steps > 5000 And Steps <= 20000 Then XStepsize = 200
        If Steps > 20000 And Steps <= 50000 Then XStepsize = 1000
        If Steps > 50000 Then XStepsize = 10000

        If ScaleType = 2 Then
            If XAxisType = 2 Then XStepsize = 60 / AbTastIntervall
            If XAxisType = 3 Then XStepsize = 3600 / AbTastIntervall
            If XAxisType = 4 Then XStepsize = 86400 / AbTastIntervall
        End If


        If XStepsize = 0 Then XStepsize = 1
        For i = 0 To Steps
            xs = XU + i * (XO - XU) / Steps   ': aktuelle Laufvariable; in User-Scale
            If CInt(xs) Mod XStepsize = 0 Then    'Zeichnen der Skalteilstriche
                LP(0).X = XTrafo(xs)
                LP(0).Y = YTrafo(XAxisY)
                LP(1).X = XTrafo(xs)
                LP(1).Y = YTrafo(XAxisY) + 5

                Gr2.DrawLines(AxisStift, LP)              '->runde Ticks

                If CInt(xs) Mod (5 * XStepsize) = 0 Then
                    LP(0).X = XTrafo(xs)    'intervall = 5 * Intervall
                    LP(0).Y = YTrafo(XAxisY)
                    LP(1).X = XTrafo(xs)
                    LP(1).Y = YTrafo(XAxisY) + 10
                    If CheckBoxVertikal.Checked Then 'Zeichnen der Vertikalen bei den Skaltielstrichen
                        LP(0).X = XTrafo(xs)
                        LP(0).Y = YTrafo(YU)
                        LP(1).X = XTrafo(xs)
                        LP(1).Y = YTrafo(YO)
                    End If
                    Gr2.DrawLines(AxisStift, LP)
                    Beschriftung = xs
                    If ScaleType = 2 And XAxisType > 0 Then
                        If XAxisType = 1 Then Beschriftung = xs * AbTastIntervall
                        If XAxisType = 2 Then Beschriftung = xs * AbTastIntervall / 60
                        If XAxisType = 3 Then Beschriftung = xs * AbTastIntervall / 3600
                        If XAxisType = 4 Then Beschriftung = xs * AbTastIntervall / 86400
                    End If
                    Gr2.DrawString(Beschriftung, fnt, Brushes.Black, XTrafo(xs) - 5, YTrafo(XAxisY) + 10)
                End If
            End If
        Next i

        xs = XTrafo(((XO + XU) / 2)) - 40
        ys = YTrafo(XAxisY) + 25
        Beschriftung = All_Labels(2974, Language)
        If ScaleType = 2 And XAxisType > 0 Then
            If XAxisType = 1 Then Beschriftung = All_Labels(2970, Language)
            If XAxisType = 2 Then Beschriftung = All_Labels(2971, Language)
            If XAxisType = 3 Then Beschriftung = All_Labels(2972, Language)
            If XAxisType = 4 Then Beschriftung = All_Labels(2973, Language)
        End If
        Gr2.DrawString(Beschriftung, fnt, Brushes.Black, xs, ys)

        YAxisX = XU
        If XU < 0 And XO > 0 Then YAxisX = 0 ' Trennung zentrieren
        LP(0).X = XTrafo(YAxisX)
        LP(0).Y = YTrafo(YU)
        LP(1).X = XTrafo(YAxisX)
        LP(1).Y = YTrafo(YO)
        Gr2.DrawLines(AxisStift, LP)

        'Y-Achse linke
        For i = 0 To YoptTicks
            ys = YU + i * (YO - YU) / YoptTicks   ': aktuelle Laufvariable; in User-Scale
            If Math.Abs(ys) < 0.0001 * (YO - YU) Then ys = 0 'Korrektur Rundungsfehler
            LP(0).X = XTrafo(YAxisX)
            LP(0).Y = YTrafo(ys)
            LP(1).X = XTrafo(YAxisX) - 5
            LP(1).Y = YTrafo(ys)

            If CheckBoxHorizontal.Checked Then
                LP(0).X = XTrafo(XU)
                LP(0).Y = YTrafo(ys)
                LP(1).X = XTrafo(XO)
                LP(1).Y = YTrafo(ys)
            End If
            Gr2.DrawLines(AxisStift, LP)
            Gr2.DrawString(ys, fnt, Brushes.Black, XTrafo(YAxisX) - 60, YTrafo(ys) - 5)
        Next i

        'Y-Achse rechte
        If ScaleType = 2 Then
            YAxisX = XO
            LP(0).X = XTrafo(YAxisX)
            LP(0).Y = YTrafo(YU)
            LP(1).X = XTrafo(YAxisX)
            LP(1).Y = YTrafo(YO)
            Gr2.DrawLines(AxisStift, LP)

            For i = 0 To YoptTicks
                ys = YU + i * (YO - YU) / YoptTicks   ': aktuelle Laufvariable; in User-Scale
                If Math.Abs(ys) < 0.0001 * (YO - YU) Then ys = 0 'Korrektur Rundungsfehler
                LP(0).X = XTrafo(YAxisX)
                LP(0).Y = YTrafo(ys)
                LP(1).X = XTrafo(YAxisX) + 5
                LP(1).Y = YTrafo(ys)
                Gr2.DrawLines(AxisStift, LP)
                ysa = YRAU + i * (YRAO - YRAU) / YoptTicks
                Gr2.DrawString(ysa, fnt, Brushes.Black, XTrafo(YAxisX) + 10, YTrafo(ys) - 5)
            Next i
        End If

        'Diagrammtitel
        Beschriftung = Parametername
        Beschriftung &= ", R = " & Sformat(RCoeff, 4)
        xs = XTrafo(XU)
        ys = 5
        Gr2.DrawString(DiagramTitle, Titlefnt, Brushes.Black, xs - 20, ys)

        For j = 1 To iLinesCount
            xs = XTrafo(XO) + 10
            If ScaleType = 2 Then xs += 50
            ys = ORand + (j - 1) * 20
            LP(0).X = xs
            LP(0).Y = ys
            LP(1).X = xs + 10
            LP(1).Y = ys

            k = 1 + j Mod 10
            Stift.Color = Color.FromArgb(Linienfarbe(k))
            Stift.Width = 2
            Gr2.DrawLines(Stift, LP)                    'Linientrennlinie
            sb = New SolidBrush(Stift.Color)

            Beschriftung = iLineNames(j)
            If ScaleType = 2 And YAxisStatus(PlotPtr(j)) = 1 Then Beschriftung += "  RA"

            Gr2.DrawString(Beschriftung, fnt, sb, xs + 20, ys - 10)
        Next j
        ' The bitmap also stays in Bm, which Button1 copies to the clipboard.
        Return Bm
    End Function

    ''' <summary>
    ''' Rereads the checked list and redraws.
    ''' </summary>
    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        SetPlotData()
    End Sub

    ''' <summary>
    ''' Runs the net once per row from Anfang to Ende. Inputs are gathered from the ADataSimu
    ''' columns given by InputParentIndex, and outputs are written back to the columns given by
    ''' OutputParentIndex. Rows are independent: an output of one row is never fed to another.
    ''' </summary>
    Private Sub DynaSimCalc(ByVal Anfang As Integer, ByVal Ende As Integer)
        Dim i, j, k As Integer
        Dim InputData(), OutputData() As String

        Dim Netz As NNToolNet = model1.Netz1     'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen

        ReDim InputData(Netz.InputCount)
        ReDim OutputData(Netz.OutputCount)

        For j = Anfang To Ende
            For i = 1 To Netz.InputCount
                k = Netz.InputParentIndex(i)
                InputData(i) = ADataSimu(j, k)
            Next i

            Netz.NNFunction(InputData, OutputData)

            For i = 1 To Netz.OutputCount
                k = Netz.OutputParentIndex(i)
                ADataSimu(j, k) = OutputData(i)
            Next i
        Next j

        Netz = Nothing
    End Sub

    ''' <summary>
    ''' Works like DynaSimCalc, but after each row every output is copied into each input that reads
    ''' the same file column, at row j - delay, so later rows are computed from predicted values. An
    ''' input with delay -1 on an output's column receives row j's output in row j + 1.
    ''' </summary>
    Private Sub DynaSimCalcAutoReg(ByVal Anfang As Integer, ByVal Ende As Integer) ' mit Speicherung in nächste Zeile 
        Dim i, j, k, l, m As Integer
        Dim InputData(), OutputData() As String
        Dim TotalDelay, inputptr, outputptr, delay As Integer
        Dim Netz As NNToolNet = model1.Netz1     'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen

        TotalDelay = 0
        For j = 1 To Netz.NNParamsges
            If Math.Abs(Netz.delayptr(j)) > TotalDelay Then TotalDelay = Math.Abs(Netz.delayptr(j))
        Next
        ' The range is narrowed by the largest absolute delay so that j - delay stays between 1
        ' and DataCount; with 100 rows and delays up to 2, the rows run from 3 to 98.
        If Anfang < TotalDelay + 1 Then Anfang = TotalDelay + 1
        If Ende > DataCount - TotalDelay Then Ende = DataCount - TotalDelay

        ReDim InputData(Netz.InputCount)
        ReDim OutputData(Netz.OutputCount)

        For j = Anfang To Ende
            For i = 1 To Netz.InputCount
                k = Netz.InputParentIndex(i)
                InputData(i) = ADataSimu(j, k)
            Next i

            Netz.NNFunction(InputData, OutputData)

            For i = 1 To Netz.OutputCount
                k = Netz.OutputParentIndex(i)
                ADataSimu(j, k) = OutputData(i)
            Next i
            For l = 1 To Netz.OutputCount
                k = Netz.OutputParentIndex(l)
                outputptr = Netz.spaltenptr(k)
                For inputptr = 1 To Netz.InputCount
                    m = Netz.InputParentIndex(inputptr)
                    If Netz.spaltenptr(m) = outputptr Then
                        delay = Netz.delayptr(m)
                        ADataSimu(j - delay, m) = ADataSimu(j, k)
                    End If
                Next
            Next
        Next j

        Netz = Nothing
    End Sub

    Private Sub Splitter1_SplitterMoved(ByVal sender As Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved
        PictureBox1.Refresh()
        ' Keeps the panel scrolled to its top after the splitter moves.
        Panel1.VerticalScroll.Value = 0
    End Sub

    ''' <summary>
    ''' AutoReg is set when any output reads the same file column (spaltenptr) as any input. In that
    ''' case a message appears; otherwise Button4, which starts the autoregressive run, is hidden.
    ''' </summary>
    Private Sub CheckAutoReg()
        Dim j, k, m, inputptr, outputptr As Integer
        Dim Netz As NNToolNet = model1.Netz1     'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen

        AutoReg = 0
        For k = 1 To Netz.OutputCount
            m = Netz.OutputParentIndex(k)
            outputptr = Netz.spaltenptr(m)
            For inputptr = 1 To Netz.InputCount
                j = Netz.InputParentIndex(inputptr)
                If Netz.spaltenptr(j) = outputptr Then
                    AutoReg = 1
                End If
            Next
        Next
        If AutoReg = 1 Then
            MsgBox(All_Labels(2969, Language))
        Else
            Button4.Visible = False
        End If
        Netz = Nothing
    End Sub

    ''' <summary>
    ''' Runs on the current ADataSimu, so earlier edits and results become part of the input.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button4.Click
        DynaSimCalcAutoReg(1, DataCount)
        SetPlotData()
    End Sub

    ''' <summary>
    ''' Copies the first (DataCount + 1) * (NNParamsges + 1) elements of AData, in row-major order,
    ''' over ADataSimu.
    ''' </summary>
    Private Sub DynaSimReset()
        Dim k As Integer
        k = (DataCount + 1) * (model1.Netz1.NNParamsges + 1)
        Array.Copy(AData, ADataSimu, k)
    End Sub

    ''' <summary>
    ''' Restores all rows, then recomputes only the visible rows von to bis; outside them, outputs
    ''' keep the values from AData.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button5.Click
        DynaSimReset()
        DynaSimCalc(von, bis)
        SetPlotData()
    End Sub

    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        Simulation()
    End Sub

    ''' <summary>
    ''' Writes a plateau or ramp into the chosen independent input over rows SimVon to SimBis,
    ''' copies the edit into delayed inputs of the same file column, and recomputes that range.
    ''' Range boxes without numbers take the visible range, and the range must hold at least two
    ''' rows.
    ''' </summary>
    Private Sub Simulation()
        Dim SimVon, SimBis As Integer
        Dim InputValue As Single

        If Not IsNumeric(TextBox3.Text) Then
            TextBox3.Text = von
        End If
        If Not IsNumeric(TextBox4.Text) Then
            TextBox4.Text = bis
        End If
        SimVon = TextBox3.Text    'Eingabe Kurvendiskussion von bis
        SimBis = TextBox4.Text

        If SimVon < 1 Then
            SimVon = 1
            TextBox3.Text = SimVon
        End If

        If SimBis > DataCount Then
            SimBis = DataCount
            TextBox4.Text = SimBis
        End If

        If SimVon >= SimBis Then
            MsgBox(All_Labels(2987, Language))
            Exit Sub
        End If

        If Not IsNumeric(TextBox5.Text) Then
            MsgBox(All_Labels(2988, Language))
            Exit Sub
        End If

        Dim i, j, k, l, m, n As Integer
        Dim M1, M2, DataSetValue As Single

        InputValue = TextBox5.Text
        i = ComboBox1.SelectedIndex + 1        'Eingangsobjekt
        j = IndependentInput(i)                  'Index
        ' Under the percent scale the entered value is a percentage and is turned back into raw
        ' units: with NNMin 10 and NNMax 30, 50 becomes 20.
        If ScaleType = 1 Then  '100%
            Dim NetzSkal As NNToolNet = model1.Netz1     'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen
            InputValue = NetzSkal.NNMin(j) + (InputValue * (NetzSkal.NNMax(j) - NetzSkal.NNMin(j)) / 100)
            NetzSkal = Nothing
        End If

        ' A plateau sets every row to the value. A ramp runs linearly from the row's current value
        ' at SimVon to the entered value at SimBis; from 2 to 8 over rows 10 to 13 it writes 2, 4,
        ' 6 and 8.
        If RadioButton2.Checked Then   'plateau
            For i = SimVon To SimBis
                ADataSimu(i, j) = InputValue
            Next i
        Else    'Rampe
            M1 = ADataSimu(SimVon, j)
            M2 = InputValue
            For i = SimVon To SimBis
                DataSetValue = M1 + (i - SimVon) * ((M2 - M1) / (SimBis - SimVon))
                ADataSimu(i, j) = DataSetValue
            Next i
        End If

        Dim Netz As NNToolNet = model1.Netz1     'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen
        ' Other inputs that read the same file column are delayed copies of the edited input. Row
        ' i of such a copy takes row i + n of the edited one, so with delay -1, row 11 takes row
        ' 10.
        m = Netz.spaltenptr(j)          'Spalte des Eingangsobjektes
        For l = 1 To Netz.InputCount
            k = Netz.InputParentIndex(l)         'Index 
            If Netz.spaltenptr(k) = m And k <> j Then
                n = Netz.delayptr(k)          'Delay
                Dim KopieVon, KopieBis As Integer
                KopieVon = SimVon - n
                KopieBis = SimBis - n
                ' Clamped so that both i and i + n stay between 1 and DataCount.
                If KopieVon < 1 Then KopieVon = 1
                If KopieBis > DataCount Then KopieBis = DataCount
                For i = KopieVon To KopieBis
                    ADataSimu(i, k) = ADataSimu(i + n, j)
                Next i
            End If
        Next l
        Netz = Nothing

        ' The autoregressive run is used even when AutoReg is 0. With no shared columns its copy
        ' step finds nothing, and it then differs from DynaSimCalc only by narrowing the range by
        ' the largest delay.
        DynaSimCalcAutoReg(SimVon, SimBis)

        SetPlotData()

    End Sub

    ''' <summary>
    ''' Finds the parameter of the chosen curve by counting drawn parameters in the same order
    ''' SetPlotData uses, and selects it in ComboBox1 if it is an independent input; other curves
    ''' leave the selection unchanged.
    ''' </summary>
    Private Sub KurveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles KurveToolStripMenuItem.Click
        Dim Netz As NNToolNet = model1.Netz1     'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen
        Dim i, j, k As Integer

        k = 0
        For i = 1 To Netz.NNParamsges
            If AusgabeStatus(i) = 1 Then
                k += 1
                If k = DataSetNextCurve Then j = i
            End If
        Next i
        For i = 1 To IndependentInputCount
            If IndependentInput(i) = j Then ComboBox1.SelectedIndex = i - 1
        Next i
    End Sub

    ''' <summary>
    ''' Puts the value of the chosen point into the simulation value box.
    ''' </summary>
    Private Sub WertToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WertToolStripMenuItem.Click
        TextBox5.Text = DataSetNextValue
    End Sub

    ''' <summary>
    ''' The chosen row becomes the start of the simulation range; BisToolStripMenuItem sets the end
    ''' the same way.
    ''' </summary>
    Private Sub VonToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VonToolStripMenuItem.Click
        TextBox3.Text = DataSetNextIndex
    End Sub

    Private Sub BisToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BisToolStripMenuItem.Click
        TextBox4.Text = DataSetNextIndex
    End Sub

    ''' <summary>
    ''' Clearing InfoOption keeps the next paint from reopening the menu.
    ''' </summary>
    Private Sub SchliessenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SchliessenToolStripMenuItem.Click
        ContextMenuStrip1.Close()
        InfoOption = False
    End Sub

    ''' <summary>
    ''' Percent values differ from raw ones, so YP is rebuilt; the right margin returns to 150
    ''' because no right axis is drawn.
    ''' </summary>
    Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        ScaleType = 0
        RRand = 150
        ContextMenuStrip1.Close()
        InfoOption = False
        SetPlotData()
    End Sub

    Private Sub RadioButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.Click
        ScaleType = 1
        RRand = 150
        ContextMenuStrip1.Close()
        InfoOption = False
        SetPlotData()
    End Sub

    ''' <summary>
    ''' On the first switch to two axes, the user ranges take the current plot range and tick count,
    ''' and the right margin widens to 200 for the right axis labels.
    ''' </summary>
    Private Sub RadioButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.Click
        If YLAU = 0 And YLAO = 0 Then
            YLAU = YU
            YLAO = YO
        End If
        If YRAU = 0 And YRAO = 0 Then
            YRAU = YU
            YRAO = YO
        End If
        If YAxisTicks = 0 Then YAxisTicks = YoptTicks
        ScaleType = 2
        RRand = 200
        ContextMenuStrip1.Close()
        InfoOption = False
        SetPlotData()
    End Sub

    ''' <summary>
    ''' Same setup as the Click handler; it also runs when the button is checked from code, as in
    ''' Button7, Button10 and Button9.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True Then
            If YLAU = 0 And YLAO = 0 Then
                YLAU = YU
                YLAO = YO
            End If
            If YRAU = 0 And YRAO = 0 Then
                YRAU = YU
                YRAO = YO
            End If
            If YAxisTicks = 0 Then YAxisTicks = YoptTicks
            ScaleType = 2
            RRand = 200
            ContextMenuStrip1.Close()
            InfoOption = 0
            SetPlotData()
        End If
    End Sub

    ''' <summary>
    ''' Opens Panel2 with the axis settings. Checking RadioButton5 first switches to ScaleType 2 and
    ''' fills in missing ranges.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button7.Click
        ContextMenuStrip1.Close()
        InfoOption = 0
        RadioButton5.Checked = True
        AusgabeSpecific()
    End Sub

    ''' <summary>
    ''' All six boxes must hold numbers. A time axis also needs a non-zero interval, because the
    ''' tick step divides by it.
    ''' </summary>
    Private Sub Button10_Click(sender As Object, e As System.EventArgs) Handles Button10.Click
        If Not (IsNumeric(TextBox6.Text) And IsNumeric(TextBox7.Text) And IsNumeric(TextBox9.Text) And IsNumeric(TextBox10.Text) And IsNumeric(TextBox8.Text) And IsNumeric(TextBox11.Text)) Then
            MsgBox(All_Labels(2988, Language))
            Exit Sub
        End If
        YLAU = TextBox6.Text : YLAO = TextBox7.Text : YRAU = TextBox9.Text : YRAO = TextBox10.Text
        YAxisTicks = TextBox8.Text
        ' The ComboBox2 index is stored directly as XAxisType, so its item order defines the unit.
        XAxisType = ComboBox2.SelectedIndex
        If XAxisType > 0 And CSng(TextBox11.Text) = 0 Then
            MsgBox(All_Labels(2981, Language))
            Exit Sub
        End If
        AbTastIntervall = TextBox11.Text

        Panel2.Visible = False
        RadioButton5.Checked = True
    End Sub

    ''' <summary>
    ''' Fills in missing ranges from the current plot, lists the parameters by axis (ListBox1 left,
    ''' ListBox2 right, both in parameter order), and copies the settings into Panel2's boxes.
    ''' </summary>
    Private Sub AusgabeSpecific()
        Dim i As Integer
        If YLAU = 0 And YLAO = 0 Then
            YLAU = YU
            YLAO = YO
        End If
        If YRAU = 0 And YRAO = 0 Then
            YRAU = YU
            YRAO = YO
        End If
        If YAxisTicks = 0 Then YAxisTicks = YoptTicks

        Dim Netz As NNToolNet = model1.Netz1
        ListBox1.Items.Clear()
        ListBox2.Items.Clear()
        For i = 1 To Netz.NNParamsges
            If YAxisStatus(i) = 0 Then
                ListBox1.Items.Add(Netz.ParameterNames(i))
            Else
                ListBox2.Items.Add(Netz.ParameterNames(i))
            End If
        Next i
        ComboBox2.SelectedIndex = XAxisType
        Netz = Nothing

        TextBox6.Text = YLAU : TextBox7.Text = YLAO : TextBox9.Text = YRAU : TextBox10.Text = YRAO
        TextBox8.Text = YAxisTicks
        TextBox11.Text = AbTastIntervall
        Panel2.Visible = True
    End Sub

    ''' <summary>
    ''' A selected ListBox1 entry at position k - 1 stands for the k-th parameter still on the left
    ''' axis, counted in parameter order; that parameter moves to the right axis.
    ''' </summary>
    Private Sub Button11_Click(sender As Object, e As System.EventArgs) Handles Button11.Click
        Dim i, k, p, q As Integer
        Dim Netz As NNToolNet = model1.Netz1

        For i = 0 To ListBox1.Items.Count - 1
            If ListBox1.SelectedItems.Contains(ListBox1.Items(i)) = True Then
                k = i + 1
                p = 0
                For q = 1 To Netz.NNParamsges
                    If YAxisStatus(q) = 0 Then
                        p = p + 1
                        If p = k Then YAxisStatus(q) = 1
                    End If
                Next q
            End If
        Next i
        Netz = Nothing
        AusgabeSpecific()
        ' Selects the entry now at the same position, so a further click moves the next one.
        If k - 1 < ListBox1.Items.Count And ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = k - 1
    End Sub

    ''' <summary>
    ''' Mirror of Button11: moves the k-th right-axis parameter back to the left axis.
    ''' </summary>
    Private Sub Button12_Click(sender As Object, e As EventArgs) Handles Button12.Click
        Dim i, k, p, q As Integer
        Dim Netz As NNToolNet = model1.Netz1

        For i = 0 To ListBox2.Items.Count - 1
            If ListBox2.SelectedItems.Contains(ListBox2.Items(i)) = True Then
                k = i + 1
                p = 0
                For q = 1 To Netz.NNParamsges
                    If YAxisStatus(q) = 1 Then
                        p = p + 1
                        If p = k Then YAxisStatus(q) = 0
                    End If
                Next q
            End If
        Next i
        Netz = Nothing
        AusgabeSpecific()
        If k - 1 < ListBox2.Items.Count And ListBox2.Items.Count > 0 Then ListBox2.SelectedIndex = k - 1
    End Sub

    Private Sub RadioButton5_Clickt(sender As System.Object, e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Writes a header line and ScaleType, then two lines per parameter (AusgabeStatus, then
    ''' YAxisStatus), then YLAU, YLAO, YRAU, YRAO, YAxisTicks, XAxisType and AbTastIntervall.
    ''' Button9 reads them in exactly this order.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        Dim i As Integer

        Dim dlg As New SaveFileDialog
        Try
            ' The proposed file name is the application name with the extension .dyna, in
            ' model1.path.
            Dim filepath As String = model1.path & "\" & model1.applicationname & ".dyna"

            dlg.FileName = filepath
            dlg.Filter = All_Labels(2989, Language) ' "DYNA Files(*.dyna)|*.dyna"

            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                filepath = dlg.FileName
            Else
                Exit Sub
            End If

            Dim datei As New System.IO.StreamWriter(filepath)
            Dim Netz As NNToolNet = model1.Netz1 'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen

            datei.WriteLine("NNTool_2010_dyna")
            datei.WriteLine(ScaleType)
            For i = 1 To Netz.NNParamsges
                datei.WriteLine(AusgabeStatus(i))
                datei.WriteLine(YAxisStatus(i))
            Next i
            datei.WriteLine(YLAU)
            datei.WriteLine(YLAO)
            datei.WriteLine(YRAU)
            datei.WriteLine(YRAO)
            datei.WriteLine(YAxisTicks)
            datei.WriteLine(XAxisType)
            datei.WriteLine(AbTastIntervall)
            datei.Close()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub


    ''' <summary>
    ''' Reads a file written by Button8 in the same order, one pair per parameter of the current
    ''' net, then updates the check list, scale buttons and margin and redraws. A wrong header or a
    ''' value that does not convert ends with the same message.
    ''' </summary>
    Private Sub Button9_Click(sender As System.Object, e As EventArgs) Handles Button9.Click
        Dim i As Integer
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Exit Sub
        End If

        Dim dlg As New OpenFileDialog

        Try
            Dim filepath As String = model1.path & "\" & model1.applicationname & ".dyna"
            dlg.FileName = filepath
            dlg.Filter = All_Labels(2989, Language) ' "DYNA Files(*.dyna)|*.dyna"

            If dlg.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                filepath = dlg.FileName
            Else
                Exit Sub
            End If

            Dim datei As New System.IO.StreamReader(filepath)
            If datei.ReadLine <> "NNTool_2010_dyna" Then
                datei.Close()
                MsgBox(All_Labels(2983, Language))
                Exit Sub
            End If

            Dim Netz As NNToolNet = model1.Netz1 'Netz als Netz vom Typ der Klasse der ModulKlasse zuweisen
            ' Lines are converted to numbers implicitly; text that does not convert throws and
            ' lands in the Catch.
            ScaleType = datei.ReadLine
            For i = 1 To Netz.NNParamsges
                AusgabeStatus(i) = datei.ReadLine
                YAxisStatus(i) = datei.ReadLine
            Next i
            YLAU = datei.ReadLine
            YLAO = datei.ReadLine
            YRAU = datei.ReadLine
            YRAO = datei.ReadLine
            YAxisTicks = datei.ReadLine
            XAxisType = datei.ReadLine
            AbTastIntervall = datei.ReadLine
            datei.Close()

            For i = 1 To Netz.NNParamsges
                If AusgabeStatus(i) = 0 Then
                    CheckedListBox1.SetItemChecked(i - 1, False)
                Else
                    CheckedListBox1.SetItemChecked(i - 1, True)
                End If
            Next

            If ScaleType = 0 Then
                RadioButton3.Checked = True
                RRand = 150
            End If
            If ScaleType = 1 Then
                RadioButton4.Checked = True
                RRand = 150
            End If
            If ScaleType = 2 Then
                ' When the button was not checked before, its CheckedChanged handler also runs and
                ' draws once before SetPlotData draws again.
                RadioButton5.Checked = True
                RRand = 200
            End If
            SetPlotData()
            Netz = Nothing

        Catch
            MsgBox(All_Labels(2983, Language))
        End Try
    End Sub

    ''' <summary>
    ''' Sets every caption from All_Labels for the current Language. The hint in Label12 is written
    ''' here directly, in German for Language 3 and in English otherwise.
    ''' </summary>
    Public Sub SetLabels()
        Text = All_Labels(22, Language) ' "Dynamic Simulation"
        Button3.Text = All_Labels(2660, Language) ' "Display"
        Button5.Text = All_Labels(2964, Language) '"orig. Values"
        Button6.Text = All_Labels(2956, Language) '"set Values"
        Button8.Text = All_Labels(2674, Language) ' "Save Configuration"
        Button9.Text = All_Labels(2675, Language) ' "Load Configuration"

        GroupBox1.Text = All_Labels(2676, Language) '"Grids"
        GroupBox2.Text = All_Labels(2677, Language) '"Data Range"
        GroupBox4.Text = All_Labels(2678, Language) '"Display"
        GroupBox6.Text = All_Labels(2652, Language) '"scaled variables"
        GroupBox7.Text = All_Labels(2679, Language) '"Configuration"
        GroupBox8.Text = All_Labels(2680, Language) '"Y-Axes"
        GroupBox9.Text = All_Labels(2683, Language) '"X-Axis"
        Label1.Text = All_Labels(2681, Language) '"from"
        Label2.Text = All_Labels(2682, Language) '"up"
        Label3.Text = All_Labels(2953, Language) '"from"
        Label4.Text = All_Labels(2954, Language) '"up"
        Label5.Text = All_Labels(2955, Language) '"value"
        Label6.Text = All_Labels(2984, Language) '"left"
        Label7.Text = All_Labels(2985, Language) '"right"
        Label10.Text = All_Labels(2686, Language) '"marker"
        Label11.Text = All_Labels(2684, Language) '"Time-interval in seconds"
        If Language = 3 Then
            Label12.Text = "Falls Eingabe gesperrt, bitte einmal" & vbCrLf & "in das Diagramm klicken und beim" & vbCrLf & "PopUp-Menu auf Schliessen gehen."
        Else
            Label12.Text = "If Input is blocked," & vbCrLf & "click in chart and use Exit in PopUp-Menu"
        End If

        RadioButton1.Text = All_Labels(2957, Language) ' "ramp"
        RadioButton2.Text = All_Labels(2958, Language) ' "plateau"
        RadioButton3.Text = All_Labels(2653, Language) ' "no"
        RadioButton4.Text = All_Labels(2654, Language) ' "yes"

        CheckBoxVertikal.Text = All_Labels(2687, Language) ' "vertical"

        VonToolStripMenuItem.Text = All_Labels(2953, Language) ' "from"
        BisToolStripMenuItem.Text = All_Labels(2954, Language) ' "up"
        SchliessenToolStripMenuItem.Text = All_Labels(2990, Language) ' "close"
    End Sub

End Class
