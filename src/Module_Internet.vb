Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Text
Imports System.Security
Imports System.Math

Module Module_Internet

    ''' <summary>
    ''' Proxy settings shared by every download path in this module. WEB_InitProxy fills them, and
    ''' each request applies a proxy only when ProxyAddress is non-empty.
    ''' </summary>
    Public WEB_Proxy_Config As STR_Proxy

    ''' <summary>
    ''' Rebuilt by WEB_SetProxy for every request from the current WEB_Proxy_Config, so a later
    ''' WEB_InitProxy call takes effect on the next download.
    ''' </summary>
    Private WEB_Proxy As WebProxy

    ''' <summary>
    ''' Expressed in seconds; WEB_Download multiplies it by 1000 because WebRequest.Timeout takes
    ''' milliseconds.
    ''' </summary>
    Public WEB_Timeout As Integer = 10 '10 seconds
    ''' <summary>
    ''' Reset at the start of WEB_Download and WEB_Get and set in their error handlers, so a caller
    ''' must read it right after the call it cares about.
    ''' </summary>
    Public WEB_Error_404 As Boolean = False
    Public WEB_Site_URL As String = "http://www.samplemaker.example"
    Public WEB_Facebook_URL As String = "https://www.facebook.com/pages/Sample-Maker/100000000000000?sk=wall"
    Public WEB_Twitter_URL As String = "http://www.twitter.com/samplemaker"
    ''' <summary>
    ''' Filled by WEB_CheckUpdate from the site data; it stays empty until that data holds the ZIP
    ''' key.
    ''' </summary>
    Public WEB_ZIP_URL As String = ""
    ''' <summary>
    ''' Cached text of the site data file, written only by WEB_InitDATA after the "#MPS_DATA" marker
    ''' check. WEB_CheckUpdate and WEB_Verify_MD5_EXE both parse key values out of it.
    ''' </summary>
    Public WEB_Site_DATA As String = ""
    ''' <summary>
    ''' Module-level initializers run in declaration order, so this concatenation relies on
    ''' WEB_Site_URL being set above it. Moving that field below this one would leave the URL
    ''' without its site prefix.
    ''' </summary>
    Public WEB_Site_Updates As String = WEB_Site_URL & "/data/" & PRG_KEY_DataFile
    Public WEB_Site_Stats As String = WEB_Site_URL & "/googlestats.aspx"
    Public WEB_MD5_URL As String = WEB_Site_Updates

    ''' <summary>
    ''' Builds the stats query value from the program name with spaces removed, "CL" in command-line
    ''' mode, "_" plus the version, and ".D" when PRG_Donate is set. For example, name "My App",
    ''' version "2.0", command mode and donate give "?source=MyAppCL_2.0.D".
    ''' </summary>
    Public Function WEB_Generate_StatsURL() As String

        Dim my_Mode As String = ""

        If DAT_Command Then my_Mode = "CL"

        Dim my_Source As String = PRG_Name.Replace(" ", "") & my_Mode & "_" & PRG_Version

        If PRG_Donate Then my_Source &= ".D"

        Return WEB_Site_Stats & "?source=" & my_Source

    End Function

    Public Structure STR_Proxy

        Dim ProxyAddress As String
        Dim ProxyUser As String
        Dim ProxyPassword As String

    End Structure

    Public Function WEB_InitProxy(ByVal my_ProxyURL As String, ByVal my_ProxyUser As String, ByVal my_ProxyPassword As String) As Boolean

        If my_ProxyURL <> "" AndAlso Left(my_ProxyURL, 7).ToUpper <> "HTTP://" Then
            my_ProxyURL = "http://" & my_ProxyURL
        End If

        WEB_Proxy_Config.ProxyAddress = my_ProxyURL
        WEB_Proxy_Config.ProxyUser = my_ProxyUser
        WEB_Proxy_Config.ProxyPassword = my_ProxyPassword

        Application.DoEvents()

    End Function

    ''' <summary>
    ''' Applies the stored proxy and credentials to a WebClient. The inner Try isolates the Uri
    ''' parse so a malformed address gets the hint about the options window. Any other failure is
    ''' logged and shown, and in both cases False tells the caller to abandon the download.
    ''' </summary>
    Private Function WEB_SetProxy(ByRef my_WebClient As System.Net.WebClient) As Boolean
        Try
            Try
                WEB_Proxy = New WebProxy
                WEB_Proxy.Address = New Uri(WEB_Proxy_Config.ProxyAddress)
            Catch Ex As Exception
                MessageBox.Show("Error connecting to proxy [" & WEB_Proxy_Config.ProxyAddress & "]: " & Ex.Message & vbNewLine & vbNewLine & "Check your firewall / proxy. If you are behind a proxy, configure it in the options window.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            WEB_Proxy.Credentials = New NetworkCredential(WEB_Proxy_Config.ProxyUser, WEB_Proxy_Config.ProxyPassword)
            my_WebClient.Proxy = WEB_Proxy
            Application.DoEvents()
            Return True
        Catch Ex As Exception
            Update_LOG("ERROR [WEB_SetProxy.WebClient] [" & Ex.Message & "]", False)
            MessageBox.Show("Error connecting to proxy [" & WEB_Proxy_Config.ProxyAddress & "]: " & Ex.Message, PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Same steps as the WebClient overload, but for a WebRequest, which WEB_Download's file-saving
    ''' path uses.
    ''' </summary>
    Private Function WEB_SetProxy(ByRef my_WebRequest As System.Net.WebRequest) As Boolean
        Try
            Try
                WEB_Proxy = New WebProxy
                WEB_Proxy.Address = New Uri(WEB_Proxy_Config.ProxyAddress)
            Catch Ex As Exception
                MessageBox.Show("Error connecting to proxy [" & WEB_Proxy_Config.ProxyAddress & "]: " & Ex.Message & vbNewLine & vbNewLine & "Check your firewall / proxy. If you are behind a proxy, configure it in the options window.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            End Try
            WEB_Proxy.Credentials = New NetworkCredential(WEB_Proxy_Config.ProxyUser, WEB_Proxy_Config.ProxyPassword)
            my_WebRequest.Proxy = WEB_Proxy
            Application.DoEvents()
            Return True
        Catch Ex As Exception
            Update_LOG("ERROR [WEB_SetProxy.WebRequest] [" & Ex.Message & "]", False)
            MessageBox.Show("Error connecting to proxy [" & WEB_Proxy_Config.ProxyAddress & "]: " & Ex.Message, PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Has two modes. With a save path it streams the response to disk in 5000-byte chunks, drives
    ''' an optional progress bar, and returns the one-byte array {0} only as a success marker.
    ''' Without a save path it returns the downloaded bytes. Every failure returns Nothing, so
    ''' callers test for Nothing rather than for the content.
    ''' </summary>
    Public Function WEB_Download(ByVal my_URL As String, Optional ByVal my_SavePATH As String = "", Optional ByVal my_UseFilenameUrl As Boolean = False, Optional ByRef my_ProgressBar As ProgressBar = Nothing, Optional my_ShowError As Boolean = True, Optional my_StandardTimeout As Boolean = False) As Byte()

        Dim MY_FILE() As Byte = Nothing
        ' A non-empty sentinel. It lets the read loop below start, and it doubles as the success
        ' return of the file mode.
        Dim MY_FILE_EMPTY() As Byte = {0}
        Dim my_Reader As BinaryReader = Nothing
        Dim MY_Writer As BinaryWriter = Nothing
        Dim MY_Bytes As Long = 0
        Dim MY_Percent As Double = 0
        Dim MY_Counter As Integer = 0
        Try
            Application.DoEvents()
            WEB_Error_404 = False
            If my_SavePATH <> "" Then 'scarica file
                ' When my_UseFilenameUrl is set, the save path is treated as a folder and the
                ' URL's last segment is appended. For example, "C:\dl" with ".../files/a.zip"
                ' becomes "C:\dl\a.zip".
                If my_UseFilenameUrl Then
                    If Not my_SavePATH.EndsWith("\") Then my_SavePATH &= "\"
                    my_SavePATH &= my_URL.Substring(my_URL.LastIndexOf("/") + 1)
                End If
                If my_ProgressBar IsNot Nothing Then
                    my_ProgressBar.Value = 0
                    my_ProgressBar.Visible = True
                    my_ProgressBar.BringToFront()
                End If
                Dim my_Stream As Stream
                Dim my_Response As WebResponse = Nothing
                Dim my_Request As WebRequest = Nothing
                Dim my_Length As Long
                MY_Counter = 0
                ' Makes at most two attempts. The first failure is retried unless
                ' my_StandardTimeout is set; the second is rethrown so the outer handler reports
                ' it.
                While True
                    Try
                        MY_Counter += 1
                        my_Response = Nothing
                        my_Request = Nothing
                        my_Request = System.Net.WebRequest.Create(my_URL)
                        If my_StandardTimeout Then
                            my_Request.Timeout = 5000 '5 seconds
                        Else
                            my_Request.Timeout = WEB_Timeout * 1000
                        End If
                        If WEB_Proxy_Config.ProxyAddress <> "" Then If Not WEB_SetProxy(my_Request) Then Return Nothing
                        my_Response = my_Request.GetResponse()
                        Exit While
                    Catch Ex As Exception
                        Application.DoEvents()
                        ' Only the message is carried into the new exception. That is enough,
                        ' because the outer handler detects 404 by searching the message text.
                        If MY_Counter > 1 Or my_StandardTimeout Then Throw New Exception(Ex.Message)
                    End Try
                End While
                ' Can be -1 when the server sends no length; the progress code below then falls
                ' back to 100.
                my_Length = my_Response.ContentLength
                MY_Bytes = 0
                MY_Percent = 0
                Application.DoEvents()
                my_Stream = my_Response.GetResponseStream()
                my_Reader = New BinaryReader(my_Stream)
                Application.DoEvents()
                ' File.Create overwrites any existing file at the target path.
                MY_Writer = New BinaryWriter(File.Create(my_SavePATH))
                MY_FILE = MY_FILE_EMPTY
                While MY_FILE.Length <> 0
                    ' ReadBytes returns fewer than 5000 bytes near the end and an empty array at
                    ' end of stream, which ends the loop.
                    MY_FILE = my_Reader.ReadBytes(5000)
                    If MY_FILE.Length = 0 Then Exit While
                    If my_ProgressBar IsNot Nothing Then
                        Try
                            MY_Bytes += MY_FILE.Length
                            ' Percent of the expected length, rounded down. With 12000 expected
                            ' bytes, the first chunk gives 5000*100/12000 = 41.67, shown as 41. A
                            ' zero length yields Infinity, which the next line clamps to 100. A
                            ' negative length yields a value below the bar's minimum, which throws
                            ' and is caught as 100.
                            MY_Percent = Floor(MY_Bytes * 100 / my_Length)
                            If MY_Percent > 100 Then MY_Percent = 100
                            my_ProgressBar.Value = CInt(MY_Percent)
                        Catch Ex As Exception
                            my_ProgressBar.Value = 100
                        End Try
                    End If
                    ' Each chunk is written after the progress update, so the bar can show 100
                    ' just before the last write.
                    MY_Writer.Write(MY_FILE)
                    Application.DoEvents()
                End While
                If my_ProgressBar IsNot Nothing Then
                    my_ProgressBar.Value = 100
                    Application.DoEvents()
                End If
                my_Stream.Close()
                MY_Writer.Close()
                If my_ProgressBar IsNot Nothing Then my_ProgressBar.Visible = False
                Return MY_FILE_EMPTY
            Else
                Dim my_WebClient As New WebClient
                If WEB_Proxy_Config.ProxyAddress <> "" Then If Not WEB_SetProxy(my_WebClient) Then Return Nothing
                ' DownloadData returns the whole body in memory. Use this mode only where the
                ' response size is modest.
                MY_FILE = my_WebClient.DownloadData(my_URL)
                Return MY_FILE
            End If
        Catch Ex As Exception
            ' The API key is masked in both the message and the URL before they are logged or
            ' shown, so it never appears in the log or in dialogs.
            Dim my_Error As String = Replace(Ex.Message, PRG_APIKEY, "<APIKEY>")
            my_URL = Replace(my_URL, PRG_APIKEY, "<APIKEY>")
            Update_LOG("ERROR [WEB_Download] [" & my_Error & "]", False)
            ' A read that fails partway leaves the response stream and the file open; both are
            ' closed here so the file is not kept locked.
            If my_Reader IsNot Nothing Then my_Reader.Close()
            If MY_Writer IsNot Nothing Then MY_Writer.Close()
            ' A 404 is recognized only by "404" appearing in the exception message. It sets
            ' WEB_Error_404 even when my_ShowError suppresses the dialog.
            If InStr(Ex.Message, "404") > 0 Then
                WEB_Error_404 = True
                If my_ShowError Then MessageBox.Show("Error [" & my_URL & "] not found (404)", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If my_ShowError Then MessageBox.Show("Error connecting to [" & my_URL & "] - error details:" & vbNewLine & vbNewLine & my_Error & vbNewLine & vbNewLine & "Check your firewall / proxy.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            If my_ProgressBar IsNot Nothing Then my_ProgressBar.Visible = False
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Downloads a URL and decodes the body as UTF-8 text. It returns Nothing on failure or when
    ''' the proxy can't be applied, and follows the same 404 flag and dialog rules as WEB_Download.
    ''' </summary>
    Public Function WEB_Get(ByVal my_URL As String, Optional ByVal my_ShowError As Boolean = True) As String
        Try
            'carica feed
            Dim MY_FILE As String = Nothing
            Dim my_WebClient As New WebClient
            Application.DoEvents()
            If WEB_Proxy_Config.ProxyAddress <> "" Then If Not WEB_SetProxy(my_WebClient) Then Return Nothing
            WEB_Error_404 = False
            MY_FILE = System.Text.Encoding.UTF8.GetString(my_WebClient.DownloadData(my_URL))
            Return MY_FILE
        Catch Ex As Exception
            Dim my_Error As String = Replace(Ex.Message, PRG_APIKEY, "<APIKEY>")
            my_URL = Replace(my_URL, PRG_APIKEY, "<APIKEY>")
            Update_LOG("ERROR [WEB_Get] [" & my_Error & "]", False)
            If InStr(Ex.Message, "404") > 0 Then
                WEB_Error_404 = True
                If my_ShowError Then MessageBox.Show("Error [" & my_URL & "] not found (404)", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Else
                If my_ShowError Then MessageBox.Show("Error connecting to [" & my_URL & "] - error details:" & vbNewLine & vbNewLine & my_Error & vbNewLine & vbNewLine & "Check your firewall / proxy.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Loads XML text from WEB_Get into a DataSet. Nothing from WEB_Get means the download failed
    ''' and was already reported. An empty body also yields Nothing. An XML parse error is only
    ''' logged, with no dialog.
    ''' </summary>
    Public Function WEB_GetDS(ByVal my_URL As String, Optional ByVal my_ShowError As Boolean = True) As DataSet
        Try
            Dim my_Dataset As New DataSet
            Dim MY_ReadFile As String = WEB_Get(my_URL, my_ShowError)
            If MY_ReadFile Is Nothing Then Return Nothing
            Dim xmlFile As XmlReader = XmlReader.Create(New StringReader(MY_ReadFile))
            If MY_ReadFile <> "" Then
                my_Dataset.ReadXml(xmlFile)
                Return my_Dataset
            Else
                Return Nothing
            End If
        Catch Ex As Exception
            Dim my_Error As String = Replace(Ex.Message, PRG_APIKEY, "<APIKEY>")
            Update_LOG("ERROR [WEB_GetDS] [" & my_Error & "]", False)
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Fetches the site data file, from a local server in DEBUG_MODE, with error dialogs
    ''' suppressed. It accepts the file only if it contains the "#MPS_DATA" marker, and only then
    ''' caches it in WEB_Site_DATA, so a partial or wrong page leaves the previous cache untouched.
    ''' </summary>
    Private Function WEB_InitDATA() As Boolean

        Try
            Dim MY_SiteData_URL As String = ""
            Dim MY_ReadFile As String = ""
            If DEBUG_MODE Then
                MY_SiteData_URL = "http://localhost:1958/data/" & PRG_KEY_DataFile
            Else
                MY_SiteData_URL = WEB_Site_Updates
            End If
            MY_ReadFile = WEB_Get(MY_SiteData_URL, False)
            If MY_ReadFile Is Nothing Then Return False
            If InStr(MY_ReadFile, "#MPS_DATA") > 0 Then
                WEB_Site_DATA = MY_ReadFile
                Return True
            Else
                Return False
            End If
        Catch Ex As Exception
            Update_LOG("ERROR [WEB_InitDATA] [" & Ex.Message & "]", False)
        End Try

    End Function

    ''' <summary>
    ''' Refreshes the site data, reads the ZIP URL and the published version, and opens Form_VerDwl
    ''' when the version differs. When my_Silence is set, the "cannot contact" and "latest version"
    ''' dialogs are skipped.
    ''' </summary>
    Public Function WEB_CheckUpdate(Optional ByVal my_Silence As Boolean = False, Optional ByRef my_NotifyIcon As NotifyIcon = Nothing) As Boolean

        Try
            Dim MY_Version As String = ""
            Dim MY_ZipURL As String = ""
            If my_NotifyIcon IsNot Nothing Then
                my_NotifyIcon.BalloonTipTitle = "Checking for new versions..."
                my_NotifyIcon.BalloonTipIcon = ToolTipIcon.Info
                my_NotifyIcon.BalloonTipText = " "
                my_NotifyIcon.ShowBalloonTip(2000)
            End If
            Dim WEB_Site_DATA_OK As Boolean = WEB_InitDATA()
            ' Hiding and re-showing the icon removes the balloon tip once the check has finished.
            If my_NotifyIcon IsNot Nothing Then
                my_NotifyIcon.Visible = False
                my_NotifyIcon.Visible = True
            End If
            If Not WEB_Site_DATA_OK Then
                If Not my_Silence Then MessageBox.Show("Cannot contact website. Check your firewall/proxy.", PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Error)
                Return False
            Else
                If WEB_Site_DATA <> "" Then
                    If InStr(WEB_Site_DATA, PRG_KEY_ZIPURL) > 0 Then
                        ' A value is the text after its key up to the next "#". With key K,
                        ' "...K1.3#..." gives "1.3#..." after Mid and "1.3" after Left. A key with
                        ' no following "#" makes Left get -1 and throw, which the handler logs as
                        ' False.
                        MY_ZipURL = Mid(WEB_Site_DATA, InStr(WEB_Site_DATA, PRG_KEY_ZIPURL) + PRG_KEY_ZIPURL.Length)
                        MY_ZipURL = Left(MY_ZipURL, InStr(MY_ZipURL, "#") - 1)
                        WEB_ZIP_URL = MY_ZipURL
                    End If
                    If InStr(WEB_Site_DATA, PRG_KEY_Version) > 0 Then
                        MY_Version = Mid(WEB_Site_DATA, InStr(WEB_Site_DATA, PRG_KEY_Version) + PRG_KEY_Version.Length)
                        MY_Version = Left(MY_Version, InStr(MY_Version, "#") - 1)
                        ' Plain string inequality, so any published version other than
                        ' PRG_Version, whether higher or lower, opens the download form.
                        If MY_Version <> PRG_Version Then
                            My.Forms.Form_VerDwl.showVerDwl(MY_Version)
                            Return True
                        Else
                            If Not my_Silence Then MessageBox.Show("You have the latest version!", PRG_Name, MessageBoxButtons.OK)
                            Return True
                        End If
                    End If
                End If
            End If
            Application.DoEvents()
            Return True
        Catch Ex As Exception
            If my_NotifyIcon IsNot Nothing Then
                my_NotifyIcon.Visible = False
                my_NotifyIcon.Visible = True
            End If
            Update_LOG("ERROR [WEB_CheckUpdate] [" & Ex.Message & "]", False)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Hashes the running executable with MD5 as Base64 and compares it first with the value cached
    ''' in the config. Otherwise it compares against the site data entry for this version. A match
    ''' is cached so later runs skip the network.
    ''' </summary>
    Public Function WEB_Verify_MD5_EXE() As Boolean

        Try
            Dim MY_FileMD5 As New System.Security.Cryptography.MD5CryptoServiceProvider
            Dim MY_Exe As New FileStream(Application.ExecutablePath, FileMode.Open, FileAccess.Read)
            Dim MY_ExeMD5 As String = Convert.ToBase64String(MY_FileMD5.ComputeHash(MY_Exe))
            Dim MY_SiteMD5 As String = ""
            ' The key includes the version and a trailing colon, so each release looks up only its
            ' own hash entry.
            Dim MY_FileMD5_Key As String = PRG_KEY_MD5 & PRG_Version & ":"
            MY_Exe.Close()
            'leggi MD5 da pc
            MY_SiteMD5 = Config_Read("MD5_EXE", "")
            ' A cached value that differs from the current hash is not treated as a mismatch.
            ' Control falls through to the site comparison, which can replace the cached value.
            If MY_SiteMD5 <> "" Then
                If MY_SiteMD5 = MY_ExeMD5 Then
                    Return True
                End If
            End If
            ' Reuses data already loaded by WEB_CheckUpdate and downloads it only when the cache
            ' is empty.
            If WEB_Site_DATA = "" Then WEB_InitDATA()
            If WEB_Site_DATA <> "" Then
                'leggi MD5 da sito
                If InStr(WEB_Site_DATA, MY_FileMD5_Key) > 0 Then
                    MY_SiteMD5 = Mid(WEB_Site_DATA, InStr(WEB_Site_DATA, MY_FileMD5_Key) + MY_FileMD5_Key.Length)
                    MY_SiteMD5 = Left(MY_SiteMD5, InStr(MY_SiteMD5, "#") - 1)
                Else
                    ' With no entry for this version, or no site data at all, the check cannot be
                    ' made and the executable is accepted.
                    Return True
                End If
            Else
                Return True
            End If
            If MY_ExeMD5 = MY_SiteMD5 Then ' salva nel config e continua
                Config_Save("MD5_EXE", MY_SiteMD5, "", False)
                Return True
            Else ' errore MD5
                ' On a mismatch the user may open the site in the default browser. The method
                ' returns False either way.
                If MessageBox.Show("Warning: the application executable has been modified." & vbNewLine & vbNewLine & "Please make sure you have downloaded it from the official site:" & vbNewLine & vbNewLine & WEB_Site_URL & vbNewLine & vbNewLine & "Do you want to visit it now?", PRG_Name, MessageBoxButtons.YesNo, MessageBoxIcon.Error) = DialogResult.Yes Then
                    'vai al sito
                    System.Diagnostics.Process.Start(WEB_Site_URL)
                End If
                Return False
            End If
        Catch Ex As Exception
            Update_LOG("ERROR [WEB_Verify_MD5_EXE] [" & Ex.Message & "]", False)
        End Try

    End Function

End Module
