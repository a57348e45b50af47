' Builds a cross-section chart on a TeeChart form when the form loads: the load handler reads
' station, colour, topo and section data, turns them into plot coordinates, then draws either an
' elevation plot or a plain section. CalcCoords does most of the work: it finds the horizontal and
' vertical extents, widens them, maps eastings and northings onto a 0 to 100 scale, and divides
' topo elevations by the plot scale. GetTopoElev and Getxybear change arrays in place (signs, and
' degrees to radians), so a second call works on values that have already been changed. Most state
' lives in the form's fields and in shared globals. Loops run from index 1, and slot 0 only serves
' as the "previous station" for the first row.
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports System.Runtime.InteropServices

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Private SectTitle As String
    Private OffsetXInt As Integer
    Private OffsetYInt As Integer
    Private XMinSect As Single
    Private XMaxSect As Single
    Private YMinSect As Single
    Private YMaxSect As Single
    Private JustStarted As Boolean
    Private UseTopo As Boolean
    ''' <summary>
    ''' Topo elevation at each station, 1 to NumStns. GetTopoElev flips its sign and shifts it, or
    ''' sets it to zero when topo is off, and CalcCoords divides it by PlotScale to get TopoY.
    ''' </summary>
    Private ElevLine() As Single
    Private VerticalOnly As Boolean
    Private FreeBoard As Single
    Private BothScales As String
    Private GotXminmax As Boolean
    Private AutoSetBounds As Boolean
    Private NumStns As Integer
    Private StartPt As Single
    Private EndPt As Single
    Private OffsetX As Single
    Private OffsetY As Single
    ''' <summary>
    ''' After CalcCoords, Easting and Northing hold station positions as a percentage (0 to 100) of
    ''' the horizontal range, and Distance holds the station elevation, raised by FreeBoard when
    ''' topo is used.
    ''' </summary>
    Private Easting() As Single
    Private Northing() As Single
    Private Distance() As Single
    Private StnDist() As Single
    Private TopoY() As Single
    Private BaseOffset As Single
    Private DiffX As Single
    Private DiffY As Single
    Private TopoEast() As Single
    Private TopoNorth() As Single
    Private TopoElevs() As Single
    ''' <summary>
    ''' Count of topo rows, declared Single; it is the upper bound of the topo loops, whose counters
    ''' are also Single.
    ''' </summary>
    Private RowsInTopo As Single
    Private StnNm() As Single
    Private Devx() As Single
    Private Devy() As Single
    Private Azimuth() As Single
    Private SectLen() As Single
    Private startd() As Single
    Private LengthFact As Single
    Private WidthFact As Single
    ''' <summary>
    ''' YTopMin and YTopMax hold the horizontal extent (easting or northing) that CalcCoords maps
    ''' onto 0 to 100, while ZoomMin and ZoomMax hold the vertical zoom limits.
    ''' </summary>
    Private YTopMax As Single
    Private ZoomMax As Single
    Private YTopMin As Single
    Private ZoomMin As Single
    Private Z1() As Single
    Private Y1() As Single
    Private X1() As Single
    Private StnEast() As Single
    Private StnNorth() As Single
    Private StnElev() As Single
    Private StnNum() As String
    ''' <summary>
    ''' Factor by which topo elevations are divided, and, with topo on, the lower Y bound too;
    ''' CalcCoords sets it from BothScales.
    ''' </summary>
    Private PlotScale As Single
    Private XminScr As Single
    Private XmaxScr As Single
    Private LowestPt As Single
    Private TopoMin As Single

    ''' <summary>
    ''' With topo on, normalises the topo profile and the station elevation line; with topo off,
    ''' sets the elevation line to zero. A runtime error jumps to Err_ and the sub returns quietly,
    ''' leaving the arrays as far as they got.
    ''' </summary>
    Public Sub GetTopoElev()                    'Gets the max's and minimums for topo line
        On Error GoTo Err_
        Select Case UseTopo
            Case True
                'Get the minimum and maximum values
                XMinSect = 9.9E+21
                YMinSect = XMinSect
                XMaxSect = -9.9E+21
                YMaxSect = -9.9E+21

                ' The first pass negates each topo elevation and stores the absolute values of the
                ' highest and lowest negated values in TopoMaxAbs and TopoMinAbs. For example,
                ' topo values 100 and 150 become -100 and -150, giving TopoMaxAbs 100 and
                ' TopoMinAbs 150.
                For j As Single = 1 To RowsInTopo
                    TopoElevs(j) = -TopoElevs(j)
                    If TopoElevs(j) > YMaxSect Then
                        TopoMaxAbs = TopoElevs(j)
                        YMaxSect = TopoElevs(j)
                        TopoMaxAbs = System.Math.Abs(TopoMaxAbs)
                    End If
                    If TopoElevs(j) < YMinSect Then
                        TopoMinAbs = TopoElevs(j)
                        TopoMinAbs = System.Math.Abs(TopoMinAbs)
                        YMinSect = TopoElevs(j)
                    End If
                Next
                XMinSect = 9.9E+21
                YMinSect = XMinSect
                XMaxSect = -9.9E+21
                YMaxSect = -9.9E+21
                ' The second pass negates again, so TopoElevs has its input signs back, and the
                ' extremes are found afresh on those values.
                For j As Single = 1 To RowsInTopo
                    TopoElevs(j) = -TopoElevs(j)
                    If TopoElevs(j) > YMaxSect Then
                        YMaxSect = TopoElevs(j)
                    End If
                    If TopoElevs(j) < YMinSect Then
                        YMinSect = TopoElevs(j)
                    End If

                Next
                ' When every topo elevation is below zero, the whole profile is shifted by its
                ' highest value so the top reads zero; for example, -20 and -50 become 0 and -30.
                ' A profile with any value at or above zero is left unchanged.
                If YMaxSect < 0 Then
                    For j As Single = 1 To RowsInTopo
                        If YMaxSect < 0 Then
                            TopoElevs(j) = TopoElevs(j) - YMaxSect
                        Else
                            TopoElevs(j) = TopoElevs(j) - YMinSect
                        End If
                    Next
                End If
                XMinSect = 9.9E+21
                YMinSect = XMinSect
                XMaxSect = -9.9E+21
                YMaxSect = -9.9E+21
                ' The station elevation line is negated once and stays negated, and its extremes
                ' are taken after the flip; for example, 10 and 30 become -10 and -30.
                For j As Integer = 1 To NumStns
                    ElevLine(j) = -ElevLine(j)
                    If ElevLine(j) > YMaxSect Then
                        YMaxSect = ElevLine(j)
                    End If
                    If ElevLine(j) < YMinSect Then
                        YMinSect = ElevLine(j)

                    End If
                Next
                ' When all negated values are below zero, the line is shifted by its highest
                ' value, so -10 and -30 become 0 and -20.
                If YMaxSect < 0 Then
                    For j As Integer = 1 To NumStns
                        If YMinSect < 0 Then
                            ElevLine(j) = ElevLine(j) - YMaxSect
                        Else
                            ElevLine(j) = ElevLine(j) - YMinSect
                        End If
                    Next
                End If
            Case False
                ' Without topo, the elevation line is flat at zero for every station.
                For i As Integer = 1 To NumStns
                    ElevLine(i) = 0.0         'Elevations along topo
                Next i
        End Select
        Exit Sub
