' Shows a newer-version notice and drives a two-stage download button, with PRV_ZIP_Downloaded
' recording which stage the next click runs. showVerDwl fills the version labels and shows the
' window. The first click downloads the ZIP into DAT_Path and relabels the button. The second
' click explains unzipping, opens that folder, sets PRG_Exit and closes. A timer periodically
' raises the window unless the donation form is visible.
Imports System.IO

Public Class Form_VerDwl

    Private PRV_ZIP_Downloaded As Boolean = False

    Private Sub Form_VerDwl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " " & PRG_Name & " - new version found!"
    End Sub

    Private Sub Button_Dwl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Dwl.Click

        ' Disabled during the blocking download so a second click cannot start another; re-enabled
        ' after either branch.
        Button_Dwl.Enabled = False

        If PRV_ZIP_Downloaded Then
            Timer_TM.Enabled = False
            MessageBox.Show("To install the new version simply unzip the file: " & Mid(WEB_ZIP_URL, InStrRev(WEB_ZIP_URL, "/") + 1), PRG_Name, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Process.Start(DAT_Path)

            PRG_Exit = True

            If DAT_Command Then
                Me.Close()
            Else
                Form_Main.Close()
            End If
        Else
            'overload --> WEB_Download(my_URL, my_SavePATH, my_UseFilenameUrl, ByRef my_ProgressBar, my_ShowError, my_StandardTimeout)
            Button_Dwl.Text = "Downloading..."
            ' A non-Nothing result counts as success; otherwise the label reverts so the user can
            ' retry.
            If WEB_Download(WEB_ZIP_URL, DAT_Path, True, Nothing, True, False) IsNot Nothing Then
                PRV_ZIP_Downloaded = True
                Button_Dwl.Size = New Size(313, 23)
                Button_Web.Visible = False
                Button_Dwl.Text = "Close program and open download folder"
                Label_NewVer.Text = "ZIP saved in the program directory"
            Else
                Button_Dwl.Text = "Download new version"
            End If
        End If

        Button_Dwl.Enabled = True

    End Sub

    Private Sub Button_Web_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Web.Click

        Try
            Process.Start(WEB_Site_URL)
        Catch ex As Exception

        End Try

    End Sub

    Public Sub showVerDwl(ByVal my_NewVer As String)
        Label_CurVer.Text = "Installed version: " & PRG_Version
        Label_NewVer.Text = "New version available: " & my_NewVer

        Me.Show()
    End Sub

    Private Sub Timer_TM_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer_TM.Tick

        If Form_Donate_Freeware.Visible = False Then '<<----No timer while donating
            ' Toggling TopMost brings the window forward without pinning it above other windows.
            Me.TopMost = True : Application.DoEvents() : Me.TopMost = False
        End If

        ' Every tick after the first uses a 10000 ms interval.
        Timer_TM.Interval = 10000 'back to 10 sec

    End Sub

    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub

End Class
