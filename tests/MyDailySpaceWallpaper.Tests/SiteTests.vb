Imports System.Security.Cryptography

Public Class SiteTests
    Inherits ProgramTest

    <Fact>
    Public Sub WallpapersList_DownloadedParsedAndStampedOnceADay()
        Using Site As New SiteStub()
            ' SaveAsProxy points the program at the stub as its proxy; the stub finds each file by
            ' the URL's path, whatever the host.
            Call Site.SaveAsProxy()
            ' "N" stops the start from opening a new-version window, which would keep the UI
            ' thread waiting until it is closed.
            Call Config_Save("checkUpdate", "N", "", False)
            RunUI(Sub()
                      Dim Main As Form_Main = StartMain()
                      Assert.Equal("Total wallpapers available: 3 ( list updated on 2026-12-01 )", Main.Label_Total_Imgs.Text)
                      ' Lines before the header, comments, a line without "|" and a repeated key are skipped.
                      Assert.Equal({"andromeda", "orion", "crab-nebula"}, CType(GetPrivate(Main, "PRV_Wallpapers"), String()))
                      ' The table maps each wallpaper name to its sizes, joined with commas.
                      Assert.Equal("1600x1200,1920x1200", CType(GetPrivate(Main, "PRV_HT_Wallpapers"), Hashtable)("orion"))
                      ' The update file, the list and the MD5 check's data file; a second call today asks for nothing.
                      Assert.Equal(3, Site.Seen(3).Count)
                      Assert.True(CallPrivate(Main, "Refresh_Wallpapers_List"))
                      ' Seen(4) polls up to 100 times at 50 ms, about 5 seconds, before returning
                      ' the lines it has, so a count of 3 means no fourth request came in that
                      ' time.
                      Assert.Equal(3, Site.Seen(4).Count)
                  End Sub)
            ' Each stub line is method, URL and status; the full URL shows that the request went
            ' through the proxy.
            Assert.Contains("GET http://www.samplemaker.example/data/mdswallpaper-data.txt 200", Site.Seen(3))
        End Using
        ' The last-update key holds the date that the site's data gives, while the last-download
        ' key holds today's date, which is what lets a later start read the list from disk.
        Assert.Equal("2026-12-01", Config_Read("wallpaperslistLastUpdate", ""))
        Assert.Equal(Now.ToString("yyyy-MM-dd"), Config_Read("wallpaperslistLastDownload", ""))
    End Sub

    <Fact>
    Public Sub CheckUpdates_ShowsNewVersion_DownloadSavesZipInProgramFolder()
        Using Site As New SiteStub()
            Call Site.SaveAsProxy()
            Call Config_Save("checkUpdate", "N", "", False)
            RunUI(Sub()
                      Dim Main As Form_Main = StartMain()
                      Main.Button_CkUpdates.PerformClick()
                      Dim VerDwl As Form_VerDwl = Forms.Form_VerDwl
                      Assert.True(VerDwl.Visible)
                      Assert.Equal("New version available: 1.1", VerDwl.Label_NewVer.Text)
                      ' The file goes under the name ProgramTest's cleanup deletes, so it does not
                      ' linger between tests.
                      VerDwl.Button_Dwl.PerformClick()
                      Assert.Equal("ZIP saved in the program directory", VerDwl.Label_NewVer.Text)
                      Assert.Equal("Close program and open download folder", VerDwl.Button_Dwl.Text)
                  End Sub)
        End Using
        ' The saved ZIP must match, byte for byte, the file the stub serves from its download
        ' folder.
        Assert.Equal(File.ReadAllBytes(Path.Combine(SiteStub.SiteFolder, "download", "MyDailySpaceWallpaper-1.1.zip")), File.ReadAllBytes(DAT_Path & "MyDailySpaceWallpaper-1.1.zip"))
    End Sub

    <Fact>
    Public Sub Proxy_CredentialsAreSentAndWrongOnesFail()
        ' Given credentials, the stub answers 407 to any request without the matching Basic
        ' Proxy-Authorization header.
        Using Site As New SiteStub(my_Credentials:="alice:s3cret")
            Call WEB_InitProxy("127.0.0.1:" & Site.Port, "alice", "s3cret")
            ' The body comes back as the file's text, including its trailing line feed.
            Assert.Equal("#last-upd:2026-12-01#" & vbLf, WEB_Get(MDSW_WallpapersUPD, False))
            Call WEB_InitProxy("127.0.0.1:" & Site.Port, "alice", "wrong")
            ' With a wrong password the stub answers 407, WEB_Get gives Nothing, and the status
            ' ends up in the log.
            Assert.Null(WEB_Get(MDSW_WallpapersUPD, False))
            Assert.Contains("407", File.ReadAllText(DAT_Path & "log.txt"))
        End Using
    End Sub

    <Fact>
    Public Sub VerifyMD5_TakesTheSiteMD5WhenItMatches()
        ' A GUID in "N" format gives 32 hex digits without hyphens, so the folder name is new for
        ' each run.
        Dim Folder As String = Path.Combine(Path.GetTempPath(), "mdsw-site-" & Guid.NewGuid().ToString("N"))
        Dim MD5_Exe As String = Convert.ToBase64String(MD5.Create().ComputeHash(File.ReadAllBytes(Application.ExecutablePath)))
        Directory.CreateDirectory(Path.Combine(Folder, "data"))
        ' The data file holds the header, then the MD5 marker, the version, a colon and the
        ' executable's Base64 MD5, with "#" ending the value.
        File.WriteAllText(Path.Combine(Folder, "data", PRG_KEY_DataFile), "#MPS_DATA" & vbLf & PRG_KEY_MD5 & PRG_Version & ":" & MD5_Exe & "#" & vbLf)
        Try
            Using Site As New SiteStub(Folder)
                Call WEB_InitProxy("127.0.0.1:" & Site.Port, "", "")
                Assert.True(WEB_Verify_MD5_EXE())
            End Using
            ' On a match the site's hash is kept in config.txt under MD5_EXE.
            Assert.Equal(MD5_Exe, Config_Read("MD5_EXE", ""))
        Finally
            ' Finally removes the folder even when an assertion above fails.
            Directory.Delete(Folder, True)
        End Try
    End Sub

End Class