Err_:
    End Sub

    Private Sub Section1_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
    End Sub

    ''' <summary>
    ''' Runs once when the form loads and sets up the whole section. Any error jumps to Err_ and
    ''' leaves the form as far as it got.
    ''' </summary>
    Private Sub Section1_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load

        On Error GoTo Err_

        SectTitle = Title11

        InitVariables()
        InitVariablesSect()
        JustStarted = True

        Me.AutoSize = False


        RectangleTool1.Active = False

        ' The child window's title is cut after the first "-" found in its first nine characters,
        ' keeping up to 100 characters; for example, "Plan-Line3" gives "Line3" and the form is
        ' titled "Section-Line3". A title with no dash in that span is kept whole.
        Thisname = MDIForm1.ActiveMdiChild.Text
        For lett As Integer = 1 To 9
            If Mid(Thisname, lett, 1) = "-" Then
                Thisname = Mid(Thisname, lett + 1, 100)
                Exit For
            End If
        Next

        Me.Text = "Section-" & Thisname

        'get the coordinates--------
        GetCoords()
        GetColors()
        GetTopo()
        GetSectData()

        'calculate the plotting coordinates----------------------------
        CalcCoords()

        GetPlotType()

        ' UseElev chooses between the elevation-style plot and the plain section plot.
        If UseElev Then
            PlotSectionElev()
        Else
            PlotSection()
        End If

        ' The window returns to normal size before KeepPlotSize runs, and the chart is drawn only
        ' after plotting, so it shows the finished series.
        Me.WindowState = System.Windows.Forms.FormWindowState.Normal
        KeepPlotSize()

        TChart1.Draw()

        Exit Sub
