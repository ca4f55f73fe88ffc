' Plots the pattern data of model1.Netz1 as one curve per checked parameter against row number,
' and lets the user zoom, scroll, read off single points and rerun the network on edited inputs.
' SetPlotData turns the checked parameters of ADataSimu into the YP arrays and asks for a repaint.
' The Paint handler and GenerateBitmap then derive the data range, the row window von..bis and the
' pixel scale, and the mouse handlers read these back through XReTrafo and YReTrafo. AData keeps
' the measured values and ADataSimu is the working copy that Simulation, DynaSimCalc and
' DynaSimCalcAutoReg overwrite with network outputs; DynaSimReset copies AData back before Button5
' recalculates. ScaleType selects raw values, a 0 to 100 percent scale or two separate y-axes,
' whose settings Button8 and Button9 write to and read from a .lplt text file.
Imports System.IO

Public Class DatenVerlaufForm
    'Definitionen 
    Private PatFile As String
    ''' <summary>
    ''' Number of data rows. Rows are counted from 1, so row 0 of AData, ADataSimu and YP stays
    ''' unused.
    ''' </summary>
    Private DataCount As Integer
    ''' <summary>
    ''' Measured values as text, indexed (row, column). Before SetDelays the columns follow the
    ''' file; after it they follow parameter numbers 1..NNParamsges.
    ''' </summary>
    Private AData(,) As String
    ''' <summary>
    ''' Same shape as AData. Simulation steps overwrite its cells, and SetPlotData plots from this
    ''' array rather than from AData.
    ''' </summary>
    Private ADataSimu(,) As String
    ''' <summary>
    ''' Per parameter, 1 when its curve is plotted. The order of the 1 entries defines the line
    ''' numbers used in YP, iLineNames and PlotPtr.
    ''' </summary>
    Private AusgabeStatus() As Integer
    ''' <summary>
    ''' Set to the Graphics of the current Paint event, so it is usable only during that handler.
    ''' </summary>
    Private Gr As Graphics
    Private Gr2 As Graphics
    ''' <summary>
    ''' Last image built by GenerateBitmap; Button1 puts it on the clipboard.
    ''' </summary>
    Private Bm As Bitmap
    'geometrische Parameter 
    Private ORand As Integer = 60
    Private URand As Integer = 50
    Private SRand As Integer = 55
    Private LRand As Integer = 70
    Private RRand As Integer = 150
    Private XP() As Single
    ''' <summary>
    ''' Plot values indexed (line, row). A cell that was not numeric holds NaN, which leaves a gap
    ''' in the curve.
    ''' </summary>
    Private YP(,) As Single
    Private DataSetPointer() As Integer
    Private iPointsCount As Integer
    Private iLinesCount As Integer
    Private iLineNames() As String
    ''' <summary>
    ''' Data window of the last drawing: XU..XO in rows, YU..YO in plotted units. The transform
    ''' functions map this window onto the pixel area.
    ''' </summary>
    Private XU As Single
    Private XO As Single
    Private YU As Single
    Private YO As Single
    ''' <summary>
    ''' Whole-row bounds of the visible window, clamped to 1..iPointsCount.
    ''' </summary>
    Private von As Integer
    Private bis As Integer
    ''' <summary>
    ''' Rounded range and tick count that optimum_plotrange returns.
    ''' </summary>
    Private XUopt As Single
    Private XOopt As Single
    Private YUopt As Single
    Private YOopt As Single
    Private XoptTicks As Integer
    Private YoptTicks As Integer
    ''' <summary>
    ''' Width and height in pixels of the drawing area without margins. The Paint handler sizes them
    ''' to PictureBox1 and GenerateBitmap to its bitmap.
    ''' </summary>
    Private Xhelp As Integer
    Private yhelp As Integer
    Private XAxisY As Single
    Private YAxisX As Single
    Public DiagramTitle As String
    Public Parametername As String
    Public A0Coeff As Single
    Public A1Coeff As Single
    Public RCoeff As Single
    Dim fnt As New Font("arial", 10)
    Dim Titlefnt As New Font("arial", 15)
    ''' <summary>
    ''' Last left click. MouseX is in rows; MouseY is in data units, or in pixels when ScaleType is
    ''' 2.
    ''' </summary>
    Private MouseX As Single
    Private MouseY As Single
    Private MouseButton As Integer
    Private XNext As Single
    Private YNext As Single
    Private Distance As Single
    Private NewDistance As Single
    Private iXNextU As Integer
    Private iXNextO As Integer
    ''' <summary>
    ''' Row and line nearest to the last left click. The info text and the context menu items read
    ''' them.
    ''' </summary>
    Private DataSetNextIndex As Integer
    Private DataSetNextCurve As Integer
    Private DataSetNextDistance As Single
    ''' <summary>
    ''' Zoom corners in data units. The right mouse button, the scrollbar and TextBox1/TextBox2 all
    ''' set them.
    ''' </summary>
    Private X0Zoom As Single
    Private Y0Zoom As Single
    Private X1Zoom As Single
    Private Y1Zoom As Single
    ''' <summary>
    ''' Moving corner while the right button drags the zoom rectangle.
    ''' </summary>
    Private X0ZoomMove As Single
    Private Y0ZoomMove As Single
    Private X1ZoomMove As Single
    Private Y1ZoomMove As Single
    Private InfoOption As Boolean
    Private ZoomOption As Boolean
    ''' <summary>
    ''' True while the right button is dragging, which makes the Paint handler keep the previous
    ''' ranges.
    ''' </summary>
    Private MouseMoveOption As Boolean
    ''' <summary>
    ''' Set by the scrollbar so the next paint keeps the thumb size; the end of the Paint handler
    ''' clears it again.
    ''' </summary>
    Private HScrollBarMoveOption As Boolean
    Private ZoomW As Single
    Private ZoomH As Single
    Private X0 As Single
    Private X1 As Single
    Private Y0 As Single
    Private Y1 As Single
    Private MouseLeftClickCount As Integer
    Private AutoReg As Integer
    ''' <summary>
    ''' Maps a 1-based ComboBox1 entry to a parameter index.
    ''' </summary>
    Private IndependentInput() As Integer
    Private IndependentInputCount As Integer
    Private PaintCount As Integer
    ''' <summary>
    ''' 0 plots raw values, 1 plots percent of NNMin..NNMax, and 2 plots raw values against a left
    ''' and a right axis.
    ''' </summary>
    Private ScaleType As Integer
    ''' <summary>
    ''' Line number to parameter index, filled by SetPlotData.
    ''' </summary>
    Private PlotPtr() As Integer
    ''' <summary>
    ''' Per parameter, 0 for the left axis and 1 for the right axis in ScaleType 2.
    ''' </summary>
    Private YAxisStatus() As Integer
    ''' <summary>
    ''' Left and right axis ranges for ScaleType 2. When both bounds of an axis are 0 it counts as
    ''' unset and is seeded from the current YU..YO.
    ''' </summary>
    Private YLAU As Single
    Private YLAO As Single
    Private YRAU As Single
    Private YRAO As Single
    Private YAxisTicks As Integer
    ''' <summary>
    ''' Index into ComboBox2: 0 labels row numbers, 1 labels row times AbTastIntervall, and 2 to 4
    ''' divide that product by 60, 3600 or 86400.
    ''' </summary>
    Private XAxisType As Integer
    ''' <summary>
    ''' Multiplier per row for the x labels. Button10 refuses 0 when XAxisType is above 0, because
    ''' it is then used as a divisor.
    ''' </summary>
    Private AbTastIntervall As Single


    ''' <summary>
    ''' SelectedIndex is a 1-based parameter index to check first. 0 instead picks the first
    ''' parameter that is not a class, has no delay, is not of iotyp "K" and has NNMax above -1E+30.
    ''' </summary>
    Public Sub New(ByVal SelectedIndex As Integer)

        ' Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()
        ' Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        DVFormCounter += 1
        SetLabels()
        model1.Netz1.CopyPatFileData(AData)
        model1.Netz1.CopyPatFileData(ADataSimu) ' working copy for the simulation; AData keeps the measured values
        Dim i As Integer
        Dim ctext As String
        With model1.Netz1
            ' Index 0 is unused, so list item i - 1 matches parameter i throughout the form.
            ReDim AusgabeStatus(.NNParamsges)
            For i = 1 To .NNParamsges
                ctext = .ParameterNames(i)
                If .NNClnum(i) > 0 Then ctext = "Class " & .ParameterNames(i)
                CheckedListBox1.Items.Add(ctext)
                AusgabeStatus(i) = 0
            Next i
            If SelectedIndex = 0 Then
                For i = 1 To .NNParamsges
                    ' Exit For stops at the first parameter that passes, so exactly one curve is
                    ' checked by default.
                    If .NNClnum(i) = 0 And .delayptr(i) = 0 And .iotyp(i) <> "K" And .NNMax(i) > -1.0E+30 Then
                        CheckedListBox1.SetItemChecked(i - 1, True)
                        Exit For
                    End If
                Next
            Else
                CheckedListBox1.SetItemChecked(SelectedIndex - 1, True)
            End If
            ' ReDim fills YAxisStatus with 0, so every parameter starts on the left axis and
            ' ListBox1 lists them all.
            ReDim YAxisStatus(.NNParamsges)
            For i = 1 To .NNParamsges
                ListBox1.Items.Add(.ParameterNames(i))
            Next
            ' All zeros mark both axis ranges as unset until ScaleType 2 is first chosen.
            YLAU = 0 : YLAO = 0 : YRAU = 0 : YRAO = 0 : YAxisTicks = 0
            ' The order of these five entries is the XAxisType numbering that Button10 reads from
            ' SelectedIndex.
            ComboBox2.Items.Add(All_Labels(2688, Language))
            ComboBox2.Items.Add(All_Labels(2970, Language))
            ComboBox2.Items.Add(All_Labels(2971, Language))
            ComboBox2.Items.Add(All_Labels(2972, Language))
            ComboBox2.Items.Add(All_Labels(2973, Language))
        End With
        ' Fills YP from the checked items and triggers the first paint.
        SetPlotData()
    End Sub

    Private Sub DatenVerlaufForm_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        DVFormCounter -= 1
        RemoveHandler Disposed, AddressOf DatenVerlaufForm_Disposed ' Mono raises Disposed twice for a closed MDI child
    End Sub

    ''' <summary>
    ''' Draws curves, axes, ticks, legend, optional point info and the zoom rectangle.
    ''' GenerateBitmap repeats the same steps on a bitmap, so a change here usually belongs there as
    ''' well.
    ''' </summary>
    Private Sub PictureBox1_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles PictureBox1.Paint
        ' Any failing call jumps to L0, so the pens are still disposed and the flags are still
        ' reset.
        On Error GoTo L0
        Gr = e.Graphics
        Dim blackPen As New Pen(Color.FromArgb(Linienfarbe(1)), 1.3)
        Dim BluePen As New Pen(Color.FromArgb(AxisFarbe), 1.5)
        Dim GreenPen As New Pen(Color.DarkGreen, 1)
        Dim P(0 To 4) As PointF
        Dim Pline() As PointF
        Gr.Clear(Color.FromArgb(ChartBackFarbe))

        ' While a zoom rectangle is being dragged the previous ranges stay, so the curves do not
        ' move under the rectangle.
        If MouseMoveOption = False Then
            XU = 1
            XO = iPointsCount
            ' The extremes start inverted so that the first non-NaN value sets both. The y range
            ' covers every row, not only the visible window.
            YU = 1.0E+35
            YO = -YU
            For L = 1 To iLinesCount
                For I = 1 To iPointsCount
                    If Not Single.IsNaN(YP(L, I)) Then
                        If YP(L, I) < YU Then YU = YP(L, I)
                        If YP(L, I) > YO Then YO = YP(L, I)
                    End If
                Next
            Next
            ' Only x is narrowed by zoom. Swapping the corners lets the drag go left or right.
            If ZoomOption = True Then
                XU = X0Zoom
                If X1Zoom < XU Then XU = X1Zoom
                XO = X1Zoom
                If X0Zoom > XO Then XO = X0Zoom
            End If
            ' Rounds the y extremes outward to step-aligned bounds and a tick count.
            optimum_plotrange(YU, YO, YUopt, YOopt, YoptTicks)
            YU = YUopt : YO = YOopt

            ' Rounds to whole rows. Example: XU 50.4 and XO 99.6 give von 50 and bis 100.
            von = Math.Floor(XU)
            If von < 1 Then von = 1
            XU = von
            bis = Math.Ceiling(XO)
            If bis > iPointsCount Then bis = iPointsCount
            XO = bis

            ' The scrollbar works on a 0..1000 scale. With 200 rows, von 51 and bis 100, Value
            ' becomes 250 and LargeChange becomes 1000 * 50 / 200 = 250.
            HScrollBar1.Value = CType(1000 * (von - 1) / iPointsCount, Integer)
            ' During scrolling the thumb size stays as the user dragged it.
            If HScrollBarMoveOption = False Then
                HScrollBar1.LargeChange = CType(1000 * (bis + 1 - von) / iPointsCount, Integer)
            End If
        End If

        ' Percent curves use a fixed 0..100 range with 5 ticks.
        If ScaleType = 1 Then
            YU = 0 : YO = 100 : YoptTicks = 5
        End If
        If ScaleType = 2 Then
            YU = YLAU : YO = YLAO : YoptTicks = YAxisTicks
        End If

        ' Depends on the current PictureBox1 size, so a resize changes the scale.
        Xhelp = PictureBox1.Width - LRand - RRand
        yhelp = PictureBox1.Height - ORand - URand
        ReDim Pline(0 To 1)

        ' Writing these boxes raises their TextChanged handlers, which copy von and bis back into
        ' X0Zoom/X1Zoom and set ZoomOption, so the window shown now carries over into later
        ' paints.
        TextBox1.Text = von : TextBox2.Text = bis

        For L = 1 To iLinesCount
            Dim Index As Integer = L Mod 10
            Index += 1
            blackPen.Color = Color.FromArgb(Linienfarbe(Index))
            For I = von To bis - 1
                ' A segment is drawn only when both of its ends are numbers, so a NaN cell leaves
                ' a gap on each side.
                If Not Single.IsNaN(YP(L, I)) And Not Single.IsNaN(YP(L, I + 1)) Then
                    If ScaleType < 2 Then
                        Pline(0).X = XTrafo(I)
                        Pline(0).Y = YTrafo(YP(L, I))

                        Pline(1).X = XTrafo(I + 1)
                        Pline(1).Y = YTrafo(YP(L, I + 1))
                    End If
                    If ScaleType = 2 Then
                        Pline(0).X = XTrafo(I)
                        Pline(1).X = XTrafo(I + 1)
                        ' PlotPtr leads back to the parameter, whose YAxisStatus picks the
                        ' transform of the left or right axis.
                        If YAxisStatus(PlotPtr(L)) = 0 Then

                            Pline(0).Y = YLATrafo(YP(L, I))
                            Pline(1).Y = YLATrafo(YP(L, I + 1))

                        Else
                            Pline(0).Y = YRATrafo(YP(L, I))
                            Pline(1).Y = YRATrafo(YP(L, I + 1))
                        End If
                    End If

                    Gr.DrawLines(blackPen, Pline)
                End If
            Next
        Next

        ReDim Pline(0 To 1)

        ' The x axis lies at the bottom of the range, or at 0 when the range spans zero.
        XAxisY = YU
        If YU < 0 And YO > 0 Then XAxisY = 0
        Pline(0).X = XTrafo(XU) : Pline(0).Y = YTrafo(XAxisY)
        Pline(1).X = XTrafo(XO) : Pline(1).Y = YTrafo(XAxisY)
        Gr.DrawLines(BluePen, Pline)
        Dim intervall As Integer = bis - von
        Dim divider As Integer = 1

        ' Tick spacing from the number of visible rows. Example: von 1 and bis 301 give intervall
        ' 300 and divider 10, so short ticks fall on rows 10, 20, ... and labels on 50, 100, ...
        If intervall > 50 And intervall <= 100 Then divider = 5
        If intervall > 100 And intervall <= 500 Then divider = 10
        If intervall > 500 And intervall <= 2000 Then divider = 20
        If intervall > 2000 And intervall <= 5000 Then divider = 100
        If intervall > 5000 And intervall <= 20000 Then divider = 200
        If intervall > 20000 And intervall <= 50000 Then divider = 1000
        If intervall > 50000 Then divider = 10000

        ' For time units the spacing becomes rows per minute, hour or day. With AbTastIntervall 10
        ' and XAxisType 2, divider is 6, and the label at row 30 reads 30 * 10 / 60 = 5.
        If ScaleType = 2 Then
            If XAxisType = 2 Then
                divider = CInt(60 / AbTastIntervall)
            End If
            If XAxisType = 3 Then
                divider = CInt(3600 / AbTastIntervall)
            End If
            If XAxisType = 4 Then
                divider = CInt(86400 / AbTastIntervall)
            End If
        End If

        ' CInt(60 / AbTastIntervall) is 0 once AbTastIntervall exceeds 120, and Mod 0 would throw.
        If divider = 0 Then divider = 1
        For I = 0 To intervall
            ' XU equals von and XO equals bis here, so x advances by exactly one row per step.
            Dim x As Single = XU + I * (XO - XU) / (intervall)
            If CInt(x) Mod divider = 0 Then
                Pline(0).X = XTrafo(x) : Pline(0).Y = YTrafo(XAxisY)
                Pline(1).X = XTrafo(x) : Pline(1).Y = YTrafo(XAxisY) + 5
                Gr.DrawLines(BluePen, Pline)
                ' Every fifth tick is longer and labelled; with CheckBoxVertikal it becomes a
                ' full-height grid line instead.
                If CInt(x) Mod (divider * 5) = 0 Then
                    Pline(0).X = XTrafo(x) : Pline(0).Y = YTrafo(XAxisY)
                    Pline(1).X = XTrafo(x) : Pline(1).Y = YTrafo(XAxisY) + 10
                    If CheckBoxVertikal.Checked Then
                        Pline(0).X = XTrafo(x) : Pline(0).Y = YTrafo(YU)
                        Pline(1).X = XTrafo(x) : Pline(1).Y = YTrafo(YO)
                    End If
                    Gr.DrawLines(BluePen, Pline)
                    Dim stemp As String = CStr(x)
                    ' Converts the row number into the unit chosen in ComboBox2.
                    If ScaleType = 2 And XAxisType > 0 Then
                        If XAxisType = 1 Then stemp = CStr(x * AbTastIntervall)
                        If XAxisType = 2 Then stemp = CStr(x * AbTastIntervall / 60)
                        If XAxisType = 3 Then stemp = CStr(x * AbTastIntervall / 3600)
                        If XAxisType = 4 Then stemp = CStr(x * AbTastIntervall / 86400)
                    End If
                    Gr.DrawString(stemp, fnt, System.Drawing.Brushes.Black, XTrafo(x) - 5, YTrafo(XAxisY) + 10)
                End If

            End If
        Next
        Dim XT, YT As Single
        ' The axis title is placed about centered, 25 pixels below the x axis.
        XT = XTrafo((XO + XU) / 2) - 40
        YT = YTrafo(XAxisY) + 25
        Dim stext As String = All_Labels(2974, Language)
        If ScaleType = 2 And XAxisType > 0 Then
            If XAxisType = 1 Then stext = All_Labels(2970, Language)
            If XAxisType = 2 Then stext = All_Labels(2971, Language)
            If XAxisType = 3 Then stext = All_Labels(2972, Language)
            If XAxisType = 4 Then stext = All_Labels(2973, Language)
        End If
        Gr.DrawString(stext, fnt, System.Drawing.Brushes.Black, XT, YT)
        'Axis 
        YAxisX = XU
        If XU < 0 And XO > 0 Then YAxisX = 0
        Pline(0).X = XTrafo(YAxisX) : Pline(0).Y = YTrafo(YU)
        Pline(1).X = XTrafo(YAxisX) : Pline(1).Y = YTrafo(YO)
        Gr.DrawLines(BluePen, Pline)
        'y-Achse-links
        For I = 0 To YoptTicks
            ' Ticks are evenly spaced. Values within 0.0001 of the range around zero are shown as
            ' 0, so rounding noise is not printed in exponent form.
            Dim y As Single = YU + I * (YO - YU) / YoptTicks
            If Math.Abs(y) < 0.0001 * (YO - YU) Then y = 0
            Pline(0).X = XTrafo(YAxisX) : Pline(0).Y = YTrafo(y)
            Pline(1).X = XTrafo(YAxisX) - 5 : Pline(1).Y = YTrafo(y)
            If CheckBoxHorizontal.Checked Then
                Pline(0).X = XTrafo(XU) : Pline(0).Y = YTrafo(y)
                Pline(1).X = XTrafo(XO) : Pline(1).Y = YTrafo(y)
            End If
            Gr.DrawLines(BluePen, Pline)
            Gr.DrawString(CStr(y), fnt, System.Drawing.Brushes.Black, XTrafo(YAxisX) - 60, YTrafo(y) - 5)
        Next
        'y-Achse-rechts
        If ScaleType = 2 Then
            YAxisX = XO
            Pline(0).X = XTrafo(YAxisX) : Pline(0).Y = YTrafo(YU)
            Pline(1).X = XTrafo(YAxisX) : Pline(1).Y = YTrafo(YO)
            Gr.DrawLines(BluePen, Pline)

            For I = 0 To YoptTicks
                Dim y As Single = YU + I * (YO - YU) / YoptTicks
                If Math.Abs(y) < 0.0001 * (YO - YU) Then y = 0
                Pline(0).X = XTrafo(YAxisX) : Pline(0).Y = YTrafo(y)
                Pline(1).X = XTrafo(YAxisX) + 5 : Pline(1).Y = YTrafo(y)
                Gr.DrawLines(BluePen, Pline)
                Dim yra As Single = YRAU + I * (YRAO - YRAU) / YoptTicks
                Gr.DrawString(CStr(yra), fnt, System.Drawing.Brushes.Black, XTrafo(YAxisX) + 10, YTrafo(y) - 5)
            Next

        End If

        'Legend 
        For L = 1 To iLinesCount
            ' The legend sits right of the plot, 20 pixels per line. In ScaleType 2 it moves 50
            ' pixels further to clear the right-axis labels, and "RA" marks right-axis curves.
            Dim Dx, Dy As Single
            Dx = XTrafo(XO) + 10
            If ScaleType = 2 Then Dx += 50
            Dy = ORand + (L - 1) * 20
            Pline(0).X = Dx : Pline(0).Y = Dy
            Pline(1).X = Dx + 10 : Pline(1).Y = Dy
            Dim Index As Integer = L Mod 10
            Index += 1
            blackPen.Color = Color.FromArgb(Linienfarbe(Index))
            blackPen.Width = 2
            Gr.DrawLines(blackPen, Pline)
            Dim TextBrush As New SolidBrush(blackPen.Color)
            stext = iLineNames(L)
            If ScaleType = 2 And YAxisStatus(PlotPtr(L)) = 1 Then stext = stext & "  RA"
            Gr.DrawString(stext, fnt, TextBrush, Dx + 20, Dy - 10)
            TextBrush.Dispose()
        Next
        If InfoOption = True Then
            'Information
            iXNextU = Math.Floor(MouseX)
            iXNextO = iXNextU + 1
            DataSetNextIndex = iXNextU
            If Math.Abs(MouseX - iXNextO) < Math.Abs(MouseX - iXNextU) Then DataSetNextIndex = iXNextO
            If DataSetNextIndex > DataCount Then DataSetNextIndex = DataCount 'wegen NaN 
            ' The loop below finds the curve whose value at that row is vertically closest to the
            ' click.
            DataSetNextDistance = 1.0E+30
            For I As Integer = 1 To iLinesCount
                Dim ycurve As Single = YP(I, DataSetNextIndex)
                If ScaleType = 2 Then
                    If YAxisStatus(PlotPtr(I)) = 0 Then
                        ycurve = YLATrafo(ycurve)
                    Else
                        ycurve = YRATrafo(ycurve)
                    End If
                End If
                ' After the loop DataSetNextDistance holds the smallest vertical distance found,
                ' measured in data units or pixels depending on ScaleType.
                If Math.Abs(ycurve - MouseY) < DataSetNextDistance Then
                    DataSetNextCurve = I
                    DataSetNextDistance = Math.Abs(ycurve - MouseY)
                End If
            Next

            ' MouseY is in data units for ScaleType 0 and 1 and needs YTrafo. In ScaleType 2 it
            ' already holds the pixel row.
            Dim YTemp As Single = YTrafo(MouseY)
            If ScaleType = 2 Then YTemp = CInt(MouseY)
            stext = iLineNames(DataSetNextCurve)
            Gr.DrawString(stext, fnt, System.Drawing.Brushes.Black, XTrafo(MouseX), YTemp)
            ' The text shows the curve name, its value at the row and the row number, stacked 20
            ' pixels apart.
            stext = All_Labels(2975, Language) & Sformat(YP(DataSetNextCurve, DataSetNextIndex), 3)
            Gr.DrawString(stext, fnt, System.Drawing.Brushes.Black, XTrafo(MouseX), YTemp + 20)
            stext = All_Labels(2976, Language) & CStr(DataSetNextIndex)
            Gr.DrawString(stext, fnt, System.Drawing.Brushes.Black, XTrafo(MouseX), YTemp + 40)

        End If


        ' Red rectangle from the press point to the current drag point.
        If MouseMoveOption = True Then
            X0 = XTrafo(X0Zoom)
            Y0 = YTrafo(Y0Zoom)
            X1 = XTrafo(X1ZoomMove)
            Y1 = YTrafo(Y1ZoomMove)
            P(0).X = X0 : P(0).Y = Y0
            P(1).X = X1 : P(1).Y = Y0
            P(2).X = X1 : P(2).Y = Y1
            P(3).X = X0 : P(3).Y = Y1
            P(4).X = X0 : P(4).Y = Y0
            Gr.DrawLines(Pens.Red, P)
        End If
L0:
        'Ende
        blackPen.Dispose() : BluePen.Dispose() : GreenPen.Dispose()
        ' Clearing HScrollBarMoveOption lets the next paint that does not come from scrolling size
        ' the thumb again.
        MouseButton = 0
        HScrollBarMoveOption = False
        PaintCount += 1
    End Sub
    ''' <summary>
    ''' Maps XU to LRand and XO to LRand + Xhelp. With LRand 70, Xhelp 600, XU 51 and XO 100, row
    ''' 100 lands on pixel 670.
    ''' </summary>
    Private Function XTrafo(ByVal X As Single) As Single
        XTrafo = LRand + Xhelp * (X - XU) / (XO - XU)
    End Function
    ''' <summary>
    ''' Pixel rows grow downward, so YU maps to the bottom ORand + yhelp and YO to ORand. With ORand
    ''' 60, yhelp 300 and range 0..20, the value 5 lands on pixel 285.
    ''' </summary>
    Private Function YTrafo(ByVal Y As Single) As Single
        YTrafo = ORand + yhelp - yhelp * (Y - YU) / (YO - YU)
    End Function
    ''' <summary>
    ''' Like YTrafo but uses the fixed left or right axis range of ScaleType 2 instead of YU..YO.
    ''' </summary>
    Private Function YLATrafo(ByVal Y As Single) As Single
        YLATrafo = ORand + yhelp - yhelp * (Y - YLAU) / (YLAO - YLAU)
    End Function
    Private Function YRATrafo(ByVal Y As Single) As Single
        YRATrafo = ORand + yhelp - yhelp * (Y - YRAU) / (YRAO - YRAU)
    End Function
    ''' <summary>
    ''' Inverse of XTrafo, based on the window of the last drawing. With the XTrafo example, pixel
    ''' 370 gives row 75.5.
    ''' </summary>
    Private Function XReTrafo(ByVal XScale As Single) As Single
        XReTrafo = XU + (XScale - LRand) * (XO - XU) / Xhelp
    End Function
    Private Function YReTrafo(ByVal YScale As Single) As Single
        YReTrafo = YU - (YScale - ORand - yhelp) * (YO - YU) / yhelp
    End Function
    ''' <summary>
    ''' Widens a range to round bounds. Example: 3.2..17.8 has delta 14.6, power 10 and step 5,
    ''' which gives 0..20 with 4 ticks.
    ''' </summary>
    Public Sub optimum_plotrange(ByVal xu As Single, ByVal xo As Single,
        ByRef xuopt As Single, ByRef xoopt As Single, ByRef optticks As Integer)
        Dim expo As Integer
        Dim help As Double
        Dim delta As Single

        ' Equal values have no span to take a step from (Log10 of 0), so the range is widened on both
        ' sides by half the value, or by 0.5 around 0, and the curve runs through the middle.
        If xo = xu Then delta = Math.Max(Math.Abs(xu), 1) / 2 : xu -= delta : xo += delta
        ' The step is 1, 0.5 or 0.2 times the largest power of ten not above delta, so a range
        ' yields roughly 5 to 10 ticks.
        delta = xo - xu
        expo = Math.Floor(Math.Log10(delta))
        help = 10 ^ expo
        Dim stepsize As Double = help
        If help > 0.5 * delta Then stepsize = help / 2
        If help > 0.7 * delta Then stepsize = help / 5
        ' Lower bound rounded down to a step multiple; the upper bound goes to the next multiple
        ' above xo.
        xuopt = CType(Math.Floor(xu / stepsize) * stepsize, Single)
        xoopt = CType(Math.Floor(xo / stepsize + 1) * stepsize, Single)
        If xu = 0 Then xuopt = 0
        If xo = 0 Then xoopt = 0
        ' These clamps keep the input range inside the result.
        If xuopt > xu Then xuopt = xu
        If xoopt < xo Then xoopt = xo
        ' Number of whole steps between the rounded bounds.
        optticks = CType(Math.Truncate((xoopt - xuopt) / stepsize), Integer)
    End Sub
    ''' <summary>
    ''' Rebuilds YP, iLineNames and PlotPtr from the checked items, reading values from ADataSimu so
    ''' simulated cells are plotted, then redraws.
    ''' </summary>
    Public Sub SetPlotData()
        Dim I, J, ptr As Integer
        Dim sx As String
        With model1.Netz1
            iPointsCount = .NNDatages
            DataCount = .NNDatages
            ' Unlike the default choice, a checked parameter with a delay is accepted. Classes,
            ' iotyp "K" and NNMax at -1E+30 or below are rejected.
            For I = 1 To .NNParamsges
                AusgabeStatus(I) = 0 ' Initialisierung setzen-> Spalten, deren Parameter nicht mehr enthalten sind, werden auf 0 gesetzt 
                For J = 0 To CheckedListBox1.CheckedIndices.Count - 1
                    If CheckedListBox1.CheckedIndices(J) = I - 1 AndAlso .NNClnum(I) = 0 And .iotyp(I) <> "K" And .NNMax(I) > -1.0E+30 Then
                        AusgabeStatus(I) = 1
                    End If
                Next
            Next
            ' Unchecks items that were rejected, so the list matches what is drawn.
            For I = 1 To .NNParamsges
                If AusgabeStatus(I) = 0 Then
                    CheckedListBox1.SetItemChecked(I - 1, False)
                End If
            Next
        End With
        With model1.Netz1
            iLinesCount = 0
            For I = 1 To .NNParamsges
                If AusgabeStatus(I) = 1 Then
                    iLinesCount += 1
                End If
            Next
            ' When nothing usable is checked, the message is shown and every parameter meeting the
            ' default rule is checked and plotted.
            If iLinesCount = 0 Then
                MsgBox(All_Labels(2977, Language))
                For I = 1 To .NNParamsges
                    AusgabeStatus(I) = 0
                    If .NNClnum(I) = 0 And .delayptr(I) = 0 And .iotyp(I) <> "K" And .NNMax(I) > -1.0E+30 Then
                        AusgabeStatus(I) = 1
                        iLinesCount += 1
                        CheckedListBox1.SetItemChecked(I - 1, True)
                    End If
                Next
            End If
            ' Index 0 of both dimensions is unused; lines run from 1 to iLinesCount and rows from
            ' 1 to iPointsCount.
            ReDim YP(0 To iLinesCount, 0 To iPointsCount)
            ReDim iLineNames(0 To iLinesCount)
            ReDim PlotPtr(0 To iLinesCount)
            ptr = 0
            For I = 1 To .NNParamsges
                If AusgabeStatus(I) = 1 Then

                    ptr += 1
                    iLineNames(ptr) = .ParameterNames(I)
                    PlotPtr(ptr) = I
                    If ScaleType = 0 Or ScaleType = 2 Then
                        For J = 1 To DataCount
                            sx = ADataSimu(J, I)
                            If IsNumeric(sx) Then
                                YP(ptr, J) = CType(sx, Single)
                            Else
                                YP(ptr, J) = Single.NaN
                            End If
                        Next
                    End If
                    ' Percent of the parameter range: NNMin 10, NNMax 30 and a value of 25 give
                    ' 75.
                    If ScaleType = 1 Then
                        For J = 1 To DataCount
                            sx = ADataSimu(J, I)
                            If IsNumeric(sx) Then
                                YP(ptr, J) = 100 * ((CType(sx, Single) - .NNMin(I)) / (.NNMax(I) - .NNMin(I)))
                            Else
                                YP(ptr, J) = Single.NaN
                            End If
                        Next
                    End If
                End If
            Next
        End With
        ' Refresh repaints at once, so the new YP is drawn before the method returns.
        PictureBox1.Refresh()
    End Sub
    ''' <summary>
    ''' Reads PatFile as a header line followed by rows of ";"-separated fields, of which the first
    ''' spaltenzahl are kept, then applies delays and fills gaps.
    ''' </summary>
    Public Sub LoadFile()
        Dim line As String
        Dim strlist() As String
        Dim Textstream As New StreamReader(PatFile)
        Dim I, J, nptr, dimension As Integer
        Try
            'Read from File 
            DataCount = 0
            ' First pass only counts lines to size AData.
            Do
                line = Textstream.ReadLine
                DataCount += 1
            Loop Until Textstream.EndOfStream
            Textstream.Close()
            ' The header line is not a data row.
            DataCount -= 1
            With model1.Netz1
                ReDim AData(0 To DataCount, 0 To .spaltenzahl)
                Textstream = New StreamReader(PatFile)
                line = Textstream.ReadLine
                For I = 1 To DataCount
                    strlist = Split(Textstream.ReadLine, ";")
                    For J = 1 To .spaltenzahl
                        AData(I, J) = strlist(J - 1)
                    Next J
                Next I
                Textstream.Close()
            End With
        Catch
            MsgBox(All_Labels(2978, Language))
        End Try
        Try

            ' Regroups the columns by parameter with their delays, so the loop below can index
            ' AData by parameter.
            SetDelays() 'Verzögerungkomponente falls vorhanden 
            With model1.Netz1
                nptr = 0

                ' Empty cells of plottable parameters get NNMin, and the message reports how many
                ' were replaced.
                For I = 1 To .NNParamsges
                    If .NNClnum(I) = 0 And .iotyp(I) <> "K" And .NNMax(I) > -1.0E+30 Then
                        For J = 1 To DataCount
                            If AData(J, I) = "" Then
                                nptr += 1
                                AData(J, I) = CStr(.NNMin(I))
                            End If
                        Next
                    End If
                Next
                If nptr > 0 Then MsgBox(All_Labels(2979, Language) & CStr(nptr) & All_Labels(2980, Language))
                ' Array.Copy treats both two-dimensional arrays as one flat row-major sequence of
                ' (DataCount + 1) * (NNParamsges + 1) cells. The rows only line up cell for cell
                ' when AData also has NNParamsges + 1 columns. Any exception here shows message 2978.
                dimension = (DataCount + 1) * (.NNParamsges + 1)
                ReDim ADataSimu(0 To DataCount, 0 To .NNParamsges)
                Array.Copy(AData, ADataSimu, dimension)

            End With
        Catch
            MsgBox(All_Labels(2978, Language))
        End Try
    End Sub
    ''' <summary>
    ''' Shifts each parameter column by its delayptr. Example: delayptr 2 makes row 5 take file row
    ''' 7. Rows that would come before row 1 reuse row 1, rows past the last reuse the last. spaltenptr lets several parameters read
    ''' the same file column with different shifts.
    ''' </summary>
    Public Sub SetDelays()
        'Delays runterrechnen 
        Dim ADelay(,) As String
        Dim help As String
        Dim I, J, IndexTime, nsumdelay As Integer
        Dim sumdeltime As Single
        With model1.Netz1
            nsumdelay = 0 : sumdeltime = 0.0
            For J = 1 To .NNParamsges
                ' Absolute values keep a delay of +2 and one of -2 from cancelling out.
                nsumdelay += Math.Abs(.delayptr(J))
            Next J
            ' sumdeltime is always 0 here, so only the delays decide: without any, AData keeps
            ' its file-column layout.
            If nsumdelay = 0 And sumdeltime = 0 Then Return 'keine Verzögerungszeit-> fertig
            'umspeichern um Verzögerungszeit zu berücksichtigen
            ReDim ADelay(0 To DataCount, 0 To .spaltenzahl)
            ' ADelay keeps the file layout while AData is rebuilt with one column per parameter.
            For I = 1 To DataCount
                For J = 1 To .spaltenzahl
                    ADelay(I, J) = AData(I, J)
                Next J
            Next I
            'Generiere Array mit Verzögerungszeiten 
            ReDim AData(0 To DataCount, 0 To .NNParamsges)
            For I = 1 To DataCount
                For J = 1 To .NNParamsges
                    ' Example with delayptr -3: row 2 gives IndexTime -1, so it takes file row 1.
                    IndexTime = I + .delayptr(J) 'data set for Parameter J is retarded or advanced by delayptr(J) 
                    If IndexTime > DataCount Then IndexTime = DataCount
                    If IndexTime < 1 Then 'für die ersten Werte vorhalten die ersten Daten nehmen
                        help = ADelay(1, .spaltenptr(J))
                    Else
                        help = ADelay(IndexTime, .spaltenptr(J))
                    End If
                    AData(I, J) = help
                Next J
            Next I
            ' Shrinks the temporary copy so its memory can be released.
            ReDim ADelay(1, 1)
        End With
    End Sub

    Private Sub DatenVerlaufForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
    End Sub

    ''' <summary>
    ''' Point info is dropped because the pixel scale changes with the size.
    ''' </summary>
    Private Sub DatenVerlaufForm_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        'Refresh plot when form size is changed 
        ContextMenuStrip1.Close()
        InfoOption = False
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Records the first zoom corner in data units, using the window of the last drawing.
    ''' </summary>
    Private Sub PictureBox1_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseDown
        Dim MX, MY As Single
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            'Start Zoom
            ContextMenuStrip1.Close()
            InfoOption = False
            MX = e.X
            MY = e.Y
            X0Zoom = XReTrafo(MX)
            Y0Zoom = YReTrafo(MY)
            X0ZoomMove = X0Zoom
            X1ZoomMove = X1Zoom
        End If
    End Sub
    ''' <summary>
    ''' The left button picks a point for the info text, the middle button resets the view and the
    ''' right button ends a zoom.
    ''' </summary>
    Private Sub picturebox1_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseUp
        Dim MX, MY As Single
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            'Datenpunkt anzeigen 
            MX = e.X
            MY = e.Y
            MouseX = XReTrafo(MX)
            MouseY = YReTrafo(MY)
            ' In ScaleType 2 curves use two different y transforms, so the click stays in pixels
            ' and Paint compares it with transformed curve values.
            If ScaleType = 2 Then MouseY = MY
            MouseButton = 1
            InfoOption = True
            MouseLeftClickCount += 1
        End If
        If e.Button = System.Windows.Forms.MouseButtons.Middle Then
            'Grafik zurücksetzen 
            GrafikReset()

        End If
        ' Only the x corners limit the next drawing; the y range is recomputed from the data.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            'Ende Zoom
            MX = e.X
            MY = e.Y
            X1Zoom = XReTrafo(MX)
            Y1Zoom = YReTrafo(MY)
            X1ZoomMove = X1Zoom
            Y1ZoomMove = Y1Zoom
            MouseButton = 3
            ZoomOption = True
            ' Clearing MouseMoveOption lets the next paint compute the zoomed window.
            MouseMoveOption = False
        End If
        PictureBox1.Refresh()
    End Sub

    ''' <summary>
    ''' Stops zooming when the x window has shrunk to almost nothing, relative to its size or, near
    ''' zero, in absolute terms, since the transforms divide by XO - XU.
    ''' </summary>
    Private Sub PictureBox1_MouseMove(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PictureBox1.MouseMove
        Dim MX, MY As Single
        Dim Dev As Single = Math.Abs(XO)
        If Math.Abs(XU) > Dev Then Dev = Math.Abs(XU)
        If Dev > 0.000001 Then
            If Math.Abs(XO - XU) / Dev < 0.0001 Then
                ZoomOption = False 'do not draw too high values 
                PictureBox1.Refresh()
                Return
            End If
        Else
            If Math.Abs(XO - XU) < 0.000001 Then
                ZoomOption = False 'do not draw too high values 
                PictureBox1.Refresh()
                Return
            End If

        End If

        ' While the right button is held, the moving corner follows the mouse and the ranges stay
        ' frozen.
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            'Zoom
            MX = e.X
            MY = e.Y
            X1ZoomMove = XReTrafo(MX)
            Y1ZoomMove = YReTrafo(MY)
            MouseMoveOption = True
        End If
        ' Repaints on every move, with or without a button pressed.
        PictureBox1.Refresh()

    End Sub
    ''' <summary>
    ''' Returns to the full row range with no zoom, info or rectangle.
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
    ''' <summary>
    ''' Inverse of the mapping in the Paint handler. With 200 rows, Value 250 and LargeChange 250
    ''' give X0Zoom 51 and X1Zoom 100.
    ''' </summary>
    Private Sub HScrollBar1_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll
        X0Zoom = HScrollBar1.Value * iPointsCount / 1000 + 1
        X1Zoom = HScrollBar1.LargeChange * iPointsCount / 1000 + X0Zoom - 1
        HScrollBarMoveOption = True
        ContextMenuStrip1.Close()
        InfoOption = False
        PictureBox1.Refresh()
    End Sub
    Private Sub CheckBoxHorizontal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxHorizontal.CheckedChanged
        PictureBox1.Refresh()
    End Sub
    Private Sub CheckBoxVertikal_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBoxVertikal.CheckedChanged
        PictureBox1.Refresh()
    End Sub
    ''' <summary>
    ''' No repaint here; the new start applies at the next paint. Text that is not a number falls
    ''' back to row 1.
    ''' </summary>
    Private Sub TextBox1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox1.TextChanged
        X0Zoom = 1
        If IsNumeric(TextBox1.Text) Then
            X0Zoom = CType(TextBox1.Text, Single)
        End If
        If X0Zoom < 1 Then X0Zoom = 1
        ZoomOption = True

    End Sub
    ''' <summary>
    ''' Text that is not a number falls back to the last row, and larger values are clamped to it.
    ''' </summary>
    Private Sub TextBox2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBox2.TextChanged
        X1Zoom = iPointsCount
        If IsNumeric(TextBox2.Text) Then
            X1Zoom = CType(TextBox2.Text, Single)
        End If
        If X1Zoom > iPointsCount Then X1Zoom = iPointsCount
        ZoomOption = True
    End Sub

    ''' <summary>
    ''' Demo versions show message 246 instead of copying.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button1.Click
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Return
        End If
        GenerateBitmap()
        Clipboard.SetDataObject(Bm)
    End Sub

    ''' <summary>
    ''' Draws the same chart onto a 1000 x 500 bitmap without point info or zoom rectangle. It
    ''' shares all range fields with the Paint handler, and Xhelp and yhelp keep the bitmap size
    ''' until PictureBox1 paints again.
    ''' </summary>
    Public Function GenerateBitmap() As Bitmap
        ' This local hides the field of the same name.
        Dim Gr2 As Graphics
        Dim xs As Integer = 1000
        Dim ys As Integer = 500
        Bm = New Bitmap(xs, ys)
        Gr2 = Graphics.FromImage(Bm)
        Dim blackPen As New Pen(Color.FromArgb(Linienfarbe(1)), 1.3)
        Dim BluePen As New Pen(Color.FromArgb(AxisFarbe), 1.5)
        Dim GreenPen As New Pen(Color.DarkGreen, 1)
        Dim P(0 To 4) As PointF
        Dim Pline() As PointF
        Gr2.Clear(Color.FromArgb(ChartBackFarbe))

        If MouseMoveOption = False Then
            XU = 1
            XO = iPointsCount
            YU = 1.0E+35
            YO = -YU
            For L = 1 To iLinesCount
                For I = 1 To iPointsCount
                    If Not Single.IsNaN(YP(L, I)) Then
                        If YP(L, I) < YU Then YU = YP(L, I)
                        If YP(L, I) > YO Then YO = YP(L, I)
                    End If
                Next
            Next
            If ZoomOption = True Then
                XU = X0Zoom
                If X1Zoom < XU Then XU = X1Zoom
                XO = X1Zoom
                If X0Zoom > XO Then XO = X0Zoom
            End If
            optimum_plotrange(YU, YO, YUopt, YOopt, YoptTicks)
            YU = YUopt : YO = YOopt

            von = Math.Floor(XU)
            If von < 1 Then von = 1
            XU = von
            bis = Math.Ceiling(XO)
            If bis > iPointsCount Then bis = iPointsCount
            XO = bis

            HScrollBar1.Value = CType(1000 * (von - 1) / iPointsCount, Integer)
            If HScrollBarMoveOption = False Then
                HScrollBar1.LargeChange = CType(1000 * (bis + 1 - von) / iPointsCount, Integer)
            End If
        End If

        If ScaleType = 1 Then
            YU = 0 : YO = 100 : YoptTicks = 5
        End If
        If ScaleType = 2 Then
            YU = YLAU : YO = YLAO : YoptTicks = YAxisTicks
        End If

        ' The drawing area is sized to the bitmap, not to PictureBox1.
        Xhelp = xs - LRand - RRand
        yhelp = ys - ORand - URand
        ReDim Pline(0 To 1)

        ' As in the Paint handler, this raises the TextChanged handlers and sets ZoomOption.
        TextBox1.Text = von : TextBox2.Text = bis

        For L = 1 To iLinesCount
            Dim Index As Integer = L Mod 10
            Index += 1
            blackPen.Color = Color.FromArgb(Linienfarbe(Index))
            For I = von To bis - 1
                If Not Single.IsNaN(YP(L, I)) And Not Single.IsNaN(YP(L, I + 1)) Then
                    If ScaleType < 2 Then
                        Pline(0).X = XTrafo(I)
                        Pline(0).Y = YTrafo(YP(L, I))

                        Pline(1).X = XTrafo(I + 1)
                        Pline(1).Y = YTrafo(YP(L, I + 1))
                    End If
                    If ScaleType = 2 Then
                        Pline(0).X = XTrafo(I)
                        Pline(1).X = XTrafo(I + 1)
                        If YAxisStatus(PlotPtr(L)) = 0 Then

                            Pline(0).Y = YLATrafo(YP(L, I))
                            Pline(1).Y = YLATrafo(YP(L, I + 1))

                        Else
                            Pline(0).Y = YRATrafo(YP(L, I))
                            Pline(1).Y = YRATrafo(YP(L, I + 1))
                        End If
                    End If

                    Gr2.DrawLines(blackPen, Pline)
                End If
            Next
        Next

        ReDim Pline(0 To 1)

        XAxisY = YU
        If YU < 0 And YO > 0 Then XAxisY = 0
        Pline(0).X = XTrafo(XU) : Pline(0).Y = YTrafo(XAxisY)
        Pline(1).X = XTrafo(XO) : Pline(1).Y = YTrafo(XAxisY)
        Gr2.DrawLines(BluePen, Pline)
        Dim intervall As Integer = bis - von
        Dim divider As Integer = 1

        If intervall > 50 And intervall <= 100 Then divider = 5
        If intervall > 100 And intervall <= 500 Then divider = 10
        If intervall > 500 And intervall <= 2000 Then divider = 20
        If intervall > 2000 And intervall <= 5000 Then divider = 100
        If intervall > 5000 And intervall <= 20000 Then divider = 200
        If intervall > 20000 And intervall <= 50000 Then divider = 1000
        If intervall > 50000 Then divider = 10000

        If ScaleType = 2 Then
            If XAxisType = 2 Then
                divider = CInt(60 / AbTastIntervall)
            End If
            If XAxisType = 3 Then
                divider = CInt(3600 / AbTastIntervall)
            End If
            If XAxisType = 4 Then
                divider = CInt(86400 / AbTastIntervall)
            End If
        End If

        If divider = 0 Then divider = 1
        For I = 0 To intervall
            Dim x As Single = XU + I * (XO - XU) / (intervall)
            If CInt(x) Mod divider = 0 Then
                Pline(0).X = XTrafo(x) : Pline(0).Y = YTrafo(XAxisY)
                Pline(1).X = XTrafo(x) : Pline(1).Y = YTrafo(XAxisY) + 5
                Gr2.DrawLines(BluePen, Pline)
                If CInt(x) Mod (divider * 5) = 0 Then
                    Pline(0).X = XTrafo(x) : Pline(0).Y = YTrafo(XAxisY)
                    Pline(1).X = XTrafo(x) : Pline(1).Y = YTrafo(XAxisY) + 10
                    If CheckBoxVertikal.Checked Then
                        Pline(0).X = XTrafo(x) : Pline(0).Y = YTrafo(YU)
                        Pline(1).X = XTrafo(x) : Pline(1).Y = YTrafo(YO)
                    End If
                    Gr2.DrawLines(BluePen, Pline)
                    Dim stemp As String = CStr(x)
                    If ScaleType = 2 And XAxisType > 0 Then
                        If XAxisType = 1 Then stemp = CStr(x * AbTastIntervall)
                        If XAxisType = 2 Then stemp = CStr(x * AbTastIntervall / 60)
                        If XAxisType = 3 Then stemp = CStr(x * AbTastIntervall / 3600)
                        If XAxisType = 4 Then stemp = CStr(x * AbTastIntervall / 86400)
                    End If
                    Gr2.DrawString(stemp, fnt, System.Drawing.Brushes.Black, XTrafo(x) - 5, YTrafo(XAxisY) + 10)
                End If

            End If
        Next
        Dim XT, YT As Single
        XT = XTrafo((XO + XU) / 2) - 40
        YT = YTrafo(XAxisY) + 25
        Dim stext As String = All_Labels(2974, Language)
        If ScaleType = 2 And XAxisType > 0 Then
            If XAxisType = 1 Then stext = All_Labels(2970, Language)
            If XAxisType = 2 Then stext = All_Labels(2971, Language)
            If XAxisType = 3 Then stext = All_Labels(2972, Language)
            If XAxisType = 4 Then stext = All_Labels(2973, Language)
        End If
        Gr2.DrawString(stext, fnt, System.Drawing.Brushes.Black, XT, YT)
        'Axis 
        YAxisX = XU
        If XU < 0 And XO > 0 Then YAxisX = 0
        Pline(0).X = XTrafo(YAxisX) : Pline(0).Y = YTrafo(YU)
        Pline(1).X = XTrafo(YAxisX) : Pline(1).Y = YTrafo(YO)
        Gr2.DrawLines(BluePen, Pline)
        'y-Achse-links
        For I = 0 To YoptTicks
            Dim y As Single = YU + I * (YO - YU) / YoptTicks
            If Math.Abs(y) < 0.0001 * (YO - YU) Then y = 0
            Pline(0).X = XTrafo(YAxisX) : Pline(0).Y = YTrafo(y)
            Pline(1).X = XTrafo(YAxisX) - 5 : Pline(1).Y = YTrafo(y)
            If CheckBoxHorizontal.Checked Then
                Pline(0).X = XTrafo(XU) : Pline(0).Y = YTrafo(y)
                Pline(1).X = XTrafo(XO) : Pline(1).Y = YTrafo(y)
            End If
            Gr2.DrawLines(BluePen, Pline)
            Gr2.DrawString(CStr(y), fnt, System.Drawing.Brushes.Black, XTrafo(YAxisX) - 60, YTrafo(y) - 5)
        Next
        'y-Achse-rechts
        If ScaleType = 2 Then
            YAxisX = XO
            Pline(0).X = XTrafo(YAxisX) : Pline(0).Y = YTrafo(YU)
            Pline(1).X = XTrafo(YAxisX) : Pline(1).Y = YTrafo(YO)
            Gr2.DrawLines(BluePen, Pline)

            For I = 0 To YoptTicks
                Dim y As Single = YU + I * (YO - YU) / YoptTicks
                If Math.Abs(y) < 0.0001 * (YO - YU) Then y = 0
                Pline(0).X = XTrafo(YAxisX) : Pline(0).Y = YTrafo(y)
                Pline(1).X = XTrafo(YAxisX) + 5 : Pline(1).Y = YTrafo(y)
                Gr2.DrawLines(BluePen, Pline)
                Dim yra As Single = YRAU + I * (YRAO - YRAU) / YoptTicks
                Gr2.DrawString(CStr(yra), fnt, System.Drawing.Brushes.Black, XTrafo(YAxisX) + 10, YTrafo(y) - 5)
            Next

        End If

        'Legend 
        For L = 1 To iLinesCount
            Dim Dx, Dy As Single
            Dx = XTrafo(XO) + 10
            If ScaleType = 2 Then Dx += 50
            Dy = ORand + (L - 1) * 20
            Pline(0).X = Dx : Pline(0).Y = Dy
            Pline(1).X = Dx + 10 : Pline(1).Y = Dy
            Dim Index As Integer = L Mod 10
            Index += 1
            blackPen.Color = Color.FromArgb(Linienfarbe(Index))
            blackPen.Width = 2
            Gr2.DrawLines(blackPen, Pline)
            Dim TextBrush As New SolidBrush(blackPen.Color)
            stext = iLineNames(L)
            If ScaleType = 2 And YAxisStatus(PlotPtr(L)) = 1 Then stext = stext & "  RA"
            Gr2.DrawString(stext, fnt, TextBrush, Dx + 20, Dy - 10)
        Next

        ' The Bm field keeps the same image for Button1.
        Return Bm
    End Function

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click
        'Ausgabespalten darstellen 
        SetPlotData()
    End Sub
    ''' <summary>
    ''' For each row from Anfang to Ende, reads the input cells of ADataSimu, runs NNFunction and
    ''' writes the outputs back into their parameter columns of the same row.
    ''' </summary>
    Private Sub DynaSimCalc(ByVal Anfang As Integer, ByVal Ende As Integer)
        'Simulation: run calculations 
        Dim I, J, Index As Integer
        Dim netin(), outval() As String
        With model1.Netz1
            ' Index 0 is unused; netin(J) belongs to InputParentIndex(J) and outval(J) to
            ' OutputParentIndex(J).
            ReDim netin(0 To .InputCount), outval(0 To .OutputCount)
            For I = Anfang To Ende
                For J = 1 To .InputCount
                    Index = .InputParentIndex(J)
                    netin(J) = ADataSimu(I, Index)
                Next J
                .NNFunction(netin, outval)
                For J = 1 To .OutputCount
                    Index = .OutputParentIndex(J)
                    ADataSimu(I, Index) = outval(J)
                Next J
            Next I
        End With
    End Sub
    ''' <summary>
    ''' Like DynaSimCalc, but each output is also written into the input columns that read the same
    ''' file column, so later rows can use earlier results.
    ''' </summary>
    Private Sub DynaSimCalcAutoReg(ByVal Anfang As Integer, ByVal Ende As Integer)
        'Simulation: run calculations with Auto-Regression 
        Dim I, J, K, Index As Integer
        Dim netin(), outval() As String
        Dim maxdelay, col As Integer
        Dim index2, DT As Integer
        With model1.Netz1
            'Determine maximum of delay times 
            maxdelay = 0
            For I = 1 To .NNParamsges
                If Math.Abs(.delayptr(I)) > maxdelay Then maxdelay = Math.Abs(.delayptr(I))
            Next
            ' Keeps every row I - delayptr inside 1..DataCount. With a largest delay of 3 and 100
            ' rows, rows 4 to 97 are calculated.
            If Anfang < maxdelay + 1 Then Anfang = maxdelay + 1
            If Ende > DataCount - maxdelay Then Ende = DataCount - maxdelay

            ReDim netin(0 To .InputCount), outval(0 To .OutputCount)
            For I = Anfang To Ende
                For J = 1 To .InputCount
                    Index = .InputParentIndex(J)
                    netin(J) = ADataSimu(I, Index)
                Next J
                .NNFunction(netin, outval)
                For J = 1 To .OutputCount
                    Index = .OutputParentIndex(J)
                    ADataSimu(I, Index) = outval(J)
                Next J
                'write data to related input columns 
                For J = 1 To .OutputCount
                    Index = .OutputParentIndex(J)
                    col = .spaltenptr(Index)
                    For K = 1 To .InputCount
                        index2 = .InputParentIndex(K)
                        If .spaltenptr(index2) = col Then
                            DT = .delayptr(index2)
                            'Zelle index - delay_time, Index neu setzen 
                            ADataSimu(I - DT, index2) = ADataSimu(I, Index)
                        End If
                    Next K
                Next J
            Next I
        End With
    End Sub


    Private Sub Splitter1_SplitterMoved(ByVal sender As System.Object, ByVal e As System.Windows.Forms.SplitterEventArgs) Handles Splitter1.SplitterMoved
        PictureBox1.Refresh()
        Panel1.VerticalScroll.Value = 0
    End Sub
    ''' <summary>
    ''' Sets AutoReg to 1 when any output shares its file column (spaltenptr) with an input;
    ''' otherwise Button4 is hidden.
    ''' </summary>
    Private Sub CheckAutoReg()
        'In case of auto regression the output columns must be switched on 
        AutoReg = 0
        With model1.Netz1
            For J As Integer = 1 To .OutputCount
                Dim colout As Integer = .OutputParentIndex(J)
                Dim col As Integer = .spaltenptr(colout)
                For K As Integer = 1 To .InputCount
                    Dim colin As Integer = .InputParentIndex(K)
                    If .spaltenptr(colin) = col Then
                        AutoReg = 1
                    End If
                Next K
            Next J
        End With
        If AutoReg = 1 Then MsgBox(All_Labels(2969, Language))
        If AutoReg = 0 Then Button4.Visible = False
    End Sub
    ''' <summary>
    ''' Runs the feedback calculation over all rows on the current ADataSimu, without restoring
    ''' AData first.
    ''' </summary>
    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        'Sub Handels "Autoregress"
        DynaSimCalcAutoReg(1, DataCount)
        SetPlotData()

    End Sub
    ''' <summary>
    ''' Copies the measured values back over the working copy, with the same flat cell count as
    ''' LoadFile.
    ''' </summary>
    Private Sub DynaSimReset()
        'Reset Simulation 
        Dim dimension As Integer
        dimension = (DataCount + 1) * (model1.Netz1.NNParamsges + 1)
        Array.Copy(AData, ADataSimu, dimension)
    End Sub
    ''' <summary>
    ''' Restores measured inputs, then recalculates only the visible rows von..bis, without
    ''' feedback.
    ''' </summary>
    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        'Sub Handels "Original Data"
        DynaSimReset()
        DynaSimCalc(von, bis)
        SetPlotData()
    End Sub
    Private Sub Button6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button6.Click
        'Sub: Change Input Parameter in the Range von ... to ...
        Simulation()
    End Sub

    ''' <summary>
    ''' Overwrites the chosen input over a row range with a step or a ramp, copies it into inputs
    ''' that read the same file column, recalculates with feedback and redraws.
    ''' </summary>
    Private Sub Simulation()
        'Simulation
        Dim I, K, index1, index2, DT As Integer
        Dim col, IndexValue, index, Anfang, Ende As Integer
        Dim OutputValue As Single
        ' Empty or non-numeric range boxes default to the visible window.
        If IsNumeric(TextBox3.Text) = False Then TextBox3.Text = von
        If IsNumeric(TextBox4.Text) = False Then TextBox4.Text = bis
        Anfang = CInt(TextBox3.Text)
        Ende = CInt(TextBox4.Text)
        If Anfang < 1 Then
            Anfang = 1
            TextBox3.Text = CStr(Anfang)
        End If
        If Ende > DataCount Then
            Ende = DataCount
            TextBox4.Text = CStr(Ende)
        End If
        ' At least two rows are needed; the ramp also divides by Ende - Anfang.
        If Anfang >= Ende Then
            MsgBox(All_Labels(2689, Language))
            Return
        End If
        If IsNumeric(TextBox5.Text) = False Then
            MsgBox(All_Labels(2690, Language))
            Return
        End If
        OutputValue = CType(TextBox5.Text, Single)

        ' ComboBox1 entries are 0-based and IndependentInput is 1-based.
        index = ComboBox1.SelectedIndex + 1
        IndexValue = IndependentInput(index)
        ' In percent view the typed value is converted back: 75 with NNMin 10 and NNMax 30 gives
        ' 25.
        If ScaleType = 1 Then
            With model1.Netz1
                OutputValue = .NNMin(IndexValue) + OutputValue * (.NNMax(IndexValue) - .NNMin(IndexValue)) / 100
            End With
        End If

        'Veränderte Eingabe in die Datenspalte schreiben
        If RadioButton2.Checked = True Then
            ' Step: every row of the range gets the same value.
            For I = Anfang To Ende
                ADataSimu(I, IndexValue) = OutputValue
            Next I
        Else
            ' Ramp from the current value at Anfang to the target at Ende: from 5 to 15 over rows
            ' 10..20, row 15 gets 10.
            Dim altv, neuv, rampv As Single
            altv = CType(ADataSimu(Anfang, IndexValue), Single)
            neuv = OutputValue
            For I = Anfang To Ende
                rampv = altv + (I - Anfang) * ((neuv - altv) / (Ende - Anfang))
                ADataSimu(I, IndexValue) = rampv
            Next I
        End If

        ' Other inputs on the same file column read it with their own delay. With delayptr 2 and
        ' rows 10..20, their rows 8..18 take rows 10..20 of the changed column.
        With model1.Netz1
            col = .spaltenptr(IndexValue)
            For K = 1 To .InputCount
                index = .InputParentIndex(K)
                If .spaltenptr(index) = col And index <> IndexValue Then
                    DT = .delayptr(index)
                    index1 = Anfang - DT
                    index2 = Ende - DT
                    If index1 < 1 Then index1 = 1 'wegen Verzögerungszeit
                    If index2 > DataCount Then index2 = DataCount 'wegen Verzögerungszeit
                    For I = index1 To index2
                        ADataSimu(I, index) = ADataSimu(I + DT, IndexValue)
                    Next I
                End If
            Next K
        End With

        ' The changed values are stored as text by implicit conversion before the network reads
        ' them.
        DynaSimCalcAutoReg(Anfang, Ende)
        SetPlotData()

    End Sub

    ''' <summary>
    ''' Converts the nearest line number back to its parameter by counting plotted parameters in the
    ''' same order as SetPlotData, then selects it in ComboBox1 if it is an independent input.
    ''' </summary>
    Private Sub KurveToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles KurveToolStripMenuItem.Click
        Dim i, j As Integer
        Dim ptr As Integer = 0
        Dim sptr As Integer
        With model1.Netz1
            For i = 1 To .NNParamsges
                If AusgabeStatus(i) = 1 Then
                    ptr += 1
                    If ptr = DataSetNextCurve Then sptr = i
                End If
            Next
            For j = 1 To IndependentInputCount
                If IndependentInput(j) = sptr Then ComboBox1.SelectedIndex = j - 1
            Next j
        End With

    End Sub

    ''' <summary>
    ''' Copies the value of the nearest point into the simulation target box.
    ''' </summary>
    Private Sub WertToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles WertToolStripMenuItem.Click
        TextBox5.Text = Sformat(YP(DataSetNextCurve, DataSetNextIndex), 3)

    End Sub

    ''' <summary>
    ''' Uses the row of the last clicked point as start of the simulation range.
    ''' </summary>
    Private Sub VonToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles VonToolStripMenuItem.Click
        TextBox3.Text = CStr(DataSetNextIndex)
    End Sub

    ''' <summary>
    ''' Uses the row of the last clicked point as end of the simulation range.
    ''' </summary>
    Private Sub BisToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BisToolStripMenuItem.Click
        TextBox4.Text = CStr(DataSetNextIndex)
    End Sub

    Private Sub SchliessenToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles SchliessenToolStripMenuItem.Click
        ContextMenuStrip1.Close()
        InfoOption = False
    End Sub

    ''' <summary>
    ''' Raw-value view with the standard right margin.
    ''' </summary>
    Private Sub RadioButton3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton3.Click
        ScaleType = 0
        RRand = 150
        ContextMenuStrip1.Close()
        InfoOption = False
        SetPlotData()
    End Sub

    ''' <summary>
    ''' Percent view with the standard right margin; SetPlotData recomputes YP in percent.
    ''' </summary>
    Private Sub RadioButton4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton4.Click
        ScaleType = 1
        RRand = 150
        ContextMenuStrip1.Close()
        InfoOption = False
        SetPlotData()
    End Sub

    ''' <summary>
    ''' Seeds unset axis ranges and ticks from the current plot before switching to two axes, so the
    ''' first two-axis view matches the previous one.
    ''' </summary>
    Private Sub RadioButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.Click
        If YLAU = 0 And YLAO = 0 Then
            YLAU = YU : YLAO = YO
        End If
        If YRAU = 0 And YRAO = 0 Then
            YRAU = YU : YRAO = YO
        End If
        If YAxisTicks = 0 Then YAxisTicks = YoptTicks
        ScaleType = 2
        RRand = 200
        ContextMenuStrip1.Close()
        InfoOption = False
        SetPlotData()
    End Sub

    ''' <summary>
    ''' Same steps when the button becomes checked from code, for example in Button7, Button10 or
    ''' Button9.
    ''' </summary>
    Private Sub RadioButton5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton5.CheckedChanged
        If RadioButton5.Checked = True Then
            If YLAU = 0 And YLAO = 0 Then
                YLAU = YU : YLAO = YO
            End If
            If YRAU = 0 And YRAO = 0 Then
                YRAU = YU : YRAO = YO
            End If
            If YAxisTicks = 0 Then YAxisTicks = YoptTicks
            ScaleType = 2
            RRand = 200
            ContextMenuStrip1.Close()
            InfoOption = False
            SetPlotData()
        End If

    End Sub

    ''' <summary>
    ''' Switches to two axes and opens Panel2 with their settings.
    ''' </summary>
    Private Sub Button7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button7.Click
        'Sub Handels "Special"
        ContextMenuStrip1.Close()
        InfoOption = False
        RadioButton5.Checked = True
        AusgabeSpecific()
    End Sub

    Private Sub Button10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button10.Click
        'Axis Scale 
        If Not (IsNumeric(TextBox6.Text) And IsNumeric(TextBox7.Text) And IsNumeric(TextBox9.Text) And IsNumeric(TextBox10.Text) And IsNumeric(TextBox8.Text) And IsNumeric(TextBox11.Text)) Then
            MsgBox(All_Labels(2690, Language))
            Return
        End If
        YLAU = CType(TextBox6.Text, Single)
        YLAO = CType(TextBox7.Text, Single)
        YRAU = CType(TextBox9.Text, Single)
        YRAO = CType(TextBox10.Text, Single)
        YAxisTicks = CType(TextBox8.Text, Integer)
        XAxisType = ComboBox2.SelectedIndex
        ' XAxisType above 0 divides by AbTastIntervall, so 0 is refused.
        If XAxisType > 0 And CType(TextBox11.Text, Single) = 0 Then
            MsgBox(All_Labels(2981, Language))
            Return
        End If
        AbTastIntervall = CType(TextBox11.Text, Single)

        Panel2.Visible = False
        ' Setting Checked runs the CheckedChanged handler, and with it SetPlotData, only when
        ' RadioButton5 was not already checked.
        RadioButton5.Checked = True
    End Sub
    ''' <summary>
    ''' Fills Panel2: ListBox1 with left-axis parameters, ListBox2 with right-axis ones, in
    ''' parameter order, plus the current ranges, tick count, unit and AbTastIntervall.
    ''' </summary>
    Private Sub AusgabeSpecific()
        'Specifications for 2 different axis
        If YLAU = 0 And YLAO = 0 Then
            YLAU = YU : YLAO = YO
        End If
        If YRAU = 0 And YRAO = 0 Then
            YRAU = YU : YRAO = YO
        End If
        If YAxisTicks = 0 Then YAxisTicks = YoptTicks
        Dim i As Integer
        With model1.Netz1
            ListBox1.Items.Clear()
            ListBox2.Items.Clear()
            For i = 1 To .NNParamsges
                If YAxisStatus(i) = 0 Then
                    ListBox1.Items.Add(.ParameterNames(i))
                Else
                    ListBox2.Items.Add(.ParameterNames(i))
                End If
            Next

        End With
        ComboBox2.SelectedIndex = XAxisType
        TextBox6.Text = YLAU : TextBox7.Text = YLAO
        TextBox9.Text = YRAU : TextBox10.Text = YRAO
        TextBox8.Text = CStr(YAxisTicks)
        TextBox11.Text = AbTastIntervall

        Panel2.Visible = True
    End Sub
    ''' <summary>
    ''' Moves selected parameters from the left to the right axis. List position i is matched to the
    ''' (i + 1)-th parameter that has YAxisStatus 0, because ListBox1 shows those in parameter
    ''' order.
    ''' </summary>
    Private Sub Button11_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim i, j, it, k, ptr As Integer
        With model1.Netz1
            For i = 0 To ListBox1.Items.Count - 1
                If ListBox1.SelectedItems.Contains(ListBox1.Items(i)) = True Then
                    j = i + 1
                    k = 0
                    For it = 1 To .NNParamsges
                        If YAxisStatus(it) = 0 Then
                            k += 1
                            If k = j Then YAxisStatus(it) = 1
                        End If
                    Next
                End If
            Next
        End With
        AusgabeSpecific()
        ' Reselects the same position so repeated clicks move the following entries. With nothing
        ' selected, j stays 0, ptr is -1 and the selection is cleared.
        ptr = j - 1
        If ptr < ListBox1.Items.Count And ListBox1.Items.Count > 0 Then ListBox1.SelectedIndex = ptr
    End Sub

    ''' <summary>
    ''' Mirror of Button11: moves selected parameters from the right axis back to the left.
    ''' </summary>
    Private Sub Button12_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim i, j, it, k, ptr As Integer
        With model1.Netz1
            For i = 0 To ListBox2.Items.Count - 1
                If ListBox2.SelectedItems.Contains(ListBox2.Items(i)) = True Then
                    j = i + 1
                    k = 0
                    For it = 1 To .NNParamsges
                        If YAxisStatus(it) = 1 Then
                            k += 1
                            If k = j Then YAxisStatus(it) = 0
                        End If
                    Next
                End If
            Next
        End With
        AusgabeSpecific()
        ptr = j - 1
        If ptr < ListBox2.Items.Count And ListBox2.Items.Count > 0 Then ListBox2.SelectedIndex = ptr
    End Sub

    Private Sub RadioButton5_Clickt(ByVal sender As Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' File layout: header line, ScaleType, then AusgabeStatus and YAxisStatus per parameter, then
    ''' YLAU, YLAO, YRAU, YRAO, YAxisTicks, XAxisType and AbTastIntervall. Loading reads the same
    ''' order, so the parameter count must match. Errors are shown.
    ''' </summary>
    Private Sub Button8_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button8.Click
        'speichern (lplt)
        Dim j As Integer
        Dim SaveFile As New SaveFileDialog
        Dim storename As String
        Dim Textstream As StreamWriter
        Try
            ' The suggested name is built from model1.path and model1.applicationname with the
            ' .lplt extension.
            storename = model1.path & "\" & model1.applicationname & ".lplt"
            SaveFile.FileName = storename
            SaveFile.Filter = All_Labels(2982, Language)
            If SaveFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                storename = SaveFile.FileName
            Else
                Return
            End If
            Textstream = New StreamWriter(storename)
            With model1.Netz1
                ' This fixed first line is what Button9 checks before reading.
                Textstream.WriteLine("NNTool_2010_lplt")

                Textstream.WriteLine(ScaleType)
                For j = 1 To .NNParamsges
                    Textstream.WriteLine(AusgabeStatus(j))
                    Textstream.WriteLine(YAxisStatus(j))
                Next j
            End With
            Textstream.WriteLine(YLAU)
            Textstream.WriteLine(YLAO)
            Textstream.WriteLine(YRAU)
            Textstream.WriteLine(YRAO)
            Textstream.WriteLine(YAxisTicks)
            Textstream.WriteLine(XAxisType)
            Textstream.WriteLine(AbTastIntervall)
            Textstream.Close()

        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reads a .lplt file in the order Button8 writes it, then reapplies the checks and the scale
    ''' type and redraws.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click
        'laden
        If VersionType = "Demo" Then
            MsgBox(All_Labels(246, Language))
            Return
        End If
        Dim j As Integer
        Dim ReadFile As New OpenFileDialog
        Dim Textstream As StreamReader
        Dim storename As String
        Dim cstring As String
        Try
            storename = model1.path & "\" & model1.applicationname & ".lplt"
            ReadFile.FileName = storename
            ReadFile.Filter = All_Labels(2982, Language)
            If ReadFile.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                storename = ReadFile.FileName
            Else
                Return
            End If
            Textstream = New StreamReader(storename)
            cstring = Textstream.ReadLine
            ' A file without the expected first line is rejected before any setting changes.
            If cstring <> "NNTool_2010_lplt" Then
                Textstream.Close()
                MsgBox(All_Labels(2983, Language))
                Return
            End If
            With model1.Netz1
                ScaleType = CType(Textstream.ReadLine, Integer)
                For j = 1 To .NNParamsges
                    AusgabeStatus(j) = CType(Textstream.ReadLine, Integer)
                    YAxisStatus(j) = CType(Textstream.ReadLine, Integer)
                Next j
                YLAU = CType(Textstream.ReadLine, Single)
                YLAO = CType(Textstream.ReadLine, Single)
                YRAU = CType(Textstream.ReadLine, Single)
                YRAO = CType(Textstream.ReadLine, Single)
                YAxisTicks = CType(Textstream.ReadLine, Integer)
                XAxisType = CType(Textstream.ReadLine, Integer)
                AbTastIntervall = CType(Textstream.ReadLine, Single)

                Textstream.Close()

                ' The checked items follow the loaded AusgabeStatus; SetPlotData may still uncheck
                ' parameters that fail its rule.
                For j = 1 To .NNParamsges
                    If AusgabeStatus(j) = 0 Then
                        CheckedListBox1.SetItemChecked(j - 1, False)
                    Else
                        CheckedListBox1.SetItemChecked(j - 1, True)
                    End If
                Next j
                ' Sets the radio button and right margin for the loaded scale type; checking
                ' RadioButton5 can already run SetPlotData through its handler.
                If ScaleType = 0 Then
                    RadioButton3.Checked = True : RRand = 150
                End If
                If ScaleType = 1 Then
                    RadioButton4.Checked = True : RRand = 150
                End If
                If ScaleType = 2 Then
                    RadioButton5.Checked = True : RRand = 200
                End If

            End With
            SetPlotData()
        Catch
            ' Textstream is still Nothing when the failure came before the file was opened.
            If Textstream IsNot Nothing Then Textstream.Close()
            MsgBox(All_Labels(2983, Language))
        End Try
    End Sub
    ''' <summary>
    ''' Takes the captions from All_Labels by fixed numbers in the current Language.
    ''' </summary>
    Public Sub SetLabels()
        Text = All_Labels(22, Language)
        Button3.Text = All_Labels(2660, Language)
        Button8.Text = All_Labels(2674, Language)
        Button9.Text = All_Labels(2675, Language)
        GroupBox1.Text = All_Labels(2676, Language)
        GroupBox2.Text = All_Labels(2677, Language)
        GroupBox4.Text = All_Labels(2678, Language)
        GroupBox6.Text = All_Labels(2652, Language)
        GroupBox7.Text = All_Labels(2679, Language)
        GroupBox8.Text = All_Labels(2680, Language)
        GroupBox9.Text = All_Labels(2683, Language)
        Label1.Text = All_Labels(2681, Language)
        Label2.Text = All_Labels(2682, Language)
        Label6.Text = All_Labels(2984, Language)
        Label7.Text = All_Labels(2985, Language)
        Label10.Text = All_Labels(2686, Language)
        Label11.Text = All_Labels(2684, Language)
        Label12.Text = All_Labels(2685, Language)
        RadioButton3.Text = All_Labels(2653, Language)
        RadioButton4.Text = All_Labels(2654, Language)
        CheckBoxVertikal.Text = All_Labels(2687, Language)
    End Sub

End Class
