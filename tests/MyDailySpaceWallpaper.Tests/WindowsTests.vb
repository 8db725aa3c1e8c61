''' <summary>
''' Tests that run on the UI thread through RunUI: each starts the main form with StartMain, clicks
''' its buttons or menu items with PerformClick, and checks the windows' visibility, captions and
''' program state that result.
''' </summary>
Public Class WindowsTests
    Inherits ProgramTest

    <Fact>
    Public Sub DonateAndAboutWindows_ShowFromTheirButtons()
        RunUI(Sub()
                  Dim Main As Form_Main = StartMain()
                  Main.Button_Donate.PerformClick()
                  ' The form is read through Forms only after the click, so the checks below apply
                  ' to the window the button showed.
                  Dim Donate As Form_Donate_Freeware = Forms.Form_Donate_Freeware
                  Assert.True(Donate.Visible)
                  Assert.Equal(PRG_Name & " - Donate", Donate.Text)

                  Main.Button_About.PerformClick()
                  Dim About As Form_About = Forms.Form_About
                  Assert.True(About.Visible)
                  Assert.Equal(PRG_Name & " v" & PRG_Version, About.Label_Name.Text)
                  Assert.Equal(WEB_Site_URL, About.Label_Site.Text)
                  About.Button_Close.PerformClick()
                  Assert.False(About.Visible)
              End Sub)
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheProgram()
        RunUI(Sub()
                  Dim Main As Form_Main = StartMain()
                  Main.TSM_Exit.PerformClick()
                  ' Exit must set the PRG_Exit flag and also hide both the main form and its tray
                  ' icon.
                  Assert.True(PRG_Exit)
                  Assert.False(Main.Visible)
                  Assert.False(Main.NotifyIcon_MDSW.Visible)
              End Sub)
    End Sub

End Class
