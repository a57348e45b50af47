' Section1: the section's plot data, title, hole labels and texts, the "+" button and the chart's size with the window.
Partial Public Class Section1
    ' Turns what GetCoords and GetTopo produce into the inputs of CalcCoords, PlotSection and PlotSectionElev.
    ' Each point (sheet row or picked hole) is one entry; a new hole ID starts a trace at the collar, placed at
    ' its distance along the section (from the section start, 10% before the first hole), and the entry
    ' runs down its length at its inclination (bearing projected on the section with UseBear). Depths
    ' go down from the highest collar (with the topographic scale) or from 0; elevations are the datums.
    ' Vertical values are divided by the vertical scale (BothScales).
    Sub GetSectData()
        Dim i, k As Integer, f, s, d, ys, w, x0, top, bot, span As Single
        Dim Xa(NumSets), Xe(NumSets), Ye(NumSets), Yc(NumSets) As Single
        ncol = NumSets
        GetColors()
        BothScales = VertScale1
        f = IIf(Strings.Left(BothScales, 1) = "/", 1 / Val(Mid(BothScales, 2)), Val(Mid(BothScales, 2)))
        kie = 9.9E+21
        For i = 1 To NumSets
            kie = Math.Min(kie, OrigDatum(i) * f)
        Next
        x0 = 9.9E+21
        w = -9.9E+21
        top = -9.9E+21
        bot = 9.9E+21
        For i = 1 To NumSets
            If ActualHoleID(i) <> ActualHoleID(i - 1) Then
                k = k + 1
                Xa(i) = IIf(UseEasting, NewElevX(i), NewElevY(i))
                Yc(i) = IIf(UseElev, IIf(TopoScaleSect, LabelZ(k), 0) * f, OrigDatum(i) * f - kie)
                ys = Yc(i)
            Else
                Xa(i) = Xe(i - 1)
                Yc(i) = Yc(i - 1)
                ys = Ye(i - 1)
            End If
            s = 1
            If UseBear Then s = IIf(UseEasting, Math.Sin(Bear(i) * Math.PI / 180), Math.Cos(Bear(i) * Math.PI / 180))
            If UseBear And UseTrueDip Then s = IIf(Math.Abs(s) < 0.000001, 0, Math.Sign(s))
            d = Incl(i) * Math.PI / 180
            Xe(i) = Xa(i) + Length(i) * Math.Cos(d) * s
            Ye(i) = ys + Length(i) * Math.Sin(d) * f * IIf(UseElev, -1, 1)
            x0 = Math.Min(x0, Math.Min(Xa(i), Xe(i)))
            w = Math.Max(w, Math.Max(Xa(i), Xe(i)))
            top = Math.Max(top, Math.Max(Yc(i), Ye(i)))
            bot = Math.Min(bot, Math.Min(Yc(i), Ye(i)))
        Next
        ' Axes (PlotXY / PlotXYElev): distance 0 .. MaxRight; depth MaxTop .. MinBot, or elevation CLow - MinBot .. CLow
        w = w - x0
        If w <= 0 Then w = 100
        x0 = x0 - w * 0.1
        MinLeft = 0
        MaxRight = w * 1.2
        MaxTop = 0
        span = top - bot
        If span <= 0 Then span = 1
        If UseElev Then
            MinBot = RoundUp(span * 1.3)
            CLow = Math.Ceiling((top + span * 0.12) / MinBot * 10) * MinBot / 10
        Else
            MinBot = RoundUp(top + span * 0.05)
        End If
        ReDim TextTitle(2)
        TextTitle(1) = IIf(UseElev, "Elevation", "Depth") & " (" & GlobUnit1 & ")"
        TextTitle(2) = "Distance along " & IIf(UseEasting, "Easting", "Northing") & " (" & GlobUnit1 & ")"

        ' CalcCoords stations, PlotSection traces (ho/HeSubs, bh below the collar junkiecover - kie), PlotSectionElev
        ' traces (collar ChartMax - AppDip, GroundElev below it), labels, ground line through the collars
        NumStns = NumSets
        nh = NumSets
        ProfileCount = NumSets
        cnv2 = k
        kacnt = k
        ReDim StnEast(nh), StnNorth(nh), StnElev(nh), SectLen(nh), ElevLine(nh), startd(nh), Azimuth(nh), StnNum(nh)
        ReDim KS(nh), cKS(nh), ho(nh), hdist(nh), HeSubs(nh), Ldist(nh), bh(nh), junkiecover(nh), covx(nh), covy(nh), HoleX(nh), HoleY(nh)
        ReDim CrossSecID(nh), SecColor(nh), EastingOrig(nh), EastingEnd(nh), NorthingBeg(nh), NorthingEnd(nh), AppDip(nh), GroundElev(nh), LabPtx(nh), LabPty(nh), LabPts(nh), LabPtv(nh)
        ReDim ex1(k), ey0(k), ey1(k), ptName(k), az1(k), dp1(k)
        If ClassLabel IsNot Nothing Then
            For Each T As Steema.TeeChart.Tools.RectangleTool In ClassLabel
                If T IsNot Nothing Then T.Dispose()
            Next
        End If
        ReDim ClassLabel(nh)
        HoleLabel = ClassLabel
        Suppress = TopoScaleSect
        SuppHolTic = True
        ShowHoleLabels = True
        procstop = False
        UseApparDip = True
        ' PlotSectionElev draws a hole's later intervals below its collar only with UseBearing; where the hole goes, with or without a bearing, UseBear has decided above.
        UseBearing = True
        ShowEndVertLines = True
        ShowClassLines = True
        xcen = 0
        YTop = 0
        junkiecover1 = 0
        ExtentAllow = 0
        YValueAllow = 0
        HolWidth = 2
        c26 = Drawing.Color.Black
        tpcol = Drawing.Color.SaddleBrown
        ticlen = MaxRight
        ProfileScale = MaxRight
        tictophole = MinBot * 0.3
        OSHeight = span * 0.5
        ChartMax = CLow
        VMax = CLow
        VMin = CLow - MinBot
        isurf = True
        explo = True
        spd = 0
        x3 = 0
        x4 = MaxRight
        ir86 = UseTrueDip
        k = 0
        For i = 1 To nh
            KS(i) = ActualHoleID(i)
            CrossSecID(i) = KS(i)
            StnNum(i) = KS(i)
            cKS(i) = ColArr(i)
            SecColor(i) = ColArr(i)
            ho(i) = Xa(i) - x0
            hdist(i) = ho(i)
            EastingOrig(i) = ho(i)
            NorthingBeg(i) = ho(i)
            HeSubs(i) = Xe(i) - x0
            Ldist(i) = HeSubs(i)
            EastingEnd(i) = HeSubs(i)
            NorthingEnd(i) = HeSubs(i)
            junkiecover(i) = Yc(i) + kie
            bh(i) = Ye(i) - IIf(UseBear, Yc(i), 0)
            AppDip(i) = ChartMax - Yc(i)
            GroundElev(i) = Yc(i) - Ye(i)
            StnEast(i) = NewElevX(i)
            StnNorth(i) = NewElevY(i)
            StnElev(i) = Math.Abs(Ye(i) - Yc(i))
            SectLen(i) = Length(i)
            ElevLine(i) = OrigDatum(i)
            startd(i) = Incl(i)
            Azimuth(i) = Bear(i)
            ClassLabel(i) = New Steema.TeeChart.Tools.RectangleTool(TChart1.Chart)
            ClassLabel(i).Active = False
            If KS(i) <> KS(i - 1) Then
                k = k + 1
                ex1(k) = ho(i)
                ey0(k) = ho(i)
                ey1(k) = Yc(i)
                ptName(k) = KS(i)
                az1(k) = Bear(i)
                dp1(k) = Incl(i)
            End If
        Next
        SortXTopo()
        ey = ey1
    End Sub

    ' X rounded up to a multiple of half its power of ten (190.1 -> 200, 123 -> 150), so a tenth of it is a round step.
    Private Function RoundUp(ByVal X As Single) As Single
        Dim U As Double = 10 ^ Math.Floor(Math.Log10(Math.Max(X, 0.01))) / 2
        Return Math.Ceiling(X / U) * U
    End Function

    ' The section title above the chart.
    Sub PlotTitle()
        TChart1.Header.Text = SectTitle
    End Sub

    ' Puts the label of hole or section Index centred above the pixel (X, Y).
    Sub InitClassLabel(ByVal Index As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Text As String)
        With ClassLabel(Index)
            .PositionUnits = Steema.TeeChart.PositionUnits.Pixels
            .Shape.Transparent = True
            .Text = Text
            .Left = X - .Width / 2
            .Top = Y - .Height
            .Active = True
        End With
    End Sub

    ' Collects the text tools on the chart as SaveSection reads them (AnnotationS).
    Sub AnnotationBuilder()
        Cancel1 = 0
        AnnotationS = TextTools
    End Sub

    ' Toolbar "+": enlarges the chart by a quarter (the scroll bars then move it).
    Sub PlusChart()
        TChart1.Width = TChart1.Width * 1.25
        TChart1.Height = TChart1.Height * 1.25
        KeepPlotSize()
        If bUncert Then PlotSectionElev() Else PlotSection()
        PlaceTexts()
    End Sub

    ' Puts the texts of the Text tool at their chart coordinates (TextX at the left edge, TextY at the middle).
    Sub PlaceTexts()
        TChart1.Draw()
        For i As Integer = 1 To TextCount
            TextTools(i).Left = Points1.CalcXPosValue(TextX(i))
            TextTools(i).Top = Points1.CalcYPosValue(TextY(i)) - TextTools(i).Height / 2
        Next
    End Sub

    ' The chart follows the window's size once the section is loaded.
    Private Sub Section1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If JustStarted Then Size_ChangedBU()
    End Sub
End Class
