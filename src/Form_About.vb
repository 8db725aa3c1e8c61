''' <summary>
''' Shows the program name, version and web site address from the shared module when the window
''' loads; the Close button dismisses it.
''' </summary>
Public Class Form_About

    Private Sub Form_About_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = " " & PRG_Name & " - About"
        Label_Name.Text = PRG_Name & " v" & PRG_Version
        Label_Site.Text = WEB_Site_URL
    End Sub

    Private Sub Button_Close_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button_Close.Click
        Me.Close()
    End Sub

End Class
