Imports Microsoft.Win32

Public Class StartTests
    Inherits ProgramTest

    <Fact>
    Public Sub Start_ReadsSettingsIntoWindowAndRegistersAutostartOnFirstRun()
        ' The settings are written before the start, so the main form's Load reads them into the
        ' window.
        Call Config_Save("onlyHires", "N", "", False)
        Call Config_Save("hideSysTrayMsgs", "Y", "", False)
        Call Config_Save("checkUpdate", "N", "", False)
        ' Address and port are saved without "proxy=Y", so they fill the text boxes while the
        ' proxy box stays unchecked.
        Call Config_Save("proxyAddress", "127.0.0.1", "", False)
        Call Config_Save("proxyPort", "3128", "", False)
        RunUI(Sub()
                  Dim Main As Form_Main = StartMain()
                  Assert.True(Main.Visible)
                  Assert.True(Main.NotifyIcon_MDSW.Visible)
                  Assert.Equal(PRG_Name & " v" & PRG_Version, Main.Label_Title.Text)
                  Assert.False(Main.CK_Hires.Checked)
                  Assert.False(DAT_OnlyHiRes)
                  Assert.True(Main.CK_HideMsgs.Checked)
                  Assert.False(Main.CK_Update.Checked)
                  ' With no keepWallpaper key the keep-copy box takes its default, checked.
                  Assert.True(Main.CK_KeepCopy.Checked)
                  Assert.False(Main.CFG_CK_Proxy.Checked)
                  Assert.Equal("127.0.0.1", Main.CFG_TB_Proxy.Text)
                  Assert.Equal("3128", Main.CFG_TB_Proxy_Port.Text)
                  ' With no autostart setting on a first run the entry is registered, and the
                  ' registry is checked again after the forms close.
                  Assert.True(Main.CK_Autostart.Checked)
                  ' The autoclose item is shown only for a start with the /wallpaper command line.
                  Assert.False(Main.TSM_Autoclose.Visible)
                  Assert.True(Directory.Exists(FILE_WallpapersDir))
                  Assert.True(Directory.Exists(FILE_ActiveWallpaperDir))
                  ' No site here: the list cannot be had, and the count says so.
                  Assert.Equal("Total wallpapers available: --- ( cannot download list )", Main.Label_Total_Imgs.Text)
              End Sub)
        Dim Run As RegistryKey = Registry.CurrentUser.OpenSubKey("Software\Microsoft\Windows\CurrentVersion\Run")
        Assert.Equal(Application.ExecutablePath & " /wallpaper", Run.GetValue(PRG_Name))
    End Sub

    <Fact>
    Public Sub Start_KeepCopyOffEmptiesWallpapersFolder_OnKeepsIt()
        Directory.CreateDirectory(DAT_Path & "wallpapers")
        File.WriteAllText(DAT_Path & "wallpapers\old-1600x1200.jpg", "x")
        ' With keep-copy at its default the leftover file survives the start.
        RunUI(Sub() StartMain())
        Assert.True(File.Exists(DAT_Path & "wallpapers\old-1600x1200.jpg"))

        Call Config_Save("keepWallpaper", "N", "", False)
        RunUI(Sub() Assert.False(StartMain().CK_KeepCopy.Checked))
        ' With keepWallpaper "N" the start deletes the folder's files; GetFiles would throw if the
        ' folder itself were gone.
        Assert.Empty(Directory.GetFiles(DAT_Path & "wallpapers"))
    End Sub

End Class
