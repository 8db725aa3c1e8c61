<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_Donate_Freeware
    Inherits System.Windows.Forms.Form

    'Form esegue l'override del metodo Dispose per pulire l'elenco dei componenti.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Richiesto da Progettazione Windows Form
    Private components As System.ComponentModel.IContainer

    'NOTA: la procedura che segue è richiesta da Progettazione Windows Form
    'Può essere modificata in Progettazione Windows Form.  
    'Non modificarla mediante l'editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_Donate_Freeware))
        Me.Label_Donate = New System.Windows.Forms.Label()
        Me.WebBrowser_Donate = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'Label_Donate
        '
        Me.Label_Donate.BackColor = System.Drawing.Color.Transparent
        Me.Label_Donate.Cursor = System.Windows.Forms.Cursors.Default
        Me.Label_Donate.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label_Donate.ForeColor = System.Drawing.Color.Black
        Me.Label_Donate.Location = New System.Drawing.Point(5, 11)
        Me.Label_Donate.Name = "Label_Donate"
        Me.Label_Donate.Size = New System.Drawing.Size(253, 77)
        Me.Label_Donate.TabIndex = 92
        Me.Label_Donate.Text = "This software is freeware." & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "If you want to help us and suppo" & _
            "rt the development of this application, you can donate!"
        '
        'WebBrowser_Donate
        '
        Me.WebBrowser_Donate.Location = New System.Drawing.Point(264, 5)
        Me.WebBrowser_Donate.Margin = New System.Windows.Forms.Padding(0)
        Me.WebBrowser_Donate.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser_Donate.Name = "WebBrowser_Donate"
        Me.WebBrowser_Donate.ScrollBarsEnabled = False
        Me.WebBrowser_Donate.Size = New System.Drawing.Size(170, 93)
        Me.WebBrowser_Donate.TabIndex = 94
        '
        'Form_Donate_Freeware
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(449, 108)
        Me.Controls.Add(Me.WebBrowser_Donate)
        Me.Controls.Add(Me.Label_Donate)
        Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(535, 275)
        Me.MinimizeBox = False
        Me.Name = "Form_Donate_Freeware"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Donate"
        Me.TopMost = True
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label_Donate As System.Windows.Forms.Label
    Friend WithEvents WebBrowser_Donate As System.Windows.Forms.WebBrowser
End Class
