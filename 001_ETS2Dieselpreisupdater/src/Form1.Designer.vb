<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Me.MetroPanelCategoryH1 = New MetroControls.MetroPanelCategoryH()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.MetroPanelCategoryH2 = New MetroControls.MetroPanelCategoryH()
        Me.MetroPanelCategoryH3 = New MetroControls.MetroPanelCategoryH()
        Me.MetroPanelCategoryH4 = New MetroControls.MetroPanelCategoryH()
        Me.WebBrowser1 = New System.Windows.Forms.WebBrowser()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'MetroPanelCategoryH1
        '
        Me.MetroPanelCategoryH1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH1.BackColorHover = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.MetroPanelCategoryH1.DrawBorders = True
        Me.MetroPanelCategoryH1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH1.ForeColor = System.Drawing.Color.Black
        Me.MetroPanelCategoryH1.HeadlineFont = New System.Drawing.Font("Segoe UI Light", 14.0!)
        Me.MetroPanelCategoryH1.LineColor = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH1.LineSize = 4
        Me.MetroPanelCategoryH1.Location = New System.Drawing.Point(20, 53)
        Me.MetroPanelCategoryH1.Name = "MetroPanelCategoryH1"
        Me.MetroPanelCategoryH1.Size = New System.Drawing.Size(488, 72)
        Me.MetroPanelCategoryH1.SubTextFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH1.TabIndex = 0
        Me.MetroPanelCategoryH1.TextHeadline = "Euro Truck Simulator 2 starten..."
        Me.MetroPanelCategoryH1.TextSubline = "Starten Sie den Euro Truck Simulator 2 mit den aktuellen europäischen Dieselpeise" & _
    "n."
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Light", 22.0!)
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(304, 41)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "ETS Dieselpreisupdater"
        '
        'MetroPanelCategoryH2
        '
        Me.MetroPanelCategoryH2.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH2.BackColorHover = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH2.BorderColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.MetroPanelCategoryH2.DrawBorders = True
        Me.MetroPanelCategoryH2.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH2.ForeColor = System.Drawing.Color.Black
        Me.MetroPanelCategoryH2.HeadlineFont = New System.Drawing.Font("Segoe UI Light", 14.0!)
        Me.MetroPanelCategoryH2.LineColor = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH2.LineSize = 4
        Me.MetroPanelCategoryH2.Location = New System.Drawing.Point(20, 131)
        Me.MetroPanelCategoryH2.Name = "MetroPanelCategoryH2"
        Me.MetroPanelCategoryH2.Size = New System.Drawing.Size(488, 72)
        Me.MetroPanelCategoryH2.SubTextFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH2.TabIndex = 1
        Me.MetroPanelCategoryH2.TextHeadline = "Dieselpreise updaten..."
        Me.MetroPanelCategoryH2.TextSubline = "Die europäischen Dieselpreise werden automatisch geupdated."
        '
        'MetroPanelCategoryH3
        '
        Me.MetroPanelCategoryH3.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH3.BackColorHover = System.Drawing.Color.Firebrick
        Me.MetroPanelCategoryH3.BorderColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.MetroPanelCategoryH3.DrawBorders = True
        Me.MetroPanelCategoryH3.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH3.ForeColor = System.Drawing.Color.Black
        Me.MetroPanelCategoryH3.HeadlineFont = New System.Drawing.Font("Segoe UI Light", 14.0!)
        Me.MetroPanelCategoryH3.LineColor = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH3.LineSize = 4
        Me.MetroPanelCategoryH3.Location = New System.Drawing.Point(20, 276)
        Me.MetroPanelCategoryH3.Name = "MetroPanelCategoryH3"
        Me.MetroPanelCategoryH3.Size = New System.Drawing.Size(488, 37)
        Me.MetroPanelCategoryH3.SubTextFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH3.TabIndex = 2
        Me.MetroPanelCategoryH3.TextHeadline = "Beenden"
        Me.MetroPanelCategoryH3.TextSubline = ""
        '
        'MetroPanelCategoryH4
        '
        Me.MetroPanelCategoryH4.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH4.BackColorHover = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH4.BorderColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.MetroPanelCategoryH4.DrawBorders = True
        Me.MetroPanelCategoryH4.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH4.ForeColor = System.Drawing.Color.Black
        Me.MetroPanelCategoryH4.HeadlineFont = New System.Drawing.Font("Segoe UI Light", 14.0!)
        Me.MetroPanelCategoryH4.LineColor = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH4.LineSize = 4
        Me.MetroPanelCategoryH4.Location = New System.Drawing.Point(20, 233)
        Me.MetroPanelCategoryH4.Name = "MetroPanelCategoryH4"
        Me.MetroPanelCategoryH4.Size = New System.Drawing.Size(488, 37)
        Me.MetroPanelCategoryH4.SubTextFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH4.TabIndex = 3
        Me.MetroPanelCategoryH4.TextHeadline = "Einstellungen"
        Me.MetroPanelCategoryH4.TextSubline = ""
        '
        'WebBrowser1
        '
        Me.WebBrowser1.Location = New System.Drawing.Point(146, 27)
        Me.WebBrowser1.MinimumSize = New System.Drawing.Size(20, 20)
        Me.WebBrowser1.Name = "WebBrowser1"
        Me.WebBrowser1.ScriptErrorsSuppressed = True
        Me.WebBrowser1.ScrollBarsEnabled = False
        Me.WebBrowser1.Size = New System.Drawing.Size(82, 20)
        Me.WebBrowser1.TabIndex = 5
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Label2.Font = New System.Drawing.Font("Segoe UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.DarkGray
        Me.Label2.Location = New System.Drawing.Point(424, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(84, 17)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Info / Credits"
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.diesel_bg
        Me.ClientSize = New System.Drawing.Size(530, 328)
        Me.Controls.Add(Me.MetroPanelCategoryH4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.MetroPanelCategoryH3)
        Me.Controls.Add(Me.MetroPanelCategoryH2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.MetroPanelCategoryH1)
        Me.Controls.Add(Me.WebBrowser1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.ImeMode = System.Windows.Forms.ImeMode.AlphaFull
        Me.MaximizeBox = False
        Me.MaximumSize = New System.Drawing.Size(546, 366)
        Me.MinimumSize = New System.Drawing.Size(546, 366)
        Me.Name = "Form1"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dieselpreisupdater inkl. Modverwaltung für den Euro Truck Simulator 2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents MetroPanelCategoryH1 As MetroControls.MetroPanelCategoryH
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MetroPanelCategoryH2 As MetroControls.MetroPanelCategoryH
    Friend WithEvents MetroPanelCategoryH3 As MetroControls.MetroPanelCategoryH
    Friend WithEvents MetroPanelCategoryH4 As MetroControls.MetroPanelCategoryH
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents WebBrowser1 As System.Windows.Forms.WebBrowser

End Class
