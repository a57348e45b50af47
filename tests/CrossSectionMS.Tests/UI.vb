<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Runs every test body on one UI thread with a message loop, as the program runs its forms.
Public Module UI
    Private Ctl As Control
    Private ReadOnly Started As New ManualResetEvent(False)
    Private ReadOnly Pending As New List(Of System.Windows.Forms.Timer)
    ' The window messages a key press sends: the key going down, and the character it types.
    Private Const WM_KEYDOWN As Integer = &H100
    Private Const WM_CHAR As Integer = &H102

    Public Sub Run(Body As Action)
        If Ctl Is Nothing Then
            Dim T As New Thread(Sub()
                                    Ctl = New Control
                                    Ctl.CreateControl()
                                    Started.Set()
                                    Application.Run()
                                End Sub)
            T.SetApartmentState(ApartmentState.STA)
            T.IsBackground = True
            T.Start()
            Started.WaitOne()
            ' Before the test domain unloads, the windows close (Yes to each question) and the UI thread
            ' leaves its message loop, so the unload finds no window or loop left running.
            AddHandler AppDomain.CurrentDomain.DomainUnload, Sub()
                                                                 Ctl.BeginInvoke(Sub() AnswerYes(AddressOf Application.ExitThread))
                                                                 T.Join(10000)
                                                             End Sub
        End If
        Dim Failure As Exception = Nothing
        For Each T In Pending.ToArray()
            T.Dispose()
        Next
        Pending.Clear()
        ' A dialog nobody answers within a minute is cancelled, so the test fails instead of hanging.
        Dim Watch As New Threading.Timer(Sub() Ctl.BeginInvoke(Sub()
                                                                   For Each F As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                                                       If F.Modal Then F.DialogResult = DialogResult.Cancel
                                                                   Next
                                                               End Sub), Nothing, 60000, 10000)
        Ctl.Invoke(Sub()
                       Try
                           Body()
                       Catch ex As Exception
                           Failure = ex
                       End Try
                   End Sub)
        Watch.Dispose()
        If Failure IsNot Nothing Then Throw New Exception(Failure.Message, Failure)
    End Sub

    ' Lets the message loop run (paint, focus, timers) for a while.
    Public Sub Pump(Optional Ms As Integer = 50)
        Dim Until = Date.Now.AddMilliseconds(Ms)
        Do
            Application.DoEvents()
            Thread.Sleep(5)
        Loop While Date.Now < Until
    End Sub

    ' Answers the next modal dialog (message box or ShowDialog form) as a user would: Act gets the dialog form.
    Public Sub Answer(Act As Action(Of Form))
        Dim Tm As New System.Windows.Forms.Timer With {.Interval = 100}
        Pending.Add(Tm)
        AddHandler Tm.Tick, Sub()
                                For Each F As Form In Application.OpenForms
                                    If F.Modal Then
                                        Tm.Stop()
                                        Tm.Dispose()
                                        Act(F)
                                        Exit For
                                    End If
                                Next
                            End Sub
        Tm.Start()
    End Sub

    Public Sub Answer(Result As DialogResult)
        Answer(Sub(F) F.DialogResult = Result)
    End Sub

    ' The UI thread's default form instances (My.Forms is per thread).
    Friend Function Forms() As CrossSectionMS.My.MyProject.MyForms
        Return CrossSectionMS.My.MyProject.Forms
    End Function

    ' The main window as the program starts it, with its first spreadsheet.
    Public Function MainWindow() As MDIForm1
        Dim M = Forms.MDIForm1
        If Not M.Visible Then M.Show()
        Pump()
        Return M
    End Function

    ' Raises one of a control's input events (OnMouseDown, OnKeyDown, OnScroll, ...) as the control does.
    Public Sub Raise(C As Control, Name As String, E As EventArgs)
        C.GetType().GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(C, {E})
    End Sub

    ' A drag with the left button from X1, Y1 to X2, Y2 (a click where both are the same).
    Public Sub Drag(C As Control, X1 As Integer, Y1 As Integer, X2 As Integer, Y2 As Integer)
        Raise(C, "OnMouseDown", New MouseEventArgs(MouseButtons.Left, 1, X1, Y1, 0))
        Raise(C, "OnMouseMove", New MouseEventArgs(MouseButtons.Left, 0, X2, Y2, 0))
        Raise(C, "OnMouseUp", New MouseEventArgs(MouseButtons.Left, 1, X2, Y2, 0))
    End Sub

    ' Types keys into the focused control (of Target, where given) as the keyboard does ("~" is Enter).
    Public Sub Type(Text As String, Optional Target As Control = Nothing)
        Dim WndProc = GetType(Control).GetMethod("WndProc", BindingFlags.NonPublic Or BindingFlags.Instance)
        For Each Ch As Char In Text
            Dim C As Control = If(Target, If(Form.ActiveForm, Forms.MDIForm1))
            Do While TypeOf C Is ContainerControl AndAlso CType(C, ContainerControl).ActiveControl IsNot Nothing
                C = CType(C, ContainerControl).ActiveControl
            Loop
            If TypeOf C Is Form AndAlso CType(C, Form).ActiveMdiChild IsNot Nothing Then C = CType(C, Form).ActiveMdiChild.ActiveControl
            Do While TypeOf C Is ContainerControl AndAlso CType(C, ContainerControl).ActiveControl IsNot Nothing
                C = CType(C, ContainerControl).ActiveControl
            Loop
            If Ch = "~"c Then
                Dim M = Message.Create(C.Handle, WM_KEYDOWN, New IntPtr(Keys.Return), IntPtr.Zero)
                If Not C.PreProcessMessage(M) Then WndProc.Invoke(C, {M})
            Else
                WndProc.Invoke(C, {Message.Create(C.Handle, WM_CHAR, New IntPtr(AscW(Ch)), IntPtr.Zero)})
            End If
            Pump(10)
        Next
    End Sub

    ' Runs Act (a closing) while every question on the way out is answered Yes.
    Private Sub AnswerYes(Act As Action)
        Dim Tm As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler Tm.Tick, Sub()
                                For Each D As Form In Application.OpenForms.Cast(Of Form).ToArray()
                                    If D.Modal Then D.DialogResult = DialogResult.Yes
                                Next
                            End Sub
        Tm.Start()
        Act()
        Tm.Dispose()
    End Sub

    ' A new start of the program: the old main window closes (Yes), saved settings are removed.
    Public Function Fresh() As MDIForm1
        Dim Old = Forms.MDIForm1
        ' The questions on the way out are a section window's, then "Close Down Now?".
        If Old.Visible Then AnswerYes(AddressOf Old.Close)
        Pump()
        ClearSettings()
        NewFile = 0
        GlobSelHoles = 0
        Return MainWindow()
    End Function

    ' Plot > Cross Section (or, FromMap, the map's picked holes) and OK in its options: along easting or northing,
    ' at the true vertical scale (/1), then the check boxes from the first (elevation, topographic scale, use bearing,
    ' true dip); the section window.
    Public Function PlotSection(M As MDIForm1, East As Boolean, FromMap As Boolean, ParamArray Checks() As Boolean) As Section1
        Dim D = Forms.SectOpt1
        If FromMap Then D.Show() Else M.CrossSectionToolStripMenuItem.PerformClick()
        CType(D.Box(1), ComboBox).SelectedIndex = If(East, 0, 1)
        D.Box(2).Text = "/1"
        For i = 0 To 3
            CType(D.Chk(i), CheckBox).Checked = i < Checks.Length AndAlso Checks(i)
        Next
        D.cmdOK.PerformClick()
        Pump(200)
        Return TryCast(M.ActiveMdiChild, Section1)
    End Function

    ' A new start with Rows in its sheet (or, with none, Help > Demo Data's holes), then PlotSection; the section window.
    Public Function Section(East As Boolean, Checks() As Boolean, ParamArray Rows() As String) As Section1
        Dim M = Fresh()
        If Rows.Length = 0 Then M.DemoCrossSectionToolStripMenuItem.PerformClick()
        Fill(Rows)
        Return PlotSection(M, East, False, Checks)
    End Function

    ' Closes the section windows, answering Yes to "Close Cross Section?".
    Public Sub CloseSections()
        For Each S In Forms.MDIForm1.MdiChildren.OfType(Of Section1)()
            Answer(DialogResult.Yes)
            S.Close()
            Pump()
        Next
    End Sub

    ' Puts Rows, each a line of comma-separated cells, into the active sheet from row 1 (the heading row).
    Public Function Fill(ParamArray Rows() As String) As FlexCell.Grid
        Dim G = ActiveGrid()
        For r = 0 To Rows.Length - 1
            Dim C = Rows(r).Split(","c)
            For k = 0 To C.Length - 1
                G.Cell(r + 1, k + 1).Text = C(k)
            Next
        Next
        Return G
    End Function

    ' Answers the next (Mono) file dialog, once it has listed its folder, with the file type entry and the name;
    ' AfterThat answers the dialog after it.
    Public Sub AnswerFile(Path As String, Index As Integer, Optional AfterThat As Action(Of Form) = Nothing)
        Answer(Sub(D)
                   Pump(300)
                   If AfterThat IsNot Nothing Then Answer(AfterThat)
                   Dim Boxes = D.Controls.OfType(Of ComboBox)().ToList()
                   Boxes(0).SelectedIndex = Index - 1
                   Boxes(1).Text = Path
                   D.Controls.OfType(Of Button)().First(Function(B) B.Text = "Open" Or B.Text = "Save").PerformClick()
               End Sub)
    End Sub

    ' The title of the last message box Note answered.
    Public Said As String

    ' Answers a message box with OK and keeps its title in Said.
    Public Sub Note(D As Form)
        Said = D.Text
        D.DialogResult = DialogResult.OK
    End Sub

    ' A field of a section window that the window keeps to itself.
    Public Function Field(S As Section1, Name As String) As Object
        Return GetType(Section1).GetField(Name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(S)
    End Function

    ' A new empty folder in the system's temporary folder.
    Public Function NewTempFolder() As String
        Return IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "csms" & Guid.NewGuid().ToString("N"))).FullName
    End Function

    Public Sub ClearSettings()
        Try
            DeleteSetting("CrossSectionMS")
        Catch
        End Try
    End Sub

    Public Function ActiveGrid() As FlexCell.Grid
        Return CType(Forms.MDIForm1.ActiveMdiChild.ActiveControl, FlexCell.Grid)
    End Function
End Module
