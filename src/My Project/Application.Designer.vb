Namespace My
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.My_Screen_Capture.Form_Main
        End Sub
    End Class
End Namespace
