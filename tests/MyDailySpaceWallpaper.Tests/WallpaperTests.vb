''' <summary>
''' Tests choosing, downloading and applying a wallpaper through the main form and Set_Wallpaper,
''' with the forms run on a fresh UI thread by ProgramTest's RunUI. WriteTodaysList writes a
''' one-entry list marked as downloaded today, so the form reads it from disk and asks the site only
''' for the MD5 data file and the wallpapers. SiteStub serves those files as a proxy and records
''' each request, and BitmapSize reads back the BMP that Set_Wallpaper writes. The cases cover the
''' hi-res size rule and reuse of an already downloaded file, refusing a name that leaves the
''' wallpapers folder, BMP sizing and failure logging, the tray download, and the /wallpaper start
''' with its autoclose countdown.
''' </summary>
Public Class WallpaperTests
    Inherits ProgramTest

    ''' <summary>
    ''' A list of today, so that the program reads it without asking the site.
    ''' </summary>
    Private Shared Sub WriteTodaysList(ByVal my_Entry As String)
        ' The list is the header line followed by entries of the form "name|size,size,...".
        File.WriteAllText(DAT_Path & "wallpaperslist.txt", "#mdswallpapers.list#" & vbLf & my_Entry & vbLf)
        Call Config_Save("wallpaperslistLastDownload", Now.ToString("yyyy-MM-dd"), "", False)
        ' "N" avoids a new-version window, which would block the UI thread until closed.
        Call Config_Save("checkUpdate", "N", "", False)
    End Sub

    Private Shared Function BitmapSize(ByVal my_File As String) As Size
        ' Reading the bytes into memory first means the image never holds the file itself open.
        Using IMG_Bmp As Image = Image.FromStream(New MemoryStream(File.ReadAllBytes(my_File)))
            Return IMG_Bmp.Size
        End Using
    End Function

    <Fact>
    Public Sub DownloadWallpaper_PicksSizeByHiResRule_ReusesFileInFolder()
        ' The Xvfb screen is 1280x1024: only 1280x1024 fits it; hi-res skips it and, with no fit,
        ' takes the second size.
        Call WriteTodaysList("andromeda|1280x1024,1600x1200,1920x1200")
        Using Site As New SiteStub()
            Call Site.SaveAsProxy()
            RunUI(Sub()
                      Dim Main As Form_Main = StartMain()
                      ' Hi-res starts on, so this click turns it off; then 1280x1024 fits the
                      ' screen and is taken at its own size.
                      Call UserClick(Main.CK_Hires)
                      Assert.True(CallPrivate(Main, "Download_Wallpaper"))
                      Assert.Equal(FILE_WallpapersDir & "andromeda-1280x1024.jpg", GetPrivate(Main, "PRV_File_Wallpaper"))
                      Assert.Equal(1280, GetPrivate(Main, "PRV_File_Wallpaper_Width"))
                      Assert.Equal(1024, GetPrivate(Main, "PRV_File_Wallpaper_Height"))

                      ' Turning hi-res back on skips 1280x1024; no other size fits, so 1600x1200
                      ' is downloaded and the target size becomes the screen's working area.
                      Call UserClick(Main.CK_Hires)
                      Assert.True(CallPrivate(Main, "Download_Wallpaper"))
                      Assert.Equal(FILE_WallpapersDir & "andromeda-1600x1200.jpg", GetPrivate(Main, "PRV_File_Wallpaper"))
                      Assert.Equal(Screen.PrimaryScreen.WorkingArea.Size, New Size(GetPrivate(Main, "PRV_File_Wallpaper_Width"), GetPrivate(Main, "PRV_File_Wallpaper_Height")))
                      ' The 1600x1200 file is already in the folder, so this call succeeds without
                      ' asking the site.
                      Assert.True(CallPrivate(Main, "Download_Wallpaper"))
                  End Sub)
            ' The MD5 check's data file and two wallpapers: the third call reused the file.
            Dim Seen As List(Of String) = Site.Seen(4)
            ' Three lines: the MD5 data file and two wallpapers. Seen(4) waited about 5 seconds
            ' for a fourth that never came.
            Assert.Equal(3, Seen.Count)
            Assert.Contains("GET http://www.samplemaker.example/wallpapers/andromeda-1600x1200.jpg 200", Seen)
        End Using
        Assert.Equal(File.ReadAllBytes(Path.Combine(SiteStub.SiteFolder, "wallpapers", "andromeda-1280x1024.jpg")), File.ReadAllBytes(DAT_Path & "wallpapers\andromeda-1280x1024.jpg"))
    End Sub

    <Fact>
    Public Sub DownloadWallpaper_RefusesNameLeavingWallpapersFolder()
        Call WriteTodaysList("../outside|1600x1200")
        RunUI(Sub() Assert.False(CallPrivate(StartMain(), "Download_Wallpaper")))
        Assert.Contains("ERROR [Wallpaper.Name(../outside-1600x1200.jpg)] [invalid file name]", File.ReadAllText(DAT_Path & "log.txt"))
        ' Nothing is written one level above the wallpapers folder, that is, in the program
        ' folder.
        Assert.False(File.Exists(DAT_Path & "outside-1600x1200.jpg"))
    End Sub

    <Fact>
    Public Sub SetWallpaper_WritesBmpAtSize_MissingFileFails()
        ' No form is started here, so the folder is set directly; the trailing backslash matters
        ' because Set_Wallpaper appends "wallpaper.bmp" to it.
        FILE_ActiveWallpaperDir = DAT_Path & "windowsWallpaper\"
        Directory.CreateDirectory(FILE_ActiveWallpaperDir)
        ' DrawImage fills the exact target rectangle, so the 1600x1200 source is stretched to
        ' 320x200 without keeping its proportions.
        Assert.True(Set_Wallpaper(Path.Combine(SiteStub.SiteFolder, "wallpapers", "orion-1600x1200.jpg"), 320, 200))
        Assert.Equal(New Size(320, 200), BitmapSize(FILE_ActiveWallpaperDir & "wallpaper.bmp"))

        ' ReadAllBytes throws for the missing file; the catch logs the source name and returns
        ' False.
        Assert.False(Set_Wallpaper(DAT_Path & "missing.jpg", 320, 200))
        Assert.Contains("ERROR [Set_Wallpaper(" & DAT_Path & "missing.jpg)]", File.ReadAllText(DAT_Path & "log.txt"))
    End Sub

    <Fact>
    Public Sub TrayDownload_SetsWallpaperAtChosenSize()
        Using Site As New SiteStub()
            Call Site.SaveAsProxy()
            Call Config_Save("checkUpdate", "N", "", False)
            RunUI(Sub() StartMain().TSM_Download_Wallpaper.PerformClick())
        End Using
        Assert.Single(Directory.GetFiles(DAT_Path & "wallpapers"))
        ' The tray download draws the BMP at the primary screen's working-area size.
        Assert.Equal(Screen.PrimaryScreen.WorkingArea.Size, BitmapSize(DAT_Path & "windowsWallpaper\wallpaper.bmp"))
    End Sub

    <Fact>
    Public Sub CommandLine_SetsWallpaperAndCountsDown_TrayClickStopsIt()
        Using Site As New SiteStub()
            Call Site.SaveAsProxy()
            RunUI(Sub()
                      Dim Main As Form_Main = StartMain("/wallpaper")
                      Assert.True(DAT_Command)
                      ' With /wallpaper the window is moved below the bottom edge of the screen
                      ' instead of being shown in view.
                      Assert.True(Main.Top > Screen.PrimaryScreen.Bounds.Height)
                      Assert.True(File.Exists(DAT_Path & "windowsWallpaper\wallpaper.bmp"))
                      Assert.True(Main.Timer_Autoclose.Enabled)
                      Call CallPrivate(Main, "Timer_Autoclose_Tick", Nothing, EventArgs.Empty)
                      ' One tick counts down from the 300-second default.
                      Assert.Equal("Autoclose in 299 seconds", Main.TSM_Autoclose.Text)
                      ' A left click on the tray icon stops the countdown.
                      Call CallPrivate(Main.NotifyIcon_MDSW, "OnMouseClick", New MouseEventArgs(MouseButtons.Left, 1, 0, 0, 0))
                      Assert.False(Main.Timer_Autoclose.Enabled)
                  End Sub)
            ' One run: Load is not raised again when the hidden window is recreated.
            Assert.Single(Site.Seen(5).FindAll(Function(Line) Line.Contains("/wallpapers/")))
        End Using
    End Sub

    <Fact>
    Public Sub CommandLine_LastTickOfCountdown_ClosesTheProgram()
        Using Site As New SiteStub()
            Call Site.SaveAsProxy()
            ' No new-version window: the program would wait for it to be closed.
            Call Config_Save("checkUpdate", "N", "", False)
            RunUI(Sub()
                      Dim Main As Form_Main = StartMain("/wallpaper")
                      Dim Closing As Boolean = False
                      AddHandler Main.FormClosing, Sub() Closing = True
                      ' Set to 1, one tick reaches 0, which closes the program and hides the tray
                      ' icon.
                      DAT_TIMER_Autoclose = 1
                      Call CallPrivate(Main, "Timer_Autoclose_Tick", Nothing, EventArgs.Empty)
                      Assert.Equal("Autoclose in 0 seconds", Main.TSM_Autoclose.Text)
                      Assert.True(Closing)
                      Assert.False(Main.NotifyIcon_MDSW.Visible)
                  End Sub)
        End Using
    End Sub

End Class
