Public Class TablesHelpTests
    Private Shared Function Wizard() As String
        Return IO.Path.Combine(AppPath, "windows", "wrwizard.exe")
    End Function

    ' Ids of the running stand-in programs started from this test output's windows/wrwizard.exe (Mono shows them as mono).
    Private Shared Function StandIns() As List(Of Integer)
        Dim Ids As New List(Of Integer)
        For Each P In Process.GetProcesses()
            Try
                Dim C = IO.File.ReadAllText("/proc/" & P.Id & "/cmdline")
                If C.Contains(AppPath) And C.Contains("wrwizard.exe") Then Ids.Add(P.Id)
            Catch
            End Try
        Next
        Return Ids
    End Function

    ' Waits for the one stand-in started since Before, ends it and says whether there was one.
    Private Shared Function StandInStarted(Before As List(Of Integer)) As Boolean
        For i = 1 To 100
            Dim Now1 = StandIns().Except(Before).ToList
            If Now1.Count = 1 Then Process.GetProcessById(Now1(0)).Kill() : Return True
            UI.Pump(50)
        Next
        Return False
    End Function

    <Fact>
    Public Sub PictureItemsShowTheirDiagram()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   M.PaleozoicToolStripMenuItem.PerformClick()
                   Dim F = CrossSectionMS.My.MyProject.Forms.ShowPicture1
                   Assert.True(F.Visible)
                   Assert.Equal(8, F.PictureBox1.Image.Width)
                   M.ToolStripMenuItem13.PerformClick()
                   Assert.EndsWith("diagrams" & IO.Path.DirectorySeparatorChar & "Elements.jpg", GraphicsFile1)
                   Assert.NotNull(F.PictureBox1.Image)
                   F.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub DatabaseItemOpensOptionsOnABadPathAndStartsTheProgramOnAGoodOne()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   M.MineralsAllToolStripMenuItem.PerformClick()
                   Dim D = CrossSectionMS.My.MyProject.Forms.dbases
                   Assert.True(D.Visible)
                   Assert.Equal(dbasePathmin, D.Text1(2).Text)
                   D.Text1(2).Text = Wizard
                   D.cmdOK.PerformClick()
                   Assert.Equal(Wizard, dbasePathmin)
                   Assert.False(D.Visible)
                   Dim Before = StandIns()
                   M.MineralsAllToolStripMenuItem.PerformClick()
                   Assert.True(StandInStarted(Before))
                   Assert.False(CrossSectionMS.My.MyProject.Forms.dbases.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub DipCalculatorGivesTheApparentDip()
        UI.Run(Sub()
                   UI.Fresh().ToolStripMenuItem1.PerformClick()
                   Dim F = CrossSectionMS.My.MyProject.Forms.AppDipCalc1
                   F.Text1.Text = "45" : F.Text2.Text = "30"
                   F.cmdCalc.PerformClick()
                   Assert.Equal("26.57", F.Text3.Text)
                   F.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub DepthCalculatorGivesDepthAndElevation()
        UI.Run(Sub()
                   UI.Fresh().ToolStripMenuItem2.PerformClick()
                   Dim F = CrossSectionMS.My.MyProject.Forms.TrueDepth1
                   F.Text1.Text = "100" : F.Text2.Text = "-60" : F.Text3.Text = "500"
                   F.cmdCalc.PerformClick()
                   Assert.Equal("86.60", F.Text4.Text)
                   Assert.Equal("413.40", F.Text5.Text)
                   F.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub HelpItemsStartTheWizardAndShowTheVersionWithoutAViewer()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   M.ContentsToolStripMenuItem.PerformClick()
                   M.ToolStripMenuItem15.PerformClick()
                   Dim Before = StandIns()
                   M.ToolStripMenuItem14.PerformClick()
                   Assert.True(StandInStarted(Before))
                   M.ToolStripMenuItem16.PerformClick()
                   Dim W = CrossSectionMS.My.MyProject.Forms.Webconn
                   Assert.Equal("Installed version: 1.0.0.0", W.Label1.Text)
                   W.cmdWeb.PerformClick()
                   W.Close()
               End Sub)
    End Sub

    ' Answers a message box with OK and keeps its caption.
    Private Shared Shown As String
    Private Shared Sub Ok(B As Form)
        Shown = B.Text
        B.DialogResult = DialogResult.OK
    End Sub

    <Fact>
    Public Sub RegisterRefusesACodeAndNothingIsActiveToDeactivate()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   UI.Answer(Sub(F)
                                 F.Controls.OfType(Of TextBox).First.Text = "ABCD-1234-EFGH"
                                 UI.Answer(AddressOf Ok)
                                 F.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                             End Sub)
                   M.ToolStripMenuItem3.PerformClick()
                   Assert.Equal("Not Registered", Shown)
                   UI.Answer(AddressOf Ok)
                   M.ToolStripMenuItem11.PerformClick()
                   Assert.Equal("Not Deactivated", Shown)
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsNameVersionAndCopyright()
        UI.Run(Sub()
                   UI.Fresh().AboutToolStripMenuItem.PerformClick()
                   Dim F = CrossSectionMS.My.MyProject.Forms.AboutBox1
                   Assert.Equal("CrossSectionMS" & vbCrLf & "Version 1.0.0.0" & vbCrLf & "Copyright © CrossSectionMS", F.Label1.Text)
                   F.Close()
               End Sub)
    End Sub
End Class
