' Main window of a wallpaper changer. It keeps a list of wallpaper names and their available
' sizes, checked against the server at most once per calendar day, picks one at random, downloads
' the image into a local cache folder and hands it to Set_Wallpaper. Form_Main_Load loads saved
' settings into the check boxes and module-level flags, then either shows the window or, when
' started with a command-line argument, runs one unattended change and lets Timer_Autoclose close
' the form. Refresh_Wallpapers_List fills the shared hashtable and name array that
' Download_Wallpaper reads, and Download_Wallpaper leaves the chosen file and size in private
' fields for Set_Wallpaper. Most option handlers save their setting through Config_Save as Y or N
' as soon as they are clicked.
Option Strict Off
Option Explicit On

Imports System
Imports System.IO
Imports System.Net.Sockets
Imports System.Text
Imports Microsoft.Win32

Public Class Form_Main

    ''' <summary>
    ''' Maps each wallpaper name to its comma-separated list of sizes written as WxH, filled by
    ''' Refresh_Wallpapers_List.
    ''' </summary>
    Dim PRV_HT_Wallpapers As Hashtable
    ''' <summary>
    ''' Same names as the hashtable keys, in file order, so a random index can pick one; ReDim (0)
    ''' leaves one empty slot until names are read, which is why callers test the hashtable count
    ''' instead of this length.
    ''' </summary>
    Dim PRV_Wallpapers() As String
    ''' <summary>
    ''' Full path of the image chosen by the last successful Download_Wallpaper, passed to
    ''' Set_Wallpaper.
    ''' </summary>
    Dim PRV_File_Wallpaper As String = ""
    ''' <summary>
    ''' Target size for Set_Wallpaper: either the matched scaled size or, with no match, the primary
    ''' screen's working area.
    ''' </summary>
    Dim PRV_File_Wallpaper_Width As Integer
    Dim PRV_File_Wallpaper_Height As Integer
    ''' <summary>
    ''' Lets Form_Main_Load run its body only once.
    ''' </summary>
    Dim PRV_Loaded As Boolean = False

    Private Sub Form_Main_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Application.Exit below raises this again for every open form; Mono does not guard that
        ' call against re-entry, so the second pass must not call it again.
        If (e.CloseReason = CloseReason.ApplicationExitCall) Then Exit Sub
        ' The form is hidden first so it disappears while the loop below waits.
        Me.Visible = False
        ' Unless an exit was requested, closing waits for an open donate or version-download
        ' window, pumping messages every 50 ms so those windows stay responsive.
        Do While (PRG_Exit = False) And (Form_Donate_Freeware.Visible = True Or Form_VerDwl.Visible = True)
            Threading.Thread.Sleep(50)
            Application.DoEvents()
        Loop

        ' The tray icon goes first: under Mono, removing it while the forms are disposed fails.
        NotifyIcon_MDSW.Visible = False
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Startup order matters: the admin check must pass before folders are created, the list folder
    ''' paths must be set before any list or image work, and the proxy must be set before the first
    ''' web call.
    ''' </summary>
    Private Sub Form_Main_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim CMD_Params As System.Collections.ObjectModel.ReadOnlyCollection(Of String)
        Dim StopPrg As Boolean = False

        ' Mono raises Load again, inside this one, when ShowInTaskbar below recreates the window.
        If (PRV_Loaded) Then Exit Sub
        PRV_Loaded = True

        ' Passes the program's own path with the /wallpaper switch, which is the command the
        ' unattended run below accepts.
        Call Init_PRG_Data(Application.ExecutablePath & " /wallpaper")

        PRV_HT_Wallpapers = New Hashtable
        ReDim PRV_Wallpapers(0)

        Label_Title.Text = PRG_Name & " v" & PRG_Version

        ' Without admin rights the form closes and nothing else in Load runs.
        If (Admin_Rights_Check() = False) Then
            Me.Close()
            Exit Sub
        End If

        'checks or creates wallpapers repo dir
        FILE_WallpapersList = DAT_Path & "wallpaperslist.txt"
        FILE_WallpapersDir = DAT_Path & "wallpapers\"
        FILE_ActiveWallpaperDir = DAT_Path & "windowsWallpaper\"
        ' The cache folder for downloaded images and the folder for the active wallpaper are
        ' created on first run, since later steps write into them.
        If Directory.Exists(FILE_WallpapersDir) = False Then
            Call Directory.CreateDirectory(FILE_WallpapersDir)
        End If
        If Directory.Exists(FILE_ActiveWallpaperDir) = False Then
            Call Directory.CreateDirectory(FILE_ActiveWallpaperDir)
        End If

        'check Windows StartUp ons
        Call AutoStartup_Verify(TSM_Autostart)
        ' Outside developer mode autostart is switched on whenever it is off and the user has not
        ' saved N, so a missing setting counts as Y.
        If (DEBUG_DEV = False) Then
            If (TSM_Autostart.Checked = False) Then
                If (Config_Read("autostart", "") <> "N") Then
                    Call AutoStartup_AddRemove(TSM_Autostart)
                End If
            End If
        End If
        CK_Autostart.Checked = TSM_Autostart.Checked

        ' Only an explicit N turns the high-resolution filter off; any other or missing value
        ' leaves it on.
        If (Config_Read("onlyHires", "") = "N") Then
            CK_Hires.Checked = False
            DAT_OnlyHiRes = False
        Else
            CK_Hires.Checked = True
            DAT_OnlyHiRes = True
        End If

        ' Tray messages stay shown unless the setting is exactly Y.
        If (Config_Read("hideSysTrayMsgs", "") = "Y") Then
            CK_HideMsgs.Checked = True
            DAT_HideSysTrayMsgs = True
        Else
            CK_HideMsgs.Checked = False
            DAT_HideSysTrayMsgs = False
        End If

        ' Keeping downloads is the default; with N saved, every file in the cache folder is
        ' deleted at startup, each in its own Try so one locked file does not stop the rest.
        If (Config_Read("keepWallpaper", "") <> "N") Then
            DAT_KeepWallpaper = True
            CK_KeepCopy.Checked = True
        Else
            'clear wallpaper repo
            DAT_KeepWallpaper = False
            CK_KeepCopy.Checked = False
            Dim Items() As String
            Dim Item As String = ""
            Try
                Items = Directory.GetFiles(FILE_WallpapersDir)
                For Each Item In Items
                    Try
                        File.Delete(Item)
                    Catch ex As Exception
                        Call Update_LOG("ERROR [Wallpaper.Delete(" & Item & ")] [" & ex.Message & "]", False)
                    End Try
                Next
            Catch ex As Exception
                Call Update_LOG("ERROR [Wallpaper.GetFiles(" & FILE_WallpapersDir & ")] [" & ex.Message & "]", False)
            End Try
        End If


        'get command line parameters
        CMD_Params = My.Application.CommandLineArgs
        ' Any argument at all switches to unattended mode; which argument it is is only checked
        ' further down.
        If (CMD_Params.Count > 0) Then
            DAT_Command = True
        End If


        'set proxy settings
        Call init_Proxy()

        'get proxy settings
        CFG_TB_Proxy.Text = Config_Read("proxyAddress", "")
        CFG_TB_Proxy_Port.Text = Config_Read("proxyPort", "")
        If (Config_Read("proxyUser", "") <> "") Then
            ' Stored proxy credentials are Base64 text of AES output; CFG_PwdBytes, read as text,
            ' serves as both key and IV, matching Button_Save_Proxy_Click.
            CFG_TB_Proxy_User.Text = decryptStringFromBytes_AES(Convert.FromBase64String(Config_Read("proxyUser", "")), System.Text.Encoding.Default.GetString(CFG_PwdBytes), System.Text.Encoding.Default.GetString(CFG_PwdBytes))
        Else
            CFG_TB_Proxy_User.Text = ""
        End If
        If (Config_Read("proxyPassword", "") <> "") Then
            CFG_TB_Proxy_Password.Text = decryptStringFromBytes_AES(Convert.FromBase64String(Config_Read("proxyPassword", "")), System.Text.Encoding.Default.GetString(CFG_PwdBytes), System.Text.Encoding.Default.GetString(CFG_PwdBytes))
        Else
            CFG_TB_Proxy_Password.Text = ""
        End If
        If (Config_Read("proxy", "") = "Y") Then
            CFG_CK_Proxy.Checked = True
        End If


        ' In interactive mode the list is loaded and the window shown, and the autoclose menu item
        ' is hidden because the timer never starts.
        If (DAT_Command = False) Then
            Call Refresh_Wallpapers_List()

            TSM_Autoclose.Visible = False
            Me.Show()
        Else
            'hide form is waiting for command params
            ' Manual, or Mono centres the form again after Load.
            Me.StartPosition = FormStartPosition.Manual
            ' Places the window one pixel below the bottom of the primary screen so it stays off
            ' screen until the tray icon is clicked.
            Me.Location = New Point(Me.Location.X, Screen.PrimaryScreen.Bounds.Height + 1)
            Me.ShowInTaskbar = False
            ' The first argument is trimmed and compared case-insensitively, so /wallpaper and
            ' /WALLPAPER both match.
            Select Case CMD_Params(0).ToString.Trim.ToUpper
                Case "/WALLPAPER"
                    If (Download_Wallpaper()) Then
                        Dim MDSW_Retries As Integer = 0
                        ' Set_Wallpaper is tried at most three times: after each failure a new
                        ' random wallpaper is downloaded, and the third failure sets StopPrg. If a
                        ' retry download fails, the next attempt reuses the previous file.
                        Do While Set_Wallpaper(PRV_File_Wallpaper, PRV_File_Wallpaper_Width, PRV_File_Wallpaper_Height) = False
                            MDSW_Retries += 1
                            If (MDSW_Retries > 2) Then
                                StopPrg = True
                                MessageBox.Show("Cannot change Windows wallpaper, verify the log", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Do
                            End If
                            Call Download_Wallpaper()
                        Loop
                    Else
                        StopPrg = True
                        MessageBox.Show("Cannot download wallpaper, verify the log", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                ' An unknown option only shows a warning; StopPrg stays False, so startup
                ' continues and the autoclose timer still closes the form.
                Case Else
                    MessageBox.Show("Invalid command line option. Use /wallpaper to automatically change the wallpaper", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End Select
        End If

        ' After a failed unattended change the form closes before the stats page, update check and
        ' timer are started.
        If (StopPrg) Then
            'if cmd, verify parameters to exit or not
            Me.Close()
            Exit Sub
        End If


        'navigate to stats URL
        Try
            ' Failure to load the stats page is ignored so it cannot stop startup.
            Me.WebBrowser_Stats.Navigate(WEB_Generate_StatsURL())
        Catch ex As Exception
        End Try

        'check new program version
        If (Config_Read("checkUpdate", "") <> "N") Then
            Me.CK_Update.Checked = True
            ' Update checks are on unless N is saved.
            Call WEB_CheckUpdate(True, Nothing)
        Else
            Me.CK_Update.Checked = False
        End If

        'verify EXE md5
        Call WEB_Verify_MD5_EXE()

        ' Only unattended runs close themselves; the timer counts DAT_TIMER_Autoclose down.
        If (DAT_Command = True) Then
            'if cmd, enable close timer
            Timer_Autoclose.Enabled = True
        End If

    End Sub

    Public Sub Donate_Set()


    End Sub

    ''' <summary>
    ''' The button is disabled for the whole synchronous download so repeat clicks cannot start a
    ''' second run.
    ''' </summary>
    Private Sub Button_Dwl_Wallpaper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dwl_Wallpaper.Click

        ' Also reached from the tray menu through TSM_Download_Wallpaper_Click with Nothing
        ' arguments.
        Button_Dwl_Wallpaper.Enabled = False

        'set Autoclose timer
        DAT_TIMER_Autoclose = 300

        'set proxy settings
        Call init_Proxy()

        'download wallpaper
        If (Download_Wallpaper()) Then
            'change wallpaper
            Call Set_Wallpaper(PRV_File_Wallpaper, PRV_File_Wallpaper_Width, PRV_File_Wallpaper_Height)
        End If

        Button_Dwl_Wallpaper.Enabled = True
    End Sub

    ''' <summary>
    ''' Picks a random name, chooses the size whose scaled height fits the screen, and ensures that
    ''' image is in the cache. It returns True only when PRV_File_Wallpaper points at a usable file;
    ''' the early exit for an empty list returns the default False.
    ''' </summary>
    Private Function Download_Wallpaper() As Boolean
        Dim RES_Bytes As Byte()
        Dim img_File As String
        Dim img_Size As String
        Dim img_Res As String = ""
        Dim O_Rand As Random
        Dim MDSW_Wallpaper As Integer
        Dim MDSW_Wallpaper_Height As Integer
        Dim Img_Splitted() As String
        Dim wkArea_Width As Integer
        Dim img_Width As Integer
        Dim NewImg_Height As Integer
        Dim Res_Splitted() As String
        Dim img_Height As Integer


        ' Reloads the list from disk or the server if it is stale or not loaded yet.
        Call Refresh_Wallpapers_List()

        'no wallpapers in the list ### ERROR ###
        If (PRV_HT_Wallpapers.Count <= 0) Then
            Call showNotifyMsg(NotifyIcon_MDSW, PRG_Name, "Error reading wallpapers list, verify the log", 2000)
            Exit Function
        End If

        'generate random int number
        O_Rand = New Random()
        ' Next(Length) returns an index from 0 to Length - 1, so every name can be picked.
        MDSW_Wallpaper = O_Rand.Next(PRV_Wallpapers.Length)

        'get wallpaper data
        RES_Bytes = Nothing
        ' For example an entry sky|1920x1080,2560x1600 gives two size strings.
        Img_Splitted = Split(PRV_HT_Wallpapers.Item(PRV_Wallpapers(MDSW_Wallpaper)), ",")

        img_Res = ""

        'get screen resolution
        MDSW_Wallpaper_Height = Screen.PrimaryScreen.Bounds.Height

        PRV_File_Wallpaper_Width = 0
        PRV_File_Wallpaper_Height = 0

        Try
            'get wallpaper from resolution
            For Each img_Size In Img_Splitted
                ' Each size must read WxH; a missing part or text that does not fit Int16 throws
                ' and falls to the Catch below.
                Res_Splitted = img_Size.Split("x"c)
                img_Width = Convert.ToInt16(Res_Splitted(0))
                img_Height = Convert.ToInt16(Res_Splitted(1))

                ' With DAT_OnlyHiRes set, entries narrower than 1600 are skipped.
                If (((DAT_OnlyHiRes = True) And _
                    (img_Width >= 1600)) Or _
                    (DAT_OnlyHiRes = False)) Then

                    wkArea_Width = Screen.PrimaryScreen.WorkingArea.Width
                    ' Scales the image to the working-area width and keeps it if the height then
                    ' equals the full screen height. Example: working width 1920 and screen height
                    ' 1200 with 2560x1600 gives Floor(1920 * 1600 / 2560) = 1200, a match.
                    NewImg_Height = CInt(Math.Floor(wkArea_Width * img_Height / img_Width))
                    If (NewImg_Height = MDSW_Wallpaper_Height) Then
                        PRV_File_Wallpaper_Width = wkArea_Width
                        PRV_File_Wallpaper_Height = NewImg_Height
                        img_Res = img_Size
                        Exit For
                    End If
                End If

            Next

            'no straight wallpaper resolution
            If (img_Res = "") Then
                ' With no match the second listed size is used; with only one size the index fails
                ' and the Catch takes the first.
                img_Res = Img_Splitted(1)
            End If
        Catch ex As Exception
            ' resolution doesn't exists in the list, get the first one.
            img_Res = Img_Splitted(0)
        End Try

        'resolution doesn't available, get screen resolution
        If (PRV_File_Wallpaper_Width = 0) Then
            ' With no matching size the wallpaper is sized to the working area instead.
            PRV_File_Wallpaper_Width = Screen.PrimaryScreen.WorkingArea.Width
            PRV_File_Wallpaper_Height = Screen.PrimaryScreen.WorkingArea.Height
        End If

        'generate img name
        img_File = PRV_Wallpapers(MDSW_Wallpaper) & "-" & img_Res & ".jpg"

        ' The name comes from the downloaded list, so it is checked to stay inside the cache
        ' folder before it is used as a path.
        If (Is_File_In_Dir(FILE_WallpapersDir, img_File) = False) Then
            Call Update_LOG("ERROR [Wallpaper.Name(" & img_File & ")] [invalid file name]", False)
            Call showNotifyMsg(NotifyIcon_MDSW, PRG_Name, "Cannot download wallpaper, verify the log", 2000)
            Return False
        End If

        ' An image already in the cache is reused without downloading.
        If (File.Exists(FILE_WallpapersDir & img_File) = False) Then
            Call showNotifyMsg(NotifyIcon_MDSW, PRG_Name, "Downloading wallpaper " & PRV_Wallpapers(MDSW_Wallpaper) & " (" & img_Res & ")", 2000)

            'download img
            RES_Bytes = WEB_Download(MDSW_WallpaperURL & _
                                     img_File, _
                                     FILE_WallpapersDir & _
                                     img_File, False, Nothing, False, True)

            If (RES_Bytes Is Nothing) Then
                'program cannot continue
                Call showNotifyMsg(NotifyIcon_MDSW, PRG_Name, "Cannot download wallpaper, verify the log", 2000)
                Return False
            End If
        End If


        'set wallpaper
        PRV_File_Wallpaper = FILE_WallpapersDir & img_File

        Return True
    End Function

    ''' <summary>
    ''' Returns True only when baseDir plus fileName resolves to a path strictly inside baseDir.
    ''' Both are made full paths, and the base gets a trailing separator so a sibling folder whose
    ''' name merely starts the same does not match. A name such as ..\x.jpg resolves outside and
    ''' fails, and an empty name resolves to the folder itself and fails on length. Any path
    ''' exception also gives False.
    ''' </summary>
    Private Function Is_File_In_Dir(ByVal baseDir As String, ByVal fileName As String) As Boolean
        Try
            Dim baseFull As String = Path.GetFullPath(baseDir)
            If (baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) = False) Then
                baseFull &= Path.DirectorySeparatorChar
            End If
            Dim fileFull As String = Path.GetFullPath(baseDir & fileName)
            Return fileFull.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) And _
                   (fileFull.Length > baseFull.Length)
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True when the in-memory list is usable. The server is contacted only when the list
    ''' was not downloaded today or the local file is missing.
    ''' </summary>
    Private Function Refresh_Wallpapers_List() As Boolean
        Dim RES_Bytes As Byte()
        Dim DAT_LastUpdate As String = ""
        Dim AUX_StreamReader As StreamReader
        Dim Data() As String
        Dim i As Integer
        Dim Data_Line As String
        Dim MDSW_Parse_Data_File As Boolean

        ' Today's date as year-month-day, with month and day zero-padded to two digits, compared
        ' against the saved last-download day.
        Dim DAT_CompareDownload As String = Now.Year & "-" & Strings.Right("0" & Now.Month, 2) & "-" & Strings.Right("0" & Now.Day, 2)

        RES_Bytes = Nothing

        If ((Config_Read("wallpaperslistLastDownload", "") <> DAT_CompareDownload) Or _
            (File.Exists(FILE_WallpapersList) = False)) Then
            'update wallpapers list
            Label_Total_Imgs.Text = "Total wallpapers available: --- ( update in progress )"

            Call showNotifyMsg(NotifyIcon_MDSW, PRG_Name, "Checking wallpapers list", 2000)

            'download wallpapers-upd file
            If (DEBUG_MODE) Then
                'download from local server
                DAT_LastUpdate = WEB_Get("http://localhost:1958/data/mdswallpaper-upd.txt", False)
            Else
                'download from remote server
                DAT_LastUpdate = WEB_Get(MDSW_WallpapersUPD, False)
            End If

            If (DAT_LastUpdate IsNot Nothing) Then
                ' Takes the text between #last-upd: and the next #; the +10 skips the ten
                ' characters of the marker.
                If (InStr(DAT_LastUpdate, "#last-upd:") > 0) Then
                    DAT_LastUpdate = Mid(DAT_LastUpdate, InStr(DAT_LastUpdate, "#last-upd:") + 10)
                    DAT_LastUpdate = Strings.Left(DAT_LastUpdate, InStr(DAT_LastUpdate, "#") - 1)

                    'verify data is changed or no local list
                    If ((Config_Read("wallpaperslistLastUpdate", "") <> DAT_LastUpdate) Or _
                        (File.Exists(FILE_WallpapersList) = False)) Then
                        'data is changed, update local list
                        Call showNotifyMsg(NotifyIcon_MDSW, PRG_Name, "Downloading wallpapers list", 2000)

                        'download wallpapers file
                        If (DEBUG_MODE) Then
                            'download from local server
                            RES_Bytes = WEB_Download("http://localhost:1958/data/mdswallpaper-data.txt", _
                                                     FILE_WallpapersList, False, Nothing, False, True)
                        Else
                            'download from remote server
                            RES_Bytes = WEB_Download(MDSW_Wallpapers, _
                                                     FILE_WallpapersList, False, Nothing, False, True)
                        End If

                        ' Both stamps are saved only after a successful download, so a failed one
                        ' is retried on the next call.
                        If (RES_Bytes IsNot Nothing) Then
                            'set last update date on config file
                            Call Config_Save("wallpaperslistLastUpdate", DAT_LastUpdate, "", False)
                            Call Config_Save("wallpaperslistLastDownload", DAT_CompareDownload, "", False)
                        End If
                    End If
                End If
            End If
        ElseIf (PRV_HT_Wallpapers.Count > 0) Then
            'wallpapers loaded, no need to refresh
            Return True
        End If

        'wallpapers list cleaning
        PRV_HT_Wallpapers = New Hashtable
        ' The list is rebuilt from scratch on every path that reaches here, including a failed
        ' download, and then read from whatever local file exists.
        ReDim PRV_Wallpapers(0)

        'check local wallpapers list file
        If (File.Exists(FILE_WallpapersList) = False) Then
            'error wallpapers file
            Label_Total_Imgs.Text = "Total wallpapers available: --- ( cannot download list )"
            Call showNotifyMsg(NotifyIcon_MDSW, PRG_Name, "Cannot download wallpapers list, verify the log", 2000)
            Return False
        End If

        'read wallpapers data list file
        Try
            Data_Line = ""
            MDSW_Parse_Data_File = False
            'open file
            AUX_StreamReader = New StreamReader(FILE_WallpapersList)


            'EOF
            Do While (AUX_StreamReader.EndOfStream = False)

                'read line
                Data_Line = Trim(AUX_StreamReader.ReadLine)

                'comprueba si una falsa cabecera comentada a cambiado - Si cambiado -> no tratado
                If (Data_Line = "#mdswallpapers.list#") Then
                    ' Lines are only accepted after this header line; everything before it is
                    ' ignored.
                    MDSW_Parse_Data_File = True

                ElseIf (Data_Line <> "") And _
                       (Strings.Left(Data_Line, 1) <> "#") Then

                    If (MDSW_Parse_Data_File = True) Then
                        Data = Data_Line.Split("|"c)
                        ' A data line must have exactly one |, name on the left and sizes on the
                        ' right; other lines are dropped.
                        If (Data.Length = 2) Then

                            'add to list
                            If (PRV_HT_Wallpapers.ContainsKey(Data(0)) = False) Then
                                ReDim Preserve PRV_Wallpapers(i)
                                PRV_Wallpapers(i) = Data(0)
                                i += 1

                                PRV_HT_Wallpapers.Add(Data(0), Data(1))
                            End If

                        End If
                    End If
                End If
            Loop
            AUX_StreamReader.Close()

            ' DAT_LastUpdate holds a stamp only when the remote update file was read during this call.
            If (DAT_LastUpdate <> "") Then
                DAT_LastUpdate = " ( list updated on " & DAT_LastUpdate & " )"
            End If

            ' i equals the number of distinct names read.
            Label_Total_Imgs.Text = "Total wallpapers available: " & i & DAT_LastUpdate
            Call showNotifyMsg(NotifyIcon_MDSW, PRG_Name, "Wallpapers list loaded", 500)

            Return True
        Catch ex As Exception
            Label_Total_Imgs.Text = "Total wallpapers available: --- ( cannot read list )"
            Call showNotifyMsg(NotifyIcon_MDSW, PRG_Name, "Cannot read wallpapers list, verify the log", 2000)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Saves every proxy field and then reapplies the proxy; credentials are stored encrypted like
    ''' they are read in Form_Main_Load, and an empty field is saved through the other Config_Save
    ''' form, with True as its last argument.
    ''' </summary>
    Private Sub Button_Save_Proxy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Save_Proxy.Click
        If (CFG_CK_Proxy.Checked) Then
            Call Config_Save("proxy", "Y", "", False)
        Else
            Call Config_Save("proxy", "N", "", False)
        End If

        If (CFG_TB_Proxy_User.Text <> "") Then
            Call Config_Save("proxyUser", Convert.ToBase64String(encryptStringToBytes_AES(CFG_TB_Proxy_User.Text, System.Text.Encoding.Default.GetString(CFG_PwdBytes), System.Text.Encoding.Default.GetString(CFG_PwdBytes))), "", False)
        Else
            Call Config_Save("proxyUser", "", "", True)
        End If

        If (CFG_TB_Proxy_Password.Text <> "") Then
            Call Config_Save("proxyPassword", Convert.ToBase64String(encryptStringToBytes_AES(CFG_TB_Proxy_Password.Text, System.Text.Encoding.Default.GetString(CFG_PwdBytes), System.Text.Encoding.Default.GetString(CFG_PwdBytes))), "", False)
        Else
            Call Config_Save("proxyPassword", "", "", True)
        End If

        If (CFG_TB_Proxy.Text <> "") Then
            Call Config_Save("proxyAddress", CFG_TB_Proxy.Text, "", False)
        Else
            Call Config_Save("proxyAddress", "", "", True)
        End If

        If (CFG_TB_Proxy_Port.Text <> "") Then
            Call Config_Save("proxyPort", CFG_TB_Proxy_Port.Text, "", False)
        Else
            Call Config_Save("proxyPort", "", "", True)
        End If

        Call init_Proxy()
    End Sub

    Private Sub Button_VerifyProxy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_VerifyProxy.Click
        Button_VerifyProxy.Text = "Testing proxy..."
        Button_VerifyProxy.Enabled = False
        ' Pumps messages so the new button text shows before the blocking request.
        Application.DoEvents()

        ' A Nothing result from WEB_Get counts as a failed test.
        If (WEB_Get("http://www.google.com", True) Is Nothing) Then
            MessageBox.Show("Proxy test failed!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
        Else
            MessageBox.Show("Proxy test successful!", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

        Button_VerifyProxy.Text = "Verify proxy settings"
        Button_VerifyProxy.Enabled = True
    End Sub

    ''' <summary>
    ''' The checkbox and the menu item share this handler; the menu item's checked state is the one
    ''' that counts, and the checkbox is copied from it.
    ''' </summary>
    Private Sub TSM_Autostart_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles CK_Autostart.Click, _
            TSM_Autostart.Click
        'switch autostart menu and check items
        Call AutoStartup_AddRemove(TSM_Autostart)


        'save autostart option
        If (TSM_Autostart.Checked) Then
            Call Config_Save("autostart", "Y", "", False)
        Else
            Call Config_Save("autostart", "N", "", False)
        End If

        CK_Autostart.Checked = TSM_Autostart.Checked
    End Sub

    Private Sub Button_Donate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Donate.Click, TSM_Donate.Click
        Call Form_Donate_Freeware.Show()
    End Sub

    Private Sub CK_KeepCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CK_KeepCopy.Click
        ' The flag changes at once, but the cache is only cleared at the next startup.
        DAT_KeepWallpaper = CK_KeepCopy.Checked

        If (CK_KeepCopy.Checked) Then
            Call Config_Save("keepWallpaper", "Y", "", False)
        Else
            Call Config_Save("keepWallpaper", "N", "", False)
        End If
    End Sub

    Private Sub Button_BrowseWallpapers_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_BrowseWallpapers.Click
        Process.Start(FILE_WallpapersDir)
    End Sub

    ''' <summary>
    ''' The new filter applies from the next Download_Wallpaper call.
    ''' </summary>
    Private Sub CK_Hires_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CK_Hires.Click
        If (CK_Hires.Checked) Then
            Call Config_Save("onlyHires", "Y", "", False)
            DAT_OnlyHiRes = True
        Else
            Call Config_Save("onlyHires", "N", "", False)
            DAT_OnlyHiRes = False
        End If
    End Sub

    Private Sub Timer_Autoclose_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_Autoclose.Tick
        ' One unit per tick; a manual download resets it to 300.
        DAT_TIMER_Autoclose -= 1

        TSM_Autoclose.Text = "Autoclose in " & DAT_TIMER_Autoclose & " seconds"

        ' Also closes once an exit was requested, even with time left.
        If (DAT_TIMER_Autoclose < 1) Or (PRG_Exit = True) Then
            ' Mono leaves the hidden form without a window once ShowInTaskbar recreated it during
            ' Load, and closes such a form with no FormClosing: the window is made again first.
            If (Not Me.IsHandleCreated) Then Call Me.CreateHandle()
            Me.Close()
        End If
    End Sub

    Private Sub TSM_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Exit.Click, Button_Close.Click
        ' Set before closing so FormClosing skips waiting for the other windows.
        PRG_Exit = True

        Me.Close()
    End Sub

    Private Sub TSM_Download_Wallpaper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Download_Wallpaper.Click
        Call Button_Dwl_Wallpaper_Click(Nothing, Nothing)
    End Sub

    Private Sub Button_About_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_About.Click
        Call Form_About.Show()
    End Sub

    ''' <summary>
    ''' A left click brings the window into view centred on the working area; in unattended mode it
    ''' also stops the autoclose countdown so the window stays open.
    ''' </summary>
    Private Sub NotifyIcon_MDSW_Click(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles NotifyIcon_MDSW.MouseClick
        If (e.Button = Windows.Forms.MouseButtons.Left) Then
            If (DAT_Command) Then
                Timer_Autoclose.Enabled = False
                TSM_Autoclose.Visible = False
            End If

            ' Under Option Strict Off the halves, which / makes Double, convert implicitly to
            ' Integer.
            Me.Location = New Point(((Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2), ((Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2))
        End If
    End Sub

    Private Sub CK_Update_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CK_Update.Click
        If (CK_Update.Checked) Then
            Call Config_Save("checkUpdate", "Y", "", False)
        Else
            Call Config_Save("checkUpdate", "N", "", False)
        End If
    End Sub

    Private Sub TSM_CkUpdates_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles TSM_CkUpdates.Click, _
            Button_CkUpdates.Click
        'set proxy settings
        Call init_Proxy()

        ' A manual check passes False and the tray icon, unlike the automatic check in
        ' Form_Main_Load.
        Call WEB_CheckUpdate(False, NotifyIcon_MDSW)
    End Sub

    ''' <summary>
    ''' Unlike the other options this handles CheckedChanged, so Form_Main_Load setting Checked to a
    ''' new value also runs it and saves the same setting again.
    ''' </summary>
    Private Sub CK_HideMsgs_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CK_HideMsgs.CheckedChanged
        If (CK_HideMsgs.Checked) Then
            Call Config_Save("hideSysTrayMsgs", "Y", "", False)
            DAT_HideSysTrayMsgs = True
        Else
            Call Config_Save("hideSysTrayMsgs", "N", "", False)
            DAT_HideSysTrayMsgs = False
        End If
    End Sub

    Private Sub CFG_CK_Proxy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CFG_CK_Proxy.Click
        If (CFG_CK_Proxy.Checked) Then
            Call Config_Save("proxy", "Y", "", False)
        Else
            Call Config_Save("proxy", "N", "", False)
        End If
    End Sub

    Private Sub TSM_Config_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TSM_Config.Click
        Try
            ' Fakes a left click on the tray icon so the menu item opens the window the same way;
            ' any exception is ignored.
            Call NotifyIcon_MDSW_Click(Nothing, New Windows.Forms.MouseEventArgs(Windows.Forms.MouseButtons.Left, 1, 0, 0, 0))
        Catch ex As Exception

        End Try
    End Sub
End Class
