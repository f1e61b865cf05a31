Module Module_Main
    Public PRG_Title As String
    Public PRG_Version As Version = Reflection.Assembly.GetExecutingAssembly.GetName.Version
    Public PRG_Loading As Boolean = True
    Public PRG_Exit As Boolean = False
    ''' <summary>
    ''' The program asks for donations: a copy not registered within PRG_Donate_Days days of its first
    ''' start shows Form_Donate at start.
    ''' </summary>
    Public PRG_Freeware As Boolean = False
    Public PRG_Donate As Boolean = False
    Public PRG_Donate_Days As Integer = 30
    ''' <summary>
    ''' "Y" or "N" as the server answered, "E" when it could not be reached, "" with no e-mail registered.
    ''' </summary>
    Public PRG_Donate_Last_State As String = ""

    Public DAT_Path, PATH_Screenshot As String
    Public DAT_KEY_Grabber, DAT_Minimize, DAT_Remember_Size, DAT_SaveToClipboard, DAT_SaveToFile As Boolean
    Public DAT_SaveFormat As String = "PNG"
    Public DAT_JPG_Quality As Integer = 90

    Public GLB_Timer_CK_count As Integer = 0
    Public GLB_Timer_CK_onlyStats As Boolean = False

    Const RUN_Key As String = "Software\Microsoft\Windows\CurrentVersion\Run"

#Region "PRG"
    ''' <summary>
    ''' Config, log and Screenshots live beside the program.
    ''' </summary>
    Sub Init_PRG_Data(ByVal PRG_ExePath As String)
        DAT_Path = IO.Path.GetDirectoryName(PRG_ExePath) & IO.Path.DirectorySeparatorChar
        PRG_Title = "My Screen Capture"
    End Sub

    Function Admin_Rights_Check() As Boolean
        Try
            IO.File.WriteAllText(DAT_Path & "rights.tmp", "")
            IO.File.Delete(DAT_Path & "rights.tmp")
            Return True
        Catch ex As Exception
            my_MsgBox(PRG_Title & " cannot write in its folder (" & DAT_Path & "): please start it as administrator.", MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    Sub PRG_CheckUpdates()
        ' The first check comes a few seconds after start; Timer_Update_Tick sets 30 s for the next.
        Form_Main.Timer_Update.Interval = 5000
        Form_Main.Timer_Update.Enabled = True
    End Sub
#End Region

#Region "CONFIG_LOG"
    ''' <summary>
    ''' The value of Key in the key=value config file beside the program, "" when missing.
    ''' </summary>
    Function Config_Read(ByVal Key As String) As String
        If IO.File.Exists(DAT_Path & "config.ini") Then
            For Each Line As String In IO.File.ReadAllLines(DAT_Path & "config.ini")
                If Line.StartsWith(Key & "=") Then Return Line.Substring(Key.Length + 1)
            Next
        End If
        Return ""
    End Function

    Sub Config_Save(ByVal Key As String, ByVal Value As String)
        Dim Lines As New List(Of String)
        If IO.File.Exists(DAT_Path & "config.ini") Then Lines.AddRange(IO.File.ReadAllLines(DAT_Path & "config.ini"))
        Lines.RemoveAll(Function(Line) Line.StartsWith(Key & "="))
        Lines.Add(Key & "=" & Value)
        IO.File.WriteAllLines(DAT_Path & "config.ini", Lines)
    End Sub

    Sub Update_LOG(ByVal LOG_Msg As String, Optional ByVal LOG_Show As Boolean = False)
        IO.File.AppendAllText(DAT_Path & "log.txt", Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & LOG_Msg & vbNewLine)
        If LOG_Show = True Then
            my_MsgBox(LOG_Msg, MessageBoxIcon.Error)
        End If
    End Sub

    Function my_MsgBox(ByVal MSG_Text As String, ByVal MSG_Icon As MessageBoxIcon, Optional ByVal MSG_YesNo As Boolean = False) As DialogResult
        Return MessageBox.Show(MSG_Text, PRG_Title, If(MSG_YesNo, MessageBoxButtons.YesNo, MessageBoxButtons.OK), MSG_Icon)
    End Function
#End Region

#Region "FORM_FILE"
    ''' <summary>
    ''' Moves the form off the screen: it stays shown, unseen, and out of a capture. Manual, so that no
    ''' start position brings it back when it is first shown.
    ''' </summary>
    Sub Hide_Form(ByVal MyForm As Form)
        MyForm.StartPosition = FormStartPosition.Manual
        MyForm.Location = New Point(-32000, -32000)
    End Sub

    ''' <summary>
    ''' Brings the form back on screen, centred on the primary screen for "C", visible and on top.
    ''' </summary>
    Sub show_myForm(ByVal MyForm As Form, ByVal MyPosition As String)
        If MyPosition = "C" Then
            MyForm.Location = New Point((Screen.PrimaryScreen.Bounds.Width - MyForm.Width) / 2, (Screen.PrimaryScreen.Bounds.Height - MyForm.Height) / 2)
        End If
        MyForm.Visible = True
        MyForm.TopMost = True
        MyForm.Activate()
    End Sub

    ''' <summary>
    ''' Prefix, date and time, and a counter when that name is taken, e.g. Capture_20261215_093005_2.png.
    ''' </summary>
    Function Get_Unique_Filename(ByVal FilePrefix As String, ByVal FileExt As String) As String
        Dim FileName As String = FilePrefix & Now.ToString("yyyyMMdd_HHmmss")
        Dim FileNum As Integer = 1
        Get_Unique_Filename = FileName & "." & FileExt
        Do While IO.File.Exists(Get_Unique_Filename)
            FileNum += 1
            Get_Unique_Filename = FileName & "_" & FileNum & "." & FileExt
        Loop
    End Function

    Function GetImageEncoder(ByVal ImgFormat As Drawing.Imaging.ImageFormat) As Drawing.Imaging.ImageCodecInfo
        Return Drawing.Imaging.ImageCodecInfo.GetImageEncoders.First(Function(Codec) Codec.FormatID = ImgFormat.Guid)
    End Function
#End Region

#Region "AUTOSTART"
    ''' <summary>
    ''' Checks the item when the current user's Run key starts the program.
    ''' </summary>
    Sub AutoStartup_Verify(ByVal MyItem As ToolStripMenuItem)
        Using RUN As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RUN_Key)
            MyItem.Checked = RUN.GetValue(PRG_Title) IsNot Nothing
        End Using
    End Sub

    Sub AutoStartup_AddRemove(ByVal MyItem As ToolStripMenuItem)
        Using RUN As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(RUN_Key)
            If MyItem.Checked = True Then
                RUN.DeleteValue(PRG_Title, False)
            Else
                RUN.SetValue(PRG_Title, """" & Application.ExecutablePath & """")
            End If
        End Using
        AutoStartup_Verify(MyItem)
    End Sub
#End Region

#Region "WEB"
    ''' <summary>
    ''' The update server: the config key webURL, or this machine's port 8741.
    ''' </summary>
    Function WEB_URL() As String
        WEB_URL = Config_Read("webURL")
        If WEB_URL = "" Then WEB_URL = "http://localhost:8741/"
    End Function

    Function WEB_Get(ByVal WEB_Page As String) As String()
        Using WC As New Net.WebClient
            Return WC.DownloadString(WEB_URL() & WEB_Page).Split(vbLf)
        End Using
    End Function

    ''' <summary>
    ''' Asks the server for the latest version (its answer's first line); True when it answered. A newer
    ''' version is always told; when not idle, "up to date" or "could not check" is a balloon on WEB_Notify.
    ''' </summary>
    Function WEB_CheckUpdate(ByVal WEB_Idle As Boolean, ByVal WEB_Notify As NotifyIcon) As Boolean
        Try
            Dim WEB_Version As New Version(WEB_Get("latest")(0))
            If WEB_Version > PRG_Version Then
                my_MsgBox("A new version of " & PRG_Title & " is available: " & WEB_Version.ToString & " (you have " & PRG_Version.ToString & ")." & vbNewLine & "Download it from " & WEB_URL(), MessageBoxIcon.Information)
            ElseIf WEB_Idle = False Then
                WEB_Notify.ShowBalloonTip(1000, PRG_Title & " is up to date", " ", ToolTipIcon.Info)
            End If
            Return True
        Catch ex As Exception
            Update_LOG("ERROR [WEB_CheckUpdate] [" & ex.Message & "]")
            If WEB_Idle = False Then
                WEB_Notify.ShowBalloonTip(1000, "Could not check for a new version, please retry", " ", ToolTipIcon.Error)
            End If
            Return False
        End Try
    End Function

    ''' <summary>
    ''' When the server's latest version is the running one, its MD5 (the answer's second line) must be
    ''' the program file's; else the user is told and PRG_Exit is set.
    ''' </summary>
    Sub WEB_Verify_MD5_EXE()
        Try
            Dim WEB_Latest() As String = WEB_Get("latest")
            If New Version(WEB_Latest(0)) = PRG_Version Then
                Using MD5 As Security.Cryptography.MD5 = Security.Cryptography.MD5.Create, EXE As IO.Stream = IO.File.OpenRead(Reflection.Assembly.GetExecutingAssembly.Location)
                    If BitConverter.ToString(MD5.ComputeHash(EXE)).Replace("-", "") <> WEB_Latest(1).Trim.ToUpper Then
                        my_MsgBox("The program file is damaged or modified: please download " & PRG_Title & " again from " & WEB_URL(), MessageBoxIcon.Error)
                        PRG_Exit = True
                    End If
                End Using
            End If
        Catch ex As Exception
            Update_LOG("ERROR [WEB_Verify_MD5_EXE] [" & ex.Message & "]")
        End Try
    End Sub

    Sub GA_Track_APP()
        GA_Navigate("stats?app=" & Uri.EscapeDataString(PRG_Title) & "&v=" & PRG_Version.ToString)
    End Sub

    Sub GA_Report_ERR(ByVal GA_Err As String)
        GA_Navigate("stats?err=" & Uri.EscapeDataString(GA_Err))
    End Sub

    ''' <summary>
    ''' A hit on the server's statistics page, through the form's hidden browser.
    ''' </summary>
    Private Sub GA_Navigate(ByVal GA_Query As String)
        Try
            Form_Main.WebBrowser_Stats.Navigate(WEB_URL() & GA_Query)
        Catch ex As Exception
            Update_LOG("ERROR [GA_Navigate] [" & ex.Message & "]")
        End Try
    End Sub
#End Region

#Region "DONATE"
    ''' <summary>
    ''' Asks the server whether the registered e-mail donated. At start, a copy not registered more than
    ''' DON_Days days after its first start shows Form_Donate.
    ''' </summary>
    Sub Donate_Check(ByVal DON_Days As Integer)
        Dim DON_Email As String = Config_Read("donateEmail")
        PRG_Donate_Last_State = ""
        If DON_Email <> "" Then
            Try
                PRG_Donate_Last_State = If(WEB_Get("donated?email=" & Uri.EscapeDataString(DON_Email))(0) = "Y", "Y", "N")
            Catch ex As Exception
                Update_LOG("ERROR [Donate_Check] [" & ex.Message & "]")
                PRG_Donate_Last_State = "E"
            End Try
        End If
        PRG_Donate = PRG_Donate_Last_State = "Y"

        If Config_Read("firstStart") = "" Then
            Config_Save("firstStart", Now.ToString("yyyy-MM-dd"))
        End If
        If PRG_Loading = True And PRG_Donate = False AndAlso Now.Subtract(Date.Parse(Config_Read("firstStart"), Globalization.CultureInfo.InvariantCulture)).TotalDays > DON_Days Then
            Form_Donate.Show()
        End If
    End Sub
#End Region
End Module
