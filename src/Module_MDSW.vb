Imports System.IO
Imports Microsoft.Win32

''' <summary>
''' Program data shared by the forms: names and markers, paths, options, the settings file, the
''' log, tray messages, proxy and autostart, and setting the desktop wallpaper.
''' </summary>
Module Module_MDSW

    Public Const PRG_Name As String = "My Daily Space Wallpaper"
    Public Const PRG_Version As String = "1.0"
    Public PRG_Exit As Boolean = False
    Public PRG_Donate As Boolean = False
    Public PRG_APIKEY As String = ""

    ' Data file on the site: "#MPS_DATA", then each value after its marker up to the next "#".
    Public Const PRG_KEY_DataFile As String = "mdswallpaper-prg.txt"
    Public Const PRG_KEY_Version As String = "#version:"
    Public Const PRG_KEY_ZIPURL As String = "#zipurl:"
    Public Const PRG_KEY_MD5 As String = "#md5:"

    Public DEBUG_MODE As Boolean = False
    Public DEBUG_DEV As Boolean = False

    ' Key and IV text for the proxy user and password: ASCII only, at most 32 bytes.
    Public CFG_PwdBytes() As Byte = {113, 55, 75, 109, 50, 88, 118, 57, 76, 112, 52, 82, 122, 87, 56, 99, 84, 104, 51, 70}

    Public MDSW_WallpapersUPD As String = WEB_Site_URL & "/data/mdswallpaper-upd.txt"
    Public MDSW_Wallpapers As String = WEB_Site_URL & "/data/mdswallpaper-data.txt"
    Public MDSW_WallpaperURL As String = WEB_Site_URL & "/wallpapers/"

    Public DAT_Path As String = ""
    Public DAT_Command As Boolean = False
    Public DAT_OnlyHiRes As Boolean = True
    Public DAT_HideSysTrayMsgs As Boolean = False
    Public DAT_KeepWallpaper As Boolean = True
    Public DAT_TIMER_Autoclose As Integer = 300 'seconds
    Public FILE_WallpapersList As String = ""
    Public FILE_WallpapersDir As String = ""
    Public FILE_ActiveWallpaperDir As String = ""

    ' The command line that the autostart entry runs.
    Private DAT_AutoStartup_Cmd As String = ""

    Private Const CFG_AutoStartup_Key As String = "Software\Microsoft\Windows\CurrentVersion\Run"

    Private Const SPI_SETDESKWALLPAPER As Integer = 20
    Private Const SPIF_UPDATEINIFILE As Integer = &H1
    Private Const SPIF_SENDWININICHANGE As Integer = &H2

    Private Declare Auto Function SystemParametersInfo Lib "user32.dll" (ByVal uAction As Integer, ByVal uParam As Integer, ByVal lpvParam As String, ByVal fuWinIni As Integer) As Integer

    Public Sub Init_PRG_Data(ByVal my_Command As String)
        DAT_Path = Application.StartupPath & "\"
        DAT_AutoStartup_Cmd = my_Command
    End Sub

    ''' <summary>
    ''' True when a file can be created and deleted in the program folder.
    ''' </summary>
    Public Function Admin_Rights_Check() As Boolean
        Dim FILE_Check As String = DAT_Path & "rights.chk"
        Try
            File.WriteAllText(FILE_Check, "")
            File.Delete(FILE_Check)
            Return True
        Catch ex As Exception
            MessageBox.Show("Cannot write in the program folder:" & vbNewLine & vbNewLine & DAT_Path & vbNewLine & vbNewLine & "Please run " & PRG_Name & " as administrator.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' The settings are "key=value" lines in config.txt in the program folder. The section is not
    ''' used.
    ''' </summary>
    Public Function Config_Read(ByVal my_Key As String, ByVal my_Default As String) As String
        Dim FILE_Config As String = DAT_Path & "config.txt"
        If (File.Exists(FILE_Config)) Then
            For Each Line As String In File.ReadAllLines(FILE_Config)
                If (Line.StartsWith(my_Key & "=")) Then
                    Return Line.Substring(my_Key.Length + 1)
                End If
            Next
        End If
        Return my_Default
    End Function

    Public Sub Config_Save(ByVal my_Key As String, ByVal my_Value As String, ByVal my_Section As String, ByVal my_Delete As Boolean)
        Dim FILE_Config As String = DAT_Path & "config.txt"
        Dim Lines As New List(Of String)
        If (File.Exists(FILE_Config)) Then
            For Each Line As String In File.ReadAllLines(FILE_Config)
                If (Line.StartsWith(my_Key & "=") = False) Then
                    Lines.Add(Line)
                End If
            Next
        End If
        If (my_Delete = False) Then
            Lines.Add(my_Key & "=" & my_Value)
        End If
        File.WriteAllLines(FILE_Config, Lines.ToArray())
    End Sub

    ''' <summary>
    ''' Appends the text with date and time to log.txt in the program folder.
    ''' </summary>
    Public Sub Update_LOG(ByVal my_Text As String, ByVal my_Flag As Boolean)
        Try
            File.AppendAllText(DAT_Path & "log.txt", Now.ToString("yyyy-MM-dd HH:mm:ss") & " " & my_Text & vbNewLine)
        Catch ex As Exception
        End Try
    End Sub

    Public Sub showNotifyMsg(ByVal my_NotifyIcon As NotifyIcon, ByVal my_Title As String, ByVal my_Text As String, ByVal my_Time As Integer)
        If (DAT_HideSysTrayMsgs = False) Then
            my_NotifyIcon.BalloonTipIcon = ToolTipIcon.Info
            my_NotifyIcon.BalloonTipTitle = my_Title
            my_NotifyIcon.BalloonTipText = my_Text
            my_NotifyIcon.ShowBalloonTip(my_Time)
        End If
    End Sub

    ''' <summary>
    ''' Applies the proxy settings that Button_Save_Proxy_Click saves.
    ''' </summary>
    Public Sub init_Proxy()
        If (Config_Read("proxy", "") = "Y") Then
            Call WEB_InitProxy(Config_Read("proxyAddress", "") & ":" & Config_Read("proxyPort", ""), Config_Decrypt("proxyUser"), Config_Decrypt("proxyPassword"))
        Else
            Call WEB_InitProxy("", "", "")
        End If
    End Sub

    Private Function Config_Decrypt(ByVal my_Key As String) As String
        If (Config_Read(my_Key, "") = "") Then
            Return ""
        End If
        Return decryptStringFromBytes_AES(Convert.FromBase64String(Config_Read(my_Key, "")), System.Text.Encoding.Default.GetString(CFG_PwdBytes), System.Text.Encoding.Default.GetString(CFG_PwdBytes))
    End Function

    ''' <summary>
    ''' Checked when the Run key holds the program's entry with the kept command line.
    ''' </summary>
    Public Sub AutoStartup_Verify(ByVal my_Item As ToolStripMenuItem)
        Dim REG_Key As RegistryKey = Registry.CurrentUser.OpenSubKey(CFG_AutoStartup_Key, False)
        If (REG_Key Is Nothing) Then
            my_Item.Checked = False
        Else
            my_Item.Checked = (CStr(REG_Key.GetValue(PRG_Name, "")) = DAT_AutoStartup_Cmd)
            REG_Key.Close()
        End If
    End Sub

    ''' <summary>
    ''' Adds the entry when the item is unchecked, removes it when checked.
    ''' </summary>
    Public Sub AutoStartup_AddRemove(ByVal my_Item As ToolStripMenuItem)
        Dim REG_Key As RegistryKey = Registry.CurrentUser.CreateSubKey(CFG_AutoStartup_Key)
        If (my_Item.Checked) Then
            REG_Key.DeleteValue(PRG_Name, False)
        Else
            REG_Key.SetValue(PRG_Name, DAT_AutoStartup_Cmd)
        End If
        REG_Key.Close()
        Call AutoStartup_Verify(my_Item)
    End Sub

    ''' <summary>
    ''' Draws the image at the given size into a BMP in the active-wallpaper folder and makes it
    ''' the desktop wallpaper. Any failure is logged and gives False.
    ''' </summary>
    Public Function Set_Wallpaper(ByVal my_File As String, ByVal my_Width As Integer, ByVal my_Height As Integer) As Boolean
        Try
            Dim FILE_Bmp As String = Path.GetFullPath(FILE_ActiveWallpaperDir & "wallpaper.bmp")
            Using IMG_Source As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(my_File)))
                Using IMG_Bmp As New Bitmap(my_Width, my_Height)
                    Using IMG_Graphics As Graphics = Graphics.FromImage(IMG_Bmp)
                        IMG_Graphics.DrawImage(IMG_Source, 0, 0, my_Width, my_Height)
                    End Using
                    IMG_Bmp.Save(FILE_Bmp, Imaging.ImageFormat.Bmp)
                End Using
            End Using
            If (SystemParametersInfo(SPI_SETDESKWALLPAPER, 0, FILE_Bmp, SPIF_UPDATEINIFILE Or SPIF_SENDWININICHANGE) = 0) Then
                Call Update_LOG("ERROR [Set_Wallpaper(" & FILE_Bmp & ")] [SystemParametersInfo failed]", False)
                Return False
            End If
            Return True
        Catch ex As Exception
            Call Update_LOG("ERROR [Set_Wallpaper(" & my_File & ")] [" & ex.Message & "]", False)
            Return False
        End Try
    End Function

End Module
