<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Changelog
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.MetroPanelCategoryH1 = New MetroControls.MetroPanelCategoryH
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("Segoe UI Light", 22.0!)
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 41)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Update"
        '
        'MetroPanelCategoryH1
        '
        Me.MetroPanelCategoryH1.BackColor = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH1.BackColorHover = System.Drawing.Color.WhiteSmoke
        Me.MetroPanelCategoryH1.BorderColor = System.Drawing.Color.FromArgb(CType(CType(214, Byte), Integer), CType(CType(211, Byte), Integer), CType(CType(209, Byte), Integer))
        Me.MetroPanelCategoryH1.DrawBorders = True
        Me.MetroPanelCategoryH1.Font = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH1.ForeColor = System.Drawing.Color.Black
        Me.MetroPanelCategoryH1.HeadlineFont = New System.Drawing.Font("Segoe UI Light", 14.0!)
        Me.MetroPanelCategoryH1.LineColor = System.Drawing.Color.DodgerBlue
        Me.MetroPanelCategoryH1.LineSize = 4
        Me.MetroPanelCategoryH1.Location = New System.Drawing.Point(19, 53)
        Me.MetroPanelCategoryH1.Name = "MetroPanelCategoryH1"
        Me.MetroPanelCategoryH1.Size = New System.Drawing.Size(488, 72)
        Me.MetroPanelCategoryH1.SubTextFont = New System.Drawing.Font("Segoe UI", 9.0!)
        Me.MetroPanelCategoryH1.TabIndex = 1
        Me.MetroPanelCategoryH1.TextHeadline = "Neue Version verfügbar"
        Me.MetroPanelCategoryH1.TextSubline = "Eine neuere Version des Dieselpreisupdaters steht zum Download bereit."
        '
        'Changelog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BackgroundImage = My.Resources.Resources.diesel_bg
        Me.ClientSize = New System.Drawing.Size(530, 145)
        Me.Controls.Add(Me.MetroPanelCategoryH1)
        Me.Controls.Add(Me.Label1)
        Me.MaximizeBox = False
        Me.Name = "Changelog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Dieselpreisupdater inkl. Modverwaltung für den Euro Truck Simulator 2"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents MetroPanelCategoryH1 As MetroControls.MetroPanelCategoryH
End Class
