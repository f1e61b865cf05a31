' A frameless capture frame that the user moves and sizes over the screen. On a grab it hides
' itself and copies the screen area it covered to the clipboard, to a file in the Screenshots
' folder, or both. Load turns stored Y/N settings into the shared DAT_ flags and menu checks, and
' each menu toggle writes its change back with Config_Save. Dragging and corner-resizing run on
' timers that mouse-down starts and mouse-up stops, and the same handlers record PRV_LocationX/Y
' so the frame reopens where it was last used. Other timers poll for Ctrl+F12, run the update
' check followed by tracking, and finish the exit.
Imports System.IO

Public Class Form_Main
    ''' <summary>
    ''' Offset of the cursor from the form's top-left corner, taken on mouse-down, so that
    ''' Timer_Position_Tick moves the form without snapping its corner to the cursor.
    ''' </summary>
    Dim PRV_DeltaX, PRV_DeltaY As Integer
    ''' <summary>
    ''' Last top-left corner of the frame, updated after each drag, resize and capture;
    ''' Grab_Screenshot reopens the frame there.
    ''' </summary>
    Dim PRV_LocationX, PRV_LocationY As Integer
    Dim PRV_Timer_CKUPD As Integer = 0

    ''' <summary>
    ''' Escape hides the frame and Enter captures. Arrow keys nudge the frame by one pixel, or
    ''' change its size by one pixel while Shift is held; any other key does nothing.
    ''' </summary>
    Private Sub Form_Main_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            PB_Minimize_Click(Nothing, Nothing)
        ElseIf e.KeyCode = Keys.Enter Then
            PB_Grab_Click(Nothing, Nothing)
        Else
            Dim X, Y As Integer
            Dim Mod_Shift As Boolean = False

            X = Me.Location.X
            Y = Me.Location.Y

            ' With Shift held, X and Y hold the size instead of the location, so the arrow branch
            ' below resizes the frame: Shift+Right on 400x300 gives 401x300.
            If e.Shift = True Then
                Mod_Shift = True
                X = Me.Width
                Y = Me.Height
            Else
                X = Me.Location.X
                Y = Me.Location.Y
            End If

            If e.KeyCode = Keys.Up Then
                Y -= 1
            ElseIf e.KeyCode = Keys.Down Then
                Y += 1
            ElseIf e.KeyCode = Keys.Left Then
                X -= 1
            ElseIf e.KeyCode = Keys.Right Then
                X += 1
            Else
                ' Keys other than the arrows leave the frame untouched.
                Exit Sub
            End If

            If Mod_Shift = True Then
                Me.Size = New Size(X, Y)
                Me.Label_Size.Text = Me.Width & "x" & Me.Height
            Else
                ' Clamping applies only with a single monitor, because positions off the primary
                ' screen are valid on a multi-monitor desktop. Example: width 400 on a 1920-wide
                ' screen, X=1521 becomes 1520.
                If SystemInformation.MonitorCount = 1 Then
                    If X < 0 Then
                        X = 0
                    ElseIf X + Me.Width > Screen.PrimaryScreen.Bounds.Width Then
                        X = Screen.PrimaryScreen.Bounds.Width - Me.Width
                    End If
                    If Y < 0 Then
                        Y = 0
                    ElseIf Y + Me.Height > Screen.PrimaryScreen.Bounds.Height Then
                        Y = Screen.PrimaryScreen.Bounds.Height - Me.Height
                    End If
                End If
                Me.Location = New Point(X, Y)
            End If
        End If
    End Sub

    Private Sub Form_Main_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Init_PRG_Data is called with the executable path before DAT_Path or any setting is read
        ' below.
        Init_PRG_Data(Application.ExecutablePath)

        ' When the rights check fails, Application.Exit is requested and none of the setup runs,
        ' but PRG_Loading is still cleared further down.
        If Admin_Rights_Check() = False Then
            Application.Exit()
        Else
            PATH_Screenshot = DAT_Path & "Screenshots" & Path.DirectorySeparatorChar
            If Directory.Exists(PATH_Screenshot) = False Then
                Directory.CreateDirectory(PATH_Screenshot)
            End If

            ' Every Y/N setting counts as on unless it is stored exactly as "N", so a missing or
            ' empty value enables it.
            If Config_Read("activateKeyGrabber") = "N" Then
                DAT_KEY_Grabber = False
            Else
                DAT_KEY_Grabber = True
            End If
            TSM_KeyGrab.Checked = DAT_KEY_Grabber

            If Config_Read("minimizeAfterSave") = "N" Then
                DAT_Minimize = False
            Else
                DAT_Minimize = True
            End If
            TSM_MinimizeToSystray.Checked = DAT_Minimize

            If Config_Read("rememberSize") = "N" Then
                DAT_Remember_Size = False
            Else
                DAT_Remember_Size = True
            End If
            TSM_Remember_Size.Checked = DAT_Remember_Size

            If Config_Read("saveToClipboard") = "N" Then
                DAT_SaveToClipboard = False
            Else
                DAT_SaveToClipboard = True
            End If
            TSM_SaveToClipboard.Checked = DAT_SaveToClipboard

            If Config_Read("saveToFile") = "N" Then
                DAT_SaveToFile = False
            Else
                DAT_SaveToFile = True
            End If
            ' Only an exact "JPG" selects JPEG; any other stored value falls back to PNG.
            If Config_Read("saveFileFormat") = "JPG" Then
                DAT_SaveFormat = "JPG"
                TSM_FormatJPG.Checked = True
            Else
                DAT_SaveFormat = "PNG"
                TSM_FormatPNG.Checked = True
            End If

            TSM_SaveToFile.Checked = DAT_SaveToFile

            ' At least one destination must stay active. Reusing the toggle handler sets the flag,
            ' the menu check and the stored value together.
            If DAT_SaveToFile = False And DAT_SaveToClipboard = False Then
                TSM_SaveToClipboard_Click(Nothing, Nothing)
            End If

            ' Only 99, 80 and 70 are recognised; any other value, empty included, becomes quality
            ' 90.
            Select Case Config_Read("JPGQuality")
                Case "99"
                    DAT_JPG_Quality = 99
                    TSM_JPGQ_99.Checked = True
                Case "80"
                    DAT_JPG_Quality = 80
                    TSM_JPGQ_80.Checked = True
                Case "70"
                    DAT_JPG_Quality = 70
                    TSM_JPGQ_70.Checked = True
                Case Else
                    DAT_JPG_Quality = 90
                    TSM_JPGQ_90.Checked = True
            End Select

            Me.Label_Size.Text = Me.Width & "x" & Me.Height

            NotifyIcon_MSC.Text = PRG_Title

            ' A saved size is applied only if both values parse and each lies between the minimum
            ' size and the primary screen size. A non-numeric value throws in Convert.ToInt32, the
            ' exception is swallowed, and the designer size stays.
            If DAT_Remember_Size = True Then
                Dim W_Val As String = ""
                Dim H_Val As String = ""
                Try
                    W_Val = Config_Read("lastSizeW")
                    H_Val = Config_Read("lastSizeH")
                    If W_Val <> "" And H_Val <> "" Then
                        Dim W, H As Int32

                        W = Convert.ToInt32(W_Val)
                        H = Convert.ToInt32(H_Val)

                        If W >= Me.MinimumSize.Width And H >= Me.MinimumSize.Height Then
                            If W <= Screen.PrimaryScreen.Bounds.Width And H <= Screen.PrimaryScreen.Bounds.Height Then
                                Me.Width = W
                                Me.Height = H
                            End If
                        End If
                    End If
                Catch ex As Exception

                End Try
            End If

            Me.Label_Size.Text = "[" & Me.Width & "x" & Me.Height & "]"

            ' The form is hidden via Hide_Form, then shown and repainted, and messages are pumped
            ' so it is drawn before the checks below run.
            Hide_Form(Me)
            Me.Show()
            Me.Refresh()
            Application.DoEvents()

            ' The reopen position starts centred on the primary screen. "/" is floating division,
            ' and the Integer assignment rounds half to even: (1920-401)/2 = 759.5 becomes 760.
            PRV_LocationX = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
            PRV_LocationY = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2

            Timer_KEY.Enabled = DAT_KEY_Grabber

            PRG_CheckUpdates()

            AutoStartup_Verify(TSM_Autostart)

            WEB_Verify_MD5_EXE()

            Donate_Check(PRG_Donate_Days)

            Donate_Set()
        End If

        ' If PRG_Exit became True while loading, the application is told to exit now.
        PRG_Loading = False

        If PRG_Exit = True Then
            Application.Exit()
            Exit Sub
        End If
    End Sub

    ''' <summary>
    ''' The menu item tells whether this copy is registered.
    ''' </summary>
    Sub Donate_Set()
        If PRG_Donate = True Then
            TSM_Donate.Text = "Registered copy: thank you for your donation!"
        Else
            TSM_Donate.Text = "Donate and register (this copy is not registered)"
        End If
    End Sub

#Region "CheckUpdate"
    ''' <summary>
    ''' Works in two phases selected by GLB_Timer_CK_onlyStats. First it calls WEB_CheckUpdate on
    ''' each tick until one succeeds or more than 10 ticks have passed. Then it waits for the
    ''' network, or for the count to exceed 5, calls GA_Track_APP once, and leaves the timer off.
    ''' </summary>
    Private Sub Timer_Update_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Update.Tick
        Try
            Dim RES_CheckUpdates As Boolean = False

            ' The timer is stopped while the work runs so a slow network call is not re-entered;
            ' later ticks fire every 30 seconds.
            Timer_Update.Enabled = False
            Timer_Update.Interval = 1000 * 30

            ' True means the timer is re-enabled at the end; only the branch that actually ran
            ' tracking sets it False.
            RES_CheckUpdates = True
            GLB_Timer_CK_count += 1

            If GLB_Timer_CK_onlyStats = True Then
                ' GLB_Timer_CK_count is not reset between phases. After 11 failed update checks
                ' the count already exceeds 5, so tracking runs on the next tick even without a
                ' network.
                If My.Computer.Network.IsAvailable = True Or GLB_Timer_CK_count > 5 Then
                    RES_CheckUpdates = False
                    GA_Track_APP()

                    If PRG_Freeware = False Then
                        ' The donation state is rechecked only in non-freeware builds, and only
                        ' when the last state is "E" or empty. The menu text is refreshed only if
                        ' PRG_Donate changed.
                        If PRG_Donate_Last_State = "E" Or PRG_Donate_Last_State = "" Then
                            Dim DON_prev As Boolean = PRG_Donate
                            Donate_Check(PRG_Donate_Days)
                            If DON_prev <> PRG_Donate Then
                                Donate_Set()
                            End If
                        End If
                    End If
                End If
            Else
                If WEB_CheckUpdate(True, Nothing) Then
                    GLB_Timer_CK_onlyStats = True
                Else
                    If GLB_Timer_CK_count > 10 Then
                        'Check failed 10 times, switch to track app
                        GLB_Timer_CK_onlyStats = True
                    End If
                End If
            End If

            Timer_Update.Enabled = RES_CheckUpdates
        Catch ex As Exception
            ' After an exception the final Enabled assignment is skipped, so the timer stays off
            ' from then on.
            GA_Report_ERR("Timer_Update_Tick_" & ex.Message)
            Update_LOG("ERROR [Timer_Update_Tick] [" & ex.Message & "]")
        End Try
    End Sub
