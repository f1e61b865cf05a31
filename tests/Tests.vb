''' <summary>
''' Each test starts the program as a fresh process would, with its config beside the test runner, and
''' plays a job through Form_Main and its menu.
''' </summary>
Public Class Jobs
    Implements IDisposable

    ''' <summary>
    ''' Start writes webURL with this port, so a server a test starts here answers the program. With
    ''' none running, every web call fails.
    ''' </summary>
    Const Port As Integer = 18741
    ''' <summary>
    ''' This is the Form_Main of the current start; Restart replaces it, and Key and OnScreen act on
    ''' it.
    ''' </summary>
    Private Main As Form_Main

    ''' <summary>
    ''' DAT_Path becomes the runner's folder, so each test begins from a fresh config.ini, no log
    ''' and no Screenshots folder.
    ''' </summary>
    Function Start(ParamArray Config() As String) As Form_Main
        Init_PRG_Data(Application.ExecutablePath)
        ' The given lines come after webURL. Config_Read returns the first line with a key, so a
        ' second webURL= passed in would be ignored.
        IO.File.WriteAllLines(DAT_Path & "config.ini", {"webURL=http://localhost:" & Port & "/"}.Concat(Config))
        ' IO.File.Delete does not throw when the file is missing, so this also works on the first
        ' run.
        IO.File.Delete(DAT_Path & "log.txt")
        ' Removing the folder lets tests count screenshot files from zero; the first test checks
        ' that a start creates it again.
        If IO.Directory.Exists(DAT_Path & "Screenshots") Then IO.Directory.Delete(DAT_Path & "Screenshots", True)
        Return Restart()
    End Function

    ''' <summary>
    ''' Launches again on the config left by earlier steps, as a second launch would. The module
    ''' fields that a new process would start with are reset first.
    ''' </summary>
    Function Restart() As Form_Main
        ' Dispose comes first so that the previous start's forms are gone before a new default
        ' instance is taken.
        Dispose()
        PRG_Loading = True
        PRG_Exit = False
        GLB_Timer_CK_count = 0
        GLB_Timer_CK_onlyStats = False
        ' My.Forms creates a new default instance once the old one is disposed. Module code that
        ' says Form_Main, such as GA_Navigate, reaches this same instance.
        Main = My_Screen_Capture.My.MyProject.Forms.Form_Main
        Main.Show()
        ' This gives the load handlers and queued messages 100 ms to run before the test inspects
        ' the form.
        Pump(100)
        Return Main
    End Function

    ''' <summary>
    ''' Form_Main first, its tray icon hidden: Mono finalizes that icon at exit even when disposed, and
    ''' a visible one then crashes the runner.
    ''' </summary>
    Sub Dispose() Implements IDisposable.Dispose
        If Main IsNot Nothing Then
            Main.NotifyIcon_MSC.Visible = False
            Main.Dispose()
        End If
        ' Every other open form is disposed as well, such as Form_Donate or Form_About, so the
        ' next start finds none. ToList copies the list because disposing a form removes it from
        ' OpenForms.
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            F.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' The message loop keeps running while this waits, so timers, balloons and control events
    ''' fire; a plain Sleep would freeze them.
    ''' </summary>
    Shared Sub Pump(ByVal Milliseconds As Integer)
        Dim Until As Date = Now.AddMilliseconds(Milliseconds)
        ' The clock is checked once per 10 ms round, so the wait can overrun by about one round.
        Do While Now < Until
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ''' <summary>Runs Action, answering each message box it shows with Answer; returns their texts.</summary>
    Shared Function Answering(ByVal Answer As DialogResult, ByVal Action As Action) As List(Of String)
        ' Texts are collected from a timer tick because a message box blocks Action until it
        ' closes. The UI timer still ticks inside the box's own message loop.
        Dim Texts As New List(Of String)
        Using T As New Timer With {.Interval = 50, .Enabled = True}
            AddHandler T.Tick, Sub()
                                   ' Boxes are found by their form type name, and their text is
                                   ' read from a private field of that type.
                                   For Each F As Form In Application.OpenForms.Cast(Of Form).Where(Function(B) B.GetType.Name = "MessageBoxForm").ToList
                                       Texts.Add(F.GetType.GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(F))
                                       ' Setting DialogResult closes the modal box, and
                                       ' MessageBox.Show returns Answer to my_MsgBox's caller as
                                       ' if the user had chosen it.
                                       F.DialogResult = Answer
                                   Next
                               End Sub
            ' Each box raised before Action returns is answered, in the order shown. A test's
            ' .Single therefore also checks that exactly one box appeared.
            Action()
        End Using
        Return Texts
    End Function

    Shared Function Balloons() As List(Of String)
        ' Balloon tips are open forms of their own window type. Each title is read late-bound
        ' through Object and matches the title given to ShowBalloonTip.
        Return Application.OpenForms.Cast(Of Object).Where(Function(F) F.GetType.Name = "BalloonWindow").Select(Function(F) CStr(F.Title)).ToList
    End Function

    ''' <summary>Raises a control's event as Windows Forms does, through its protected On... method.</summary>
    Shared Sub Raise(ByVal Target As Object, ByVal OnEvent As String, ByVal Args As EventArgs)
        ' Reflection reaches the protected method, so the control's own logic and handlers run as
        ' for real input, with no device needed.
        Target.GetType.GetMethod(OnEvent, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(Target, {Args})
        ' This leaves 50 ms for messages that the handlers posted.
        Pump(50)
    End Sub

    Sub Key(ByVal KeyData As Keys)
        ' The key goes to Form_Main's OnKeyDown as if the frame had focus. KeyData may carry
        ' modifiers, for example Keys.Shift Or Keys.Right.
        Raise(Main, "OnKeyDown", New KeyEventArgs(KeyData))
    End Sub

    ''' <summary>Runs a program on the test's display while the program's events are pumped.</summary>
    Shared Sub Run(ByVal Program As String, ByVal Args As String)
        Dim P As Process = Process.Start(Program, Args)
        ' The loop pumps while waiting, because input from the other program reaches this
        ' program's windows only as its messages are handled.
        Do Until P.HasExited
            Pump(10)
        Loop
        ' This extra wait covers messages still queued when the program exited, such as the last
        ' key-up or mouse-up.
        Pump(300)
    End Sub

    ReadOnly Property OnScreen As Boolean
        Get
            ' OnScreen is True when any part of the frame overlaps the primary screen. A frame at
            ' -32000,-32000, where Hide_Form puts it, gives False.
            Return Screen.PrimaryScreen.Bounds.IntersectsWith(Main.Bounds)
        End Get
    End Property

    Shared ReadOnly Property ProgramFile As String
        Get
            ' This is the assembly holding Form_Main, so a server started on it publishes this
            ' very file's version and MD5.
            Return GetType(Form_Main).Assembly.Location
        End Get
    End Property

    Shared Function Log() As String
        ' Log returns an empty string when nothing was logged, since Start deletes log.txt and
        ' Update_LOG creates it on first write.
        Return If(IO.File.Exists(DAT_Path & "log.txt"), IO.File.ReadAllText(DAT_Path & "log.txt"), "")
    End Function

    <Fact>
    Sub Start_ShowsTrayIcon_KeepsFrameOffScreen()
        Start()
        Assert.True(Main.NotifyIcon_MSC.Visible)
        ' The frame was shown by Restart, yet it is off screen at start.
        Assert.False(OnScreen)
        Assert.True(IO.Directory.Exists(PATH_Screenshot))
    End Sub

    <Fact>
    Sub Start_KeepsOneOutput_OnlyJPGSelectsJPG_OnlyKnownQualities()
        ' Both outputs are off, the format is a lower-case jpg and the quality is 75. The asserts
        ' expect the clipboard back on and saved as Y, PNG chosen, and the quality kept at 90.
        Start("saveToClipboard=N", "saveToFile=N", "saveFileFormat=jpg", "JPGQuality=75")
        Assert.True(Main.TSM_SaveToClipboard.Checked)
        Assert.Equal("Y", Config_Read("saveToClipboard"))
        Assert.True(Main.TSM_FormatPNG.Checked)
        Assert.Equal(90, DAT_JPG_Quality)
    End Sub

    <Theory>
    <InlineData("300", "200", True)>
    <InlineData("9000", "200", False)>
    <InlineData("300", "39", False)>
    <InlineData("3OO", "200", False)>
    Sub Start_AppliesSavedSize_OnlyWhenItFits(ByVal W As String, ByVal H As String, ByVal Applied As Boolean)
        ' Only 300x200 is applied. 9000 is wider than a screen, 39 is refused as a height, and 3OO
        ' has the letter O, so it is not a number.
        Start("lastSizeW=" & W, "lastSizeH=" & H)
        Assert.Equal(Applied, Main.Size = New Size(300, 200))
    End Sub

    <Fact>
    Sub OpenFrame_FromTrayAndMenu_HideWithEscAndMinimiseBox()
        Start()
        ' A left click on the tray icon opens the frame; Esc, the Grab item and the minimise box
        ' then hide and show it in turn.
        Raise(Main.NotifyIcon_MSC, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
        Assert.True(OnScreen)
        Key(Keys.Escape)
        Assert.False(OnScreen)
        Main.TSM_Grab.PerformClick()
        Assert.True(OnScreen)
        Raise(Main.PB_Minimize, "OnClick", EventArgs.Empty)
        Assert.False(OnScreen)
    End Sub

    <Fact>
    Sub MoveAndResize_WithArrowKeys_ClampedToTheScreen()
        Start()
        Main.TSM_Grab.PerformClick()
        Dim Before As Rectangle = Main.Bounds
        Key(Keys.Left)
        Key(Keys.Down)
        ' Each arrow key moves the frame by one pixel, so Left then Down gives an offset of (-1,
        ' +1).
        Assert.Equal(Before.Location + New Size(-1, 1), Main.Location)
        ' With Shift the arrows resize instead. Right adds 1 to the width and Up takes 1 from the
        ' height.
        Key(Keys.Shift Or Keys.Right)
        Key(Keys.Shift Or Keys.Up)
        Assert.Equal(Before.Size + New Size(1, -1), Main.Size)
        Assert.Equal(Main.Width & "x" & Main.Height, Main.Label_Size.Text)
        ' At 0,0, Left and Up must leave the location unchanged, so the frame stays clamped to the
        ' screen.
        Main.Location = New Point(0, 0)
        Key(Keys.Left)
        Key(Keys.Up)
        Assert.Equal(New Point(0, 0), Main.Location)
    End Sub

    <Fact>
    Sub MoveAndResize_WithTheMouse()
        Start()
        Main.TSM_Grab.PerformClick()
        Dim Before As Rectangle = Main.Bounds
        Dim Center As Point = Before.Location + New Size(Before.Width \ 2, Before.Height \ 2)
        ' A real pointer drags from the centre by 100,50. The pauses let each step be handled
        ' before the next.
        Run("xdotool", "mousemove " & Center.X & " " & Center.Y & " sleep 0.2 mousedown 1 sleep 0.2 mousemove " & Center.X + 100 & " " & Center.Y + 50 & " sleep 0.3 mouseup 1")
        Assert.Equal(Before.Location + New Size(100, 50), Main.Location)
        ' This point is 5 px inside the bottom-right corner of the moved frame.
        Dim Corner As Point = Main.Location + Main.Size - New Size(5, 5)
        ' The pointer ends 55 px left of the old right edge and 15 px below the old bottom edge,
        ' which is the size change asserted below.
        Run("xdotool", "mousemove " & Corner.X & " " & Corner.Y & " sleep 0.2 mousedown 1 sleep 0.2 mousemove " & Corner.X - 50 & " " & Corner.Y + 20 & " sleep 0.3 mouseup 1")
        ' The size follows the cursor from the frame's top-left corner.
        Assert.Equal(Before.Size + New Size(-55, 15), Main.Size)
    End Sub

    <Fact>
    Sub Grab_ToClipboardAndPNG_ThenJPGAtTheChosenQuality()
        ' Minimise after save is off, so the frame stays on screen after grabbing, as asserted
        ' later.
        Start("minimizeAfterSave=N")
        ' A noisy desktop under the frame, so that the JPG's size follows its quality.
        Dim Noise As New Bitmap(200, 150)
        ' A fixed seed makes every run draw the same noise.
        Dim Rnd As New Random(1)
        For X As Integer = 0 To Noise.Width - 1
            For Y As Integer = 0 To Noise.Height - 1
                Noise.SetPixel(X, Y, Color.FromArgb(Rnd.Next(256), Rnd.Next(256), Rnd.Next(256)))
            Next
        Next
        Noise.Save(DAT_Path & "noise.png")
        ' An external program shows the noise as the desktop background, so the frame captures
        ' random pixels.
        Run("display", "-window root " & DAT_Path & "noise.png")

        Main.TSM_Grab.PerformClick()
        ' Enter grabs. It should give one PNG of the frame's size, an image on the clipboard, a
        ' balloon and the saved size.
        Key(Keys.Enter)
        Dim PNG As String = IO.Directory.GetFiles(PATH_Screenshot, "Capture_*.png").Single
        Using Img As Image = Image.FromFile(PNG)
            Assert.Equal(Main.Size, Img.Size)
        End Using
        Assert.True(Clipboard.ContainsImage)
        Assert.Contains(Balloons, Function(B) B.EndsWith("Screenshot taken!"))
        Assert.Equal(Main.Width.ToString, Config_Read("lastSizeW"))
        Assert.True(OnScreen)

        Main.TSM_FormatJPG.PerformClick()
        Dim Sizes As New List(Of Long)
        ' The quality is set to 70, then to 99, and each grab goes through PB_Grab's click.
        For Each Quality As ToolStripMenuItem In {Main.TSM_JPGQ_70, Main.TSM_JPGQ_99}
            Quality.PerformClick()
            Raise(Main.PB_Grab, "OnClick", EventArgs.Empty)
            ' The newest JPG is picked by write time, since two grabs can fall in the same second
            ' and differ only by a counter suffix.
            Dim JPG As String = IO.Directory.GetFiles(PATH_Screenshot, "Capture_*.jpg").OrderBy(Function(F) IO.File.GetLastWriteTime(F)).Last
            Using Img As Image = Image.FromFile(JPG)
                Assert.Equal(Drawing.Imaging.ImageFormat.Jpeg.Guid, Img.RawFormat.Guid)
            End Using
            Sizes.Add(New IO.FileInfo(JPG).Length)
        Next
        ' Noise compresses poorly, so quality 99 should give more than 1.5 times the bytes of
        ' quality 70. The message lists both sizes on failure.
        Assert.True(Sizes(1) > Sizes(0) * 1.5, String.Join(" ", Sizes))
    End Sub

    <Fact>
    Sub UniqueFilename_NeverGivesAnExistingName()
        Start()
        Dim Names As New List(Of String)
        For I As Integer = 1 To 3
            Names.Add(Get_Unique_Filename(PATH_Screenshot & "Capture_", "png"))
            ' Each name is written to disk before the next call. Within one second the loop yields
            ' Capture_<time>.png, then _2, then _3.
            IO.File.WriteAllText(Names.Last, "")
        Next
        Assert.Equal(3, Names.Distinct.Count)
    End Sub

    <Fact>
    Sub MenuSettings_SavedAndReadBackAtTheNextStart_OneOutputStaysOn()
        Start()
        ' Each click flips one setting: key grabber, clipboard, JPG format, quality 99, minimise
        ' and remember size.
        For Each Item As ToolStripMenuItem In {Main.TSM_KeyGrab, Main.TSM_SaveToClipboard, Main.TSM_FormatJPG, Main.TSM_JPGQ_99, Main.TSM_MinimizeToSystray, Main.TSM_Remember_Size}
            Item.PerformClick()
        Next
        ' Restart keeps config.ini, so the asserts below check what was read back from it.
        Restart()
        Assert.False(Main.Timer_KEY.Enabled)
        Assert.False(Main.TSM_SaveToClipboard.Checked)
        Assert.True(Main.TSM_FormatJPG.Checked)
        Assert.True(Main.TSM_JPGQ_99.Checked)
        Assert.False(Main.TSM_MinimizeToSystray.Checked)
        Assert.False(Main.TSM_Remember_Size.Checked)
        ' The clipboard output is already off, so turning file output off is refused and the
        ' clipboard comes back on, leaving at least one output.
        Main.TSM_SaveToFile.PerformClick()
        Assert.False(Main.TSM_SaveToFile.Checked)
        Assert.True(Main.TSM_SaveToClipboard.Checked)
    End Sub

    <Fact>
    Sub DeleteScreenshots_AsksFirst_TellsOfAnEmptyFolder()
        Start()
        ' With no files, the single box only tells that the folder is empty.
        Assert.Contains("the screenshots directory is empty!", Answering(DialogResult.OK, AddressOf Main.TSM_Delete_Screenshots.PerformClick).Single)
        IO.File.WriteAllText(PATH_Screenshot & "a.png", "")
        IO.File.WriteAllText(PATH_Screenshot & "b.jpg", "")
        ' Answering No keeps both files; the question begins with their count.
        Assert.StartsWith("2 screenshots present.", Answering(DialogResult.No, AddressOf Main.TSM_Delete_Screenshots.PerformClick).Single)
        Assert.Equal(2, IO.Directory.GetFiles(PATH_Screenshot).Length)
        Answering(DialogResult.Yes, AddressOf Main.TSM_Delete_Screenshots.PerformClick)
        Assert.Empty(IO.Directory.GetFiles(PATH_Screenshot))
        Assert.Contains("Screenshots files deleted!", Balloons)
    End Sub

    <Fact>
    Sub Autostart_AddsAndRemovesTheRunValue()
        Start()
        ' This reads the current user's Run value straight from the registry, the same key that
        ' AutoStartup_Verify reads.
        Dim Run As Func(Of Object) = Function() Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run").GetValue(PRG_Title)
        Dim Before As Boolean = Main.TSM_Autostart.Checked
        ' Two clicks toggle the value and then restore it, so the user's registry ends as it
        ' began.
        Main.TSM_Autostart.PerformClick()
        Assert.NotEqual(Before, Main.TSM_Autostart.Checked)
        Assert.Equal(Main.TSM_Autostart.Checked, Run() IsNot Nothing)
        Main.TSM_Autostart.PerformClick()
        Assert.Equal(Before, Run() IsNot Nothing)
    End Sub

    <Fact>
    Sub CheckForNewVersion_UpToDate_Newer_CouldNotCheck()
        Dim Dir As String = IO.Path.Combine(IO.Path.GetTempPath, "msc-newer-" & Guid.NewGuid.ToString("N"))
        IO.Directory.CreateDirectory(Dir)
        ' A dynamic assembly saved as version 99.0 gives the server a file newer than the program.
        Dim Builder As Reflection.Emit.AssemblyBuilder = AppDomain.CurrentDomain.DefineDynamicAssembly(New Reflection.AssemblyName("Newer") With {.Version = New Version(99, 0)}, Reflection.Emit.AssemblyBuilderAccess.Save, Dir)
        Builder.DefineDynamicModule("Newer", "Newer.dll")
        Builder.Save("Newer.dll")

        ' Served the program's own file, the versions are equal, so the menu check ends in the
        ' up-to-date balloon.
        Using Server As Net.HttpListener = UpdateServer.Start(ProgramFile, Port)
            Start()
            Main.TSM_CkUpdate.PerformClick()
            Assert.Contains("My Screen Capture is up to date", Balloons)
        End Using
        Using Server As Net.HttpListener = UpdateServer.Start(IO.Path.Combine(Dir, "Newer.dll"), Port)
            ' A newer version is reported in a message box, which is answered with OK here.
            Assert.StartsWith("A new version of My Screen Capture is available: 99.0", Answering(DialogResult.OK, AddressOf Main.TSM_CkUpdate.PerformClick).Single)
        End Using
        IO.Directory.Delete(Dir, True)
        ' No server is left on the port, so the download fails, giving the error balloon and a log
        ' line from the catch.
        Main.TSM_CkUpdate.PerformClick()
        Assert.Contains("Could not check for a new version, please retry", Balloons)
        Assert.Contains("ERROR [WEB_CheckUpdate]", Log)
    End Sub

    <Fact>
    Sub UpdateTimer_RetriesTheUpdatePhase_ThenTheStatisticsPhaseEndsIt()
        Start()
        ' There is no server yet, so the tick fails the update phase and the timer stays on to
        ' retry.
        Raise(Main.Timer_Update, "OnTick", EventArgs.Empty)
        Assert.False(GLB_Timer_CK_onlyStats)
        Assert.True(Main.Timer_Update.Enabled)
        Using Server As Net.HttpListener = UpdateServer.Start(ProgramFile, Port)
            ' With a server, the update phase succeeds, moves to statistics only and sets a 30 s
            ' interval.
            Raise(Main.Timer_Update, "OnTick", EventArgs.Empty)
            Assert.True(GLB_Timer_CK_onlyStats)
            Assert.Equal(30000, Main.Timer_Update.Interval)
            ' The statistics tick then turns the timer off.
            Raise(Main.Timer_Update, "OnTick", EventArgs.Empty)
            Assert.False(Main.Timer_Update.Enabled)
        End Using
    End Sub

    <Fact>
    Sub Start_RefusesAProgramFileThatDiffersFromThePublishedOne()
        Dim Modified As String = IO.Path.GetTempFileName
        ' One appended zero byte keeps the version but changes the MD5. WEB_Verify_MD5_EXE
        ' therefore sees an equal version and a different hash.
        IO.File.WriteAllBytes(Modified, IO.File.ReadAllBytes(ProgramFile).Concat({CByte(0)}).ToArray)
        Using Server As Net.HttpListener = UpdateServer.Start(Modified, Port)
            ' Start runs inside Answering because the check's modal box would otherwise block it.
            Assert.Contains("The program file is damaged or modified", Answering(DialogResult.OK, Sub() Start()).Single)
            Assert.True(PRG_Exit)
        End Using
        IO.File.Delete(Modified)
    End Sub

    <Fact>
    Sub Register_NotDonated_Donated_NoServer_EmptyEmail()
        Start()
        Main.TSM_Donate.PerformClick()
        Dim Donate As Form_Donate = Application.OpenForms.OfType(Of Form_Donate).Single
        ' An empty box only brings the warning, so no server is asked.
        Assert.Contains("Please enter", Answering(DialogResult.OK, AddressOf Donate.Button_Register.PerformClick).Single)
        Donate.TextBox_Email.Text = "user@example.org"
        Using Server As Net.HttpListener = UpdateServer.Start(ProgramFile, Port)
            ' UpdateServer answers N unless Donated is set.
            Assert.Equal("No donation was found for this e-mail address.", Answering(DialogResult.OK, AddressOf Donate.Button_Register.PerformClick).Single)
            Assert.Equal("N", PRG_Donate_Last_State)
            Assert.Contains("not registered", Main.TSM_Donate.Text)
            UpdateServer.Donated = True
            Answering(DialogResult.OK, AddressOf Donate.Button_Register.PerformClick)
            ' Donated is reset at once because it is module state that every later server reads.
            UpdateServer.Donated = False
            Assert.StartsWith("Registered", Main.TSM_Donate.Text)
        End Using
        ' The server is stopped outside the Using block, so the check fails with state E, while
        ' the saved e-mail stays.
        Assert.Contains("Could not check", Answering(DialogResult.OK, AddressOf Donate.Button_Register.PerformClick).Single)
        Assert.Equal("E", PRG_Donate_Last_State)
        Assert.Equal("user@example.org", Config_Read("donateEmail"))
    End Sub

    <Theory>
    <InlineData(31, True)>
    <InlineData(29, False)>
    Sub Start_ShowsDonate_MoreThan30DaysAfterTheFirstStart(ByVal Days As Integer, ByVal Shown As Boolean)
        ' No e-mail is registered, so PRG_Donate is False and only the days decide. 31 days
        ' exceeds PRG_Donate_Days of 30 and shows Form_Donate, while 29 does not.
        Start("firstStart=" & Now.AddDays(-Days).ToString("yyyy-MM-dd"))
        Assert.Equal(Shown, Application.OpenForms.OfType(Of Form_Donate).Any)
    End Sub

    <Fact>
    Sub About_ShowsTitleAndVersion_OKCloses()
        Start()
        Main.TSM_About.PerformClick()
        Dim About As Form_About = Application.OpenForms.OfType(Of Form_About).Single
        Assert.Equal("My Screen Capture", About.Label_Title.Text)
        ' The expected version comes from the same assembly that PRG_Version reads through
        ' GetExecutingAssembly.
        Assert.Equal("Version " & GetType(Form_Main).Assembly.GetName.Version.ToString, About.Label_Version.Text)
        About.Button_OK.PerformClick()
        ' Closing a modeless form that was shown disposes it.
        Assert.True(About.IsDisposed)
    End Sub

    <Fact>
    Sub Exit_ClosesTheProgram()
        Start()
        ' Exit should hide the tray icon and dispose the main form.
        Main.TSM_Exit.PerformClick()
        Assert.False(Main.NotifyIcon_MSC.Visible)
        Assert.True(Main.IsDisposed)
    End Sub

    <Fact>
    Sub KeyGrabber_CtrlF12_OpensTheFrame_OnlyWhenOn()
        Start()
        ' Ctrl+F12 is held for 0.6 s with real key events, long enough for Timer_KEY's ticks to
        ' see it.
        Run("xdotool", "keydown ctrl keydown F12 sleep 0.6 keyup F12 keyup ctrl")
        Assert.True(OnScreen)
        Key(Keys.Escape)
        ' Turning the key grabber off stops Timer_KEY, so the same keys no longer open the frame.
        Main.TSM_KeyGrab.PerformClick()
        Run("xdotool", "keydown ctrl keydown F12 sleep 0.6 keyup F12 keyup ctrl")
        Assert.False(OnScreen)
        ' The log should hold no error from Timer_KEY_Tick after the timer stopped.
        Assert.DoesNotContain("Timer_KEY_Tick", Log)
    End Sub
End Class
