<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form_VerDwl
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

    'NOTA: la procedura che segue ï¿½ richiesta da Progettazione Windows Form
    'Puï¿½ essere modificata in Progettazione Windows Form.  
    'Non modificarla nellï¿½editor del codice.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form_VerDwl))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label_CurVer = New System.Windows.Forms.Label
        Me.Label_NewVer = New System.Windows.Forms.Label
        Me.Button_Dwl = New System.Windows.Forms.Button
        Me.Button_Web = New System.Windows.Forms.Button
        Me.Timer_TM = New System.Windows.Forms.Timer(Me.components)
        Me.Button_Close = New System.Windows.Forms.Button
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 7)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(50, 50)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.PictureBox1.TabIndex = 0
        Me.PictureBox1.TabStop = False
        '
        'Label_CurVer
        '
        Me.Label_CurVer.AutoSize = True
        Me.Label_CurVer.Location = New System.Drawing.Point(64, 14)
        Me.Label_CurVer.Name = "Label_CurVer"
        Me.Label_CurVer.Size = New System.Drawing.Size(86, 13)
        Me.Label_CurVer.TabIndex = 1
        Me.Label_CurVer.Text = "Installed version:"
        '
        'Label_NewVer
        '
        Me.Label_NewVer.AutoSize = True
        Me.Label_NewVer.Location = New System.Drawing.Point(64, 35)
        Me.Label_NewVer.Name = "Label_NewVer"
        Me.Label_NewVer.Size = New System.Drawing.Size(114, 13)
        Me.Label_NewVer.TabIndex = 2
        Me.Label_NewVer.Text = "New version available:"
        '
        'Button_Dwl
        '
        Me.Button_Dwl.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Dwl.Location = New System.Drawing.Point(8, 72)
        Me.Button_Dwl.Name = "Button_Dwl"
        Me.Button_Dwl.Size = New System.Drawing.Size(180, 23)
        Me.Button_Dwl.TabIndex = 3
        Me.Button_Dwl.Text = "Download new version"
        Me.Button_Dwl.UseVisualStyleBackColor = True
        '
        'Button_Web
        '
        Me.Button_Web.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Web.Location = New System.Drawing.Point(210, 72)
        Me.Button_Web.Name = "Button_Web"
        Me.Button_Web.Size = New System.Drawing.Size(111, 23)
        Me.Button_Web.TabIndex = 4
        Me.Button_Web.Text = "Visit website"
        Me.Button_Web.UseVisualStyleBackColor = True
        '
        'Timer_TM
        '
        Me.Timer_TM.Enabled = True
        Me.Timer_TM.Interval = 1000
        '
        'Button_Close
        '
        Me.Button_Close.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Button_Close.Location = New System.Drawing.Point(269, 7)
        Me.Button_Close.Name = "Button_Close"
        Me.Button_Close.Size = New System.Drawing.Size(52, 23)
        Me.Button_Close.TabIndex = 5
        Me.Button_Close.Text = "Close"
        Me.Button_Close.UseVisualStyleBackColor = True
        '
        'Form_VerDwl
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.WhiteSmoke
        Me.ClientSize = New System.Drawing.Size(327, 103)
        Me.Controls.Add(Me.Button_Close)
        Me.Controls.Add(Me.Button_Web)
        Me.Controls.Add(Me.Button_Dwl)
        Me.Controls.Add(Me.Label_NewVer)
        Me.Controls.Add(Me.Label_CurVer)
        Me.Controls.Add(Me.PictureBox1)
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form_VerDwl"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Version dwl"
        Me.TopMost = True
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label_CurVer As System.Windows.Forms.Label
    Friend WithEvents Label_NewVer As System.Windows.Forms.Label
    Friend WithEvents Button_Dwl As System.Windows.Forms.Button
    Friend WithEvents Button_Web As System.Windows.Forms.Button
    Friend WithEvents Timer_TM As System.Windows.Forms.Timer
    Friend WithEvents Button_Close As System.Windows.Forms.Button
End Class
