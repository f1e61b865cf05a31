<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Main
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Me.NotifyIcon_MSC = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.CMS_SysTray = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSM_Grab = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_KeyGrab = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_SaveToClipboard = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_SaveToFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_SaveFormat = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_FormatPNG = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_FormatJPG = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_JPG_Quality = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_JPGQ_99 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_JPGQ_90 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_JPGQ_80 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_JPGQ_70 = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Browse = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Delete_Screenshots = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_MinimizeToSystray = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Remember_Size = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Autostart = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_CkUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.TSM_Donate = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.TSM_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.PB_Grab = New System.Windows.Forms.PictureBox()
        Me.Label_Size = New System.Windows.Forms.Label()
        Me.PB_Resize_BR = New System.Windows.Forms.PictureBox()
        Me.Timer_Resize = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Position = New System.Windows.Forms.Timer(Me.components)
        Me.PB_Minimize = New System.Windows.Forms.PictureBox()
        Me.WebBrowser_Stats = New System.Windows.Forms.WebBrowser()
        Me.Timer_Update = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_Close = New System.Windows.Forms.Timer(Me.components)
        Me.Timer_KEY = New System.Windows.Forms.Timer(Me.components)
        Me.CMS_SysTray.SuspendLayout()
        CType(Me.PB_Grab, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Resize_BR, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PB_Minimize, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'NotifyIcon_MSC
        '
        Me.NotifyIcon_MSC.ContextMenuStrip = Me.CMS_SysTray
        Me.NotifyIcon_MSC.Icon = CType(resources.GetObject("NotifyIcon_MSC.Icon"), System.Drawing.Icon)
        Me.NotifyIcon_MSC.Text = "My Screen Capture"
        Me.NotifyIcon_MSC.Visible = True
        '
        'CMS_SysTray
        '
        Me.CMS_SysTray.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CMS_SysTray.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Grab, Me.TSM_KeyGrab, Me.ToolStripSeparator6, Me.TSM_SaveToClipboard, Me.ToolStripSeparator5, Me.TSM_SaveToFile, Me.TSM_SaveFormat, Me.TSM_Browse, Me.TSM_Delete_Screenshots, Me.ToolStripSeparator3, Me.TSM_MinimizeToSystray, Me.TSM_Remember_Size, Me.TSM_Autostart, Me.ToolStripSeparator4, Me.TSM_CkUpdate, Me.ToolStripSeparator2, Me.TSM_Donate, Me.TSM_About, Me.TSM_Exit})
        Me.CMS_SysTray.Name = "CMS_SysTray"
        Me.CMS_SysTray.Size = New System.Drawing.Size(310, 342)
        '
        'TSM_Grab
        '
        Me.TSM_Grab.Name = "TSM_Grab"
        Me.TSM_Grab.Size = New System.Drawing.Size(309, 22)
        Me.TSM_Grab.Text = "Open screenshot grabber"
        '
        'TSM_KeyGrab
        '
        Me.TSM_KeyGrab.Name = "TSM_KeyGrab"
        Me.TSM_KeyGrab.Size = New System.Drawing.Size(309, 22)
        Me.TSM_KeyGrab.Text = "Use CTRL-F12 to activate screenshot grabber"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(306, 6)
        '
        'TSM_SaveToClipboard
        '
        Me.TSM_SaveToClipboard.Name = "TSM_SaveToClipboard"
        Me.TSM_SaveToClipboard.Size = New System.Drawing.Size(309, 22)
        Me.TSM_SaveToClipboard.Text = "Save screenshot to clipboard"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(306, 6)
        '
        'TSM_SaveToFile
        '
        Me.TSM_SaveToFile.Name = "TSM_SaveToFile"
        Me.TSM_SaveToFile.Size = New System.Drawing.Size(309, 22)
        Me.TSM_SaveToFile.Text = "Save screenshot to file"
        '
        'TSM_SaveFormat
        '
        Me.TSM_SaveFormat.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_FormatPNG, Me.TSM_FormatJPG, Me.TSM_JPG_Quality})
        Me.TSM_SaveFormat.Name = "TSM_SaveFormat"
        Me.TSM_SaveFormat.Size = New System.Drawing.Size(309, 22)
        Me.TSM_SaveFormat.Text = "Image format"
        '
        'TSM_FormatPNG
        '
        Me.TSM_FormatPNG.Name = "TSM_FormatPNG"
        Me.TSM_FormatPNG.Size = New System.Drawing.Size(132, 22)
        Me.TSM_FormatPNG.Text = "PNG"
        '
        'TSM_FormatJPG
        '
        Me.TSM_FormatJPG.Name = "TSM_FormatJPG"
        Me.TSM_FormatJPG.Size = New System.Drawing.Size(132, 22)
        Me.TSM_FormatJPG.Text = "JPG"
        '
        'TSM_JPG_Quality
        '
        Me.TSM_JPG_Quality.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_JPGQ_99, Me.TSM_JPGQ_90, Me.TSM_JPGQ_80, Me.TSM_JPGQ_70})
        Me.TSM_JPG_Quality.Name = "TSM_JPG_Quality"
        Me.TSM_JPG_Quality.Size = New System.Drawing.Size(132, 22)
        Me.TSM_JPG_Quality.Text = "JPG quality"
        '
        'TSM_JPGQ_99
        '
        Me.TSM_JPGQ_99.Name = "TSM_JPGQ_99"
        Me.TSM_JPGQ_99.Size = New System.Drawing.Size(86, 22)
        Me.TSM_JPGQ_99.Tag = "99"
        Me.TSM_JPGQ_99.Text = "99"
        '
        'TSM_JPGQ_90
        '
        Me.TSM_JPGQ_90.Name = "TSM_JPGQ_90"
        Me.TSM_JPGQ_90.Size = New System.Drawing.Size(86, 22)
        Me.TSM_JPGQ_90.Tag = "90"
        Me.TSM_JPGQ_90.Text = "90"
        '
        'TSM_JPGQ_80
        '
        Me.TSM_JPGQ_80.Name = "TSM_JPGQ_80"
        Me.TSM_JPGQ_80.Size = New System.Drawing.Size(86, 22)
        Me.TSM_JPGQ_80.Tag = "80"
        Me.TSM_JPGQ_80.Text = "80"
        '
        'TSM_JPGQ_70
        '
        Me.TSM_JPGQ_70.Name = "TSM_JPGQ_70"
        Me.TSM_JPGQ_70.Size = New System.Drawing.Size(86, 22)
        Me.TSM_JPGQ_70.Tag = "70"
        Me.TSM_JPGQ_70.Text = "70"
        '
        'TSM_Browse
        '
        Me.TSM_Browse.Name = "TSM_Browse"
        Me.TSM_Browse.Size = New System.Drawing.Size(309, 22)
        Me.TSM_Browse.Text = "Browse screenshot directory"
        '
        'TSM_Delete_Screenshots
        '
        Me.TSM_Delete_Screenshots.Name = "TSM_Delete_Screenshots"
        Me.TSM_Delete_Screenshots.Size = New System.Drawing.Size(309, 22)
        Me.TSM_Delete_Screenshots.Text = "Delete all saved screenshots"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(306, 6)
        '
        'TSM_MinimizeToSystray
        '
        Me.TSM_MinimizeToSystray.Name = "TSM_MinimizeToSystray"
        Me.TSM_MinimizeToSystray.Size = New System.Drawing.Size(309, 22)
        Me.TSM_MinimizeToSystray.Text = "Minimize after taking a screenshot"
        '
        'TSM_Remember_Size
        '
        Me.TSM_Remember_Size.Name = "TSM_Remember_Size"
        Me.TSM_Remember_Size.Size = New System.Drawing.Size(309, 22)
        Me.TSM_Remember_Size.Text = "Remember last grab size on startup"
        '
        'TSM_Autostart
        '
        Me.TSM_Autostart.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TSM_Autostart.Name = "TSM_Autostart"
        Me.TSM_Autostart.Size = New System.Drawing.Size(309, 22)
        Me.TSM_Autostart.Text = "Autostart with Windows"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(306, 6)
        '
        'TSM_CkUpdate
        '
        Me.TSM_CkUpdate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TSM_CkUpdate.Name = "TSM_CkUpdate"
        Me.TSM_CkUpdate.Size = New System.Drawing.Size(309, 22)
        Me.TSM_CkUpdate.Text = "Check for new version"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(306, 6)
        '
        'TSM_Donate
        '
        Me.TSM_Donate.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TSM_Donate.Name = "TSM_Donate"
        Me.TSM_Donate.Size = New System.Drawing.Size(309, 22)
        Me.TSM_Donate.Text = "Donate and register"
        '
        'TSM_About
        '
        Me.TSM_About.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TSM_About.Name = "TSM_About"
        Me.TSM_About.Size = New System.Drawing.Size(309, 22)
        Me.TSM_About.Text = "About"
        '
        'TSM_Exit
        '
        Me.TSM_Exit.BackColor = System.Drawing.Color.WhiteSmoke
        Me.TSM_Exit.Name = "TSM_Exit"
        Me.TSM_Exit.Size = New System.Drawing.Size(309, 22)
        Me.TSM_Exit.Text = "Exit"
        '
        'PB_Grab
        '
        Me.PB_Grab.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Grab.Image = CType(resources.GetObject("PB_Grab.Image"), System.Drawing.Image)
        Me.PB_Grab.Location = New System.Drawing.Point(3, 1)
        Me.PB_Grab.Name = "PB_Grab"
        Me.PB_Grab.Size = New System.Drawing.Size(50, 50)
        Me.PB_Grab.TabIndex = 0
        Me.PB_Grab.TabStop = False
        '
        'Label_Size
        '
        Me.Label_Size.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.Label_Size.AutoSize = True
        Me.Label_Size.BackColor = System.Drawing.Color.Transparent
        Me.Label_Size.ForeColor = System.Drawing.Color.Black
        Me.Label_Size.Location = New System.Drawing.Point(201, 3)
        Me.Label_Size.Name = "Label_Size"
        Me.Label_Size.Size = New System.Drawing.Size(66, 13)
        Me.Label_Size.TabIndex = 1
        Me.Label_Size.Text = "[8888x8888]"
        Me.Label_Size.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'PB_Resize_BR
        '
        Me.PB_Resize_BR.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Resize_BR.Cursor = System.Windows.Forms.Cursors.SizeNWSE
        Me.PB_Resize_BR.Image = CType(resources.GetObject("PB_Resize_BR.Image"), System.Drawing.Image)
        Me.PB_Resize_BR.Location = New System.Drawing.Point(445, 215)
        Me.PB_Resize_BR.Name = "PB_Resize_BR"
        Me.PB_Resize_BR.Size = New System.Drawing.Size(15, 15)
        Me.PB_Resize_BR.TabIndex = 2
        Me.PB_Resize_BR.TabStop = False
        '
        'Timer_Resize
        '
        Me.Timer_Resize.Interval = 25
        '
        'Timer_Position
        '
        Me.Timer_Position.Interval = 25
        '
        'PB_Minimize
        '
        Me.PB_Minimize.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.PB_Minimize.Cursor = System.Windows.Forms.Cursors.Hand
        Me.PB_Minimize.Image = CType(resources.GetObject("PB_Minimize.Image"), System.Drawing.Image)
        Me.PB_Minimize.Location = New System.Drawing.Point(444, 0)
        Me.PB_Minimize.Name = "PB_Minimize"
        Me.PB_Minimize.Size = New System.Drawing.Size(16, 16)
        Me.PB_Minimize.TabIndex = 3
        Me.PB_Minimize.TabStop = False
        '
        'WebBrowser_Stats
        '
        Me.WebBrowser_Stats.Location = New System.Drawing.Point(3, 54)
        Me.WebBrowser_Stats.Margin = New System.Windows.Forms.Padding(0)
        Me.WebBrowser_Stats.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser_Stats.Name = "WebBrowser_Stats"
        Me.WebBrowser_Stats.ScriptErrorsSuppressed = True
        Me.WebBrowser_Stats.ScrollBarsEnabled = False
        Me.WebBrowser_Stats.Size = New System.Drawing.Size(48, 21)
        Me.WebBrowser_Stats.TabIndex = 109
        Me.WebBrowser_Stats.Visible = False
        '
        'Timer_Update
        '
        Me.Timer_Update.Interval = 30000
        '
        'Timer_Close
        '
        Me.Timer_Close.Interval = 10000
        '
        'Timer_KEY
        '
        Me.Timer_KEY.Enabled = True
        Me.Timer_KEY.Interval = 250
        '
        'Form_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.GreenYellow
        Me.ClientSize = New System.Drawing.Size(460, 230)
        Me.ContextMenuStrip = Me.CMS_SysTray
        Me.Controls.Add(Me.WebBrowser_Stats)
        Me.Controls.Add(Me.PB_Minimize)
        Me.Controls.Add(Me.Label_Size)
        Me.Controls.Add(Me.PB_Resize_BR)
        Me.Controls.Add(Me.PB_Grab)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(50, 40)
        Me.Name = "Form_Main"
        Me.Opacity = 0.6R
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "My Screen Capture"
        Me.TopMost = True
        Me.CMS_SysTray.ResumeLayout(False)
        CType(Me.PB_Grab, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Resize_BR, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PB_Minimize, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents NotifyIcon_MSC As System.Windows.Forms.NotifyIcon
    Friend WithEvents PB_Grab As System.Windows.Forms.PictureBox
    Friend WithEvents Label_Size As System.Windows.Forms.Label
    Friend WithEvents PB_Resize_BR As System.Windows.Forms.PictureBox
    Friend WithEvents Timer_Resize As System.Windows.Forms.Timer
    Friend WithEvents Timer_Position As System.Windows.Forms.Timer
    Friend WithEvents PB_Minimize As System.Windows.Forms.PictureBox
    Friend WithEvents CMS_SysTray As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSM_MinimizeToSystray As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_SaveToClipboard As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Autostart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_CkUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_Donate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_SaveToFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_SaveFormat As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_Browse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WebBrowser_Stats As System.Windows.Forms.WebBrowser
    Friend WithEvents TSM_Grab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_FormatPNG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_FormatJPG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_KeyGrab As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Delete_Screenshots As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer_Update As System.Windows.Forms.Timer
    Friend WithEvents TSM_JPG_Quality As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_JPGQ_99 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_JPGQ_90 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_JPGQ_80 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_JPGQ_70 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer_Close As System.Windows.Forms.Timer
    Friend WithEvents TSM_Remember_Size As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer_KEY As System.Windows.Forms.Timer

End Class