#End Region

#Region "GRAB"
    Sub Grab_Screenshot()
        ' The frame is recentred when the stored corner is negative or, with one monitor, beyond
        ' the primary screen's width or height. Only the top-left corner is checked.
        If PRV_LocationX < 0 Or PRV_LocationY < 0 Or (SystemInformation.MonitorCount = 1 And (PRV_LocationX > Screen.PrimaryScreen.Bounds.Width Or PRV_LocationY > Screen.PrimaryScreen.Bounds.Height)) Then
            PRV_LocationX = (Screen.PrimaryScreen.Bounds.Width - Me.Width) / 2
            PRV_LocationY = (Screen.PrimaryScreen.Bounds.Height - Me.Height) / 2
        End If
        Me.Location = New Point(PRV_LocationX, PRV_LocationY)
        Me.Visible = True
        ' TopMost is cleared, the frame is repainted with messages pumped, and then TopMost is set
        ' again so the frame ends above other windows.
        Me.TopMost = False
        Application.DoEvents()
        Me.Refresh()
        Application.DoEvents()
        Me.TopMost = True
    End Sub

    Private Sub PB_Grab_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Grab.Click
        ' The bitmap matches the frame's size, and MyP keeps the frame's corner, which marks the
        ' screen area to copy.
        Dim MyImage As Bitmap = New Bitmap(Me.Width, Me.Height)
        Dim MyG As Graphics = Graphics.FromImage(MyImage)
        Dim MyP As Point = Me.Location
        Dim ErrGrab As Boolean = False

        PRV_LocationX = Me.Location.X
        PRV_LocationY = Me.Location.Y

        ' The frame is hidden and messages are pumped before CopyFromScreen, so the capture shows
        ' what lies beneath the frame rather than the frame itself.
        Hide_Form(Me)
        Application.DoEvents()
        MyG.CopyFromScreen(MyP, New Point(0, 0), New Size(Me.Width, Me.Height))

        ' Clipboard.SetImage is retried every 100 ms for up to 10 seconds, since the clipboard can
        ' be briefly held by another process. Once the 10 seconds pass, the failure is logged, a
        ' balloon is shown and ErrGrab is set; the Exit Do after the Try ends the loop on success.
        If DAT_SaveToClipboard = True Then
            Dim SaveToClipboardTime As DateTime = Now
            Do
                Try
                    Clipboard.SetImage(MyImage)
                Catch ex As Exception
                    If SaveToClipboardTime.AddSeconds(10) < Now Then
                        Update_LOG("ERROR [PB_Grab_Click.img.Clipboard] [" & ex.Message & "]", True)
                        Show_SysTray_Msg("Cannot save screenshot to clipboard, please retry", ToolTipIcon.Error)
                        ErrGrab = True
                        Exit Do
                    Else
                        System.Threading.Thread.Sleep(100)
                        Application.DoEvents()
                        Continue Do
                    End If
                End Try
                Exit Do
            Loop
        End If

        If DAT_SaveToFile = True Then

            Dim MyFile As String = ""

            ' The name starts with the "Capture_" prefix in the Screenshots folder and takes the
            ' lower-cased format, "png" or "jpg", as the extension argument.
            MyFile = Get_Unique_Filename(PATH_Screenshot & "Capture_", DAT_SaveFormat.ToLower)

            Try
                If DAT_SaveFormat = "PNG" Then
                    MyImage.Save(MyFile, Drawing.Imaging.ImageFormat.Png)
                Else
                    ' JPEG is saved through the encoder from GetImageEncoder with a single quality
                    ' parameter taken from DAT_JPG_Quality.
                    Dim jpgEncoder As System.Drawing.Imaging.ImageCodecInfo = GetImageEncoder(Drawing.Imaging.ImageFormat.Jpeg)

                    Dim myEncoderParameters As New System.Drawing.Imaging.EncoderParameters(1)

                    Dim myEncoderParameter As New System.Drawing.Imaging.EncoderParameter(System.Drawing.Imaging.Encoder.Quality, DAT_JPG_Quality)
                    myEncoderParameters.Param(0) = myEncoderParameter
                    MyImage.Save(MyFile, jpgEncoder, myEncoderParameters)
                End If
            Catch ex As Exception
                Update_LOG("ERROR [PB_Grab_Click.img.Save] [" & ex.Message & "]", True)
                Show_SysTray_Msg("Cannot save screenshot to file, please retry", ToolTipIcon.Error)
                ErrGrab = True
            End Try
        End If
        MyG.Dispose()
        ' The clipboard keeps the image it was given; an image given only to a file is freed here.
        If DAT_SaveToClipboard = False Then MyImage.Dispose()

        ' The success balloon shows a zero-padded time: at 9:05:07, Right("0" & 9, 2) gives "09",
        ' so the text reads "[09:05:07] Screenshot taken!".
        If ErrGrab = False Then
            Show_SysTray_Msg("[" & Microsoft.VisualBasic.Right("0" & Now.Hour, 2) & ":" & Microsoft.VisualBasic.Right("0" & Now.Minute, 2) & ":" & Microsoft.VisualBasic.Right("0" & Now.Second, 2) & "]" & " Screenshot taken!")
        End If

        ' The size is stored after each capture so that the next Load can restore it from
        ' lastSizeW/lastSizeH.
        If DAT_Remember_Size = True Then
            Config_Save("lastSizeW", Me.Width.ToString)
            Config_Save("lastSizeH", Me.Height.ToString)
        End If

        Application.DoEvents()

        ' With minimize-after-save off, show_myForm brings the frame back with the "C" argument;
        ' otherwise it stays hidden.
        If DAT_Minimize = False Then
            show_myForm(Me, "C")
        End If
    End Sub
