' Section1 routines the other files call but whose bodies were lost.
Partial Public Class Section1
    ' Turns what GetCoords and GetTopo produce into the inputs of CalcCoords, PlotSection and PlotSectionElev.
    Sub GetSectData()
    End Sub

    ' The section title above the chart.
    Sub PlotTitle()
        TChart1.Header.Text = SectTitle
    End Sub

    ' Puts the label of hole or section Index centred above the pixel (X, Y).
    Sub InitClassLabel(ByVal Index As Integer, ByVal X As Integer, ByVal Y As Integer, ByVal Text As String)
        If ClassLabel(Index) Is Nothing Then ClassLabel(Index) = New Steema.TeeChart.Tools.RectangleTool(TChart1.Chart)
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
        If bUncert Then PlotSectionElev() Else PlotSection()
    End Sub

    ' The chart follows the window's size once the section is loaded.
    Private Sub Section1_Resize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Resize
        If JustStarted Then Size_ChangedBU()
    End Sub
End Class
