' Builds the coordinate and elevation data for a cross-section chart and rescales it for plotting.
' InitVariablesSect is called first: it resets the form's settings and sets NumSets. GetCoords
' then fills parallel per-row arrays, either from the plot file grid or from the global
' selected-hole lists, optionally sorts them and recomputes distances, and collapses consecutive
' rows of one hole into label entries. GetTopo reads those arrays and negates and shifts LabelZ
' and OrigDatum in place. FormClosing asks before tearing the chart down.
Imports Steema.TeeChart.Tools

Partial Public Class Section1
    Inherits System.Windows.Forms.Form

    Friend WithEvents FalseToolStripMenuItem3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ScrollAxesToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TrueToolStripMenuItem5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FalseToolStripMenuItem4 As System.Windows.Forms.ToolStripMenuItem

    Private FirstHexBank As Integer
    Private UseElevSect As Boolean
    Private SectSample() As Integer
    Private Section As String
    Private TopoMaxAbs As Single
    Private TopoMinAbs As Single
    Private NumDataPoints As Integer
    Private ElevPointNum As Integer
    Private ElevPointTillNeg As Integer
    Private SortedYet1 As Boolean
    Private UseTopo1 As Boolean
    Private DelTopo1 As Boolean
    Private MinXTemp As Single
    Private MinXTopo As Single
    Private MaxYTemp As Single
    Private MaxYTopo As Single
    Private AnnotateVert As Integer
    Private ElevPointAzim As Single
    Private YStart As Integer
    Private RectTransp() As Single
    Private HoleGap1 As Boolean
    Private RectColor() As System.Drawing.Color
    Private TopoScaleOn As Boolean
    Private TopoScaleSect As Boolean
    Private OrigDatum() As Single
    Private ElevPointCorrIncl As Boolean
    Private GlobTextDepth3 As Single
    Private ElevPointSymbolSize As Single
    Private AnnotationSize As Single
    Private LineSeparation As Single
    Private DefaultImagePath As String
    Private DefaultImageUnit As String
    Private DefaultImageType As String
    Private ElevPointChangeColor As Boolean
    Private ElevPointUseTrueDip As Boolean
    Private ElevPointUseTrueBear As Boolean
    Private ElevPointLabelY As String
    Private NorthLabel As String
    Private ElevPointChangeScale As Boolean
    Private CancelVert As Single
    Private ElevPointUseTrueElev As Integer
    Private NumSets As Integer
    Private ZLast As Integer
    Private SectionNum As Integer
    Private HoleNumber1 As Integer
    Private NewY() As Single
    Private NewX() As Single
    Private LabelName() As String
    Private LabelZ() As Single
    Private NumNewY As Single
    ''' <summary>
    ''' Bear, Incl, Length and the NewElev, OrigDatum, GlobalSect and ActualHoleID arrays are
    ''' parallel, indexed 1 to NumSets by data row. Slot 0 is left at its default and serves as the
    ''' "previous row" when GetCoords looks for a change of hole ID.
    ''' </summary>
    Private Bear() As Single
    Private Incl() As Single
    Private Length() As Single
    Private CalcTrueDist As Boolean
    Private HoleIDData() As String
    Private NewElevY2() As Single
    Private NewElevZ2() As Single
    Private HoleNumber() As Long
    Private HoleColor() As Integer
    Private ActualName() As String
    Private NewElevX() As Single
    Private NewElevY() As Single
    Private NewElevZ() As Single
    Private ActualHoleID() As String
    Private GlobalSect() As String
    Private SectName() As String
    Private AnnotateY As String
    Private NewElevX3() As Single
    Private NewElevY3() As Single
    Private UseEastingSect As Boolean
    Private ElevPointTrueDipSet As Boolean
    Private Exiting As String
    ''' <summary>
    ''' One RectangleTool per index 0 to NumSets, created inactive on the chart by GetCoords.
    ''' </summary>
    Private hole() As RectangleTool

    Private Sub Section1_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated

        Call UpdateZOrder()

    End Sub

    Private Sub Section1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub

    Private Sub Section1_ControlRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.ControlEventArgs) Handles Me.ControlRemoved

    End Sub

    Private Sub Section1_Enter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Enter

    End Sub
    ''' <summary>
    ''' Only Yes and No are offered. No cancels the close. Yes lets it proceed after the chart and
    ''' the form are disposed.
    ''' </summary>
    Private Sub Section1_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Exiting = "Exiting will delete all. Do you want to close the cross section and delete all?"
        Dim NMessage1 As String = "Close Cross Section?"
        Dim response As DialogResult = MessageBox.Show(Exiting, NMessage1, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
        If response = DialogResult.Yes Then
            e.Cancel = False
        End If
        If response = DialogResult.No Then
            e.Cancel = True
        Else
            Me.TChart1.Dispose()
            Me.Dispose()
        End If
    End Sub

    Private Sub Section1_HandleCreated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.HandleCreated

    End Sub

    ''' <summary>
    ''' Copies the shared global settings into this form's fields and zeroes the counters, so each
    ''' section starts from the same defaults.
    ''' </summary>
    Public Sub InitVariablesSect()
        SortedYet1 = False
        GlobTextDepth3 = Val(GlobDatum2)
        ' RectColor and RectTransp are sized to slots 0 to 15, then filled.
        ReDim RectColor(15), RectTransp(15)
        For DepCount As Integer = 0 To 15
            RectColor(DepCount) = System.Drawing.Color.Blue
            RectTransp(DepCount) = 45
        Next
        ElevPointSymbolSize = 1
        AnnotationSize = 4
        BordSize1 = 3
        LineSeparation = aspratio
        DefaultImagePath = AppPath & "\Pats\"
        UseElevSect = UseElev
        DefaultImageUnit = GlobUnit1
        TopoScaleOn = True
        DefaultImageType = "/1"
        ElevPointChangeColor = False
        ElevPointUseTrueDip = UseTrueDip
        ElevPointTrueDipSet = True
        UseEastingSect = True
        ManualX = False
        ElevPointUseTrueBear = UseBear
        ElevPointLabelY = NorthLabel
        HoleGap1 = False
        ElevPointChangeScale = ChangeScale1
        ElevPointCorrIncl = CorrIncl1
        CalcTrueDist = CalcTrueDistance
        ' IIf returns an Object, which is converted to Integer here, giving 1 only when CancelVert
        ' equals 1 and 0 otherwise.
        AnnotateVert = IIf(1 = CancelVert, 1, 0)
        ElevPointAzim = 0
        ElevPointUseTrueElev = 0
        NumSets = 0
        ElevPointTillNeg = 0
        NumDataPoints = 0
        ElevPointNum = 0
        ZLast = 0
        YStart = 10
        DelTopo1 = False
        UseTopo1 = False
        SectionNum = 0
        Section = "Cross Section"
        ElevPointUseTrueBear = UseBear
        HoleNumber1 = 0
        FirstHexBank = 0
        TopoScaleSect = TopoScale1
        If TopoScaleSect = False Then
            mnuVert.Enabled = False
        End If
        ' Overrides the zero set above: NumSets takes the shared row count, which the plot-file
        ' branch of GetCoords uses as its loop bound.
        NumSets = Num
        ' ElevPointLabelY was set from NorthLabel above. When that is empty, it falls back to
        ' "A5".
        If NorthLabel = "" Then
            ElevPointLabelY = "A5"
        End If
    End Sub

    ''' <summary>
    ''' Fills the per-row arrays for the section, builds the inactive rectangle tools and, when
    ''' CalcTrueDist is set, orders the rows and replaces one coordinate with a recomputed distance.
    ''' It then derives the label arrays, so GetTopo must run after it.
    ''' </summary>
    Public Sub GetCoords()
        ' Any runtime error jumps to the end without a message, leaving whatever rows were filled
        ' so far.
        On Error GoTo Counterr

        Dim i As Integer, J As Integer
        Dim NumGlobHoles As Integer
        Dim GlobSelCount As Integer, GlobHoleCount As Integer
        Dim TrueiYes As Boolean
        Dim PointNum As Integer

        ' Plot-file mode reads rows 1 to NumSets straight from the DataB grid and the
        ' Min1/Min2/Min3 coordinate arrays.
        If PlotFile1 = True Then
            For J = 1 To NumSets
                ' Each pass grows every parallel array to J while keeping earlier entries, so all
                ' of them stay the same length.
                ReDim Preserve ActualHoleID(J), LabelName(J), SectSample(J), NewElevX(J), NewElevY(J), NewElevZ(J), OrigDatum(J), Bear(J), Incl(J), Length(J), NewY(J), NewX(J), SectName(J), GlobalSect(J), LabelZ(J), NewElevY2(J), NewElevZ2(J), HoleNumber(J), HoleColor(J), ActualName(J), HoleIDData(J)
                NewElevX(J) = Min1(J)
                NewElevY(J) = Min2(J)
                NewElevZ(J) = Min3(J)
                OrigDatum(J) = Val(DataB(DatumCol, J))
                Bear(J) = Val(DataB(BearCol, J))
                ' A bearing outside 0 to 360 is replaced by 0.
                If Bear(J) > 360 Or Bear(J) < 0 Then Bear(J) = 0
                If DataB(InclCol, J) = "" Then
                    Incl(J) = 0
                Else
                    Incl(J) = Val(DataB(InclCol, J))
                End If
                ' Blank or zero inclination becomes 90, and values are clamped to -90 through 90.
                ' For example, 120 becomes 90, -95 becomes -90 and 45 is kept.
                If Incl(J) >= 90 Or Incl(J) = 0 Then
                    Incl(J) = 90
                ElseIf Incl(J) <= -90 Then
                    Incl(J) = -90
                End If
                Length(J) = Val(DataB(LengthCol, J))
                ActualHoleID(J) = DataB(SampleCol, J)
                SectSample(J) = Val(DataB(ColorCol, J))
                GlobalSect(J) = DataB(DataCol, J)
            Next
            GlobSelCount = 0
            GlobHoleCount = 0
        Else
            ' Global mode keeps every point whose hole ID matches a selected hole. Rows come out
            ' grouped in the order of the selection list, and a hole with several points
            ' contributes several consecutive rows.
            NumGlobHoles = GlobSelHoles
            For J = 1 To NumGlobHoles
                'strip out global sections - then get the section x,y,z and assign to new varible
                PointNum = GlobNumHoles
                For i = 1 To PointNum
                    If GlobSelHoleID(J) = GlobHoleID(i) Then
                        GlobSelCount = GlobSelCount + 1
                        ' GlobSelCount is the running row count, so each match appends one row to
                        ' every parallel array.
                        ReDim Preserve ActualHoleID(GlobSelCount), LabelName(GlobSelCount), SectSample(GlobSelCount), NewElevX(GlobSelCount), NewElevY(GlobSelCount), NewElevZ(GlobSelCount), OrigDatum(GlobSelCount), Bear(GlobSelCount), Incl(GlobSelCount), Length(GlobSelCount), NewY(GlobSelCount), NewX(GlobSelCount), SectName(GlobSelCount), GlobalSect(GlobSelCount), LabelZ(GlobSelCount), NewElevY2(GlobSelCount), NewElevZ2(GlobSelCount), HoleNumber(GlobSelCount), HoleColor(GlobSelCount), ActualName(GlobSelCount), HoleIDData(GlobSelCount)
                        NewElevX(GlobSelCount) = GlobSectX(i)
                        NewElevY(GlobSelCount) = GlobSectY(i)
                        NewElevZ(GlobSelCount) = GlobSEctZ(i)
                        ActualHoleID(GlobSelCount) = GlobHoleID(i)
                        Bear(GlobSelCount) = GlobBear(i)
                        If Bear(GlobSelCount) > 360 Or Bear(GlobSelCount) < 0 Then Bear(GlobSelCount) = 0
                        Incl(GlobSelCount) = GlobIncl(i)
                        If Incl(GlobSelCount) >= 90 Or Incl(GlobSelCount) = 0 Then
                            Incl(GlobSelCount) = 90
                        ElseIf Incl(GlobSelCount) <= -90 Then
                            Incl(GlobSelCount) = -90
                        End If
                        Length(GlobSelCount) = GlobLength(i)
                        OrigDatum(GlobSelCount) = GlobDatum(i)
                        Color(GlobSelCount) = GlobColor(i)
                        GlobalSect(GlobSelCount) = GlobName(i)
                    Else
                    End If
                Next
            Next
            ' The appended row count replaces NumSets for everything that follows.
            NumSets = GlobSelCount
            UseElevSect = UseElev
            TopoScaleSect = TopoScale1
        End If
        ' Indices 0 to NumSets give NumSets + 1 tools.
        ReDim hole(NumSets)

        For J = 0 To NumSets
            Me.hole(J) = New RectangleTool(TChart1.Chart)
            Me.hole(J).Active = False
        Next

        ' Rows are first ordered along the chosen axis (X when UseEasting is set, otherwise Y), so
        ' that consecutive pairs are neighbours along the section.
        If CalcTrueDist Then
            TrueiYes = UseEasting
            Select Case TrueiYes
                Case False
                    Call SortY()
                    AnnotateY = 0 + NewElevY(1)
                Case True
                    Call SortX()
                    AnnotateY = 0 + NewElevX(1)
            End Select
            ' NewElevX3 and NewElevY3 are resized to 0 to NumSets, matching the other arrays.
            ReDim Preserve NewElevX3(NumSets), NewElevY3(NumSets)
            Eastings = AnnotateY
            ' Each call receives one consecutive pair of rows (i - 1, i). With fewer than two rows
            ' no call is made.
            For i = 2 To NumSets
                If UseEasting = True Then
                    Call CalcNewEasting(NewElevX(i - 1), NewElevY(i - 1), NewElevX(i), NewElevY(i), i)
                Else
                    Call CalcNewNorthing(NewElevX(i - 1), NewElevY(i - 1), NewElevX(i), NewElevY(i), i)
                End If
            Next
        End If
        ' Copies rows 2 to NumSets back from NewElevX3 or NewElevY3. Row 1 keeps its original
        ' coordinate as the reference point.
        If CalcTrueDist Then
            For i = 2 To NumSets
                If UseEasting = True Then
                    NewElevX(i) = NewElevX3(i)
                Else
                    NewElevY(i) = NewElevY3(i)
                End If
            Next
        End If

        GlobSelCount = 0
        ' Only consecutive rows with equal IDs collapse into one label. The same hole appearing
        ' again after a different one gets a second label entry.
        For i = 1 To NumSets
            If ActualHoleID(i) = ActualHoleID(i - 1) Then
                'hole found do nothing
            Else
                'found new hole find the label y location and x location

                GlobSelCount = GlobSelCount + 1
                ' The label arrays take the coordinates crosswise: NewY receives the X value and
                ' NewX the Y value. LabelZ takes the row's datum.
                NewY(GlobSelCount) = NewElevX(i)
                NewX(GlobSelCount) = NewElevY(i)
                LabelName(GlobSelCount) = ActualHoleID(i)
                LabelZ(GlobSelCount) = OrigDatum(i)
            End If
        Next
        ' NumNewY is the label count that GetTopo loops over.
        NumNewY = GlobSelCount
        PointsToolStripLabel3.Text = GlobSelCount

        Exit Sub

Counterr:
    End Sub
    ''' <summary>
    ''' Ascending bubble sort on NewElevX that moves X, Y, Z, OrigDatum, Bear, Incl, Length,
    ''' GlobalSect, ActualHoleID and Color together. One String temp serves all of them. For X = 5,
    ''' 3, 1: the first pass gives 1, 5, 3 and the second gives 1, 3, 5.
    ''' </summary>
    Public Sub SortX()
        Dim Count1, Count2 As Integer, tempString As String
        Dim Flag As Short
        ' Each pass walks down from NumSets to Count1, carrying the smallest remaining value into
        ' slot Count1 - 1. Slot 0 is never touched.
        For Count1 = 2 To NumSets
            For Count2 = NumSets To Count1 Step -1
                If NewElevX(Count2 - 1) > NewElevX(Count2) Then
                    tempString = CStr(NewElevX(Count2 - 1))
                    NewElevX(Count2 - 1) = NewElevX(Count2)
                    NewElevX(Count2) = tempString
                    tempString = CStr(NewElevY(Count2 - 1))
                    NewElevY(Count2 - 1) = NewElevY(Count2)
                    NewElevY(Count2) = tempString
                    tempString = CStr(NewElevZ(Count2 - 1))
                    NewElevZ(Count2 - 1) = NewElevZ(Count2)
                    NewElevZ(Count2) = tempString
                    tempString = CStr(OrigDatum(Count2 - 1))
                    OrigDatum(Count2 - 1) = OrigDatum(Count2)
                    OrigDatum(Count2) = tempString
                    tempString = CStr(Bear(Count2 - 1))
                    Bear(Count2 - 1) = Bear(Count2)
                    Bear(Count2) = tempString
                    tempString = CStr(Incl(Count2 - 1))
                    Incl(Count2 - 1) = Incl(Count2)
                    Incl(Count2) = tempString
                    tempString = CStr(Length(Count2 - 1))
                    Length(Count2 - 1) = Length(Count2)
                    Length(Count2) = tempString
                    tempString = GlobalSect(Count2 - 1)
                    GlobalSect(Count2 - 1) = GlobalSect(Count2)
                    GlobalSect(Count2) = tempString
                    tempString = ActualHoleID(Count2 - 1)
                    ActualHoleID(Count2 - 1) = ActualHoleID(Count2)
                    ActualHoleID(Count2) = tempString
                    tempString = CStr(Color(Count2 - 1))
                    Color(Count2 - 1) = Color(Count2)
                    Color(Count2) = tempString
                    Flag = 1
                End If
            Next Count2
            ' A pass without swaps means the rows are ordered, so Count1 is pushed to NumSets and
            ' the loop ends.
            If Flag = 0 Then
                Count1 = NumSets
            Else
                Flag = 0
            End If
        Next Count1
    End Sub

    ''' <summary>
    ''' Negates and shifts LabelZ and OrigDatum in place, so each call changes them again. Any
    ''' runtime error ends it silently.
    ''' </summary>
    Public Sub GetTopo()
        Dim i As Single, PointNum As Integer
        On Error GoTo EndSub
        Select Case TopoScaleSect
            Case True
                ' Negates LabelZ and records the absolute values of the highest and lowest results
                ' in TopoMaxAbs and TopoMinAbs.
                If UseElev = True Then
                    'translate all new y+z coordinate to the other quad
                    MinXTemp = 9.9E+21
                    MaxYTemp = MinXTemp
                    MinXTopo = -9.9E+21
                    MaxYTopo = -9.9E+21
                    For i = 1 To NumNewY
                        LabelZ(i) = -LabelZ(i)
                        If LabelZ(i) > MaxYTopo Then
                            TopoMaxAbs = LabelZ(i)
                            MaxYTopo = LabelZ(i)
                            TopoMaxAbs = Math.Abs(TopoMaxAbs)
                        End If
                        If LabelZ(i) < MaxYTemp Then
                            TopoMinAbs = LabelZ(i)
                            TopoMinAbs = Math.Abs(TopoMinAbs)
                            MaxYTemp = LabelZ(i)
                        End If
                    Next
                End If
                'get the minx and miny for the scales
                MinXTemp = 9.9E+21
                MaxYTemp = MinXTemp
                MinXTopo = -9.9E+21
                MaxYTopo = -9.9E+21
                ' Negates LabelZ again: after the UseElev pass above, values return to their
                ' original sign, and otherwise they end negated. MaxYTopo tracks the maximum and
                ' MaxYTemp the minimum.
                For i = 1 To NumNewY
                    LabelZ(i) = -LabelZ(i)
                    If LabelZ(i) > MaxYTopo Then
                        MaxYTopo = LabelZ(i)
                    End If
                    If LabelZ(i) < MaxYTemp Then
                        MaxYTemp = LabelZ(i)
                    End If
                Next
                'swtich decimal points if the topo goes negative to fix view in x,y
                If MaxYTopo < 0 Then
                    For i = 1 To NumNewY
                        If MaxYTopo < 0 Then
                            LabelZ(i) = LabelZ(i) - MaxYTopo
                        Else
                            LabelZ(i) = LabelZ(i) - MaxYTemp
                        End If
                    Next
                End If
                'do limits for elev
                MinXTemp = 9.9E+21
                MaxYTemp = MinXTemp
                MinXTopo = -9.9E+21
                MaxYTopo = -9.9E+21

                ' Datums are negated and their range is taken the same way as for LabelZ.
                For PointNum = 1 To NumSets
                    OrigDatum(PointNum) = -OrigDatum(PointNum)
                    'get topo elev min and max
                    If OrigDatum(PointNum) > MaxYTopo Then
                        MaxYTopo = OrigDatum(PointNum)
                    End If
                    If OrigDatum(PointNum) < MaxYTemp Then
                        MaxYTemp = OrigDatum(PointNum)
                    End If
                Next
                'adjust here ----------------
                If MaxYTopo < 0 Then
                    For PointNum = 1 To NumSets
                        If MaxYTemp < 0 Then
                            OrigDatum(PointNum) = OrigDatum(PointNum) - MaxYTopo
                        Else
                            OrigDatum(PointNum) = OrigDatum(PointNum) - MaxYTemp
                        End If
                    Next
                End If

            ' With topographic scaling off, every datum is flattened to 0.
            Case False
                For PointNum = 1 To NumSets
                    OrigDatum(PointNum) = 0
                Next
        End Select
EndSub:
    End Sub

End Class
