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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Main))
        Me.CK_Autostart = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Button_Dwl_Wallpaper = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.NotifyIcon_MDSW = New System.Windows.Forms.NotifyIcon(Me.components)
        Me.CMS_MDSW = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.TSM_Autoclose = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_Download_Wallpaper = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.TSM_CkUpdates = New System.Windows.Forms.ToolStripMenuItem
        Me.TSM_Autostart = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.TSM_Donate = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.TSM_Exit = New System.Windows.Forms.ToolStripMenuItem
        Me.CK_Update = New System.Windows.Forms.CheckBox
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Button_Save_Proxy = New System.Windows.Forms.Button
        Me.Button_VerifyProxy = New System.Windows.Forms.Button
        Me.CFG_TB_Proxy_Password = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CFG_TB_Proxy_User = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.CFG_TB_Proxy_Port = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.CFG_TB_Proxy = New System.Windows.Forms.TextBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.CFG_CK_Proxy = New System.Windows.Forms.CheckBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.CK_HideMsgs = New System.Windows.Forms.CheckBox
        Me.Button_CkUpdates = New System.Windows.Forms.Button
        Me.CK_Hires = New System.Windows.Forms.CheckBox
        Me.Button_BrowseWallpapers = New System.Windows.Forms.Button
        Me.CK_KeepCopy = New System.Windows.Forms.CheckBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.WebBrowser_Stats = New System.Windows.Forms.WebBrowser
        Me.Label_Title = New System.Windows.Forms.Label
        Me.Button_About = New System.Windows.Forms.Button
        Me.Button_Donate = New System.Windows.Forms.Button
        Me.Label_Total_Imgs = New System.Windows.Forms.Label
        Me.Timer_Autoclose = New System.Windows.Forms.Timer(Me.components)
        Me.Button_Close = New System.Windows.Forms.Button
        Me.TSM_Config = New System.Windows.Forms.ToolStripMenuItem
        Me.GroupBox1.SuspendLayout()
        Me.CMS_MDSW.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CK_Autostart
        '
        Me.CK_Autostart.AutoSize = True
        Me.CK_Autostart.ForeColor = System.Drawing.Color.Black
        Me.CK_Autostart.Location = New System.Drawing.Point(6, 16)
        Me.CK_Autostart.Name = "CK_Autostart"
        Me.CK_Autostart.Size = New System.Drawing.Size(137, 17)
        Me.CK_Autostart.TabIndex = 0
        Me.CK_Autostart.Text = "Autostart with Windows"
        Me.CK_Autostart.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(6, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(328, 34)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "The desktop wallpaper will be automatically changed on Windows startup (of course" & _
            " the option 'Autostart' should be active!)"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Button_Dwl_Wallpaper)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.ForeColor = System.Drawing.Color.Black
        Me.GroupBox1.Location = New System.Drawing.Point(9, 78)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(340, 84)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Help"
        '
        'Button_Dwl_Wallpaper
        '
        Me.Button_Dwl_Wallpaper.Location = New System.Drawing.Point(66, 54)
        Me.Button_Dwl_Wallpaper.Name = "Button_Dwl_Wallpaper"
        Me.Button_Dwl_Wallpaper.Size = New System.Drawing.Size(208, 23)
        Me.Button_Dwl_Wallpaper.TabIndex = 3
        Me.Button_Dwl_Wallpaper.Text = "Download a new wallpaper now"
        Me.Button_Dwl_Wallpaper.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(68, 447)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(222, 13)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "Wallpapers Courtesy NASA/JPL-Caltech"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'NotifyIcon_MDSW
        '
        Me.NotifyIcon_MDSW.ContextMenuStrip = Me.CMS_MDSW
        Me.NotifyIcon_MDSW.Icon = CType(resources.GetObject("NotifyIcon_MDSW.Icon"), System.Drawing.Icon)
        Me.NotifyIcon_MDSW.Text = "My Daily Space Wallpaper"
        Me.NotifyIcon_MDSW.Visible = True
        '
        'CMS_MDSW
        '
        Me.CMS_MDSW.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TSM_Autoclose, Me.TSM_Download_Wallpaper, Me.ToolStripSeparator3, Me.TSM_Config, Me.TSM_CkUpdates, Me.TSM_Autostart, Me.ToolStripSeparator1, Me.TSM_Donate, Me.ToolStripSeparator2, Me.TSM_Exit})
        Me.CMS_MDSW.Name = "CMS_MDSW"
        Me.CMS_MDSW.Size = New System.Drawing.Size(253, 198)
        '
        'TSM_Autoclose
        '
        Me.TSM_Autoclose.Enabled = False
        Me.TSM_Autoclose.Name = "TSM_Autoclose"
        Me.TSM_Autoclose.Size = New System.Drawing.Size(252, 22)
        Me.TSM_Autoclose.Text = "Autoclose in 300 seconds"
        '
        'TSM_Download_Wallpaper
        '
        Me.TSM_Download_Wallpaper.Name = "TSM_Download_Wallpaper"
        Me.TSM_Download_Wallpaper.Size = New System.Drawing.Size(252, 22)
        Me.TSM_Download_Wallpaper.Text = "Download a new wallpaper"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(249, 6)
        '
        'TSM_CkUpdates
        '
        Me.TSM_CkUpdates.Name = "TSM_CkUpdates"
        Me.TSM_CkUpdates.Size = New System.Drawing.Size(252, 22)
        Me.TSM_CkUpdates.Text = "Check for software updates"
        '
        'TSM_Autostart
        '
        Me.TSM_Autostart.Name = "TSM_Autostart"
        Me.TSM_Autostart.Size = New System.Drawing.Size(252, 22)
        Me.TSM_Autostart.Text = "Autostart with Windows"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(249, 6)
        '
        'TSM_Donate
        '
        Me.TSM_Donate.Name = "TSM_Donate"
        Me.TSM_Donate.Size = New System.Drawing.Size(252, 22)
        Me.TSM_Donate.Text = "Donate and support this software!"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(249, 6)
        '
        'TSM_Exit
        '
        Me.TSM_Exit.Name = "TSM_Exit"
        Me.TSM_Exit.Size = New System.Drawing.Size(252, 22)
        Me.TSM_Exit.Text = "Exit"
        '
        'CK_Update
        '
        Me.CK_Update.AutoSize = True
        Me.CK_Update.ForeColor = System.Drawing.Color.Black
        Me.CK_Update.Location = New System.Drawing.Point(6, 39)
        Me.CK_Update.Name = "CK_Update"
        Me.CK_Update.Size = New System.Drawing.Size(203, 17)
        Me.CK_Update.TabIndex = 4
        Me.CK_Update.Text = "Check for software updates at startup"
        Me.CK_Update.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.BackColor = System.Drawing.Color.Transparent
        Me.GroupBox2.Controls.Add(Me.Button_Save_Proxy)
        Me.GroupBox2.Controls.Add(Me.Button_VerifyProxy)
        Me.GroupBox2.Controls.Add(Me.CFG_TB_Proxy_Password)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.CFG_TB_Proxy_User)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.CFG_TB_Proxy_Port)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.CFG_TB_Proxy)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.CFG_CK_Proxy)
        Me.GroupBox2.ForeColor = System.Drawing.Color.Black
        Me.GroupBox2.Location = New System.Drawing.Point(9, 274)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(340, 141)
        Me.GroupBox2.TabIndex = 5
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "Internet options"
        '
        'Button_Save_Proxy
        '
        Me.Button_Save_Proxy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Save_Proxy.Location = New System.Drawing.Point(267, 112)
        Me.Button_Save_Proxy.Name = "Button_Save_Proxy"
        Me.Button_Save_Proxy.Size = New System.Drawing.Size(64, 23)
        Me.Button_Save_Proxy.TabIndex = 78
        Me.Button_Save_Proxy.Text = "Save"
        Me.Button_Save_Proxy.UseVisualStyleBackColor = True
        '
        'Button_VerifyProxy
        '
        Me.Button_VerifyProxy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_VerifyProxy.Location = New System.Drawing.Point(214, 15)
        Me.Button_VerifyProxy.Name = "Button_VerifyProxy"
        Me.Button_VerifyProxy.Size = New System.Drawing.Size(120, 23)
        Me.Button_VerifyProxy.TabIndex = 77
        Me.Button_VerifyProxy.Text = "Verify proxy settings"
        Me.Button_VerifyProxy.UseVisualStyleBackColor = True
        '
        'CFG_TB_Proxy_Password
        '
        Me.CFG_TB_Proxy_Password.BackColor = System.Drawing.Color.White
        Me.CFG_TB_Proxy_Password.ForeColor = System.Drawing.Color.Black
        Me.CFG_TB_Proxy_Password.Location = New System.Drawing.Point(110, 115)
        Me.CFG_TB_Proxy_Password.MaxLength = 100
        Me.CFG_TB_Proxy_Password.Name = "CFG_TB_Proxy_Password"
        Me.CFG_TB_Proxy_Password.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.CFG_TB_Proxy_Password.Size = New System.Drawing.Size(128, 20)
        Me.CFG_TB_Proxy_Password.TabIndex = 76
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Gainsboro
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label3.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Image = CType(resources.GetObject("Label3.Image"), System.Drawing.Image)
        Me.Label3.Location = New System.Drawing.Point(8, 115)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 20)
        Me.Label3.TabIndex = 75
        Me.Label3.Text = "Password"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CFG_TB_Proxy_User
        '
        Me.CFG_TB_Proxy_User.BackColor = System.Drawing.Color.White
        Me.CFG_TB_Proxy_User.ForeColor = System.Drawing.Color.Black
        Me.CFG_TB_Proxy_User.Location = New System.Drawing.Point(110, 91)
        Me.CFG_TB_Proxy_User.MaxLength = 100
        Me.CFG_TB_Proxy_User.Name = "CFG_TB_Proxy_User"
        Me.CFG_TB_Proxy_User.Size = New System.Drawing.Size(128, 20)
        Me.CFG_TB_Proxy_User.TabIndex = 74
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Gainsboro
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label4.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Image = CType(resources.GetObject("Label4.Image"), System.Drawing.Image)
        Me.Label4.Location = New System.Drawing.Point(8, 91)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(96, 20)
        Me.Label4.TabIndex = 73
        Me.Label4.Text = "User"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CFG_TB_Proxy_Port
        '
        Me.CFG_TB_Proxy_Port.BackColor = System.Drawing.Color.White
        Me.CFG_TB_Proxy_Port.ForeColor = System.Drawing.Color.Black
        Me.CFG_TB_Proxy_Port.Location = New System.Drawing.Point(110, 67)
        Me.CFG_TB_Proxy_Port.MaxLength = 5
        Me.CFG_TB_Proxy_Port.Name = "CFG_TB_Proxy_Port"
        Me.CFG_TB_Proxy_Port.Size = New System.Drawing.Size(43, 20)
        Me.CFG_TB_Proxy_Port.TabIndex = 72
        Me.CFG_TB_Proxy_Port.Text = "8080"
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Gainsboro
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label5.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Image = CType(resources.GetObject("Label5.Image"), System.Drawing.Image)
        Me.Label5.Location = New System.Drawing.Point(8, 67)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 20)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "Port"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CFG_TB_Proxy
        '
        Me.CFG_TB_Proxy.BackColor = System.Drawing.Color.White
        Me.CFG_TB_Proxy.ForeColor = System.Drawing.Color.Black
        Me.CFG_TB_Proxy.Location = New System.Drawing.Point(110, 43)
        Me.CFG_TB_Proxy.MaxLength = 100
        Me.CFG_TB_Proxy.Name = "CFG_TB_Proxy"
        Me.CFG_TB_Proxy.Size = New System.Drawing.Size(224, 20)
        Me.CFG_TB_Proxy.TabIndex = 70
        Me.CFG_TB_Proxy.Text = "http://"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Gainsboro
        Me.Label13.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label13.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Image = CType(resources.GetObject("Label13.Image"), System.Drawing.Image)
        Me.Label13.Location = New System.Drawing.Point(8, 43)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(96, 20)
        Me.Label13.TabIndex = 69
        Me.Label13.Text = "Proxy address"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'CFG_CK_Proxy
        '
        Me.CFG_CK_Proxy.AutoSize = True
        Me.CFG_CK_Proxy.Location = New System.Drawing.Point(8, 18)
        Me.CFG_CK_Proxy.Name = "CFG_CK_Proxy"
        Me.CFG_CK_Proxy.Size = New System.Drawing.Size(73, 17)
        Me.CFG_CK_Proxy.TabIndex = 0
        Me.CFG_CK_Proxy.Text = "Use proxy"
        Me.CFG_CK_Proxy.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.CK_HideMsgs)
        Me.GroupBox3.Controls.Add(Me.Button_CkUpdates)
        Me.GroupBox3.Controls.Add(Me.CK_Hires)
        Me.GroupBox3.Controls.Add(Me.Button_BrowseWallpapers)
        Me.GroupBox3.Controls.Add(Me.CK_KeepCopy)
        Me.GroupBox3.Controls.Add(Me.CK_Autostart)
        Me.GroupBox3.Controls.Add(Me.CK_Update)
        Me.GroupBox3.ForeColor = System.Drawing.Color.Black
        Me.GroupBox3.Location = New System.Drawing.Point(9, 164)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(340, 104)
        Me.GroupBox3.TabIndex = 6
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Options"
        '
        'CK_HideMsgs
        '
        Me.CK_HideMsgs.AutoSize = True
        Me.CK_HideMsgs.ForeColor = System.Drawing.Color.Black
        Me.CK_HideMsgs.Location = New System.Drawing.Point(188, 16)
        Me.CK_HideMsgs.Name = "CK_HideMsgs"
        Me.CK_HideMsgs.Size = New System.Drawing.Size(133, 17)
        Me.CK_HideMsgs.TabIndex = 81
        Me.CK_HideMsgs.Text = "Hide systray messages"
        Me.CK_HideMsgs.UseVisualStyleBackColor = True
        '
        'Button_CkUpdates
        '
        Me.Button_CkUpdates.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_CkUpdates.Location = New System.Drawing.Point(230, 36)
        Me.Button_CkUpdates.Name = "Button_CkUpdates"
        Me.Button_CkUpdates.Size = New System.Drawing.Size(91, 21)
        Me.Button_CkUpdates.TabIndex = 80
        Me.Button_CkUpdates.Text = "Verify now"
        Me.Button_CkUpdates.UseVisualStyleBackColor = True
        '
        'CK_Hires
        '
        Me.CK_Hires.AutoSize = True
        Me.CK_Hires.ForeColor = System.Drawing.Color.Black
        Me.CK_Hires.Location = New System.Drawing.Point(6, 85)
        Me.CK_Hires.Name = "CK_Hires"
        Me.CK_Hires.Size = New System.Drawing.Size(303, 17)
        Me.CK_Hires.TabIndex = 79
        Me.CK_Hires.Text = "Download only hi-res wallpapers (1600x1200 / 1920x1200)"
        Me.CK_Hires.UseVisualStyleBackColor = True
        '
        'Button_BrowseWallpapers
        '
        Me.Button_BrowseWallpapers.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_BrowseWallpapers.Location = New System.Drawing.Point(230, 60)
        Me.Button_BrowseWallpapers.Name = "Button_BrowseWallpapers"
        Me.Button_BrowseWallpapers.Size = New System.Drawing.Size(91, 21)
        Me.Button_BrowseWallpapers.TabIndex = 78
        Me.Button_BrowseWallpapers.Text = "Open folder"
        Me.Button_BrowseWallpapers.UseVisualStyleBackColor = True
        '
        'CK_KeepCopy
        '
        Me.CK_KeepCopy.AutoSize = True
        Me.CK_KeepCopy.ForeColor = System.Drawing.Color.Black
        Me.CK_KeepCopy.Location = New System.Drawing.Point(6, 62)
        Me.CK_KeepCopy.Name = "CK_KeepCopy"
        Me.CK_KeepCopy.Size = New System.Drawing.Size(210, 17)
        Me.CK_KeepCopy.TabIndex = 5
        Me.CK_KeepCopy.Text = "Keep a copy of downloaded wallpaper "
        Me.CK_KeepCopy.UseVisualStyleBackColor = True
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(7, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(60, 60)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 7
        Me.PictureBox1.TabStop = False
        '
        'WebBrowser_Stats
        '
        Me.WebBrowser_Stats.Location = New System.Drawing.Point(301, 7)
        Me.WebBrowser_Stats.Margin = New System.Windows.Forms.Padding(0)
        Me.WebBrowser_Stats.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser_Stats.Name = "WebBrowser_Stats"
        Me.WebBrowser_Stats.ScrollBarsEnabled = False
        Me.WebBrowser_Stats.Size = New System.Drawing.Size(48, 21)
        Me.WebBrowser_Stats.TabIndex = 110
        Me.WebBrowser_Stats.Visible = False
        '
        'Label_Title
        '
        Me.Label_Title.AutoSize = True
        Me.Label_Title.Font = New System.Drawing.Font("Microsoft Sans Serif", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Title.ForeColor = System.Drawing.Color.Black
        Me.Label_Title.Location = New System.Drawing.Point(73, 15)
        Me.Label_Title.Name = "Label_Title"
        Me.Label_Title.Size = New System.Drawing.Size(264, 20)
        Me.Label_Title.TabIndex = 111
        Me.Label_Title.Text = "My Daily Space Wallpaper v9.99"
        '
        'Button_About
        '
        Me.Button_About.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_About.Location = New System.Drawing.Point(5, 443)
        Me.Button_About.Name = "Button_About"
        Me.Button_About.Size = New System.Drawing.Size(57, 21)
        Me.Button_About.TabIndex = 112
        Me.Button_About.Text = "About"
        Me.Button_About.UseVisualStyleBackColor = True
        '
        'Button_Donate
        '
        Me.Button_Donate.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Donate.Location = New System.Drawing.Point(75, 42)
        Me.Button_Donate.Name = "Button_Donate"
        Me.Button_Donate.Size = New System.Drawing.Size(260, 21)
        Me.Button_Donate.TabIndex = 113
        Me.Button_Donate.Text = "If you like this program, you can donate!"
        Me.Button_Donate.UseVisualStyleBackColor = True
        '
        'Label_Total_Imgs
        '
        Me.Label_Total_Imgs.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Total_Imgs.ForeColor = System.Drawing.Color.Black
        Me.Label_Total_Imgs.Location = New System.Drawing.Point(6, 418)
        Me.Label_Total_Imgs.Name = "Label_Total_Imgs"
        Me.Label_Total_Imgs.Size = New System.Drawing.Size(343, 13)
        Me.Label_Total_Imgs.TabIndex = 114
        Me.Label_Total_Imgs.Text = "Total wallpapers available: 542 ( list updated on 2012-01-23 )"
        Me.Label_Total_Imgs.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'Timer_Autoclose
        '
        Me.Timer_Autoclose.Interval = 1000
        '
        'Button_Close
        '
        Me.Button_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Close.Location = New System.Drawing.Point(296, 443)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(56, 21)
        Me.Button_Close.TabIndex = 115
        Me.Button_Close.Text = "Close"
        Me.Button_Close.UseVisualStyleBackColor = True
        '
        'TSM_Config
        '
        Me.TSM_Config.Name = "TSM_Config"
        Me.TSM_Config.Size = New System.Drawing.Size(252, 22)
        Me.TSM_Config.Text = "Open config window"
        '
        'Form_Main
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(358, 474)
        Me.Controls.Add(Me.Label_Total_Imgs)
        Me.Controls.Add(Me.Label_Title)
        Me.Controls.Add(Me.Button_Close)
        Me.Controls.Add(Me.Button_Donate)
        Me.Controls.Add(Me.Button_About)
        Me.Controls.Add(Me.WebBrowser_Stats)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.Label2)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Form_Main"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "My Daily Space Wallpaper"
        Me.GroupBox1.ResumeLayout(False)
        Me.CMS_MDSW.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CK_Autostart As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_Dwl_Wallpaper As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents NotifyIcon_MDSW As System.Windows.Forms.NotifyIcon
    Friend WithEvents CK_Update As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Button_VerifyProxy As System.Windows.Forms.Button
    Friend WithEvents CFG_TB_Proxy_Password As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CFG_TB_Proxy_User As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CFG_TB_Proxy_Port As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CFG_TB_Proxy As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents CFG_CK_Proxy As System.Windows.Forms.CheckBox
    Friend WithEvents Button_Save_Proxy As System.Windows.Forms.Button
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents CK_KeepCopy As System.Windows.Forms.CheckBox
    Friend WithEvents Button_BrowseWallpapers As System.Windows.Forms.Button
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents WebBrowser_Stats As System.Windows.Forms.WebBrowser
    Friend WithEvents CMS_MDSW As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents TSM_Autostart As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Label_Title As System.Windows.Forms.Label
    Friend WithEvents Button_About As System.Windows.Forms.Button
    Friend WithEvents Button_Donate As System.Windows.Forms.Button
    Friend WithEvents Label_Total_Imgs As System.Windows.Forms.Label
    Friend WithEvents CK_Hires As System.Windows.Forms.CheckBox
    Friend WithEvents TSM_Autoclose As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TSM_Download_Wallpaper As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer_Autoclose As System.Windows.Forms.Timer
    Friend WithEvents Button_Close As System.Windows.Forms.Button
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_CkUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TSM_Donate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Button_CkUpdates As System.Windows.Forms.Button
    Friend WithEvents CK_HideMsgs As System.Windows.Forms.CheckBox
    Friend WithEvents TSM_Config As System.Windows.Forms.ToolStripMenuItem

End Class
