Option Strict Off
Option Explicit On

Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Drawing
Imports VB = Microsoft.VisualBasic
Imports System.Math
Imports Steema.TeeChart.Tools
Imports FlexCell


Partial Public Class Section1
    Inherits System.Windows.Forms.Form
#Region "Other Methods"

#Region "Draw Section Routines"

#Region "Section Elevation Routine"
    'plots the Cross Section Line for Elevation / Distance plot (DrawLine2)
    Sub PlotSectionElev()
        'had to change the overall cross section elevation line color and width
        'to allow more definition. UDT array didn't seem to allow this
        'but I would like to use arrays instead of drawing a line for every section.
        On Error GoTo Errorhandler
        ' Rows 1 to ProfileCount are drawn, and row 0 is read only as the row before row 1 in
        ' the CrossSecID tests, so CrossSecID must hold index 0. A row whose ID differs from
        ' the row before starts a new section and gets its ground line, end marks and label. A
        ' row with the same ID only adds a join from the previous row's end to its own. i, j,
        ' k and L are Single, so every endpoint is held at Single precision, about seven
        ' significant digits, before it becomes a PointDouble.
        Dim i As Single
        Dim j As Single
        Dim k As Single
        Dim L As Single
        Dim x1 As Double 'scale for each min-max of cross-section profile
        Dim x2 As Double
        Dim y11 As Double 'vert. elev. for ground line first portion
        Dim y22 As Double 'vert. elev. for second portion of ground
        Dim miny As Double
        ' s counts ground-line items from 1, and index 0 of ALine1 and ALine2 is never
        ' assigned here. UseEasting is not assigned in this routine, so only one of the two
        ' arrays grows per call.
        Dim s As Integer = 0 'begin number of series
        ' s3 is shared by ALine3 to ALine6 and rises by one before each item, so each array
        ' gets every fourth index. The first section uses ALine3(1), ALine4(2), ALine5(3) and
        ' ALine6(4), and the second uses ALine3(5) to ALine6(8). The slots skipped by ReDim
        ' Preserve stay Nothing.
        Dim s3 As Integer = 0 'for the end marks of cross sections
        ' h indexes LineY from 1 and advances once per section start, so LineY(n) is the top Y
        ' of the n-th section's ground line in dip mode.
        Dim h As Integer = 0 ' for making sure not overwriting draw line parameters
        Dim ii As Integer = 0 'profile index
        Dim xOrig As Single
        Dim yOrig As Single
        Dim xReturn As Single
        Dim yReturn As Single
        Dim Label As String

        GetWidth1()
        GetApparDip1()
        'sets line color
        DrawLine2.Pen.Color = c26
        ' This width is for the tool's own pen only. Every item added below sets its own pen,
        ' LineWidth for ground lines and 1 for end marks.
        DrawLine2.Pen.Width = 1
        'make it active
        DrawLine2.Active = True
        'disable select (normally it is enabled and wrecks havoc with cross section line selection
        'ran into this problem when going back to old versions of the software to my coding
        DrawLine2.EnableSelect = False
        'clear line
        DrawLine2.Lines.Clear()
        'get bearing of section
        If UseBearing = True Then
            ' Called once, before any Easting or Northing value is read in the loops below.
            Getxybear()
        Else
            Getxy()
        End If

        'populate line with vert and horz. points of Cross section lines
        'and give drawline the x,y line coordinates
        'loop for plotting cross section line
        If UseApparDip = False Then
            ' Non-dip mode: ground lines are measured down from VMax by the row's elevation.
            For ii = 1 To ProfileCount
                If UseEasting Then
                    'check if starting point of next cross section different than first point in current
                    If CStr(CrossSecID(ii - 1)) <> CStr(CrossSecID(ii)) Then
                        'code to keep the order for right to draw in shorter cross sectional line width
                        'based upon setting of original or graphic scale
                        x1 = EastingOrig(ii) - ExtentAllow + (ExtentAllow - TChart1.Axes.Bottom.Minimum)
                        ' The brackets cancel ExtentAllow, so this is EastingOrig(ii) -
                        ' Bottom.Minimum. With EastingOrig 500, ExtentAllow 20 and a bottom
                        ' minimum of 100, x1 = 500 - 20 + (20 - 100) = 400. The axis minimum
                        ' is read when this runs, so the result depends on the axis range in
                        ' force at that moment.
                        x2 = EastingEnd(ii) - ExtentAllow + (ExtentAllow - TChart1.Axes.Bottom.Minimum)
                        y11 = GroundElev(ii)
                        y22 = y11
                        miny = VMin - 0
                        i = x1
                        j = x2
                        k = VMax
                        ' With k = VMax and L = VMax - GroundElev(ii), the test L > miny below
                        ' draws the line while the ground end stays above VMin, as for the
                        ' joins. VMax 100 and VMin 20 with elevation 5 give L = 95 and a line.
                        L = VMax - y22
                        'test for if far left or far right of section
                        If L > miny Then
                            'add line to UDT for later plotting with ranger object
                            s = s + 1
                            ReDim Preserve ALine1(s)
                            ' Creating the item with DrawLine2 as owner adds it to
                            ' DrawLine2.Lines, which was cleared above, so only this call's
                            ' items are shown.
                            ALine1(s) = New Tools.DrawLineItem(DrawLine2)
                            'below code sets the line color for each element of the ALine1 array
                            ALine1(s).Pen.Color = SecColor(ii)
                            ALine1(s).Pen.Width = LineWidth
                            ALine1(s).StartPos = New PointDouble(i, k)
                            ALine1(s).EndPos = New PointDouble(j, L)
                            ' EnableDraw False stops mouse drags on the chart from adding new
                            ' lines to DrawLine2, while the tool stays active for display.
                            DrawLine2.EnableDraw = False
                        End If

                    Else 'this is for the joins between the pos of one cross section line to its end pos
                        'when they coincide.
                        i = EastingEnd(ii - 1)
                        ' Joins start at the previous row's end, so the rows of one section
                        ' must be consecutive and in drawing order. Their X values are the
                        ' stored EastingEnd values, without the Bottom.Minimum shift applied
                        ' to a section's first segment.
                        j = EastingEnd(ii)
                        k = VMax - GroundElev(ii - 1)
                        L = VMax - GroundElev(ii)
                        ' k is raised to VMin when it falls below it. The join is drawn only
                        ' if L > VMin, that is GroundElev(ii) < VMax - VMin. With VMax 100 and
                        ' VMin 20, elevations under 80 draw.
                        If k < VMin Then k = VMin
                        If L > VMin Then
                            s = s + 1
                            ReDim Preserve ALine1(s)
                            ALine1(s) = New Tools.DrawLineItem(DrawLine2)
                            'below code sets the line color for each element of the ALine1 array
                            ALine1(s).Pen.Color = SecColor(ii)
                            ALine1(s).Pen.Width = LineWidth
                            ALine1(s).StartPos = New PointDouble(i, k)
                            ALine1(s).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False
                        End If
                    End If
                Else
                    If CStr(CrossSecID(ii - 1)) <> CStr(CrossSecID(ii)) Then
                        'code to keep the order for right to draw in shorter cross sectional line width
                        'based upon setting of original or graphic scale
                        x1 = NorthingBeg(ii) - ExtentAllow + ExtentAllow - TChart1.Axes.Bottom.Minimum
                        x2 = NorthingEnd(ii) - ExtentAllow + (ExtentAllow - TChart1.Axes.Bottom.Minimum)
                        y11 = VMax - GroundElev(ii)
                        ' VMax - (VMax - GroundElev(ii)) is GroundElev(ii) again, so L and the
                        ' L > miny test match the easting branch.
                        y22 = VMax - y11
                        miny = VMin - 0
                        i = x1
                        j = x2
                        k = VMax
                        L = VMax - y22
                        'test for if far left or far right of section
                        If L > miny Then
                            'add line to UDT for later plotting with ranger object
                            s = s + 1
                            ReDim Preserve ALine2(s)
                            ALine2(s) = New Tools.DrawLineItem(DrawLine2)
                            'below code sets the line color for each element of the ALine2 array
                            ALine2(s).Pen.Color = SecColor(ii)
                            ALine2(s).Pen.Width = LineWidth
                            ALine2(s).StartPos = New PointDouble(i, k)
                            ALine2(s).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False
                        End If

                    Else 'this is for the joins between the pos of one cross section line to its end pos
                        'when they coincide.
                        i = NorthingEnd(ii - 1)
                        j = NorthingEnd(ii)
                        k = VMax - GroundElev(ii - 1)
                        L = VMax - GroundElev(ii)
                        If k < VMin Then k = VMin
                        If L > VMin Then
                            s = s + 1
                            ReDim Preserve ALine2(s)
                            ALine2(s) = New Tools.DrawLineItem(DrawLine2)
                            'below code sets the line color for each element of the ALine2 array
                            ALine2(s).Pen.Color = SecColor(ii)
                            ALine2(s).Pen.Width = LineWidth
                            ALine2(s).StartPos = New PointDouble(i, k)
                            ALine2(s).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False
                        End If
                    End If
                End If
            Next
        Else
            If UseApparDip = True Then
                'reset s
                s = 0
                'reset h to one for the ReDim Preserve command
                h = 1
                ' Dip mode: each section's top is ChartMax lowered by AppDip(ii) +
                ' YValueAllow, and the bottom axis minimum is not subtracted from X.
                For ii = 1 To ProfileCount
                    'to solve w/ UTM Easting only
                    If UseEasting Then
                        'check if starting point of next cross section different than first point in current
                        If CStr(CrossSecID(ii - 1)) <> CStr(CrossSecID(ii)) Then
                            'code to keep the order for right to draw in shorter cross sectional line width
                            'based upon setting of original or graphic scale
                            x1 = EastingOrig(ii) - ExtentAllow
                            ' Only ExtentAllow is removed here, so EastingOrig 500 with
                            ' ExtentAllow 20 gives 480.
                            x2 = EastingEnd(ii) - ExtentAllow
                            If UseBearing Then
                                y11 = GroundElev(ii)
                            Else
                                y11 = GroundElev(ii)
                            End If
                            y22 = y11
                            miny = AppDip(ii) + YValueAllow
                            i = x1
                            j = x2
                            ' k is the section's top. ChartMax 500, AppDip 30 and YValueAllow
                            ' 10 give k = 460, and L drops from that by the elevation, so 40
                            ' gives L = 420. Every section start is drawn here, with no sign
                            ' test as in the non-dip branch.
                            k = (ChartMax) - miny
                            L = (ChartMax) - miny - y11
                            ' LineY is written only here, one entry per section start, holding
                            ' that section's top Y.
                            ReDim Preserve LineY(h)
                            LineY(h) = k
                            'get xys for App Dip
                            s = s + 1
                            ReDim Preserve ALine1(s)
                            ALine1(s) = New Tools.DrawLineItem(DrawLine2)
                            'below code sets the line color for each element of the ALine1 array
                            ALine1(s).Pen.Color = SecColor(ii)
                            ALine1(s).Pen.Width = LineWidth
                            ALine1(s).StartPos = New PointDouble(i, k)
                            ALine1(s).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False
                            h = h + 1
                        Else 'this is for the joins between the pos of one cross section line to its end pos
                            'when they coincide.
                            If UseBearing Then
                                i = EastingEnd(ii - 1)
                                j = EastingEnd(ii)
                                ' With a bearing, both ends of the join are lowered by the
                                ' current row's AppDip(ii), and YValueAllow is not applied.
                                k = ChartMax - GroundElev(ii - 1) - AppDip(ii)
                                L = ChartMax - GroundElev(ii) - AppDip(ii)

                                s = s + 1
                                ReDim Preserve ALine1(s)
                                ALine1(s) = New Tools.DrawLineItem(DrawLine2)
                                'below code sets the line color for each element of the ALine1 array
                                ALine1(s).Pen.Color = SecColor(ii)
                                ALine1(s).Pen.Width = LineWidth
                                ALine1(s).StartPos = New PointDouble(i, k)
                                ALine1(s).EndPos = New PointDouble(j, L)
                                DrawLine2.EnableDraw = False
                            Else
                                i = EastingEnd(ii - 1)
                                j = EastingEnd(ii)
                                ' Without a bearing, the join uses the raw elevations, with no
                                ' ChartMax or dip offset.
                                k = GroundElev(ii - 1)
                                L = GroundElev(ii)

                                s = s + 1
                                ReDim Preserve ALine1(s)
                                ALine1(s) = New Tools.DrawLineItem(DrawLine2)
                                'below code sets the line color for each element of the ALine1 array
                                ALine1(s).Pen.Color = SecColor(ii)
                                ALine1(s).Pen.Width = LineWidth
                                ALine1(s).StartPos = New PointDouble(i, k)
                                ALine1(s).EndPos = New PointDouble(j, L)
                                DrawLine2.EnableDraw = False
                            End If
                        End If
                    Else
                        'check if starting point of next cross section different than first point in current
                        If CStr(CrossSecID(ii - 1)) <> CStr(CrossSecID(ii)) Then
                            'code to keep the order for right to draw in shorter cross sectional line width
                            'based upon setting of original or graphic scale
                            x1 = NorthingBeg(ii) - ExtentAllow
                            x2 = NorthingEnd(ii) - ExtentAllow
                            If UseBearing Then
                                y11 = GroundElev(ii)
                            Else
                                y11 = GroundElev(ii)
                            End If
                            y22 = y11
                            miny = AppDip(ii) + YValueAllow
                            i = x1
                            j = x2
                            k = (ChartMax) - miny
                            L = (ChartMax) - miny - y11
                            ReDim Preserve LineY(h)
                            LineY(h) = k
                            'get xys for App Dip
                            s = s + 1
                            ReDim Preserve ALine2(s)
                            ALine2(s) = New Tools.DrawLineItem(DrawLine2)
                            'below code sets the line color for each element of the ALine2 array
                            ALine2(s).Pen.Color = SecColor(ii)
                            ALine2(s).Pen.Width = LineWidth
                            ALine2(s).StartPos = New PointDouble(i, k)
                            ALine2(s).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False
                            h = h + 1
                        Else 'this is for the joins between the pos of one cross section line to its end pos
                            'when they coincide.
                            If UseBearing Then
                                i = NorthingEnd(ii - 1)
                                j = NorthingEnd(ii)
                                k = ChartMax - GroundElev(ii - 1) - AppDip(ii)
                                L = ChartMax - GroundElev(ii) - AppDip(ii)

                                s = s + 1
                                ReDim Preserve ALine2(s)
                                ALine2(s) = New Tools.DrawLineItem(DrawLine2)
                                'below code sets the line color for each element of the ALine2 array
                                ALine2(s).Pen.Color = SecColor(ii)
                                ALine2(s).Pen.Width = LineWidth
                                ALine2(s).StartPos = New PointDouble(i, k)
                                ALine2(s).EndPos = New PointDouble(j, L)
                                DrawLine2.EnableDraw = False
                            Else
                                i = NorthingEnd(ii - 1)
                                j = NorthingEnd(ii)
                                k = GroundElev(ii - 1)
                                L = GroundElev(ii)

                                s = s + 1
                                ReDim Preserve ALine2(s)
                                ALine2(s) = New Tools.DrawLineItem(DrawLine2)
                                'below code sets the line color for each element of the ALine2 array
                                ALine2(s).Pen.Color = SecColor(ii)
                                ALine2(s).Pen.Width = LineWidth
                                ALine2(s).StartPos = New PointDouble(i, k)
                                ALine2(s).EndPos = New PointDouble(j, L)
                                DrawLine2.EnableDraw = False
                            End If
                        End If
                    End If
                Next
            End If
        End If
        'above code terminates the cross section drawlines.

        'start code for dashed line

        'Adding small vertical dashed end lines
        s3 = 0
        ' End marks are drawn only at section starts, four items each, all with width 1 and
        ' the section colour.
        If ShowEndVertLines = True Then
            If UseApparDip = False Then
                For ii = 1 To ProfileCount
                    If UseEasting Then
                        If CStr(CrossSecID(ii - 1)) <> CStr(CrossSecID(ii)) Then
                            'left start of cross section first column
                            i = EastingOrig(ii) - ProfileScale * 0.01
                            j = EastingOrig(ii) - ProfileScale * 0.005
                            k = VMin
                            L = VMin - OSHeight * 0.05
                            s3 = s3 + 1
                            ReDim Preserve ALine3(s3)
                            ALine3(s3) = New Tools.DrawLineItem(DrawLine2)
                            ALine3(s3).Pen.Color = SecColor(ii)
                            ALine3(s3).Pen.Width = 1
                            ALine3(s3).StartPos = New PointDouble(i, k)
                            ALine3(s3).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False
                            i = EastingOrig(ii) + ProfileScale * 0.01
                            j = EastingOrig(ii) + ProfileScale * 0.005
                            k = VMin
                            L = VMin - OSHeight * 0.05
                            s3 = s3 + 1
                            ReDim Preserve ALine4(s3)
                            ALine4(s3) = New Tools.DrawLineItem(DrawLine2)
                            ALine4(s3).Pen.Color = SecColor(ii)
                            ALine4(s3).Pen.Width = 1
                            ALine4(s3).StartPos = New PointDouble(i, k)
                            ALine4(s3).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False
                            'adds small little parallel ground trace lines at start of each cross sectional line
                            i = EastingOrig(ii) + ProfileScale * 0.007
                            j = EastingOrig(ii) - ProfileScale * 0.008
                            k = VMin - OSHeight * 0.025
                            L = VMin - OSHeight * 0.025
                            s3 = s3 + 1
                            ReDim Preserve ALine5(s3)
                            ALine5(s3) = New Tools.DrawLineItem(DrawLine2)
                            ALine5(s3).Pen.Color = SecColor(ii)
                            ALine5(s3).Pen.Width = 1
                            ALine5(s3).StartPos = New PointDouble(i, k)
                            ALine5(s3).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False

                            i = EastingOrig(ii) + ProfileScale * 0.005
                            j = EastingOrig(ii) - ProfileScale * 0.005
                            k = VMin - OSHeight * 0.05
                            L = VMin - OSHeight * 0.05
                            s3 = s3 + 1
                            ReDim Preserve ALine6(s3)
                            ALine6(s3) = New Tools.DrawLineItem(DrawLine2)
                            ALine6(s3).Pen.Color = SecColor(ii)
                            ALine6(s3).Pen.Width = 1
                            ALine6(s3).StartPos = New PointDouble(i, k)
                            ALine6(s3).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False
                        End If
                    Else
                        If CStr(CrossSecID(ii - 1)) <> CStr(CrossSecID(ii)) Then
                            'left start of cross section first column
                            i = NorthingBeg(ii) - ProfileScale * 0.01
                            j = NorthingBeg(ii) - ProfileScale * 0.005
                            k = VMin
                            L = VMin - OSHeight * 0.05
                            s3 = s3 + 1
                            ReDim Preserve ALine3(s3)
                            ALine3(s3) = New Tools.DrawLineItem(DrawLine2)
                            ALine3(s3).Pen.Color = SecColor(ii)
                            ALine3(s3).Pen.Width = 1
                            ALine3(s3).StartPos = New PointDouble(i, k)
                            ALine3(s3).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False
                            i = NorthingBeg(ii) + ProfileScale * 0.01
                            j = NorthingBeg(ii) + ProfileScale * 0.005
                            k = VMin
                            L = VMin - OSHeight * 0.05
                            s3 = s3 + 1
                            ReDim Preserve ALine4(s3)
                            ALine4(s3) = New Tools.DrawLineItem(DrawLine2)
                            ALine4(s3).Pen.Color = SecColor(ii)
                            ALine4(s3).Pen.Width = 1
                            ALine4(s3).StartPos = New PointDouble(i, k)
                            ALine4(s3).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False
                            'adds small little parallel ground trace lines at start of each cross sectional line
                            i = NorthingBeg(ii) + ProfileScale * 0.007
                            j = NorthingBeg(ii) - ProfileScale * 0.008
                            k = VMin - OSHeight * 0.025
                            L = VMin - OSHeight * 0.025
                            s3 = s3 + 1
                            ReDim Preserve ALine5(s3)
                            ALine5(s3) = New Tools.DrawLineItem(DrawLine2)
                            ALine5(s3).Pen.Color = SecColor(ii)
                            ALine5(s3).Pen.Width = 1
                            ALine5(s3).StartPos = New PointDouble(i, k)
                            ALine5(s3).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False

                            i = NorthingBeg(ii) + ProfileScale * 0.005
                            j = NorthingBeg(ii) - ProfileScale * 0.005
                            k = VMin - OSHeight * 0.05
                            L = VMin - OSHeight * 0.05
                            s3 = s3 + 1
                            ReDim Preserve ALine6(s3)
                            ALine6(s3) = New Tools.DrawLineItem(DrawLine2)
                            ALine6(s3).Pen.Color = SecColor(ii)
                            ALine6(s3).Pen.Width = 1
                            ALine6(s3).StartPos = New PointDouble(i, k)
                            ALine6(s3).EndPos = New PointDouble(j, L)
                            DrawLine2.EnableDraw = False
                        End If
                    End If
                Next


            Else
                If UseApparDip = True Then
                    For ii = 1 To ProfileCount
                        If UseEasting Then
                            If CStr(CrossSecID(ii - 1)) <> CStr(CrossSecID(ii)) Then
                                'left start of cross section first column
                                i = EastingOrig(ii) - ProfileScale * 0.01
                                j = EastingOrig(ii) - ProfileScale * 0.005
                                ' In dip mode the marks start at ChartMax - AppDip(ii) +
                                ' YValueAllow and extend upward, because the OSHeight
                                ' fractions are added rather than subtracted.
                                k = ChartMax - AppDip(ii) + YValueAllow
                                'vert. range of surface elevation before drain to begin depending upon scale of drawing
                                L = ChartMax - AppDip(ii) + YValueAllow + OSHeight * 0.05
                                s3 = s3 + 1
                                ReDim Preserve ALine3(s3)
                                ALine3(s3) = New Tools.DrawLineItem(DrawLine2)
                                ALine3(s3).Pen.Color = SecColor(ii)
                                ALine3(s3).Pen.Width = 1
                                ALine3(s3).StartPos = New PointDouble(i, k)
                                ALine3(s3).EndPos = New PointDouble(j, L)
                                DrawLine2.EnableDraw = False
                                i = EastingOrig(ii) + ProfileScale * 0.01
                                j = EastingOrig(ii) + ProfileScale * 0.005
                                k = ChartMax - AppDip(ii) + YValueAllow
                                'vert. range of surface elevation before drain to begin depending upon scale of drawing
                                L = ChartMax - AppDip(ii) + YValueAllow + OSHeight * 0.05
                                s3 = s3 + 1
                                ReDim Preserve ALine4(s3)
                                ALine4(s3) = New Tools.DrawLineItem(DrawLine2)
                                ALine4(s3).Pen.Color = SecColor(ii)
                                ALine4(s3).Pen.Width = 1
                                ALine4(s3).StartPos = New PointDouble(i, k)
                                ALine4(s3).EndPos = New PointDouble(j, L)
                                DrawLine2.EnableDraw = False
                                'adds small little parallel dashed ground trace lines
                                i = EastingOrig(ii) + ProfileScale * 0.007
                                j = EastingOrig(ii) - ProfileScale * 0.008
                                k = ChartMax - AppDip(ii) + YValueAllow + OSHeight * 0.025
                                L = ChartMax - AppDip(ii) + YValueAllow + OSHeight * 0.025
                                s3 = s3 + 1
                                ReDim Preserve ALine5(s3)
                                ALine5(s3) = New Tools.DrawLineItem(DrawLine2)
                                ALine5(s3).Pen.Color = SecColor(ii)
                                ALine5(s3).Pen.Width = 1
                                ALine5(s3).StartPos = New PointDouble(i, k)
                                ALine5(s3).EndPos = New PointDouble(j, L)
                                DrawLine2.EnableDraw = False
                                DrawLine2.EnableDraw = False

                                i = EastingOrig(ii) + ProfileScale * 0.005
                                j = EastingOrig(ii) - ProfileScale * 0.005
                                k = ChartMax - AppDip(ii) + YValueAllow + OSHeight * 0.05
                                L = ChartMax - AppDip(ii) + YValueAllow + OSHeight * 0.05
                                s3 = s3 + 1
                                ReDim Preserve ALine6(s3)
                                ALine6(s3) = New Tools.DrawLineItem(DrawLine2)
                                ALine6(s3).Pen.Color = SecColor(ii)
                                ALine6(s3).Pen.Width = 1
                                ALine6(s3).StartPos = New PointDouble(i, k)
                                ALine6(s3).EndPos = New PointDouble(j, L)
                                DrawLine2.EnableDraw = False
                            End If
                        Else
                            If CStr(CrossSecID(ii - 1)) <> CStr(CrossSecID(ii)) Then
                                'left start of cross section first column
                                i = NorthingBeg(ii) - ProfileScale * 0.01
                                j = NorthingBeg(ii) - ProfileScale * 0.005
                                ' The northing marks use ChartMax - AppDip(ii) as their base,
                                ' without YValueAllow.
                                k = ChartMax - AppDip(ii)
                                'vert. range of surface elevation before drain to begin depending upon scale of drawing
                                L = ChartMax - AppDip(ii) + OSHeight * 0.05
                                s3 = s3 + 1
                                ReDim Preserve ALine3(s3)
                                ALine3(s3) = New Tools.DrawLineItem(DrawLine2)
                                ALine3(s3).Pen.Color = SecColor(ii)
                                ALine3(s3).Pen.Width = 1
                                ALine3(s3).StartPos = New PointDouble(i, k)
                                ALine3(s3).EndPos = New PointDouble(j, L)
                                DrawLine2.EnableDraw = False
                                i = NorthingBeg(ii) + ProfileScale * 0.01
                                j = NorthingBeg(ii) + ProfileScale * 0.005
                                k = ChartMax - AppDip(ii)
                                'vert. range of surface elevation before drain to begin depending upon scale of drawing
                                L = ChartMax - AppDip(ii) + OSHeight * 0.05
                                s3 = s3 + 1
                                ReDim Preserve ALine4(s3)
                                ALine4(s3) = New Tools.DrawLineItem(DrawLine2)
                                ALine4(s3).Pen.Color = SecColor(ii)
                                ALine4(s3).Pen.Width = 1
                                ALine4(s3).StartPos = New PointDouble(i, k)
                                ALine4(s3).EndPos = New PointDouble(j, L)
                                DrawLine2.EnableDraw = False
                                'adds small little parallel dashed ground trace lines
                                i = NorthingBeg(ii) + ProfileScale * 0.007
                                j = NorthingBeg(ii) - ProfileScale * 0.008
                                k = ChartMax - AppDip(ii) + OSHeight * 0.025
                                L = ChartMax - AppDip(ii) + OSHeight * 0.025
                                s3 = s3 + 1
                                ReDim Preserve ALine5(s3)
                                ALine5(s3) = New Tools.DrawLineItem(DrawLine2)
                                ALine5(s3).Pen.Color = SecColor(ii)
                                ALine5(s3).Pen.Width = 1
                                ALine5(s3).StartPos = New PointDouble(i, k)
                                ALine5(s3).EndPos = New PointDouble(j, L)
                                DrawLine2.EnableDraw = False
                                i = NorthingBeg(ii) + ProfileScale * 0.005
                                j = NorthingBeg(ii) - ProfileScale * 0.005
                                k = ChartMax - AppDip(ii) + OSHeight * 0.05
                                L = ChartMax - AppDip(ii) + OSHeight * 0.05
                                s3 = s3 + 1
                                ReDim Preserve ALine6(s3)
                                ALine6(s3) = New Tools.DrawLineItem(DrawLine2)
                                ALine6(s3).Pen.Color = SecColor(ii)
                                ALine6(s3).Pen.Width = 1
                                ALine6(s3).StartPos = New PointDouble(i, k)
                                ALine6(s3).EndPos = New PointDouble(j, L)
                                DrawLine2.EnableDraw = False
                                DrawLine2.EnableDraw = False
                            End If
                        End If
                    Next

                End If
            End If
        End If
        'end of dashed line code

        If ShowClassLines = False Then
            ' Hiding touches every ClassLabel from 1 to ProfileCount, so each entry must
            ' exist. A Nothing entry raises an error and ends the routine through
            ' Errorhandler, before PlotSurfaceElev and the repaint.
            For ii = 1 To ProfileCount
                ClassLabel(ii).Active = False
            Next
        Else
            If ShowClassLines = True Then
                If UseApparDip = False Then
                    For ii = 1 To ProfileCount
                        ' Only section starts get a label. When ShowClassLines is on, the
                        ' labels of other rows are left as they are.
                        If CStr(CrossSecID(ii - 1)) <> CStr(CrossSecID(ii)) Then
                            If UseEasting Then
                                x1 = EastingOrig(ii)
                                ' The label sits 8% of OSHeight below VMin, under the end
                                ' marks, which reach only 5% down.
                                y11 = VMin - OSHeight * 0.08
                                xOrig = CSng(x1)
                                yOrig = CSng(y11)
                                'convert one set of data -return screen coordinates
                                'convert to pix2 window space x1(dist) and y1(lat,vert, elev.)
                                ConvXtoPix2(xOrig, yOrig, xReturn)
                                ' X and Y are converted in separate calls on the same pair.
                                ' These copies pass on whatever xOrig and yOrig hold after the
                                ' first call.
                                y11 = yOrig
                                x1 = xOrig
                                xOrig = CSng(x1)
                                yOrig = CSng(y11)
                                ConvYtoPix2(xOrig, yOrig, yReturn)
                                y11 = yOrig
                                x1 = xOrig
                                'reassign points array
                                LabPtx(ii) = xReturn
                                LabPty(ii) = yReturn
                                ' The pixel position is also stored in Points1 axis units.
                                ' CInt rounds to the nearest pixel, with halves going to the
                                ' even value.
                                LabPts(ii) = Points1.XScreenToValue(CInt(LabPtx(ii)))
                                LabPtv(ii) = Points1.YScreenToValue(CInt(LabPty(ii)))
                                'need to now change to points coordinates
                                Label = CrossSecID(ii)
                                ' InitClassLabel receives the pixel position, not the axis
                                ' values.
                                InitClassLabel(ii, CInt(xReturn), CInt(yReturn), Label)
                            Else
                                x1 = NorthingBeg(ii)
                                y11 = VMin - OSHeight * 0.08
                                xOrig = CSng(x1)
                                yOrig = CSng(y11)
                                'convert one set of data -return screen coordinates
                                'convert to pix2 window space x1(dist) and y1(lat,vert, elev.)
                                ConvXtoPix2(xOrig, yOrig, xReturn)
                                y11 = yOrig
                                x1 = xOrig
                                xOrig = CSng(x1)
                                yOrig = CSng(y11)
                                ConvYtoPix2(xOrig, yOrig, yReturn)
                                y11 = yOrig
                                x1 = xOrig
                                'reassign points array
                                LabPtx(ii) = xReturn
                                LabPty(ii) = yReturn
                                LabPts(ii) = Points1.XScreenToValue(CInt(LabPtx(ii)))
                                LabPtv(ii) = Points1.YScreenToValue(CInt(LabPty(ii)))
                                'need to now change to points coordinates
                                Label = CrossSecID(ii)
                                InitClassLabel(ii, CInt(xReturn), CInt(yReturn), Label)
                            End If
                        End If
                    Next
                Else
                    If UseApparDip = True Then
                        For ii = 1 To ProfileCount
                            If CStr(CrossSecID(ii - 1)) <> CStr(CrossSecID(ii)) Then
                                If UseEasting Then
                                    x1 = EastingOrig(ii)
                                    ' Dip-mode labels sit 8% of OSHeight above the same base
                                    ' as the dip end marks, beyond their 5% reach.
                                    y11 = ChartMax - AppDip(ii) + YValueAllow + OSHeight * 0.08
                                    xOrig = CSng(x1)
                                    yOrig = CSng(y11)
                                    'convert one set of data -return screen coordinates
                                    'convert to pix2 window space x1(dist) and y1(lat,vert, elev.)
                                    ConvXtoPix2(xOrig, yOrig, xReturn)
                                    y11 = yOrig
                                    x1 = xOrig
                                    xOrig = CSng(x1)
                                    yOrig = CSng(y11)
                                    ConvYtoPix2(xOrig, yOrig, yReturn)
                                    y11 = yOrig
                                    x1 = xOrig
                                    'reassign points array
                                    LabPtx(ii) = xReturn
                                    LabPty(ii) = yReturn
                                    LabPts(ii) = Points1.XScreenToValue(CInt(LabPtx(ii)))
                                    LabPtv(ii) = Points1.YScreenToValue(CInt(LabPty(ii)))
                                    'need to now change to points coordinates
                                    Label = CrossSecID(ii)
                                    InitClassLabel(ii, CInt(xReturn), CInt(yReturn), Label)

                                Else
                                    x1 = NorthingBeg(ii)
                                    y11 = ChartMax - AppDip(ii) + YValueAllow + OSHeight * 0.08
                                    xOrig = CSng(x1)
                                    yOrig = CSng(y11)
                                    'convert one set of data -return screen coordinates
                                    'convert to pix2 window space x1(dist) and y1(lat,vert, elev.)
                                    ConvXtoPix2(xOrig, yOrig, xReturn)
                                    y11 = yOrig
                                    x1 = xOrig
                                    xOrig = CSng(x1)
                                    yOrig = CSng(y11)
                                    ConvYtoPix2(xOrig, yOrig, yReturn)
                                    y11 = yOrig
                                    x1 = xOrig
                                    'reassign points array
                                    LabPtx(ii) = xReturn
                                    LabPty(ii) = yReturn
                                    LabPts(ii) = Points1.XScreenToValue(CInt(LabPtx(ii)))
                                    LabPtv(ii) = Points1.YScreenToValue(CInt(LabPty(ii)))
                                    'need to now change to points coordinates
                                    Label = CrossSecID(ii)
                                    InitClassLabel(ii, CInt(xReturn), CInt(yReturn), Label)
                                End If

                            End If
                        Next
                    End If
                End If
            End If
        End If

        'end of cross section classification line code
        PlotSurfaceElev()
        ' Surface elevations are plotted only after all ground items and labels, and Points1
        ' is repainted once, at the end.
        Points1.Repaint()
        Exit Sub
' Any runtime error lands here, such as an index past the end of a section array, and the routine
' exits without a message. Items added before the error stay in DrawLine2, and no repaint is done.
Errorhandler:
        Exit Sub
    End Sub

#End Region

#End Region

#End Region

End Class