Err_:
    End Sub

    ''' <summary>
    ''' Copies the plain easting, northing and distance values into StnNm, Devx and Devy for
    ''' stations 1 to NumStns, growing each array by one slot per station so its upper bound ends at
    ''' NumStns.
    ''' </summary>
    Public Sub Getxy()
        For ipt As Integer = 1 To NumStns
            ReDim Preserve StnNm(ipt), Devx(ipt), Devy(ipt)
            StnNm(ipt) = Easting(ipt)
            Devx(ipt) = Northing(ipt)
            Devy(ipt) = Distance(ipt)
        Next

    End Sub

    ''' <summary>
    ''' Works out each station's position from its angle (startd, in degrees) and its length along
    ''' the run. The vertical part, ad = sin(angle) x StnDist, builds up in Devy; unless
    ''' VerticalOnly is set, the horizontal part, n = sqrt(StnDist² - ad²), moves StnNm (easting) or
    ''' Devx (northing). A row with the same StnNum as the row before continues from that row, while
    ''' a new StnNum starts from its own position. startd is overwritten with radians.
    ''' </summary>
    Public Sub Getxybear()

        On Error GoTo Err_

        Dim n, ad, Pi As Single

        Dim rowindex As Integer

        Pi = 4.0 * System.Math.Atan(1.0)           'Pi
        Select Case VerticalOnly
            Case True
                ' With VerticalOnly, the horizontal position stays at the station's own easting or
                ' northing, and only the vertical distance builds up.
                For rowindex = 1 To NumStns
                    n = 0.0                                  'horiz. distance
                    ad = 0.0                                 'vertical disp to ith station.
                    ReDim Preserve StnNm(rowindex), Devx(rowindex), Devy(rowindex)

                    startd(rowindex) = startd(rowindex) / 180 * Pi         'Convert to radians
                    ' A zero length falls back to Distance, and a row that starts a new StnNum
                    ' always takes Distance. For the first row, StnNum(0) is the "previous" value
                    ' it is compared against.
                    If StnDist(rowindex) = 0 Then StnDist(rowindex) = Distance(rowindex)

                    If StnNum(rowindex - 1) <> StnNum(rowindex) Then
                        StnDist(rowindex) = Distance(rowindex)
                    Else
                        If StnDist(rowindex) = 0 Then StnDist(rowindex) = Distance(rowindex)
                    End If
                    ' With UseEasting, only StnNm and Devy are written, and Continue For skips the
                    ' northing branch; Devx is only resized.
                    If UseEasting Then
                        If Azimuth(rowindex) >= 0 And Azimuth(rowindex) <= 180 Then
                            ad = (System.Math.Sin(startd(rowindex)) * StnDist(rowindex))
                            n = ad
                            If StnNum(rowindex - 1) <> StnNum(rowindex) Then
                                StnNm(rowindex) = Easting(rowindex)   'x offset
                                Devy(rowindex) = ad        'vert dist to ith station
                            Else
                                Devy(rowindex) = ad + Devy(rowindex - 1)
                                StnNm(rowindex) = Easting(rowindex)  'x offset
                                Devy(rowindex) = Devy(rowindex)
                            End If
                        Else                    'west
                            ad = (System.Math.Sin(startd(rowindex)) * StnDist(rowindex))
                            n = ad
                            If StnNum(rowindex - 1) <> StnNum(rowindex) Then
                                StnNm(rowindex) = Easting(rowindex) 'x offset
                                Devy(rowindex) = ad      'vertical distance
                            Else
                                Devy(rowindex) = ad + Devy(rowindex - 1)
                                StnNm(rowindex) = Easting(rowindex) 'x offset
                                Devy(rowindex) = Devy(rowindex)
                            End If
                        End If
                        Continue For
                    End If

                    ' Along northing, rows that continue a run add the absolute value of ad to
                    ' Devy, while the first row of a run takes ad with its sign.
                    If Azimuth(rowindex) >= 90 And Azimuth(rowindex) <= 270 Then
                        ad = (System.Math.Sin(startd(rowindex)) * StnDist(rowindex)) 'S
                        n = ad
                        If StnNum(rowindex - 1) <> StnNum(rowindex) Then
                            Devx(rowindex) = Northing(rowindex) 'y offset
                            Devy(rowindex) = ad    'vertical distance
                        Else
                            Devy(rowindex) = System.Math.Abs(ad) + Devy(rowindex - 1)
                            Devx(rowindex) = Northing(rowindex)
                            Devy(rowindex) = Devy(rowindex)
                        End If
                    Else                             'N
                        ad = (System.Math.Sin(startd(rowindex)) * StnDist(rowindex))
                        n = ad
                        If StnNum(rowindex - 1) <> StnNum(rowindex) Then
                            Devx(rowindex) = Northing(rowindex)
                            Devy(rowindex) = ad
                        Else
                            Devy(rowindex) = System.Math.Abs(ad) + Devy(rowindex - 1)
                            Devx(rowindex) = Northing(rowindex)
                            Devy(rowindex) = Devy(rowindex)
                        End If
                    End If

                Next
            Case False
                For rowindex = 1 To NumStns
                    ReDim Preserve StnNm(rowindex), Devx(rowindex), Devy(rowindex)

                    startd(rowindex) = startd(rowindex) / 180 * Pi         'Convert to radians
                    If StnDist(rowindex) = 0 Then StnDist(rowindex) = Distance(rowindex)

                    If StnNum(rowindex - 1) <> StnNum(rowindex) Then
                        StnDist(rowindex) = Distance(rowindex)
                    Else
                        If StnDist(rowindex) = 0 Then StnDist(rowindex) = Distance(rowindex)
                    End If
                    ' Worked example: StnDist 10 and startd 30 degrees give ad = 5 and n =
                    ' sqrt(100 - 25) ≈ 8.66. With aspratio 1, Easting 20 and azimuth 90, a new run
                    ' starts at StnNm 28.66 with Devy 5.
                    If UseEasting Then
                        ' Azimuths from 0 to 180 inclusive move east (add n), and any other value
                        ' moves west (subtract n). Each continuing row builds on the previous
                        ' row's StnNm, not on its own Easting.
                        If Azimuth(rowindex) >= 0 And Azimuth(rowindex) <= 180 Then  'east ..increase
                            ad = (System.Math.Sin(startd(rowindex)) * StnDist(rowindex))
                            n = System.Math.Sqrt(StnDist(rowindex) * StnDist(rowindex) - ad * ad)
                            If StnNum(rowindex - 1) <> StnNum(rowindex) Then
                                StnNm(rowindex) = Easting(rowindex) + n * aspratio   'x offset
                                Devy(rowindex) = ad        'vert dist to ith station
                            Else
                                Devy(rowindex) = ad + Devy(rowindex - 1)
                                StnNm(rowindex) = StnNm(rowindex - 1) + n * aspratio
                                Devy(rowindex) = Devy(rowindex)
                            End If
                        Else                    'west ..decrease
                            ad = (System.Math.Sin(startd(rowindex)) * StnDist(rowindex))
                            n = System.Math.Sqrt(StnDist(rowindex) * StnDist(rowindex) - ad * ad)
                            If StnNum(rowindex - 1) <> StnNum(rowindex) Then
                                StnNm(rowindex) = Easting(rowindex) - n * aspratio 'x offset
                                Devy(rowindex) = ad      'vertical distance
                            Else
                                Devy(rowindex) = ad + Devy(rowindex - 1)
                                StnNm(rowindex) = StnNm(rowindex - 1) - n * aspratio
                                Devy(rowindex) = Devy(rowindex)
                            End If
                        End If
                        Continue For
                    End If

                    ' Azimuths from 90 to 270 inclusive count as south and lower Devx, and others
                    ' raise it, so an azimuth of 180 is east on the easting branch but south here.
                    If Azimuth(rowindex) >= 90 And Azimuth(rowindex) <= 270 Then   'S ..decrease
                        ad = (System.Math.Sin(startd(rowindex)) * StnDist(rowindex))
                        n = System.Math.Sqrt(StnDist(rowindex) * StnDist(rowindex) - ad * ad)
                        If StnNum(rowindex - 1) <> StnNum(rowindex) Then
                            Devx(rowindex) = Northing(rowindex) - n * aspratio 'y offset
                            Devy(rowindex) = ad    'vertical distance
                        Else
                            Devy(rowindex) = System.Math.Abs(ad) + Devy(rowindex - 1)
                            Devx(rowindex) = Devx(rowindex - 1) - n * aspratio
                            Devy(rowindex) = Devy(rowindex)
                        End If
                    Else                             'N ..increase
                        ad = (System.Math.Sin(startd(rowindex)) * StnDist(rowindex))
                        n = System.Math.Sqrt(StnDist(rowindex) * StnDist(rowindex) - ad * ad)
                        If StnNum(rowindex - 1) <> StnNum(rowindex) Then
                            Devx(rowindex) = Northing(rowindex) + n * aspratio
                            Devy(rowindex) = ad
                        Else
                            Devy(rowindex) = System.Math.Abs(ad) + Devy(rowindex - 1)
                            Devx(rowindex) = Devx(rowindex - 1) + n * aspratio
                            Devy(rowindex) = Devy(rowindex)
                        End If
                    End If

                Next
        End Select

        Exit Sub