#End Region

#Region "PictureBox_MINIMIZE"
    Private Sub PB_Minimize_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles PB_Minimize.Click
        Hide_Form(Me)
    End Sub
#End Region

#Region "PictureBox_Resize_BR"
    ''' <summary>
    ''' Pressing the corner grip starts Timer_Resize, which keeps the bottom-right corner on the
    ''' cursor until mouse-up.
    ''' </summary>
    Private Sub PB_Resize_BR_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Resize_BR.MouseDown
        Timer_Resize.Enabled = True
    End Sub
    Private Sub PB_Resize_BR_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PB_Resize_BR.MouseUp
        ' Mouse-up stops the timer and records the corner for the next Grab_Screenshot.
        Timer_Resize.Enabled = False
        PRV_LocationX = Me.Location.X
        PRV_LocationY = Me.Location.Y
    End Sub

    Private Sub Timer_Resize_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Resize.Tick
        ' The size is the cursor minus the top-left corner: form at (100,100) with the cursor at
        ' (500,400) gives 400x300. WinForms limits the result to MinimumSize.
        Me.Size = New Size(Cursor.Position.X - Me.Location.X, Cursor.Position.Y - Me.Location.Y)
        Me.Label_Size.Text = Me.Width & "x" & Me.Height
    End Sub
