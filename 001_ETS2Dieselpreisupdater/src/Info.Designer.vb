<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Info
    Inherits System.Windows.Forms.Form

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Info))
        Me.Label1 = New System.Windows.Forms.Label
        Me.MetroPanelCategoryH1 = New MetroControls.MetroPanelCategoryH
        Me.MetroLabel1 = New MetroControls.MetroLabel
        Me.MetroPanelCategoryH2 = New MetroControls.MetroPanelCategoryH
        Me.MetroPanelCategoryH3 = New MetroControls.MetroPanelCategoryH
        Me.MetroLabel2 = New MetroControls.MetroLabel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.MetroPanelCategoryH1.SuspendLayout()
        Me.MetroPanelCategoryH3.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Light", 22.0!)
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(181, 41)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Info / Credits"
        '
        'MetroPanelCategoryH1
        '
        Me.MetroPanelCategoryH1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH1.BackColorHover = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.MetroPanelCategoryH1.Controls.Add(Me.MetroLabel1)
        Me.MetroPanelCategoryH1.DrawBorders = True
        Me.MetroPanelCategoryH1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH1.ForeColor = System.Drawing.Color.Black
        Me.MetroPanelCategoryH1.HeadlineFont = CType(New System.Drawing.Font("Segoe UI Light", 14.0!), System.Drawing.Font)
        Me.MetroPanelCategoryH1.LineColor = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH1.LineSize = 4
        Me.MetroPanelCategoryH1.Location = New System.Drawing.Point(19, 53)
        Me.MetroPanelCategoryH1.Name = "MetroPanelCategoryH1"
        Me.MetroPanelCategoryH1.Size = New System.Drawing.Size(488, 72)
        Me.MetroPanelCategoryH1.SubTextFont = CType(New System.Drawing.Font("Segoe UI", 9.0!), System.Drawing.Font)
        Me.MetroPanelCategoryH1.TabIndex = 3
        Me.MetroPanelCategoryH1.TextHeadline = "Enthaltene Modifikationen"
        Me.MetroPanelCategoryH1.TextSubline = "- More Traffic with Parked Ai Fix V1.2 by Fahrer2000, Kolonne77 "
        '
        'MetroLabel1
        '
        Me.MetroLabel1.AutoSize = True
        Me.MetroLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroLabel1.ForeColor = System.Drawing.Color.Black
        Me.MetroLabel1.ForeColorHover = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(148, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.MetroLabel1.ForeColorNormal = System.Drawing.Color.Black
        Me.MetroLabel1.Location = New System.Drawing.Point(11, 50)
        Me.MetroLabel1.Name = "MetroLabel1"
        Me.MetroLabel1.Size = New System.Drawing.Size(310, 15)
        Me.MetroLabel1.TabIndex = 1
        Me.MetroLabel1.Text = "- AI Speed, more traffic, parked ai fix Mod V1.0 by Strassenwolf" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        Me.MetroLabel1.UseHoverMode = False
        '
        'MetroPanelCategoryH2
        '
        Me.MetroPanelCategoryH2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH2.BackColorHover = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.MetroPanelCategoryH2.DrawBorders = True
        Me.MetroPanelCategoryH2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH2.ForeColor = System.Drawing.Color.Black
        Me.MetroPanelCategoryH2.HeadlineFont = CType(New System.Drawing.Font("Segoe UI Light", 14.0!), System.Drawing.Font)
        Me.MetroPanelCategoryH2.LineColor = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH2.LineSize = 4
        Me.MetroPanelCategoryH2.Location = New System.Drawing.Point(19, 131)
        Me.MetroPanelCategoryH2.Name = "MetroPanelCategoryH2"
        Me.MetroPanelCategoryH2.Size = New System.Drawing.Size(488, 72)
        Me.MetroPanelCategoryH2.SubTextFont = CType(New System.Drawing.Font("Segoe UI", 9.0!), System.Drawing.Font)
        Me.MetroPanelCategoryH2.TabIndex = 4
        Me.MetroPanelCategoryH2.TextHeadline = "Controls & Icons"
        Me.MetroPanelCategoryH2.TextSubline = "Metrocontrols by Pixelwerk"
        '
        'MetroPanelCategoryH3
        '
        Me.MetroPanelCategoryH3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH3.BackColorHover = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.MetroPanelCategoryH3.Controls.Add(Me.MetroLabel2)
        Me.MetroPanelCategoryH3.DrawBorders = True
        Me.MetroPanelCategoryH3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH3.ForeColor = System.Drawing.Color.Black
        Me.MetroPanelCategoryH3.HeadlineFont = CType(New System.Drawing.Font("Segoe UI Light", 14.0!), System.Drawing.Font)
        Me.MetroPanelCategoryH3.LineColor = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH3.LineSize = 4
        Me.MetroPanelCategoryH3.Location = New System.Drawing.Point(19, 209)
        Me.MetroPanelCategoryH3.Name = "MetroPanelCategoryH3"
        Me.MetroPanelCategoryH3.Size = New System.Drawing.Size(488, 72)
        Me.MetroPanelCategoryH3.SubTextFont = CType(New System.Drawing.Font("Segoe UI", 9.0!), System.Drawing.Font)
        Me.MetroPanelCategoryH3.TabIndex = 1
        Me.MetroPanelCategoryH3.TextHeadline = "Copyright & Development"
        Me.MetroPanelCategoryH3.TextSubline = "Ein Programm der BraneRio Development"
        '
        'MetroLabel2
        '
        Me.MetroLabel2.AutoSize = True
        Me.MetroLabel2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroLabel2.ForeColor = System.Drawing.Color.Black
        Me.MetroLabel2.ForeColorHover = System.Drawing.Color.FromArgb(CType(CType(247, Byte), Integer), CType(CType(148, Byte), Integer), CType(CType(29, Byte), Integer))
        Me.MetroLabel2.ForeColorNormal = System.Drawing.Color.Black
        Me.MetroLabel2.Location = New System.Drawing.Point(11, 50)
        Me.MetroLabel2.Name = "MetroLabel2"
        Me.MetroLabel2.Size = New System.Drawing.Size(346, 15)
        Me.MetroLabel2.TabIndex = 2
        Me.MetroLabel2.Text = "© by BraneRio-Group, Max Mustermann, Erika Beispiel"
        Me.MetroLabel2.UseHoverMode = False
        '
        'LinkLabel1
        '
        Me.LinkLabel1.ActiveLinkColor = System.Drawing.Color.SteelBlue
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.LinkLabel1.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel1.Location = New System.Drawing.Point(16, 307)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(160, 15)
        Me.LinkLabel1.TabIndex = 5
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "Feedback, Wünsche, Kritik, ..."
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.DodgerBlue
        '
        'Info
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.diesel_bg
        Me.ClientSize = New System.Drawing.Size(530, 329)
        Me.Controls.Add(Me.LinkLabel1)
        Me.Controls.Add(Me.MetroPanelCategoryH3)
        Me.Controls.Add(Me.MetroPanelCategoryH2)
        Me.Controls.Add(Me.MetroPanelCategoryH1)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(546, 367)
        Me.MinimumSize = New System.Drawing.Size(546, 367)
        Me.Name = "Info"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dieselpreisupdater inkl. Modverwaltung für den Euro Truck Simulator 2"
        Me.MetroPanelCategoryH1.ResumeLayout(False)
        Me.MetroPanelCategoryH1.PerformLayout()
        Me.MetroPanelCategoryH3.ResumeLayout(False)
        Me.MetroPanelCategoryH3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MetroPanelCategoryH1 As MetroControls.MetroPanelCategoryH
    Friend WithEvents MetroPanelCategoryH2 As MetroControls.MetroPanelCategoryH
    Friend WithEvents MetroPanelCategoryH3 As MetroControls.MetroPanelCategoryH
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents MetroLabel1 As MetroControls.MetroLabel
    Friend WithEvents MetroLabel2 As MetroControls.MetroLabel
End Class
