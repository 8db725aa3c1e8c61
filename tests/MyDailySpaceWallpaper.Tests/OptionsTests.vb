Imports Microsoft.Win32

Public Class OptionsTests
    Inherits ProgramTest

    <Fact>
    Public Sub Config_SavedReadBackReplacedAndDeleted()
        ' ProgramTest's constructor deletes config.txt, so this first read finds no file and
        ' returns the given default.
        Assert.Equal("default", Config_Read("proxy", "default"))
        Call Config_Save("proxy", "Y", "", False)
        Call Config_Save("proxyAddress", "127.0.0.1", "", False)
        Call Config_Save("proxy", "N", "", False)
        Assert.Equal("N", Config_Read("proxy", ""))
        Assert.Equal("127.0.0.1", Config_Read("proxyAddress", ""))
        ' With the delete flag the value is ignored: the matching line is removed and nothing is
        ' appended, so the read falls back to its default.
        Call Config_Save("proxy", "", "", True)
        Assert.Equal("", Config_Read("proxy", ""))
        Assert.Equal("127.0.0.1", Config_Read("proxyAddress", ""))
    End Sub

    <Fact>
    Public Sub Options_CheckBoxesSaveTheirSettings()
        RunUI(Sub()
                  Dim Main As Form_Main = StartMain()
                  ' With no config.txt each box starts from its default, so one toggle apiece
                  ' flips the module flags checked here and the saved values checked after RunUI.
                  Call UserClick(Main.CK_Hires)
                  Call UserClick(Main.CK_KeepCopy)
                  Call UserClick(Main.CK_Update)
                  Call UserClick(Main.CK_HideMsgs)
                  Assert.False(DAT_OnlyHiRes)
                  Assert.False(DAT_KeepWallpaper)
                  Assert.True(DAT_HideSysTrayMsgs)
              End Sub)
        ' These reads run on the test thread after RunUI has disposed every form, so they see only
        ' what was written to config.txt.
        Assert.Equal("N", Config_Read("onlyHires", ""))
        Assert.Equal("N", Config_Read("keepWallpaper", ""))
        Assert.Equal("N", Config_Read("checkUpdate", ""))
        Assert.Equal("Y", Config_Read("hideSysTrayMsgs", ""))
    End Sub

    <Fact>
    Public Sub Autostart_MenuRemovesEntryAndItStaysOffAtNextStart_CheckBoxAddsIt()
        Dim Run As String = "Software\Microsoft\Windows\CurrentVersion\Run"
        RunUI(Sub()
                  Dim Main As Form_Main = StartMain()
                  ' The first start registers the autostart entry, so the menu item begins
                  ' checked; one click removes the entry and unchecks both the item and the check
                  ' box.
                  Main.TSM_Autostart.PerformClick()
                  Assert.False(Main.TSM_Autostart.Checked)
                  Assert.False(Main.CK_Autostart.Checked)
              End Sub)
        ' GetValue returns Nothing when the named value is absent.
        Assert.Null(Registry.CurrentUser.OpenSubKey(Run).GetValue(PRG_Name))
        ' The stored "N" is what keeps the second start below from registering the entry again.
        Assert.Equal("N", Config_Read("autostart", ""))

        RunUI(Sub()
                  Dim Main As Form_Main = StartMain()
                  Assert.False(Main.CK_Autostart.Checked)
                  Call UserClick(Main.CK_Autostart)
                  Assert.True(Main.TSM_Autostart.Checked)
                  Assert.True(Main.CK_Autostart.Checked)
              End Sub)
        ' The entry holds the executable path followed by " /wallpaper".
        Assert.Equal(Application.ExecutablePath & " /wallpaper", Registry.CurrentUser.OpenSubKey(Run).GetValue(PRG_Name))
        Assert.Equal("Y", Config_Read("autostart", ""))
    End Sub

    <Fact>
    Public Sub Proxy_SaveStoresUserAndPasswordEncryptedAndAppliesThem()
        RunUI(Sub()
                  Dim Main As Form_Main = StartMain()
                  ' Checked and the text boxes are set directly; only the Save button's click
                  ' stores and applies them.
                  Main.CFG_CK_Proxy.Checked = True
                  Main.CFG_TB_Proxy.Text = "127.0.0.1"
                  Main.CFG_TB_Proxy_Port.Text = "3128"
                  Main.CFG_TB_Proxy_User.Text = "alice"
                  Main.CFG_TB_Proxy_Password.Text = "s3cret"
                  Main.Button_Save_Proxy.PerformClick()
              End Sub)
        Assert.Equal("Y", Config_Read("proxy", ""))
        ' The user and password are stored as Base64 of AES output, which Config_Decrypt turns
        ' back into text.
        Assert.NotEqual("alice", Config_Read("proxyUser", ""))
        Assert.NotEqual("s3cret", Config_Read("proxyPassword", ""))
        Assert.Equal("http://127.0.0.1:3128", WEB_Proxy_Config.ProxyAddress)
        Assert.Equal("alice", WEB_Proxy_Config.ProxyUser)
        Assert.Equal("s3cret", WEB_Proxy_Config.ProxyPassword)

        ' Read back into the window at the next start; an empty user is deleted on Save.
        RunUI(Sub()
                  Dim Main As Form_Main = StartMain()
                  Assert.True(Main.CFG_CK_Proxy.Checked)
                  Assert.Equal("alice", Main.CFG_TB_Proxy_User.Text)
                  Assert.Equal("s3cret", Main.CFG_TB_Proxy_Password.Text)
                  Main.CFG_TB_Proxy_User.Text = ""
                  ' Emptying the user and unchecking the proxy box before Save removes the user
                  ' key and makes init_Proxy pass empty strings, so no proxy address remains.
                  Call UserClick(Main.CFG_CK_Proxy)
                  Main.Button_Save_Proxy.PerformClick()
              End Sub)
        Assert.Equal("", Config_Read("proxyUser", ""))
        Assert.Equal("", WEB_Proxy_Config.ProxyAddress)
    End Sub

End Class