Err_:
    End Sub

    ''' <summary>
    ''' Finds the plot extents from the stations and the topo line, adds borders, and sets the zoom
    ''' limits and plot scale. It then converts station and topo positions to a 0 to 100 horizontal
    ''' scale and elevations to plot units. The axis ranges end up in XMinSect to YMaxSect and in
    ''' DiffX and DiffY, and PlotTitle runs only when both ranges are wide enough.
    ''' </summary>
    Public Sub CalcCoords()
        Dim i As Integer
        ' A new vertical scale: the section data and the axes are worked out again from it, as for the first plot.
        If ChangeDepthFlag Then
            VertScale1 = ChangeDepth
            GetSectData()
            GetPlotType()
        End If
        ' Sentinels, so the first station sets each extreme.
        XMinSect = 9.9E+21
        YMinSect = XMinSect
        LowestPt = XMinSect
        TopoMin = XMinSect
        XMaxSect = -9.9E+21
        YMaxSect = -9.9E+21
        Dim topoMax As Single = YMaxSect
        Npts = NumStns
        ' With AutoSetBounds, the vertical range comes from the global values, and the UseTopo
        ' field is switched off, so later calls also run without topo.
        If AutoSetBounds Then      '*Global zoom for all sections
            YMinSect = GlobYMinSect
            YMaxSect = GlobYMaxSect
            StartPt = GlobYMinSect
            EndPt = GlobYMaxSect
            TopoMin = GlobYMinSect
            topoMax = GlobYMaxSect
            UseTopo = False
        End If
        ' For each station: without AutoSetBounds, the Y range comes from StnElev and the topo
        ' range from ElevLine. The horizontal range comes from StnEast or StnNorth, according to
        ' UseEasting.
        For i = 1 To NumStns
            If Not AutoSetBounds Then
                If StnElev(i) > YMaxSect Then
                    YMaxSect = StnElev(i)
                End If
                If StnElev(i) < YMinSect Then
                    YMinSect = StnElev(i)
                End If
                If ElevLine(i) < TopoMin Then
                    TopoMin = ElevLine(i)
                End If
                If ElevLine(i) > topoMax Then
                    topoMax = ElevLine(i)
                End If
            End If

            If UseEasting Then
                If StnEast(i) > XMaxSect Then
                    XMaxSect = StnEast(i)

                End If
                If StnEast(i) < XMinSect Then
                    XMinSect = StnEast(i)

                End If
            Else
                If StnNorth(i) > XMaxSect Then
                    XMaxSect = StnNorth(i)
                End If
                If StnNorth(i) < XMinSect Then
                    XMinSect = StnNorth(i)
                End If
            End If
        Next
        If AutoSetBounds Then
        Else
            YMinSect = YMinSect
            YMaxSect = YMaxSect
        End If
        ' One station gives no width, so the range is set to half the easting (or, along
        ' northing, the northing) either side, e.g. 1000 gives 500 to 1500.
        If NumStns = 1 And Not GotXminmax Then
            If UseEasting Then
                XMaxSect = StnEast(1) + 0.5 * StnEast(1)
                XMinSect = StnEast(1) - 0.5 * StnEast(1)
            Else
                XMaxSect = StnNorth(1) + 0.5 * StnNorth(1)
                XMinSect = StnNorth(1) - 0.5 * StnNorth(1)
            End If
        End If
        Select Case UseTopo        'test the option
            Case False
                YMinSect = YMinSect
                ' The right border is computed from the already widened minimum, so 0 to 100
                ' becomes -10 to 111 rather than -10 to 110.
                XMinSect = XMinSect - (XMaxSect - XMinSect) * 0.1          'make a border around the plot
                XMaxSect = XMaxSect + (XMaxSect - XMinSect) * 0.1
                YMinSect = YMinSect
                YMaxSect = YMaxSect
            Case True
                YMinSect = YMinSect
                XMinSect = XMinSect - (XMaxSect - XMinSect) * 0.1          'make a border around the plot
                XMaxSect = XMaxSect + (XMaxSect - XMinSect) * 0.1
                YMinSect = YMinSect
                YMaxSect = YMaxSect
                If TopoMin > 0 Then
                    YMaxSect = YMaxSect
                Else
                    YMaxSect = YMaxSect
                End If
        End Select
        ' Saved screen limits, when present, replace the computed horizontal range and its border.
        If GotXminmax Then
            XMinSect = XminScr
            XMaxSect = XmaxScr
        End If
        ' YTopMin and YTopMax take the horizontal range, and the vertical zoom floor sits
        ' FreeBoard below the lowest elevation.
        YTopMin = XMinSect
        YTopMax = XMaxSect
        ZoomMin = YMinSect - FreeBoard
        ZoomMax = YMaxSect
        ' Equal limits are spread by a tenth of their value; for example, 500 gives 450 to 550.
        If YTopMin = YTopMax Then
            YTopMin = YTopMin - YTopMin * 0.1
            YTopMax = YTopMax + YTopMax * 0.1
        End If

        ' The number after the first character is read: "/250" gives 250 and "/1000" gives 1000,
        ' while any other first character gives the reciprocal, e.g. "x250" gives 0.004.
        If Strings.Left(BothScales, 1) = "/" Then
            PlotScale = Mid(BothScales, 2)
            PlotScale = 1 * PlotScale
        Else
            PlotScale = CSng(Mid(BothScales, 2))
            PlotScale = 1 / PlotScale
        End If       'normal metric scale

        ' BaseOffset is minus FreeBoard, so subtracting BaseOffset raises elevations by FreeBoard.
        BaseOffset = -FreeBoard

        FreeBoard = FreeBoard                           'bottom of the section foot + bot margin


        'convert to plot coordinates
        Select Case UseTopo
            Case False
                LengthFact = 1.0
                WidthFact = 1.0
                For i = 1 To NumStns
                    ReDim Preserve Easting(i), Northing(i), Distance(i), StnDist(i), TopoY(i)
                    ' Positions become percentages of the horizontal range: with YTopMin 0 and
                    ' YTopMax 200, an easting of 50 maps to 25. Northing uses the same range,
                    ' which came from easting or northing as chosen by UseEasting.
                    Easting(i) = (StnEast(i) - YTopMin) / (YTopMax - YTopMin) * 100
                    Distance(i) = StnElev(i)
                    StnDist(i) = SectLen(i) * WidthFact
                    Northing(i) = (StnNorth(i) - YTopMin) / (YTopMax - YTopMin) * 100

                Next
            Case True                    'use topo elev
                LengthFact = 1.0
                WidthFact = 1.0
                For i = 1 To NumStns
                    ReDim Preserve Easting(i), Northing(i), Distance(i), StnDist(i), TopoY(i)
                    Easting(i) = (StnEast(i) - YTopMin) / (YTopMax - YTopMin) * 100
                    ' With topo, elevations are raised by FreeBoard (StnElev - BaseOffset); for
                    ' example, 40 with FreeBoard 5 gives 45.
                    Distance(i) = StnElev(i) - BaseOffset
                    Northing(i) = (StnNorth(i) - YTopMin) / (YTopMax - YTopMin) * 100
                    StnDist(i) = SectLen(i) * WidthFact
                    TopoY(i) = ElevLine(i) / PlotScale

                Next
        End Select

        ' TopoY and ElevLine are indexed by topo row here, so both are grown to RowsInTopo when
        ' the topo file has more rows than the section has stations.
        If RowsInTopo > NumStns Then ReDim Preserve TopoY(RowsInTopo), ElevLine(RowsInTopo)
        ' Runs with or without topo. TopoY is recomputed for each topo row, Z1 and Y1 are topo
        ' positions on the 0 to 100 scale, and X1 holds topo elevations divided by PlotScale.
        For j As Single = 1 To RowsInTopo
            ReDim Preserve Z1(j), Y1(j), X1(j)
            TopoY(j) = ElevLine(j) / PlotScale
            Z1(j) = (TopoEast(j) - YTopMin) / (YTopMax - YTopMin) * 100
            Y1(j) = (TopoNorth(j) - YTopMin) / (YTopMax - YTopMin) * 100
            X1(j) = TopoElevs(j) / PlotScale
        Next

        BaseOffset = -FreeBoard

        ' From here on, the X axis spans 0 to 100 and the Y floor starts at StartPt.
        XMinSect = 0.0
        XMaxSect = 100.0
        YMinSect = StartPt
        Select Case UseTopo
            Case False
                ' Without topo, the floor is zero unless the global bounds are in use.
                If Not AutoSetBounds Then YMinSect = 0.0
                XMinSect = XMinSect
                XMaxSect = XMaxSect
                YMinSect = YMinSect
                YMaxSect = YMaxSect
            Case True
                YMinSect = YMinSect
                XMinSect = XMinSect
                XMaxSect = XMaxSect
                YMinSect = YMinSect
                ' With topo, the top is lowered by TopoMin, and the zoom floor sits FreeBoard
                ' below TopoMin.
                YMaxSect -= TopoMin
                ZoomMin = TopoMin + BaseOffset
                ZoomMax = ZoomMax
        End Select

        Dim fx, fy, tx0, tx1, ty0, ty1, lx, ly As Single
        ' A range smaller than 1E-21 shows a message and skips the remaining steps, including
        ' PlotTitle.
        If System.Math.Abs(XMaxSect - XMinSect) < 1.0E-21 Then
            MsgBox("Insufficient resolution in the X direction !", MsgBoxStyle.Information)
        ElseIf System.Math.Abs(YMaxSect - YMinSect) < 1.0E-21 Then
            MsgBox("Insufficient resolution in the Y direction !", MsgBoxStyle.Information)
        Else        'ok do the rest
            Select Case UseTopo
                Case False
                Case True
                    ' With topo, the Y floor is divided by PlotScale to put it in plot units, and
                    ' so is the zoom floor unless UseElev is set.
                    YMinSect /= PlotScale
                    If Not UseElev Then ZoomMin /= PlotScale
            End Select
            DiffX = XMaxSect - XMinSect
            DiffY = YMaxSect - YMinSect        'new model Y range
            ' CInt rounds the offsets to the nearest integer, sending exact halves to the even
            ' integer.
            OffsetXInt = CInt(OffsetX)
            OffsetYInt = CInt(OffsetY)
            fx = TChart1.Axes.Bottom.Maximum
            fy = TChart1.Axes.Left.Maximum
            tx0 = XMinSect
            tx1 = XMaxSect
            ty0 = YMinSect
            ty1 = YMaxSect
            lx = tx1 - tx0
            ly = ty1 - ty0
            ' PlotTitle is reached only when both ranges have passed the resolution checks.
            PlotTitle()
        End If      'ok do everything else
    End Sub

End Class
