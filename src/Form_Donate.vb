''' <summary>
''' Opens the server's donate page in the browser, or registers the e-mail the user donated with.
''' Registering saves the e-mail, has Donate_Check ask the server, refreshes the main form, and
''' tells the user the outcome.
''' </summary>
Public Class Form_Donate
    Private Sub Button_Donate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Donate.Click
        Try
            Process.Start(WEB_URL() & "donate")
        Catch ex As Exception
            Update_LOG("ERROR [Button_Donate_Click] [" & ex.Message & "]", True)
        End Try
    End Sub

    ''' <summary>
    ''' Saves the e-mail the donation was made with, asks the server and tells the result.
    ''' </summary>
    Private Sub Button_Register_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Register.Click
        If TextBox_Email.Text.Trim = "" Then
            my_MsgBox("Please enter the e-mail address you donated with.", MessageBoxIcon.Warning)
            Exit Sub
        End If
        ' The e-mail is saved before the check because Donate_Check reads it back from config.ini.
        Config_Save("donateEmail", TextBox_Email.Text.Trim)
        Donate_Check(PRG_Donate_Days)
        Form_Main.Donate_Set()
        ' The saved e-mail is never empty here, so the state is Y, N, or E when the server could
        ' not be reached.
        Select Case PRG_Donate_Last_State
            Case "Y"
                my_MsgBox("Thank you for your donation: this copy is now registered!", MessageBoxIcon.Information)
            Case "N"
                my_MsgBox("No donation was found for this e-mail address.", MessageBoxIcon.Warning)
            Case Else
                my_MsgBox("Could not check the donation, please retry later.", MessageBoxIcon.Error)
        End Select
    End Sub
End Class
