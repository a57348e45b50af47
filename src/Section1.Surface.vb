' Draws a profile line on the TeeChart chart from shared point arrays, sizes the chart to a paper
' format, converts dips to apparent dips and maps colour codes to colours. PlotSurface1 and
' PlotSurfaceElev first call SortXTopo or SortYTopo, chosen by Module1.UseEasting, so that
' neighbouring indices are neighbours along the horizontal axis. They then add line items to the
' DrawLine2 tool: one flat line, or a polyline with flat lead-in and lead-out segments. All
' methods share form and module state (ex1, ey0, ey1, ey, cnv2, spd, tpcol, aspratio2 and the DPI
' fields) instead of taking parameters. GetPapSize1 checks aspratio2, so it sees a screen-based
' value only after GetWidth1 has set it.
Imports System.Drawing.Drawing2D
Imports System.Drawing.Drawing2D.DashStyle
Imports System.Drawing.Imaging
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports Steema.TeeChart
Imports Steema.TeeChart.Styles
Imports Steema.TeeChart.Tools
Imports LogicNP.CryptoLicensing


Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Copies the form's DPI and the primary screen's pixel size into fields and sets aspratio1 and
    ''' aspratio2 to screen height over width, for example 1080 / 1920 = 0.5625.
    ''' </summary>
    Sub GetWidth1()
        Dim GR As Graphics
        Dim ScrW1, ScrH1 As Single
        Dim ScrW2, ScrH2 As Single

        GR = Me.CreateGraphics
        GR.PageUnit = GraphicsUnit.Inch
        ScrW1 = Screen.PrimaryScreen.Bounds.Width
        ScrH1 = Screen.PrimaryScreen.Bounds.Height
        GR.PageUnit = GraphicsUnit.Pixel
        ScrW2 = Screen.PrimaryScreen.Bounds.Width
        ScrH2 = Screen.PrimaryScreen.Bounds.Height
        DpiY = GR.DpiY
        DpiX = GR.DpiX
        ScrWidth = ScrW2
        ScrHeight = ScrH2
        aspratio1 = ScrHeight / ScrWidth
        aspratio2 = ScrHeight / ScrWidth
        aspratio = aspratio2
        ' aspratio is overwritten here, so it ends up describing the chart rather than the screen.
        ' A 600 by 800 chart with scaleratio0 = 100 gives 600 / 800 * 100 / 100 = 0.75.
        aspratio = TChart1.Height / TChart1.Width
        aspratio = aspratio * 100 / scaleratio0
        ' The DPI values are already copied, so the Graphics from CreateGraphics is no longer
        ' needed and is released.
        GR.Dispose()

    End Sub

    ''' <summary>
    ''' Adds line items to DrawLine2 for the current point set, but only when isurf is True. Heights
    ''' come from ey1 shifted up by spd, and spd is left unchanged afterwards.
    ''' </summary>
    Sub PlotSurface1()
        Dim job As Boolean = True
        Dim x1, y1, x2, y2 As Single
        Dim ct1 As Integer = 0
        Dim jst As Short
        Dim hs As Boolean
        Dim DrawLine4(), DrawLine6(), DrawLine7(), DrawLine8(), DrawLine9(), DrawLine11(), DrawLine12() As DrawLineItem

        ' DrawLine2 is the template for every item created below, so its pen and selection
        ' settings are fixed first.
        DrawLine2.Pen.Color = tpcol
        DrawLine2.Pen.Width = 1
        DrawLine2.Active = True
        DrawLine2.EnableSelect = False
        If isurf = True Then
            ct1 = 2
            ' Without this sort the segments below would join points in input order and cross back
            ' and forth along the axis.
            If Module1.UseEasting = True Then SortXTopo() Else SortYTopo()
            hs = explo
            ' With explo off, a single flat line at height y5 runs from x3 to x4. PointDouble(x1,
            ' x2) takes x1 as X and x2 as Y, so x2 and y2 are heights despite their names.
            If hs = False Then 'explo
                x1 = x3
                y1 = x4
                x2 = y5
                y2 = y5
                ct1 = 1
                ' Index 0 is left empty, which matches the 1-based point arrays.
                ReDim Preserve DrawLine4(ct1)
                ' Each item is constructed with DrawLine2 as its owner. These local arrays are
                ' dropped on return, so the drawn segments are held by the tool.
                DrawLine4(ct1) = New DrawLineItem(DrawLine2)
                DrawLine4(ct1).Pen.Color = tpcol
                DrawLine4(ct1).Pen.Width = 1
                DrawLine4(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                DrawLine4(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                ' This stops the user from drawing new lines on the tool with the mouse; lines
                ' added in code are still shown.
                DrawLine2.EnableDraw = False
            ElseIf hs = True Then
                ' The lead-in runs from x3 to the first point at that point's height, and the
                ' lead-out runs from x4 to point cnv2. With x3 = 0, ex1(1) = 10, ey1(1) = 5 and
                ' spd = 2, the lead-in goes from (0, 7) to (10, 7).
                If Module1.UseEasting = True Then
                    x1 = x3
                    y1 = ex1(1)
                    x2 = ey1(1) + spd
                    y2 = ey1(1) + spd
                    ct1 = 1
                    ReDim Preserve DrawLine6(ct1)
                    DrawLine6(ct1) = New DrawLineItem(DrawLine2)
                    DrawLine6(ct1).Pen.Color = tpcol
                    DrawLine6(ct1).Pen.Width = 1
                    DrawLine6(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                    DrawLine6(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                    DrawLine2.EnableDraw = False
                    x1 = x4
                    y1 = ex1(cnv2)
                    x2 = ey1(cnv2) + spd
                    y2 = ey1(cnv2) + spd
                    ct1 = 1
                    ReDim Preserve DrawLine7(ct1)
                    DrawLine7(ct1) = New DrawLineItem(DrawLine2)
                    DrawLine7(ct1).Pen.Color = tpcol
                    DrawLine7(ct1).Pen.Width = 1
                    DrawLine7(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                    DrawLine7(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                    DrawLine2.EnableDraw = False
                Else
                    x1 = x3
                    y1 = ey0(1)
                    x2 = ey1(1) + spd
                    y2 = ey1(1) + spd
                    ct1 = 1
                    ReDim Preserve DrawLine8(ct1)
                    DrawLine8(ct1) = New DrawLineItem(DrawLine2)
                    DrawLine8(ct1).Pen.Color = tpcol
                    DrawLine8(ct1).Pen.Width = 1
                    DrawLine8(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                    DrawLine8(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                    DrawLine2.EnableDraw = False
                    x1 = x4
                    y1 = ey0(cnv2)
                    x2 = ey1(cnv2) + spd
                    y2 = ey1(cnv2) + spd
                    ct1 = 1
                    ReDim Preserve DrawLine9(ct1)
                    DrawLine9(ct1) = New DrawLineItem(DrawLine2)
                    DrawLine9(ct1).Pen.Color = tpcol
                    DrawLine9(ct1).Pen.Width = 1
                    DrawLine9(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                    DrawLine9(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                    DrawLine2.EnableDraw = False
                End If
                ' The counter restarts so that the loop's own array fills from index 1.
                ct1 = 0
                ' Each pass joins point zz to point zz+1, giving cnv2-1 segments. For 5 points
                ' that is 4 segments, and a single point has none.
                For zz As Single = 1 To cnv2 - 1
                    ' spd is added to both ends of every segment, so the whole profile moves by
                    ' the same amount and stays joined to the lead-in and lead-out lines.
                    If Module1.UseEasting = True Then
                        x1 = ex1(zz + 1)
                        y1 = ex1(zz)
                        x2 = ey1(zz + 1) + spd
                        y2 = ey1(zz) + spd
                        ct1 = ct1 + 1
                        ReDim Preserve DrawLine11(ct1)
                        DrawLine11(ct1) = New DrawLineItem(DrawLine2)
                        DrawLine11(ct1).Pen.Color = tpcol
                        DrawLine11(ct1).Pen.Width = 1
                        DrawLine11(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                        DrawLine11(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                        DrawLine2.EnableDraw = False
                    Else
                        ' This matches the lead-in branch: ey0 is the horizontal coordinate here
                        ' as well.
                        x1 = ey0(zz + 1)
                        y1 = ey0(zz)
                        x2 = ey1(zz + 1) + spd
                        y2 = ey1(zz) + spd
                        ct1 = ct1 + 1
                        ReDim Preserve DrawLine12(ct1)
                        DrawLine12(ct1) = New DrawLineItem(DrawLine2)
                        DrawLine12(ct1).Pen.Color = tpcol
                        DrawLine12(ct1).Pen.Width = 1
                        DrawLine12(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                        DrawLine12(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                        DrawLine2.EnableDraw = False
                    End If
                Next zz
            End If
        End If
    End Sub

    ''' <summary>
    ''' Uses the same geometry as PlotSurface1, but heights come from ey instead of ey1 and spd is
    ''' cleared afterwards. The sort reorders ex1, ey0, ptName and ey1 only, so ey is read in
    ''' whatever order it already has.
    ''' </summary>
    Sub PlotSurfaceElev()
        Dim job As Boolean = True
        Dim x1, y1, x2, y2 As Single
        Dim ct1 As Integer = 0
        Dim jst As Short
        Dim hs As Boolean
        Dim DrawLine4(), DrawLine6(), DrawLine7(), DrawLine8(), DrawLine9(), DrawLine11(), DrawLine12() As DrawLineItem

        DrawLine2.Pen.Color = tpcol
        DrawLine2.Pen.Width = 1
        DrawLine2.Active = True
        DrawLine2.EnableSelect = False
        If isurf = True Then
            ct1 = 2
            If Module1.UseEasting = True Then SortXTopo() Else SortYTopo()
            hs = explo
            If hs = False Then 'explo
                x1 = x3
                y1 = x4
                x2 = y5
                y2 = y5
                ct1 = 1
                ReDim Preserve DrawLine4(ct1)
                DrawLine4(ct1) = New DrawLineItem(DrawLine2)
                DrawLine4(ct1).Pen.Color = tpcol
                DrawLine4(ct1).Pen.Width = 1
                DrawLine4(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                DrawLine4(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                DrawLine2.EnableDraw = False

            ElseIf hs = True Then

                If Module1.UseEasting = True Then
                    x1 = x3
                    y1 = ex1(1)
                    ' This is the lead-in from x3 to the first point, with its height taken from
                    ' ey.
                    x2 = ey(1) + spd
                    y2 = ey(1) + spd
                    ct1 = 1
                    ReDim Preserve DrawLine6(ct1)
                    DrawLine6(ct1) = New DrawLineItem(DrawLine2)
                    DrawLine6(ct1).Pen.Color = tpcol
                    DrawLine6(ct1).Pen.Width = 1
                    DrawLine6(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                    DrawLine6(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                    DrawLine2.EnableDraw = False
                    x1 = x4
                    y1 = ex1(cnv2)
                    x2 = ey(cnv2) + spd
                    y2 = ey(cnv2) + spd
                    ct1 = 1
                    ReDim Preserve DrawLine7(ct1)
                    DrawLine7(ct1) = New DrawLineItem(DrawLine2)
                    DrawLine7(ct1).Pen.Color = tpcol
                    DrawLine7(ct1).Pen.Width = 1
                    DrawLine7(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                    DrawLine7(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                    DrawLine2.EnableDraw = False
                Else
                    x1 = x3
                    y1 = ey0(1)
                    x2 = ey(1) + spd
                    y2 = ey(1) + spd
                    ct1 = 1
                    ReDim Preserve DrawLine8(ct1)
                    DrawLine8(ct1) = New DrawLineItem(DrawLine2)
                    DrawLine8(ct1).Pen.Color = tpcol
                    DrawLine8(ct1).Pen.Width = 1
                    DrawLine8(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                    DrawLine8(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                    DrawLine2.EnableDraw = False
                    x1 = x4
                    y1 = ey0(cnv2)
                    x2 = ey(cnv2) + spd
                    y2 = ey(cnv2) + spd
                    ct1 = 1
                    ReDim Preserve DrawLine9(ct1)
                    DrawLine9(ct1) = New DrawLineItem(DrawLine2)
                    DrawLine9(ct1).Pen.Color = tpcol
                    DrawLine9(ct1).Pen.Width = 1
                    DrawLine9(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                    DrawLine9(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                    DrawLine2.EnableDraw = False
                End If
                ct1 = 0
                ' Each pass joins point zz + 1 to point zz, with heights from ey plus spd.
                For zz As Single = 1 To cnv2 - 1
                    If Module1.UseEasting = True Then
                        x1 = ex1(zz + 1)
                        y1 = ex1(zz)
                        x2 = ey(zz + 1) + spd
                        y2 = ey(zz) + spd
                        ct1 = ct1 + 1
                        ReDim Preserve DrawLine11(ct1)
                        DrawLine11(ct1) = New DrawLineItem(DrawLine2)
                        DrawLine11(ct1).Pen.Color = tpcol
                        DrawLine11(ct1).Pen.Width = 1
                        DrawLine11(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                        DrawLine11(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                        DrawLine2.EnableDraw = False
                    Else
                        x1 = ey0(zz + 1)
                        y1 = ey0(zz)
                        x2 = ey(zz + 1) + spd
                        y2 = ey(zz) + spd
                        ct1 = ct1 + 1
                        ReDim Preserve DrawLine12(ct1)
                        DrawLine12(ct1) = New DrawLineItem(DrawLine2)
                        DrawLine12(ct1).Pen.Color = tpcol
                        DrawLine12(ct1).Pen.Width = 1
                        DrawLine12(ct1).StartPos = New Steema.TeeChart.Drawing.PointDouble(x1, x2)
                        DrawLine12(ct1).EndPos = New Steema.TeeChart.Drawing.PointDouble(y1, y2)
                        DrawLine2.EnableDraw = False
                    End If
                Next zz
            End If
            ' Clearing spd means the offset applies to this one drawing. A later call to either
            ' plot method uses 0 unless spd is set again. When isurf is False, spd is left as it
            ' was.
            spd = 0
        End If
    End Sub


    ''' <summary>
    ''' Bubble-sorts points 1 to cnv2 into ascending ey0 order. The strict &gt; comparison leaves
    ''' equal keys in their original order, and a cnv2 below 2 does no passes. Values pass through
    ''' the String t while they are swapped.
    ''' </summary>
    Sub SortYTopo()
        Dim t As String
        Dim pass, count As Integer
        Dim jst As Short

        For pass = 2 To cnv2
            ' Walking down from cnv2 carries the smallest remaining value to index pass - 1. For
            ' ey0 = 3, 1, 2, pass 2 gives 1, 3, 2 and pass 3 gives 1, 2, 3.
            For count = cnv2 To pass Step -1
                If ey0(count - 1) > ey0(count) Then
                    ' All four arrays swap together so that each index still describes one point.
                    t = ex1(count - 1)
                    ex1(count - 1) = ex1(count)
                    ex1(count) = t
                    t = ey0(count - 1)
                    ey0(count - 1) = ey0(count)
                    ey0(count) = t
                    t = ptName(count - 1)
                    ptName(count - 1) = ptName(count)
                    ptName(count) = t
                    t = ey1(count - 1)
                    ey1(count - 1) = ey1(count)
                    ey1(count) = t
                    jst = 1
                End If
            Next count
            ' A pass with no swaps sets pass to cnv2, which ends the loop. After a pass with swaps
            ' the flag is reset.
            If jst = 0 Then pass = cnv2 Else jst = 0
        Next pass
    End Sub

    ''' <summary>
    ''' This is the same bubble sort as SortYTopo, keyed on ex1. It swaps the same four arrays and
    ''' stops after the first pass with no swaps.
    ''' </summary>
    Sub SortXTopo()
        Dim t As String
        Dim pass, count As Integer
        Dim jst As Short

        For pass = 2 To cnv2
            For count = cnv2 To pass Step -1
                If ex1(count - 1) > ex1(count) Then
                    t = ex1(count - 1)
                    ex1(count - 1) = ex1(count)
                    ex1(count) = t
                    t = ey0(count - 1)
                    ey0(count - 1) = ey0(count)
                    ey0(count) = t
                    t = ptName(count - 1)
                    ptName(count - 1) = ptName(count)
                    ptName(count) = t
                    t = ey1(count - 1)
                    ey1(count - 1) = ey1(count)
                    ey1(count) = t
                    jst = 1
                End If
            Next count
            If jst = 0 Then pass = cnv2 Else jst = 0
        Next pass
    End Sub

    ''' <summary>
    ''' Sizes TChart1 to a landscape paper format in pixels: inches times DPI times MScale. It
    ''' records those dimensions in wi1 and he1, then makes the chart square.
    ''' </summary>
    Sub GetPapSize1()

        Dim GR As System.Drawing.Graphics = Me.CreateGraphics
        DpiY = GR.DpiY
        DpiX = GR.DpiX
        GR.Dispose()
        TChart1.Dock = DockStyle.None
        ' The chart first fills the client area below the menu and tool strip, and that position
        ' is kept when the paper size is applied.
        TChart1.Height = ClientSize.Height - ToolStrip1.Height - MenuStrip1.Height
        TChart1.Width = Me.Width
        Dim xe1 As Point
        ' The chart width was just set to the form width, so X works out as 0.
        xe1.X = (Me.Width / 2) - (TChart1.Width / 2)
        xe1.Y = ToolStrip1.Height + MenuStrip1.Height
        TChart1.Location = xe1
        ' The figures are paper sizes in inches; A4 is 297 mm / 25.4 = 11.69 by 210 mm / 25.4 =
        ' 8.27. At 96 DPI and MScale 1 this gives Width 1123 and Height 794 after rounding to
        ' Integer.
        If ChartSize = "A5" Then
            TChart1.Width = 8.26771653543307 * DpiX * MScale
            TChart1.Height = 5.826771653543307 * DpiY * MScale
        ElseIf ChartSize = "A4" Then
            TChart1.Width = 11.69291338582677 * DpiX * MScale
            TChart1.Height = 8.26771653543307 * DpiY * MScale
        ElseIf ChartSize = "A3" Then
            TChart1.Width = 16.53543307086614 * DpiX * MScale
            TChart1.Height = 11.69291338582677 * DpiY * MScale
        ElseIf ChartSize = "C " Then
            TChart1.Width = 22 * DpiX * MScale
            TChart1.Height = 17 * DpiY * MScale
        ElseIf ChartSize = "D " Then
            TChart1.Width = 34 * DpiX * MScale
            TChart1.Height = 22 * DpiY * MScale
        ElseIf ChartSize = "A2" Then
            TChart1.Width = 23.38582677165354 * DpiX * MScale
            TChart1.Height = 16.53543307086614 * DpiY * MScale

        ElseIf ChartSize = "A1" Then
            TChart1.Width = 33.11023622047244 * DpiX * MScale
            TChart1.Height = 23.38582677165354 * DpiY * MScale
        Else
            ' An unknown size is written back as A5, so later reads of ChartSize agree with the
            ' size actually applied.
            ChartSize = "A5"
            TChart1.Width = 8.26771653543307 * DpiX * MScale
            TChart1.Height = 5.826771653543307 * DpiY * MScale
        End If
        ' This takes effect only when aspratio2 is exactly 0.77.
        If aspratio2 = 0.77 Then TChart1.Width = TChart1.Height
        ' wi1 and he1 keep the paper dimensions before the chart is squared on the next line.
        wi1 = TChart1.Width
        he1 = TChart1.Height
        ' The chart ends with both sides equal to the paper height. For A4 at 96 DPI that is 794
        ' by 794.
        TChart1.Width = TChart1.Height
    End Sub

    ''' <summary>
    ''' Fills dp2(1..kacnt) from the dips dp1 and azimuths az1, using an angle derived from the
    ''' azimuth that depends on Module1.UseEasting.
    ''' </summary>
    Sub GetApparDip1()
        Dim ror As Boolean
        Dim sfv As Single
        Dim jkl As Single
        Dim job As Boolean = True

        ' Any runtime error jumps to the label at the end and returns silently. dp2 keeps the
        ' entries computed up to that point.
        On Error GoTo 23
        Dim ydp1 As Single = 4 * System.Math.Atan(1)
        Dim ydp2 As Single
        Dim dpt2 As Single
        Dim rd2d As Double
        Dim jk() As Single

        For MI As Integer = 1 To kacnt
            ReDim Preserve dp2(MI)
            ReDim Preserve jk(MI)
            ' jk is the distance of the azimuth from 90; az1 = 200 gives 110.
            jk(MI) = System.Math.Abs(az1(MI) - 90)
            ror = Module1.UseEasting
            ' Without easting, az1 = 45 gives sfv 45, az1 = 200 gives 110 - 180 = -70, and az1 = 0
            ' gives -90. Only the absolute value is used afterwards.
            If ror = False Then
                If jk(MI) <= 180 And jk(MI) >= 90 Then
                    sfv = jk(MI) - 180
                ElseIf jk(MI) < 90 And jk(MI) >= 0 Then
                    sfv = jk(MI) - 0
                ElseIf jk(MI) <= 270 And jk(MI) > 180 Then
                    sfv = jk(MI) - 180
                ElseIf jk(MI) > 270 And jk(MI) <= 360 Then
                    sfv = 270 - jk(MI)
                ElseIf jk(MI) <= 0 Then
                    sfv = 0
                Else
                    sfv = jk(MI)
                End If
            ElseIf ror = True Then
                ' With easting, the angle is measured from the other axis: az1 = 200 gives 110 -
                ' 90 = 20, and az1 = 0 gives 0.
                If jk(MI) <= 180 And jk(MI) >= 90 Then
                    sfv = jk(MI) - 90
                ElseIf jk(MI) < 90 And jk(MI) >= 0 Then
                    sfv = 90 - jk(MI)
                ElseIf jk(MI) <= 270 And jk(MI) > 180 Then
                    sfv = jk(MI) - 270
                ElseIf jk(MI) > 270 And jk(MI) <= 360 Then
                    sfv = 270 - jk(MI)
                ElseIf jk(MI) <= 0 Then
                    sfv = 90
                Else
                    sfv = jk(MI)
                End If
            End If
            jkl = System.Math.Abs(sfv)
            ydp2 = System.Math.Abs(dp1(MI))
            ' This is the number of degrees per radian (180 / pi), used to convert in both
            ' directions.
            rd2d = 57.29577951307855
            ' The result is atan(tan(dip) / sin(angle)) in degrees. A dip of 30 with an angle of
            ' 90 stays 30; with an angle of 30 it gives atan(0.577 / 0.5) = 49.1. An angle of 0
            ' divides by zero in Double, which gives Infinity, so any nonzero dip becomes 90.
            dpt2 = rd2d * Math.Atan(Math.Tan(ydp2 / rd2d) / Math.Sin(jkl / rd2d))
            dp2(MI) = System.Math.Abs(dpt2)
            ' Vertical dips are set directly, and -90 is the only value stored with a negative
            ' sign.
            If dp1(MI) = 90 Then dp2(MI) = 90
            If dp1(MI) = -90 Then dp2(MI) = -90
            ' When ir86 is set, the conversion is skipped and the plain absolute dip is used.
            If ir86 = True Then dp2(MI) = System.Math.Abs(dp1(MI))

        Next MI
        Exit Sub
23:
    End Sub

    ''' <summary>
    ''' Items 5 to 9 behave as one exclusive choice: the clicked item is checked and the other four
    ''' are cleared.
    ''' </summary>
    Private Sub ToolStripMenuItem7_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem7.Click
        ToolStripMenuItem5.Checked = False
        ToolStripMenuItem6.Checked = False
        ToolStripMenuItem7.Checked = True
        ToolStripMenuItem8.Checked = False
        ToolStripMenuItem9.Checked = False
        ' The border size is set before InitXY and Size_ChangedBU run, so any use of it in those
        ' calls sees the new value.
        Module1.BordSize1 = 3
        InitXY()
        Size_ChangedBU()
    End Sub

    ''' <summary>
    ''' This works the same as the item 7 handler, but with a border size of 1.
    ''' </summary>
    Private Sub ToolStripMenuItem5_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem5.Click
        ToolStripMenuItem5.Checked = True
        ToolStripMenuItem6.Checked = False
        ToolStripMenuItem7.Checked = False
        ToolStripMenuItem8.Checked = False
        ToolStripMenuItem9.Checked = False
        Module1.BordSize1 = 1
        InitXY()
        Size_ChangedBU()
    End Sub

    ''' <summary>
    ''' Switches off every interactive mode flag and the mouse drawing and selection on DrawLine1,
    ''' so that no earlier tool stays armed.
    ''' </summary>
    Sub UnDoStatus()
        DrawTextOn = False
        DrawLineOn = False
        DrawArrowOn = False
        MoveTextOn = False
        MoveLineOn = False
        DelTextOn = False
        DelLineOn = False
        EditTextOn = False
        EditLineOn = False
        ZoomOn = False
        DelTextOn = False
        PanOn = False
        MeasureOn = False
        PickOn = False
        SelectOn = False
        MeasureOn = False
        ResizeOn = False
        RotateOn = False
        CopyOn = False
        ResizeOn = False
        PasteOn = False
        MarkOn = False
        LabelOn = False
        DrawTextOn = False
        DrawLineOn = False
        DrawLine1.EnableDraw = False
        ' This is the form-level DrawLine7 tool. Inside the plot methods, local arrays with the
        ' same name hide it.
        DrawLine7.Active = False
        LineMode = False
        BoxDraw = False
        FilledBoxDraw = False
        EllipseDraw = False
        FilledEllipseDraw = False
        RectangleMode = False
        EllipseMode = False
        TextMode = False
        SymbolTextMode = False
        EditMode = False
        DrawLine1.EnableSelect = False
    End Sub

    ''' <summary>
    ''' For each of the ncol entries, turns the colour code in Module1.Color into an OLE colour from
    ''' ColSet1 and then into a Color in ColArr. When ncol is 0, nothing is filled.
    ''' </summary>
    Sub GetColors()
        ' An error ends the method silently, leaving ColNum and ColArr filled only up to the
        ' failing index.
        On Error GoTo 10
        Dim i As Integer

        For i = 1 To ncol
            ReDim Preserve ColNum(i)
            ReDim Preserve ColArr(i)
            ' Codes outside 1 to 14 are replaced with 5 in Module1.Color itself, so the change
            ' persists after this call.
            If Module1.Color(i) < 1 Or Module1.Color(i) > 14 Then Module1.Color(i) = 5
            If Module1.Color(i) = 1 Then ColNum(i) = Module1.ColSet1(1)
            If Module1.Color(i) = 2 Then ColNum(i) = Module1.ColSet1(2)
            If Module1.Color(i) = 3 Then ColNum(i) = Module1.ColSet1(3)
            If Module1.Color(i) = 4 Then ColNum(i) = Module1.ColSet1(4)
            If Module1.Color(i) = 5 Then ColNum(i) = Module1.ColSet1(5)
            If Module1.Color(i) = 6 Then ColNum(i) = Module1.ColSet1(6)
            If Module1.Color(i) = 7 Then ColNum(i) = Module1.ColSet1(7)
            If Module1.Color(i) = 8 Then ColNum(i) = Module1.ColSet1(8)
            If Module1.Color(i) = 9 Then ColNum(i) = Module1.ColSet1(9)
            If Module1.Color(i) = 10 Then ColNum(i) = Module1.ColSet1(10)
            If Module1.Color(i) = 11 Then ColNum(i) = Module1.ColSet1(11)
            If Module1.Color(i) = 12 Then ColNum(i) = Module1.ColSet1(12)
            If Module1.Color(i) = 13 Then ColNum(i) = Module1.ColSet1(13)
            If Module1.Color(i) = 14 Then ColNum(i) = Module1.ColSet1(14)
            If Module1.Color(i) = 15 Then ColNum(i) = Module1.ColSet1(15)
            ' OLE colours store red in the low byte, so a ColNum of 255 gives pure red.
            ColArr(i) = ColorTranslator.FromOle(ColNum(i))
        Next i
10:
    End Sub

    ''' <summary>
    ''' The handler is empty, so a change to the maximum size triggers nothing here.
    ''' </summary>
    Private Sub Section1_MaximumSizeChanged(sender As Object, e As EventArgs) Handles Me.MaximumSizeChanged

    End Sub

    ''' <summary>
    ''' The handler is empty; mouse movement over the form outside the chart has no effect.
    ''' </summary>
    Private Sub Section1_MouseMove(sender As Object, e As MouseEventArgs) Handles Me.MouseMove

    End Sub

End Class
