''' <summary>
''' Exercises the main window's table and help menu items inside UI.Run, each test starting from
''' UI.Fresh, clicking menu items and checking the form or value that results. Tests that launch an
''' external program take the ids from StandIns before the click, and StandInStarted then looks for
''' exactly one new id. Dialog tests queue UI.Answer handlers before the click that opens a modal
''' dialog, because that click blocks until the dialog closes.
''' </summary>
Public Class TablesHelpTests
    Private Shared Function Wizard() As String
        Return IO.Path.Combine(AppPath, "windows", "wrwizard.exe")
    End Function

    ' Ids of the running stand-in programs started from this test output's windows/wrwizard.exe (Mono shows them as mono).
    Private Shared Function StandIns() As List(Of Integer)
        Dim Ids As New List(Of Integer)
        For Each P In Process.GetProcesses()
            Try
                ' Reads the Linux /proc command line; a process that has exited or cannot be read
                ' throws, and the empty Catch skips it.
                Dim C = IO.File.ReadAllText("/proc/" & P.Id & "/cmdline")
                If C.Contains(AppPath) And C.Contains("wrwizard.exe") Then Ids.Add(P.Id)
            Catch
            End Try
        Next
        Return Ids
    End Function

    ' Waits for the one stand-in started since Before, ends it and says whether there was one.
    Private Shared Function StandInStarted(Before As List(Of Integer)) As Boolean
        ' At most 100 rounds with at least 50 ms of pumping each, so the wait lasts about five
        ' seconds or more before giving up.
        For i = 1 To 100
            Dim NewIds = StandIns().Except(Before).ToList
            ' Only a single new id counts, so two or more launches keep it waiting until it
            ' returns False.
            If NewIds.Count = 1 Then
                Process.GetProcessById(NewIds(0)).Kill()
                Return True
            End If
            UI.Pump(50)
        Next
        Return False
    End Function

    <Fact>
    Public Sub PictureItemsShowTheirDiagram()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   M.PaleozoicToolStripMenuItem.PerformClick()
                   Dim P = Forms.ShowPicture1
                   Assert.True(P.Visible)
                   M.ListOfElementsToolStripMenuItem.PerformClick()
                   ' The check builds the folder separator from the platform, so it passes under
                   ' both Windows and Unix paths.
                   Assert.EndsWith("diagrams" & IO.Path.DirectorySeparatorChar & "Elements.jpg", GraphicsFile1)
                   Assert.NotNull(P.PictureBox1.Image)
                   P.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub DatabaseItemOpensOptionsOnABadPathAndStartsTheProgramOnAGoodOne()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   M.MineralsAllToolStripMenuItem.PerformClick()
                   Dim D = Forms.dbases
                   Assert.True(D.Visible)
                   ' The options form opens showing the stored path; after OK the typed path
                   ' becomes dbasePathmin, so the second click starts the program and leaves the
                   ' options hidden.
                   Assert.Equal(dbasePathmin, D.Text1(2).Text)
                   D.Text1(2).Text = Wizard
                   D.cmdOK.PerformClick()
                   Assert.Equal(Wizard, dbasePathmin)
                   Assert.False(D.Visible)
                   Dim Before = StandIns()
                   M.MineralsAllToolStripMenuItem.PerformClick()
                   Assert.True(StandInStarted(Before))
                   Assert.False(Forms.dbases.Visible)
               End Sub)
    End Sub

    <Fact>
    Public Sub DipCalculatorGivesTheApparentDip()
        UI.Run(Sub()
                   UI.Fresh().DipCalculatorToolStripMenuItem.PerformClick()
                   Dim C = Forms.AppDipCalc1
                   C.Text1.Text = "45"
                   C.Text2.Text = "30"
                   C.cmdCalc.PerformClick()
                   ' 26.57 equals atan(tan 45° × sin 30°), which is atan 0.5 ≈ 26.565, rounded to
                   ' two places.
                   Assert.Equal("26.57", C.Text3.Text)
                   C.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub DepthCalculatorGivesDepthAndElevation()
        UI.Run(Sub()
                   UI.Fresh().TrueVerticalDepthCalculatorToolStripMenuItem.PerformClick()
                   Dim C = Forms.TrueDepth1
                   C.Text1.Text = "100"
                   C.Text2.Text = "-60"
                   C.Text3.Text = "500"
                   C.cmdCalc.PerformClick()
                   ' A length of 100 at a dip of -60 gives 100 × sin 60° = 86.60, and 500 − 86.60
                   ' leaves an elevation of 413.40.
                   Assert.Equal("86.60", C.Text4.Text)
                   Assert.Equal("413.40", C.Text5.Text)
                   C.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub HelpStartsTheWizardAndUpdateShowsTheVersion()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   Dim Before = StandIns()
                   M.RockClassificationWizardToolStripMenuItem.PerformClick()
                   Assert.True(StandInStarted(Before))
                   M.UpdateToolStripMenuItem.PerformClick()
                   Assert.Equal("Installed version: 1.0.0.0", Forms.Webconn.Label1.Text)
                   Forms.Webconn.Close()
               End Sub)
    End Sub

    <Fact>
    Public Sub RegisterRefusesACodeAndNothingIsActiveToDeactivate()
        UI.Run(Sub()
                   Dim M = UI.Fresh()
                   ' Said is cleared so that a title from an earlier test cannot satisfy the
                   ' assertion.
                   Said = ""
                   ' Fills in the code and queues Note for the message box that follows before
                   ' pressing OK, because pressing OK blocks until that box is answered.
                   UI.Answer(Sub(D)
                                 D.Controls.OfType(Of TextBox).First.Text = "ABCD-1234-EFGH"
                                 UI.Answer(AddressOf Note)
                                 D.Controls.OfType(Of Button).First(Function(B) B.Text = "OK").PerformClick()
                             End Sub)
                   M.ToolStripMenuItem3.PerformClick()
                   Assert.Equal("Not Registered", Said)
                   ' Queued before the click, because the deactivate item's message box blocks the
                   ' click until Note answers it.
                   UI.Answer(AddressOf Note)
                   M.ToolStripMenuItem11.PerformClick()
                   Assert.Equal("Not Deactivated", Said)
               End Sub)
    End Sub

    <Fact>
    Public Sub AboutShowsTheAboutBox()
        UI.Run(Sub()
                   UI.Fresh().AboutToolStripMenuItem.PerformClick()
                   Assert.True(Forms.AboutBox1.Visible)
                   Forms.AboutBox1.Close()
               End Sub)
    End Sub
End Class
