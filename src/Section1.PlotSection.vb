' Draws a drill-hole cross-section on a TeeChart chart by filling the DrawLine2 tool with line
' items: one coloured trace per hole built from consecutive points, optional tick markers at each
' hole start, optional name labels and then a surface line. PlotSection first runs the width,
' apparent-dip and coordinate routines, and only then reads the form-level arrays ho, hdist,
' HeSubs, Ldist, bh, KS and cKS. An entry i starts a new hole when KS(i) differs from KS(i - 1);
' later entries of the same run add segments joining point i - 1 to point i. The Suppress flag
' switches every stage between a frame whose top is YTop and one offset by kie and the cover
' values, and the surface routine is chosen to match. Any runtime error jumps to a handler that
' leaves the method quietly.
Option Strict Off
Option Explicit On

Imports Steema.TeeChart.Tools
Imports Steema.TeeChart.Drawing

Partial Public Class Section1

    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Takes no arguments and returns nothing; its results are the items left on DrawLine2, the
    ''' label positions in covx, covy, HoleX and HoleY, the collar levels in Yadj, and a repainted
    ''' Points1.
    ''' </summary>
    Sub PlotSection()

        Dim i As Integer
        ' z1 and z2 hold a segment's start and end x, and z3 and S its start and end y, as Single
        ' before they become PointDouble values; the label code reuses z1 and z2 for one point's x
        ' and y.
        Dim z1 As Single
        Dim z2 As Single
        Dim z3 As Single
        Dim S As Single
        Dim j As Integer
        ' t1 counts segments on one branch only and starts at 0, because an Integer local defaults
        ' to zero.
        Dim t1 As Integer
        Dim x22 As Single
        Dim y22 As Single
        Dim namecov As String
        ' uSE starts True and nothing here changes it, so the Suppress = True hole drawing always
        ' runs.
        Dim uSE As Boolean = True
        ' Any runtime error from here on, such as an index past the end of a data array, jumps to
        ' PlotSec_Err and ends the method; items already added to DrawLine2 stay on the chart.
        On Error GoTo PlotSec_Err
        ' Width and apparent dip are worked out before the coordinate routine runs, and all
        ' drawing below comes after all three calls.
        GetWidth1()


        GetApparDip1()

        ' Resets the line tool: pen colour c26 and width 1 for the tool itself, selection off, and
        ' every existing line removed, so each call starts from an empty section.
        DrawLine2.Pen.Color = c26
        DrawLine2.Pen.Width = 1
        DrawLine2.Active = True
        DrawLine2.EnableSelect = False
        DrawLine2.Lines.Clear()
        j = 0
        Dim nf As Integer
        ' Coordinates come from Getxybear when UseBear is set and from Getxy otherwise; the same
        ' flag later decides whether the Suppress = True bottoms are shifted by kie and the hole's
        ' cover.
        If UseBear Then
            Getxybear()
        Else
            Getxy()
        End If


        '' draws solid vertical lines for drill holes
        Dim y1 As Double, y2 As Double, z4 As Double, z5 As Double, z6 As Double
        Dim dhlegoff As Double
        ' In the Suppress = True branch KS1 takes the first segment of each hole and KS2 the later
        ' ones; in the Suppress = False branch KS1 takes both. Both grow one slot at a time with
        ' ReDim Preserve, and slot 0 is never filled because each counter is raised before use.
        Dim KS1 As DrawLineItem()
        Dim KS2 As DrawLineItem()
        ' Suppress = False draws in the frame whose top is YTop and leaves out any part that does
        ' not pass it.
        Select Case Suppress
            Case False
                ' KS(0) is read when i = 1, so KS needs an entry at index 0 for the first
                ' comparison.
                For i = 1 To nh
                    If UseEasting Then
                        ' First entry of a hole: a line from the hole's x at YTop to its end x at
                        ' depth bh(i).
                        If KS(i - 1) <> KS(i) Then
                            ' xcen cancels out, so y1 is ho(i) less the bottom axis minimum; with
                            ' ho = 500 and a minimum of 200 the line starts at x = 300.
                            y1 = ho(i) - xcen + (xcen - TChart1.Axes.Bottom.Minimum)
                            y2 = HeSubs(i) - xcen + (xcen - TChart1.Axes.Bottom.Minimum)
                            z4 = bh(i)
                            z5 = z4
                            ' z6 is just YTop, so this first line always starts on YTop; z4 and z5
                            ' both carry the bottom bh(i).
                            z6 = YTop - 0
                            z1 = CSng(y1)
                            z2 = CSng(y2)
                            z3 = CSng(z6)
                            S = CSng(z5)
                            ' The line is drawn only when bh(i) is greater than YTop; any other
                            ' bottom gives this hole no first segment.
                            If S > z3 Then
                                j = j + 1
                                ReDim Preserve KS1(j)
                                ' The constructor is given DrawLine2, the tool the item is drawn
                                ' with; the array entry only keeps a reference for setting its pen
                                ' and ends.
                                KS1(j) = New DrawLineItem(DrawLine2)
                                ' Colour comes from cKS for this entry and width from HolWidth
                                ' through CInt, which rounds half to even, so 2.5 gives 2.
                                KS1(j).Pen.Color = cKS(i)
                                KS1(j).Pen.Width = CInt(HolWidth)
                                KS1(j).StartPos = New PointDouble(z1, z3)
                                KS1(j).EndPos = New PointDouble(z2, S)
                                ' EnableDraw = False keeps the tool from accepting lines drawn
                                ' with the mouse; it is set again after every item.
                                DrawLine2.EnableDraw = False
                            End If
                        Else
                            ' Continuing the same hole: a segment from point i - 1 to point i,
                            ' both taken from HeSubs and bh, with no axis-minimum shift.
                            z1 = HeSubs(i - 1)
                            z2 = HeSubs(i)
                            z3 = bh(i - 1)
                            S = bh(i)
                            ' A start below YTop is raised to YTop, so a segment that crosses YTop
                            ' is cut at it; with YTop = 0, bh(i - 1) = -10 and bh(i) = 15 the
                            ' segment runs from 0 to 15.
                            If z3 < YTop Then
                                z3 = YTop
                            End If
                            ' A segment whose end is not past YTop is dropped whole.
                            If S > YTop Then
                                ' This branch counts with t1 rather than j, so its slot numbers
                                ' run apart from those of the first segments.
                                t1 = t1 + 1
                                ReDim Preserve KS1(t1)
                                KS1(t1) = New DrawLineItem(DrawLine2)
                                KS1(t1).Pen.Color = cKS(i)
                                KS1(t1).Pen.Width = CInt(HolWidth)
                                KS1(t1).StartPos = New PointDouble(z1, z3)
                                KS1(t1).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                            End If
                        End If
                    Else
                        ' Same as the easting case, with hdist as the start x and Ldist as the end
                        ' x.
                        If KS(i - 1) <> KS(i) Then
                            ' Without the brackets this still reduces to hdist(i) less the bottom
                            ' axis minimum, matching the easting formula.
                            y1 = hdist(i) - xcen + xcen - TChart1.Axes.Bottom.Minimum
                            y2 = Ldist(i) - xcen + (xcen - TChart1.Axes.Bottom.Minimum)
                            z4 = bh(i)
                            z5 = z4
                            z6 = YTop - 0
                            z1 = CSng(y1)
                            z2 = CSng(y2)
                            z3 = CSng(z6)
                            S = CSng(z5)
                            If S > z3 Then
                                j = j + 1
                                ReDim Preserve KS1(j)
                                KS1(j) = New DrawLineItem(DrawLine2)
                                KS1(j).Pen.Color = cKS(i)
                                KS1(j).Pen.Width = CInt(HolWidth)
                                KS1(j).StartPos = New PointDouble(z1, z3)
                                KS1(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                            End If
                        Else
                            ' Later segments here join Ldist points and are clipped to YTop in the
                            ' same way.
                            z1 = Ldist(i - 1)
                            z2 = Ldist(i)
                            z3 = bh(i - 1)
                            S = bh(i)
                            If z3 < YTop Then
                                z3 = YTop
                            End If
                            If S > YTop Then
                                j = j + 1
                                ReDim Preserve KS1(j)
                                KS1(j) = New DrawLineItem(DrawLine2)
                                KS1(j).Pen.Color = cKS(i)
                                KS1(j).Pen.Width = CInt(HolWidth)
                                KS1(j).StartPos = New PointDouble(z1, z3)
                                KS1(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                            End If
                        End If
                    End If
                Next i
            ' Suppress = True draws every segment without any YTop test, placing each hole at its
            ' own collar level worked out from kie and the cover values.
            Case True
                If uSE = True Then
                    ' j restarts at 0 and is shared by KS1 and KS2 in this branch, so their filled
                    ' slots interleave; covernum numbers the hole starts from 1 for Yadj.
                    j = 0
                    Dim covernum As Integer
                    covernum = 1
                    ' Entries where KS does not change only add segments, so Yadj grows once per
                    ' hole, not once per entry.
                    For i = 1 To nh
                        If UseEasting Then
                            If KS(i - 1) <> KS(i) Then
                                ' Here x is taken against xcen alone, unlike the Suppress = False
                                ' branch, which subtracts the bottom axis minimum; ho = 500 and
                                ' xcen = 450 gives 50.
                                y1 = ho(i) - xcen
                                y2 = HeSubs(i) - xcen
                                If UseBear Then
                                    ' With a bearing, the bottom is moved by the hole's own cover
                                    ' and by kie. For example, bh = 40, kie = 100 and junkiecover
                                    ' = 5 gives -55.
                                    z4 = bh(i) - kie + junkiecover(i)
                                Else
                                    z4 = bh(i)
                                End If
                                z5 = z4
                                ' This is the collar level for the hole, negated. For example,
                                ' kie = 100, junkiecover(i) = 5 and junkiecover1 = 2 gives 93.
                                z6 = kie - (junkiecover(i) + junkiecover1)
                                z1 = CSng(y1)
                                z2 = CSng(y2)
                                ' Both ends keep their sign: the collar is at -z6 (-93), where
                                ' the ticks and labels are, and the bottom is where the hole's
                                ' next segment starts.
                                z3 = CSng(-z6)
                                S = CSng(z5)
                                ' Yadj keeps each hole's collar level in the order holes are met,
                                ' one slot per hole; slot 0 is never written here.
                                ReDim Preserve Yadj(covernum)
                                Yadj(covernum) = z3
                                covernum = covernum + 1
                                j = j + 1
                                ReDim Preserve KS1(j)
                                KS1(j) = New DrawLineItem(DrawLine2)
                                KS1(j).Pen.Color = cKS(i)
                                KS1(j).Pen.Width = CInt(HolWidth)
                                KS1(j).StartPos = New PointDouble(z1, z3)
                                KS1(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                            Else
                                ' Under UseBear both ends of a later segment are shifted by kie
                                ' and by junkiecover of the current entry, so with kie = 100 and a
                                ' cover of 5, bh values of 40 and 60 give -55 and -35.
                                If UseBear Then

                                    z1 = HeSubs(i - 1)
                                    z2 = HeSubs(i)
                                    z3 = bh(i - 1) - kie + junkiecover(i)
                                    S = bh(i) - kie + junkiecover(i)
                                    j = j + 1
                                    ReDim Preserve KS2(j)
                                    KS2(j) = New DrawLineItem(DrawLine2)
                                    KS2(j).Pen.Color = cKS(i)
                                    KS2(j).Pen.Width = CInt(HolWidth)
                                    KS2(j).StartPos = New PointDouble(z1, z3)
                                    KS2(j).EndPos = New PointDouble(z2, S)
                                    DrawLine2.EnableDraw = False
                                Else

                                    ' Without UseBear both ends stay at the raw bh values, the
                                    ' same frame as the first segment's bottom in that case.
                                    z1 = HeSubs(i - 1)
                                    z2 = HeSubs(i)
                                    z3 = bh(i - 1)
                                    S = bh(i)
                                    j = j + 1
                                    ReDim Preserve KS2(j)
                                    KS2(j) = New DrawLineItem(DrawLine2)
                                    KS2(j).Pen.Color = cKS(i)
                                    KS2(j).Pen.Width = CInt(HolWidth)
                                    KS2(j).StartPos = New PointDouble(z1, z3)
                                    KS2(j).EndPos = New PointDouble(z2, S)
                                    DrawLine2.EnableDraw = False
                                End If
                            End If
                        Else
                            ' The along-section case mirrors the easting one, with hdist for the
                            ' start x and Ldist for the end x and for later segments.
                            If KS(i - 1) <> KS(i) Then
                                y1 = hdist(i) - xcen
                                y2 = Ldist(i) - xcen
                                If UseBear Then
                                    z4 = bh(i) - kie + junkiecover(i)
                                Else
                                    z4 = bh(i)
                                End If
                                z5 = z4
                                z6 = kie - (junkiecover(i) + junkiecover1)
                                z1 = CSng(y1)
                                z2 = CSng(y2)
                                z3 = CSng(-z6)
                                S = CSng(z5)
                                ReDim Preserve Yadj(covernum)
                                Yadj(covernum) = z3
                                j = j + 1
                                covernum = covernum + 1
                                ReDim Preserve KS1(j)
                                KS1(j) = New DrawLineItem(DrawLine2)
                                KS1(j).Pen.Color = cKS(i)
                                KS1(j).Pen.Width = CInt(HolWidth)
                                KS1(j).StartPos = New PointDouble(z1, z3)
                                KS1(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                            Else
                                If UseBear Then
                                    z1 = Ldist(i - 1)
                                    z2 = Ldist(i)
                                    z3 = bh(i - 1) - kie + junkiecover(i)
                                    S = bh(i) - kie + junkiecover(i)
                                    j = j + 1
                                    ReDim Preserve KS2(j)
                                    KS2(j) = New DrawLineItem(DrawLine2)
                                    KS2(j).Pen.Color = cKS(i)
                                    KS2(j).Pen.Width = CInt(HolWidth)
                                    KS2(j).StartPos = New PointDouble(z1, z3)
                                    KS2(j).EndPos = New PointDouble(z2, S)
                                    DrawLine2.EnableDraw = False
                                Else
                                    z1 = Ldist(i - 1)
                                    z2 = Ldist(i)
                                    z3 = bh(i - 1)
                                    S = bh(i)
                                    j = j + 1
                                    ReDim Preserve KS2(j)
                                    KS2(j) = New DrawLineItem(DrawLine2)
                                    KS2(j).Pen.Color = cKS(i)
                                    KS2(j).Pen.Width = CInt(HolWidth)
                                    KS2(j).StartPos = New PointDouble(z1, z3)
                                    KS2(j).EndPos = New PointDouble(z2, S)
                                    DrawLine2.EnableDraw = False
                                End If
                            End If
                        End If
                    Next i

                End If
        End Select
        ' j restarts at 0 so the tick items fill KS3 from slot 1.
        j = 0
        Dim KS3 As DrawLineItem()
        ' Tick markers are drawn only when SuppHolTic is True; each hole start gets four lines of
        ' width 1 in its colour.
        If SuppHolTic = True Then
            Select Case Suppress
                Case False
                    Dim nh1 As Integer
                    nh1 = nh
                    ' Ticks sit at the raw hole x, ho(i) or hdist(i), with no axis-minimum or xcen
                    ' shift.
                    For i = 1 To nh
                        If KS(i - 1) <> KS(i) Then
                            If UseEasting Then
                                ' The marker's two legs run from 0.01 times ticlen either side of
                                ' x at YTop to 0.005 times ticlen either side at YTop less 0.05
                                ' times tictophole. With ho = 500, ticlen = 100, tictophole = 20
                                ' and YTop = 0 the legs go from x = 499 and 501 at y = 0 to 499.5
                                ' and 500.5 at y = -1.
                                z1 = CSng(ho(i) - ticlen * 0.01)
                                z2 = CSng(ho(i) - ticlen * 0.005)
                                z3 = YTop
                                S = CSng(YTop - tictophole * 0.05)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                z1 = CSng(ho(i) + ticlen * 0.01)
                                z2 = CSng(ho(i) + ticlen * 0.005)
                                z3 = YTop
                                S = CSng(YTop - tictophole * 0.05)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                ' The crossbar sits halfway along the legs, at 0.025 times
                                ' tictophole, and is not centred: with ticlen = 100 and ho = 500
                                ' it spans 500.7 to 499.2.
                                z1 = CSng(ho(i) + ticlen * 0.007)
                                z2 = CSng(ho(i) - ticlen * 0.008)
                                z3 = CSng(YTop - tictophole * 0.025)
                                S = CSng(YTop - tictophole * 0.025)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                ' The closing bar joins the two leg ends at plus and minus 0.005
                                ' times ticlen, making the marker a closed trapezoid with a
                                ' crossbar.
                                z1 = CSng(ho(i) + ticlen * 0.005)
                                z2 = CSng(ho(i) - ticlen * 0.005)
                                z3 = CSng(YTop - tictophole * 0.05)
                                S = CSng(YTop - tictophole * 0.05)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                            Else
                                ' Same four-line marker built around hdist(i).
                                z1 = CSng(hdist(i) - ticlen * 0.01)
                                z2 = CSng(hdist(i) - ticlen * 0.005)
                                z3 = YTop
                                S = CSng(YTop - tictophole * 0.05)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                z1 = CSng(hdist(i) + ticlen * 0.01)
                                z2 = CSng(hdist(i) + ticlen * 0.005)
                                z3 = YTop
                                S = CSng(YTop - tictophole * 0.05)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                z1 = CSng(hdist(i) + ticlen * 0.007)
                                z2 = CSng(hdist(i) - ticlen * 0.008)
                                z3 = CSng(YTop - tictophole * 0.025)
                                S = CSng(YTop - tictophole * 0.025)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                z1 = CSng(hdist(i) + ticlen * 0.005)
                                z2 = CSng(hdist(i) - ticlen * 0.005)
                                z3 = CSng(YTop - tictophole * 0.05)
                                S = CSng(YTop - tictophole * 0.05)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                            End If
                        End If

                    Next i
                ' Suppress = True builds the same marker, measured from the collar level instead
                ' of YTop.
                Case True
                    Dim nh1 As Integer

                    nh1 = nh
                    For i = 1 To nh1
                        If KS(i - 1) <> KS(i) Then
                            If UseEasting Then
                                z1 = CSng(ho(i) - ticlen * 0.01)
                                z2 = CSng(ho(i) - ticlen * 0.005)
                                ' The base is -kie + junkiecover(i) + junkiecover1, the same
                                ' collar value stored in Yadj; with kie = 100, covers of 5 and 2
                                ' and tictophole = 20 the legs run from -93 to -94 and the
                                ' crossbar sits at -93.5.
                                z3 = -kie + junkiecover(i) + junkiecover1
                                S = CSng(-kie + junkiecover(i) + junkiecover1 - tictophole * 0.05)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                z1 = CSng(ho(i) + ticlen * 0.01)
                                z2 = CSng(ho(i) + ticlen * 0.005)
                                z3 = -kie + junkiecover(i) + junkiecover1
                                S = CSng(-kie + junkiecover(i) + junkiecover1 - tictophole * 0.05)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                z1 = CSng(ho(i) + ticlen * 0.007)
                                z2 = CSng(ho(i) - ticlen * 0.008)
                                z3 = CSng(-kie + junkiecover(i) + junkiecover1 - tictophole * 0.025)
                                S = CSng(-kie + junkiecover(i) + junkiecover1 - tictophole * 0.025)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                DrawLine2.EnableDraw = False
                                z1 = CSng(ho(i) + ticlen * 0.005)
                                z2 = CSng(ho(i) - ticlen * 0.005)
                                z3 = CSng(-kie + junkiecover(i) + junkiecover1 - tictophole * 0.05)
                                S = CSng(-kie + junkiecover(i) + junkiecover1 - tictophole * 0.05)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                            Else
                                z1 = CSng(hdist(i) - ticlen * 0.01)
                                z2 = CSng(hdist(i) - ticlen * 0.005)
                                ' The tick collar level is the same as on the easting path.
                                z3 = -kie + junkiecover(i) + junkiecover1
                                S = CSng(-kie + junkiecover(i) + junkiecover1 - tictophole * 0.05)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                z1 = CSng(hdist(i) + ticlen * 0.01)
                                z2 = CSng(hdist(i) + ticlen * 0.005)
                                z3 = -kie + junkiecover(i) + junkiecover1
                                S = CSng(-kie + junkiecover(i) + junkiecover1 - tictophole * 0.05)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                z1 = CSng(hdist(i) + ticlen * 0.007)
                                z2 = CSng(hdist(i) - ticlen * 0.008)
                                z3 = CSng(-kie + junkiecover(i) + junkiecover1 - tictophole * 0.025)
                                S = CSng(-kie + junkiecover(i) + junkiecover1 - tictophole * 0.025)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                z1 = CSng(hdist(i) + ticlen * 0.005)
                                z2 = CSng(hdist(i) - ticlen * 0.005)
                                z3 = CSng(-kie + junkiecover(i) + junkiecover1 - tictophole * 0.05)
                                S = CSng(-kie + junkiecover(i) + junkiecover1 - tictophole * 0.05)
                                j = j + 1
                                ReDim Preserve KS3(j)
                                KS3(j) = New DrawLineItem(DrawLine2)
                                KS3(j).Pen.Color = cKS(i)
                                KS3(j).Pen.Width = 1
                                KS3(j).StartPos = New PointDouble(z1, z3)
                                KS3(j).EndPos = New PointDouble(z2, S)
                                DrawLine2.EnableDraw = False
                                DrawLine2.EnableDraw = False
                            End If
                        End If
                    Next i
            End Select
        End If

        ' With ShowHoleLabels False the HoleLabel entries 1 to nh are switched off; with it True
        ' each hole start gets a label placed just beyond its tick marker.
        Select Case ShowHoleLabels
            Case False
                For nf = 1 To nh
                    ' HoleLabel needs entries for indexes 1 to nh; a shorter array raises an error
                    ' that ends the method through the handler.
                    HoleLabel(nf).Active = False
                Next nf
            Case True
                ' Suppress chooses the label's vertical base the same way it chose the tick base.
                Select Case Suppress
                    Case False
                        Dim nh1 As Integer
                        Dim xcov As Double
                        Dim ycov As Double
                        nh1 = nh
                        For i = 1 To nh1
                            If KS(i - 1) <> KS(i) Then
                                If UseEasting Then

                                    ' The label anchor is the hole x at YTop less 0.08 times
                                    ' tictophole, past the marker's end at 0.05; with YTop = 0 and
                                    ' tictophole = 20 that is y = -1.6.
                                    xcov = ho(i)
                                    ycov = YTop - tictophole * 0.08
                                    z1 = CSng(xcov)
                                    z2 = CSng(ycov)
                                    ' ConvXtoPix2 gives the pixel x in x22; z1 and z2 are read
                                    ' back after the call, so any change the routine makes to them
                                    ' carries into the y conversion.
                                    ConvXtoPix2(z1, z2, x22)
                                    ycov = z2
                                    xcov = z1
                                    ' The variable names swap but the argument order stays x then
                                    ' y, since z2 now holds the x and z1 the y; ConvYtoPix2 gives
                                    ' the pixel y in y22.
                                    z2 = CSng(xcov)
                                    z1 = CSng(ycov)
                                    ConvYtoPix2(z2, z1, y22)
                                    ycov = z1
                                    xcov = z2
                                    ' covx and covy keep the label's pixel position, and HoleX and
                                    ' HoleY turn that position, taken through CInt as whole
                                    ' pixels, back into Points1 axis values.
                                    covx(i) = x22
                                    covy(i) = y22
                                    HoleX(i) = CSng(Points1.XScreenToValue(CInt(covx(i))))
                                    HoleY(i) = CSng(Points1.YScreenToValue(CInt(covy(i))))

                                    ' The label text is the KS value that marked the hole start,
                                    ' and the label slot is i, the data index, not a running count
                                    ' of holes.
                                    namecov = KS(i)
                                    InitClassLabel(i, CInt(x22), CInt(y22), namecov)
                                Else
                                    xcov = hdist(i)
                                    ycov = YTop - tictophole * 0.08
                                    z1 = CSng(xcov)
                                    z2 = CSng(ycov)
                                    ConvXtoPix2(z1, z2, x22)
                                    ycov = z2
                                    xcov = z1
                                    z2 = CSng(xcov)
                                    z1 = CSng(ycov)
                                    ConvYtoPix2(z2, z1, y22)
                                    ycov = z1
                                    xcov = z2
                                    covx(i) = x22
                                    covy(i) = y22
                                    HoleX(i) = CSng(Points1.XScreenToValue(CInt(covx(i))))
                                    HoleY(i) = CSng(Points1.YScreenToValue(CInt(covy(i))))

                                    namecov = KS(i)
                                    InitClassLabel(i, CInt(x22), CInt(y22), namecov)
                                End If
                            End If
                        Next i

                    Case True
                        Dim nh1 As Integer
                        Dim xcov As Double
                        Dim ycov As Double
                        nh1 = nh
                        For i = 1 To nh1
                            If KS(i - 1) <> KS(i) Then
                                If UseEasting Then

                                    xcov = ho(i)
                                    ' Under Suppress the anchor starts from the collar level
                                    ' instead of YTop; with kie = 100, covers of 5 and 2 and
                                    ' tictophole = 20 it is -93 - 1.6 = -94.6.
                                    ycov = -kie + junkiecover(i) + junkiecover1 - tictophole * 0.08
                                    z1 = CSng(xcov)
                                    z2 = CSng(ycov)
                                    ConvXtoPix2(z1, z2, x22)
                                    ycov = z2
                                    xcov = z1
                                    z2 = CSng(xcov)
                                    z1 = CSng(ycov)
                                    ConvYtoPix2(z2, z1, y22)
                                    ycov = z1
                                    xcov = z2
                                    covx(i) = x22
                                    covy(i) = y22
                                    HoleX(i) = CSng(Points1.XScreenToValue(CInt(covx(i))))
                                    HoleY(i) = CSng(Points1.YScreenToValue(CInt(covy(i))))

                                    namecov = KS(i)
                                    InitClassLabel(i, CInt(x22), CInt(y22), namecov)
                                Else
                                    xcov = hdist(i)
                                    ycov = -kie + junkiecover(i) + junkiecover1 - tictophole * 0.08
                                    z1 = CSng(xcov)
                                    z2 = CSng(ycov)
                                    ConvXtoPix2(z1, z2, x22)
                                    ycov = z2
                                    xcov = z1
                                    z2 = CSng(xcov)
                                    z1 = CSng(ycov)
                                    ConvYtoPix2(z2, z1, y22)
                                    ycov = z1
                                    xcov = z2
                                    covx(i) = x22
                                    covy(i) = y22
                                    HoleX(i) = CSng(Points1.XScreenToValue(CInt(covx(i))))
                                    HoleY(i) = CSng(Points1.YScreenToValue(CInt(covy(i))))

                                    namecov = KS(i)
                                    InitClassLabel(i, CInt(x22), CInt(y22), namecov)
                                End If
                            End If
                        Next i

                End Select
        End Select

        ' The surface is drawn after the holes and labels, in the frame that matches Suppress:
        ' PlotSurfaceElev for the collar-offset frame, PlotSurface1 for the YTop frame.
        If Suppress = True Then
            PlotSurfaceElev()
        Else
            PlotSurface1()
        End If

        ' Points1 is repainted once, after every item is in place, so the new section appears in a
        ' single redraw.
        Points1.Repaint()

        ' Both the procstop path and the normal path leave here; nothing runs after either exit.
        If procstop Then
            Exit Sub
        End If


        Exit Sub
' The handler ends the method without reporting the error or removing the lines already added.
PlotSec_Err:

        Exit Sub


    End Sub

End Class