#End Region

#Region "DragForm"
    Private Sub Timer_Position_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Position.Tick
        ' The new corner is the cursor minus the mouse-down offset. With offset (20,10), cursor
        ' (1900,50) and width 400 on a 1920 screen, X=1880 is clamped to 1520.
        Dim X As Integer = Cursor.Position.X - PRV_DeltaX
        Dim Y As Integer = Cursor.Position.Y - PRV_DeltaY
        If SystemInformation.MonitorCount = 1 Then
            If X < 0 Then
                X = 0
            ElseIf X + Me.Width > Screen.PrimaryScreen.Bounds.Width Then
                X = Screen.PrimaryScreen.Bounds.Width - Me.Width
            End If
            If Y < 0 Then
                Y = 0
            ElseIf Y + Me.Height > Screen.PrimaryScreen.Bounds.Height Then
                Y = Screen.PrimaryScreen.Bounds.Height - Me.Height
            End If
        End If
        Me.Location = New Point(X, Y)
    End Sub
    ''' <summary>
    ''' The size label shares the drag handlers, so the frame can be dragged by the label as well.
    ''' </summary>
    Private Sub Form_Main_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_Size.MouseDown, Me.MouseDown
        PRV_DeltaX = Cursor.Position.X - Me.Location.X
        PRV_DeltaY = Cursor.Position.Y - Me.Location.Y
        Timer_Position.Enabled = True
    End Sub
    Private Sub Form_Main_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label_Size.MouseUp, Me.MouseUp
        Timer_Position.Enabled = False
        PRV_LocationX = Me.Location.X
        PRV_LocationY = Me.Location.Y
    End Sub

#End Region

#Region "SYSTRAY"
    Private Sub NotifyIcon_MSC_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon_MSC.MouseClick
        ' Only a left click reopens the frame.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Grab_Screenshot()
        End If
    End Sub
    Sub Show_SysTray_Msg(ByVal my_Msg As String, Optional ByVal my_ToolTipIcon As System.Windows.Forms.ToolTipIcon = ToolTipIcon.None)
        ' ShowBalloonTip rejects empty tip text, so the message goes in the title and a single
        ' space fills the text.
        NotifyIcon_MSC.ShowBalloonTip(1000, my_Msg, " ", my_ToolTipIcon)
    End Sub
#End Region

#Region "MENU_SaveToClipboard"
    Private Sub TSM_SaveToClipboard_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_SaveToClipboard.Click
        ' The clipboard and file toggles call each other when the other destination is off, so
        ' both can never be off at once. The nested call takes its "turn on" branch, which ends
        ' the chain.
        If DAT_SaveToClipboard = True Then
            Config_Save("saveToClipboard", "N")
            DAT_SaveToClipboard = False
            TSM_SaveToClipboard.Checked = False
            If DAT_SaveToFile = False Then
                TSM_SaveToFile_Click(Nothing, Nothing)
            End If
        Else
            DAT_SaveToClipboard = True
            TSM_SaveToClipboard.Checked = True
            Config_Save("saveToClipboard", "Y")
        End If
    End Sub
#End Region

#Region "MENU_SaveToFile"
    Private Sub TSM_SaveToFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_SaveToFile.Click
        If DAT_SaveToFile = True Then
            DAT_SaveToFile = False
            TSM_SaveToFile.Checked = False
            Config_Save("saveToFile", "N")
            If DAT_SaveToClipboard = False Then
                TSM_SaveToClipboard_Click(Nothing, Nothing)
            End If
        Else
            DAT_SaveToFile = True
            TSM_SaveToFile.Checked = True
            Config_Save("saveToFile", "Y")
        End If
    End Sub
    Private Sub TSM_FormatPNG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_FormatPNG.Click
        ' PNG and JPG behave as a pair: choosing one unchecks the other and stores the choice.
        TSM_FormatPNG.Checked = True
        TSM_FormatJPG.Checked = False
        DAT_SaveFormat = "PNG"
        Config_Save("saveFileFormat", "PNG")
    End Sub
    Private Sub TSM_FormatJPG_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_FormatJPG.Click
        TSM_FormatPNG.Checked = False
        TSM_FormatJPG.Checked = True
        DAT_SaveFormat = "JPG"
        Config_Save("saveFileFormat", "JPG")
    End Sub
    Private Sub TSM_Grab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Grab.Click
        Grab_Screenshot()
    End Sub
#End Region

#Region "MENU_Donate_About_Exit_CheckUpdate_Autostart"
    Private Sub TSM_Donate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Donate.Click
        Form_Donate.Show()
    End Sub
    Private Sub TSM_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_About.Click
        Form_About.Show()
    End Sub
    Private Sub TSM_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Exit.Click
        ' Timer_Close is started before the form closes; its tick sets PRG_Exit and calls
        ' Application.Exit.
        Timer_Close.Enabled = True
        ' Hidden first: under Mono a tray icon that showed a balloon hangs the exit while still visible.
        NotifyIcon_MSC.Visible = False
        Me.Close()
    End Sub
    Private Sub TSM_CkUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_CkUpdate.Click
        WEB_CheckUpdate(False, Me.NotifyIcon_MSC)
    End Sub
    Private Sub TSM_Browse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Browse.Click
        ' Opens the Screenshots folder with the shell's default handler for directories.
        Process.Start(PATH_Screenshot)
    End Sub
    Private Sub TSM_MinimizeToSystray_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_MinimizeToSystray.Click
        ' Flips the flag, stores it, and then syncs the menu check from the new value.
        If DAT_Minimize = True Then
            Config_Save("minimizeAfterSave", "N")
            DAT_Minimize = False
        Else
            Config_Save("minimizeAfterSave", "Y")
            DAT_Minimize = True
        End If
        TSM_MinimizeToSystray.Checked = DAT_Minimize
    End Sub
    Private Sub TSM_Autostart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Autostart.Click
        AutoStartup_AddRemove(TSM_Autostart)
    End Sub
#End Region

#Region "TIMER_Grab"
    ''' <summary>
    ''' GetAsyncKeyState returns a Short whose high bit is set, making it negative, while the key is
    ''' held down.
    ''' </summary>
    Declare Auto Function GetAsyncKeyState Lib "user32.dll" (ByVal vkey As Integer) As Short
    Private Sub Timer_KEY_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_KEY.Tick
        Try
            ' Polled on each tick: when Ctrl and F12 are both down, the frame reopens. Holding the
            ' keys across ticks repeats the call, which only re-shows the frame at the same spot.
            If GetAsyncKeyState(Keys.ControlKey) < 0 And GetAsyncKeyState(Keys.F12) < 0 Then
                Grab_Screenshot()
            End If
        Catch ex As Exception
            Update_LOG("ERROR [Timer_KEY_Tick] [" & ex.Message & "]")
        End Try
    End Sub
    Private Sub TSM_KeyGrab_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_KeyGrab.Click
        ' The setting, the menu check and the polling timer are switched together.
        If DAT_KEY_Grabber = True Then
            DAT_KEY_Grabber = False
            Config_Save("activateKeyGrabber", "N")
        Else
            DAT_KEY_Grabber = True
            Config_Save("activateKeyGrabber", "Y")
        End If
        TSM_KeyGrab.Checked = DAT_KEY_Grabber
        Timer_KEY.Enabled = DAT_KEY_Grabber
    End Sub
#End Region

#Region "TSM_Delete_Screenshots"
    Private Sub TSM_Delete_Screenshots_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Delete_Screenshots.Click
        Try
            ' Every file directly in the Screenshots folder is listed, not only captures, and the
            ' count is shown in the confirmation prompt.
            Dim MyFiles() As String = Directory.GetFiles(PATH_Screenshot, "*.*", SearchOption.TopDirectoryOnly)
            Dim isError As Boolean = False
            If MyFiles.Length = 0 Then
                my_MsgBox("No files to delete: the screenshots directory is empty!", MessageBoxIcon.Information)
                Exit Sub
            End If
            If my_MsgBox(MyFiles.Length & " screenshots present." & vbNewLine & vbNewLine & "Do you want to delete all the files?", MessageBoxIcon.Question, True) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If
            Show_SysTray_Msg("Deleting files...")
            ' A failed delete is logged and marked in isError, but the loop goes on with the rest;
            ' one summary balloon reports the outcome.
            For Each item As String In MyFiles
                Try
                    File.Delete(item)
                Catch ex As Exception
                    Update_LOG("ERROR [TSM_Delete_Screenshots_Click.Delete] [" & ex.Message & "]")
                    isError = True
                End Try
            Next
            If isError = True Then
                Show_SysTray_Msg("There was an error while deleting files. Verify the log.")
            Else
                Show_SysTray_Msg("Screenshots files deleted!")
            End If
        Catch ex As Exception
            ' Errors from listing the folder are logged and the handler ends without deleting
            ' anything.
            Update_LOG("ERROR [TSM_Delete_Screenshots_Click.GetFiles] [" & ex.Message & "]", True)
            Exit Sub
        End Try

    End Sub
#End Region

#Region "TSM_JPG_Quality"
    ''' <summary>
    ''' Four menu items share this handler. The quality is read through late binding from the
    ''' clicked item's Tag, so each Tag must hold a number; if reading it fails, the error is logged
    ''' and the quality resets to 90.
    ''' </summary>
    Private Sub TSM_JPGQ_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_JPGQ_99.Click, TSM_JPGQ_90.Click, TSM_JPGQ_70.Click, TSM_JPGQ_80.Click
        Try
            DAT_JPG_Quality = Convert.ToInt16(sender.tag.ToString)
            Config_Save("JPGQuality", DAT_JPG_Quality)
            TSM_JPGQ_99.Checked = False
            TSM_JPGQ_90.Checked = False
            TSM_JPGQ_80.Checked = False
            TSM_JPGQ_70.Checked = False
            sender.checked = True
        Catch ex As Exception
            Update_LOG("ERROR [TSM_JPGQ_Click] [" & ex.Message & "]", True)
            DAT_JPG_Quality = 90
        End Try
    End Sub
#End Region

#Region "Timer_Close"
    Private Sub Timer_Close_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Close.Tick
        Try
            ' PRG_Exit is the flag that Load checks after its setup; exceptions from exiting are
            ' ignored.
            PRG_Exit = True
            Application.Exit()
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "TSM_Remember_Size"
    Private Sub TSM_Remember_Size_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Remember_Size.Click
        ' Turning the option off leaves lastSizeW/lastSizeH stored, but Load reads them only while
        ' the option is on.
        If DAT_Remember_Size = True Then
            Config_Save("rememberSize", "N")
            DAT_Remember_Size = False
        Else
            Config_Save("rememberSize", "Y")
            DAT_Remember_Size = True
        End If
        TSM_Remember_Size.Checked = DAT_Remember_Size
    End Sub
#End Region

End Class
