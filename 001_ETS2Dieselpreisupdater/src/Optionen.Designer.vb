<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Optionen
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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Optionen))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TextBox1 = New System.Windows.Forms.TextBox()
        Me.MetroLabel2 = New MetroControls.MetroLabel()
        Me.MetroPanelCategoryH2 = New MetroControls.MetroPanelCategoryH()
        Me.MetroPanelCategoryH1 = New MetroControls.MetroPanelCategoryH()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.MetroPanelCategoryH3 = New MetroControls.MetroPanelCategoryH()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.MetroPanelSelection2 = New MetroControls.MetroPanelSelection()
        Me.MetroPanelSelection1 = New MetroControls.MetroPanelSelection()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.MetroPanelCategoryH4 = New MetroControls.MetroPanelCategoryH()
        Me.MetroLabel3 = New MetroControls.MetroLabel()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.sprache = New System.Windows.Forms.TextBox()
        Me.MetroPanelCategoryH2.SuspendLayout
        Me.MetroPanelCategoryH1.SuspendLayout
        Me.MetroPanelCategoryH3.SuspendLayout
        Me.MetroPanelCategoryH4.SuspendLayout
        Me.SuspendLayout
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Light", 22!)
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(183, 41)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "Einstellungen"
        '
        'TextBox1
        '
        Me.TextBox1.Font = New System.Drawing.Font("Segoe UI", 9!)
        Me.TextBox1.Location = New System.Drawing.Point(12, 33)
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.ReadOnly = true
        Me.TextBox1.Size = New System.Drawing.Size(450, 23)
        Me.TextBox1.TabIndex = 6
        '
        'MetroLabel2
        '
        Me.MetroLabel2.AutoSize = true
        Me.MetroLabel2.BackColor = System.Drawing.Color.Transparent
        Me.MetroLabel2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.MetroLabel2.Font = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroLabel2.ForeColor = System.Drawing.Color.Black
        Me.MetroLabel2.ForeColorHover = System.Drawing.Color.FromArgb(CType(CType(247,Byte),Integer), CType(CType(148,Byte),Integer), CType(CType(29,Byte),Integer))
        Me.MetroLabel2.ForeColorNormal = System.Drawing.Color.Black
        Me.MetroLabel2.Location = New System.Drawing.Point(465, 41)
        Me.MetroLabel2.Name = "MetroLabel2"
        Me.MetroLabel2.Size = New System.Drawing.Size(16, 15)
        Me.MetroLabel2.TabIndex = 7
        Me.MetroLabel2.Text = "..."
        Me.MetroLabel2.UseHoverMode = false
        '
        'MetroPanelCategoryH2
        '
        Me.MetroPanelCategoryH2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH2.BackColorHover = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(211,Byte),Integer), CType(CType(209,Byte),Integer))
        Me.MetroPanelCategoryH2.Controls.Add(Me.MetroLabel2)
        Me.MetroPanelCategoryH2.Controls.Add(Me.TextBox1)
        Me.MetroPanelCategoryH2.Controls.Add(Me.sprache)
        Me.MetroPanelCategoryH2.DrawBorders = true
        Me.MetroPanelCategoryH2.Font = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroPanelCategoryH2.ForeColor = System.Drawing.Color.Black
        Me.MetroPanelCategoryH2.HeadlineFont = New System.Drawing.Font("Segoe UI Light", 14!)
        Me.MetroPanelCategoryH2.LineColor = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH2.LineSize = 4
        Me.MetroPanelCategoryH2.Location = New System.Drawing.Point(19, 200)
        Me.MetroPanelCategoryH2.Name = "MetroPanelCategoryH2"
        Me.MetroPanelCategoryH2.Size = New System.Drawing.Size(484, 72)
        Me.MetroPanelCategoryH2.SubTextFont = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroPanelCategoryH2.TabIndex = 9
        Me.MetroPanelCategoryH2.TextHeadline = "Euro Truck Simulator 2 Installationspfad"
        Me.MetroPanelCategoryH2.TextSubline = ""
        '
        'MetroPanelCategoryH1
        '
        Me.MetroPanelCategoryH1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH1.BackColorHover = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(211,Byte),Integer), CType(CType(209,Byte),Integer))
        Me.MetroPanelCategoryH1.Controls.Add(Me.ComboBox1)
        Me.MetroPanelCategoryH1.DrawBorders = true
        Me.MetroPanelCategoryH1.Font = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroPanelCategoryH1.ForeColor = System.Drawing.Color.Black
        Me.MetroPanelCategoryH1.HeadlineFont = New System.Drawing.Font("Segoe UI Light", 14!)
        Me.MetroPanelCategoryH1.LineColor = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH1.LineSize = 4
        Me.MetroPanelCategoryH1.Location = New System.Drawing.Point(19, 278)
        Me.MetroPanelCategoryH1.Name = "MetroPanelCategoryH1"
        Me.MetroPanelCategoryH1.Size = New System.Drawing.Size(484, 62)
        Me.MetroPanelCategoryH1.SubTextFont = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroPanelCategoryH1.TabIndex = 10
        Me.MetroPanelCategoryH1.TextHeadline = "Sprache"
        Me.MetroPanelCategoryH1.TextSubline = ""
        '
        'ComboBox1
        '
        Me.ComboBox1.FormattingEnabled = true
        Me.ComboBox1.Items.AddRange(New Object() {"Deutsch", "English"})
        Me.ComboBox1.Location = New System.Drawing.Point(12, 32)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(137, 23)
        Me.ComboBox1.TabIndex = 0
        '
        'MetroPanelCategoryH3
        '
        Me.MetroPanelCategoryH3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH3.BackColorHover = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(211,Byte),Integer), CType(CType(209,Byte),Integer))
        Me.MetroPanelCategoryH3.Controls.Add(Me.LinkLabel3)
        Me.MetroPanelCategoryH3.Controls.Add(Me.MetroPanelSelection2)
        Me.MetroPanelCategoryH3.Controls.Add(Me.MetroPanelSelection1)
        Me.MetroPanelCategoryH3.Controls.Add(Me.LinkLabel2)
        Me.MetroPanelCategoryH3.DrawBorders = true
        Me.MetroPanelCategoryH3.Font = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroPanelCategoryH3.ForeColor = System.Drawing.Color.Black
        Me.MetroPanelCategoryH3.HeadlineFont = New System.Drawing.Font("Segoe UI Light", 14!)
        Me.MetroPanelCategoryH3.LineColor = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH3.LineSize = 4
        Me.MetroPanelCategoryH3.Location = New System.Drawing.Point(19, 53)
        Me.MetroPanelCategoryH3.Name = "MetroPanelCategoryH3"
        Me.MetroPanelCategoryH3.Size = New System.Drawing.Size(484, 141)
        Me.MetroPanelCategoryH3.SubTextFont = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroPanelCategoryH3.TabIndex = 10
        Me.MetroPanelCategoryH3.TextHeadline = "Wählen Sie Ihre gewünschten Modifikationen"
        Me.MetroPanelCategoryH3.TextSubline = ""
        '
        'LinkLabel3
        '
        Me.LinkLabel3.ActiveLinkColor = System.Drawing.Color.SteelBlue
        Me.LinkLabel3.AutoSize = true
        Me.LinkLabel3.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel3.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel3.Location = New System.Drawing.Point(9, 121)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(267, 15)
        Me.LinkLabel3.TabIndex = 13
        Me.LinkLabel3.TabStop = true
        Me.LinkLabel3.Text = "Sie möchten Ihre Mods hier ebenfalls integrieren?"&Global.Microsoft.VisualBasic.ChrW(13)&Global.Microsoft.VisualBasic.ChrW(10)
        Me.LinkLabel3.VisitedLinkColor = System.Drawing.Color.DodgerBlue
        '
        'MetroPanelSelection2
        '
        Me.MetroPanelSelection2.BackgroundColorChecked = System.Drawing.Color.DodgerBlue
        Me.MetroPanelSelection2.BackgroundColorHover = System.Drawing.Color.SteelBlue
        Me.MetroPanelSelection2.BackgroundColorNormal = System.Drawing.Color.DimGray
        Me.MetroPanelSelection2.BorderColor = System.Drawing.Color.Empty
        Me.MetroPanelSelection2.Checked = false
        Me.MetroPanelSelection2.CheckOnClick = true
        Me.MetroPanelSelection2.DrawBorders = true
        Me.MetroPanelSelection2.Enabled = false
        Me.MetroPanelSelection2.Font = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroPanelSelection2.ForeColor = System.Drawing.Color.White
        Me.MetroPanelSelection2.HeadlineFont = New System.Drawing.Font("Segoe UI Light", 14!)
        Me.MetroPanelSelection2.Location = New System.Drawing.Point(229, 38)
        Me.MetroPanelSelection2.Name = "MetroPanelSelection2"
        Me.MetroPanelSelection2.Size = New System.Drawing.Size(211, 70)
        Me.MetroPanelSelection2.SubTextFont = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroPanelSelection2.TabIndex = 12
        Me.MetroPanelSelection2.TextHeadline = "Mapper´s Map"
        Me.MetroPanelSelection2.TextSubline = "In Entwicklung..."
        '
        'MetroPanelSelection1
        '
        Me.MetroPanelSelection1.BackgroundColorChecked = System.Drawing.Color.DodgerBlue
        Me.MetroPanelSelection1.BackgroundColorHover = System.Drawing.Color.SteelBlue
        Me.MetroPanelSelection1.BackgroundColorNormal = System.Drawing.Color.DimGray
        Me.MetroPanelSelection1.BorderColor = System.Drawing.Color.Empty
        Me.MetroPanelSelection1.Checked = false
        Me.MetroPanelSelection1.CheckOnClick = true
        Me.MetroPanelSelection1.DrawBorders = true
        Me.MetroPanelSelection1.Font = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroPanelSelection1.ForeColor = System.Drawing.Color.White
        Me.MetroPanelSelection1.HeadlineFont = New System.Drawing.Font("Segoe UI Light", 14!)
        Me.MetroPanelSelection1.Location = New System.Drawing.Point(12, 38)
        Me.MetroPanelSelection1.Name = "MetroPanelSelection1"
        Me.MetroPanelSelection1.Size = New System.Drawing.Size(211, 70)
        Me.MetroPanelSelection1.SubTextFont = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroPanelSelection1.TabIndex = 11
        Me.MetroPanelSelection1.TextHeadline = "Realism Mods "
        Me.MetroPanelSelection1.TextSubline = "by ModderOne, ModderTwo, ModderThree"
        '
        'LinkLabel2
        '
        Me.LinkLabel2.ActiveLinkColor = System.Drawing.Color.SteelBlue
        Me.LinkLabel2.AutoSize = true
        Me.LinkLabel2.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel2.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel2.Location = New System.Drawing.Point(437, 121)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(44, 15)
        Me.LinkLabel2.TabIndex = 10
        Me.LinkLabel2.TabStop = true
        Me.LinkLabel2.Text = "Credits"
        Me.LinkLabel2.VisitedLinkColor = System.Drawing.Color.DodgerBlue
        '
        'FolderBrowserDialog1
        '
        Me.FolderBrowserDialog1.Description = "Biite wählen Sie das Installationsverzeichnis von ETS2 aus."
        Me.FolderBrowserDialog1.ShowNewFolderButton = false
        '
        'MetroPanelCategoryH4
        '
        Me.MetroPanelCategoryH4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH4.BackColorHover = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(214,Byte),Integer), CType(CType(211,Byte),Integer), CType(CType(209,Byte),Integer))
        Me.MetroPanelCategoryH4.Controls.Add(Me.MetroLabel3)
        Me.MetroPanelCategoryH4.Controls.Add(Me.LinkLabel4)
        Me.MetroPanelCategoryH4.DrawBorders = true
        Me.MetroPanelCategoryH4.Font = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroPanelCategoryH4.ForeColor = System.Drawing.Color.Black
        Me.MetroPanelCategoryH4.HeadlineFont = New System.Drawing.Font("Segoe UI Light", 14!)
        Me.MetroPanelCategoryH4.LineColor = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH4.LineSize = 4
        Me.MetroPanelCategoryH4.Location = New System.Drawing.Point(19, 346)
        Me.MetroPanelCategoryH4.Name = "MetroPanelCategoryH4"
        Me.MetroPanelCategoryH4.Size = New System.Drawing.Size(484, 62)
        Me.MetroPanelCategoryH4.SubTextFont = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroPanelCategoryH4.TabIndex = 11
        Me.MetroPanelCategoryH4.TextHeadline = "Updates"
        Me.MetroPanelCategoryH4.TextSubline = ""
        '
        'MetroLabel3
        '
        Me.MetroLabel3.AutoSize = true
        Me.MetroLabel3.Font = New System.Drawing.Font("Segoe UI", 9!)
        Me.MetroLabel3.ForeColor = System.Drawing.Color.Black
        Me.MetroLabel3.ForeColorHover = System.Drawing.Color.FromArgb(CType(CType(247,Byte),Integer), CType(CType(148,Byte),Integer), CType(CType(29,Byte),Integer))
        Me.MetroLabel3.ForeColorNormal = System.Drawing.Color.Black
        Me.MetroLabel3.Location = New System.Drawing.Point(9, 38)
        Me.MetroLabel3.Name = "MetroLabel3"
        Me.MetroLabel3.Size = New System.Drawing.Size(82, 15)
        Me.MetroLabel3.TabIndex = 9
        Me.MetroLabel3.Text = "Version 0.0.0.0"
        Me.MetroLabel3.UseHoverMode = false
        '
        'LinkLabel4
        '
        Me.LinkLabel4.ActiveLinkColor = System.Drawing.Color.SteelBlue
        Me.LinkLabel4.AutoSize = true
        Me.LinkLabel4.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabel4.LinkColor = System.Drawing.Color.DodgerBlue
        Me.LinkLabel4.Location = New System.Drawing.Point(160, 38)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(131, 15)
        Me.LinkLabel4.TabIndex = 8
        Me.LinkLabel4.TabStop = true
        Me.LinkLabel4.Text = "Nach Updates suchen..."
        Me.LinkLabel4.VisitedLinkColor = System.Drawing.Color.DodgerBlue
        '
        'sprache
        '
        Me.sprache.Location = New System.Drawing.Point(322, 33)
        Me.sprache.Name = "sprache"
        Me.sprache.Size = New System.Drawing.Size(100, 23)
        Me.sprache.TabIndex = 12
        '
        'Optionen
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackgroundImage = My.Resources.Resources.diesel_bg
        Me.ClientSize = New System.Drawing.Size(530, 426)
        Me.Controls.Add(Me.MetroPanelCategoryH4)
        Me.Controls.Add(Me.MetroPanelCategoryH3)
        Me.Controls.Add(Me.MetroPanelCategoryH1)
        Me.Controls.Add(Me.MetroPanelCategoryH2)
        Me.Controls.Add(Me.Label1)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.MaximizeBox = false
        Me.MaximumSize = New System.Drawing.Size(546, 464)
        Me.MinimumSize = New System.Drawing.Size(546, 464)
        Me.Name = "Optionen"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dieselpreisupdater inkl. Modverwaltung für den Euro Truck Simulator 2"
        Me.MetroPanelCategoryH2.ResumeLayout(false)
        Me.MetroPanelCategoryH2.PerformLayout
        Me.MetroPanelCategoryH1.ResumeLayout(false)
        Me.MetroPanelCategoryH3.ResumeLayout(false)
        Me.MetroPanelCategoryH3.PerformLayout
        Me.MetroPanelCategoryH4.ResumeLayout(false)
        Me.MetroPanelCategoryH4.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents MetroLabel2 As MetroControls.MetroLabel
    Friend WithEvents MetroPanelCategoryH2 As MetroControls.MetroPanelCategoryH
    Friend WithEvents MetroPanelCategoryH1 As MetroControls.MetroPanelCategoryH
    Friend WithEvents MetroPanelCategoryH3 As MetroControls.MetroPanelCategoryH
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents MetroPanelSelection1 As MetroControls.MetroPanelSelection
    Friend WithEvents MetroPanelSelection2 As MetroControls.MetroPanelSelection
    Friend WithEvents LinkLabel3 As System.Windows.Forms.LinkLabel
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents MetroPanelCategoryH4 As MetroControls.MetroPanelCategoryH
    Friend WithEvents MetroLabel3 As MetroControls.MetroLabel
    Friend WithEvents LinkLabel4 As System.Windows.Forms.LinkLabel
    Friend WithEvents sprache As System.Windows.Forms.TextBox
End Class
