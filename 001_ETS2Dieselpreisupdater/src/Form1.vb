' Main window of the program, with four panels that highlight on hover. On load it calls
' update_suchen, makes sure a settings folder exists under Documents, unpacks the zDieselpreise
' mod archive and reads the game path from options.st into pfad_ets. When the form is first shown,
' it opens Optionen if that file is missing or the path contains "ERROR!". Panel H1 sets
' isfunction to "ets2", calls get_go and starts the game; H2 sets it to "update" and calls get_go;
' H3 quits; H4 opens the settings. Each finished WebBrowser1 page load calls preise_updaten.
Imports MetroControls


Public Class Form1
    ''' <summary>
    ''' Holds the contents of options.st with the "ets: " prefix and the "real:" flag removed, and
    ''' Form1_Shown checks it for "ERROR!". It stays unset if reading the file fails.
    ''' </summary>
    Dim pfad_ets As String

    ''' <summary>
    ''' Each panel's text turns white on hover and back to black when the mouse leaves.
    ''' </summary>
    Private Sub MetroPanelCategoryH1_MouseHover(sender As Object, e As EventArgs) Handles MetroPanelCategoryH1.MouseHover
        MetroPanelCategoryH1.ForeColor = Color.White
    End Sub

    Private Sub MetroPanelCategoryH1_MouseLeave(sender As Object, e As EventArgs) Handles MetroPanelCategoryH1.MouseLeave
        MetroPanelCategoryH1.ForeColor = Color.Black
    End Sub

    Private Sub MetroPanelCategoryH2_MouseHover(sender As Object, e As EventArgs) Handles MetroPanelCategoryH2.MouseHover
        MetroPanelCategoryH2.ForeColor = Color.White
    End Sub

    Private Sub MetroPanelCategoryH2_MouseLeave(sender As Object, e As EventArgs) Handles MetroPanelCategoryH2.MouseLeave
        MetroPanelCategoryH2.ForeColor = Color.Black
    End Sub

    Private Sub MetroPanelCategoryH3_MouseHover(sender As Object, e As EventArgs) Handles MetroPanelCategoryH3.MouseHover
        MetroPanelCategoryH3.ForeColor = Color.White
    End Sub

    Private Sub MetroPanelCategoryH3_MouseLeave(sender As Object, e As EventArgs) Handles MetroPanelCategoryH3.MouseLeave
        MetroPanelCategoryH3.ForeColor = Color.Black
    End Sub

    Private Sub MetroPanelCategoryH4_MouseHover(sender As Object, e As EventArgs) Handles MetroPanelCategoryH4.MouseHover
        MetroPanelCategoryH4.ForeColor = Color.White
    End Sub

    Private Sub MetroPanelCategoryH4_MouseLeave(sender As Object, e As EventArgs) Handles MetroPanelCategoryH4.MouseLeave
        MetroPanelCategoryH4.ForeColor = Color.Black
    End Sub

    Private Sub MetroPanelCategoryH3_Click(sender As Object, e As EventArgs) Handles MetroPanelCategoryH3.Click
        Application.Exit()
    End Sub

    Private Sub MetroPanelCategoryH2_Click(sender As Object, e As EventArgs) Handles MetroPanelCategoryH2.Click
        ' isfunction is set before get_go runs.
        isfunction = "update"
        get_go()
    End Sub

    Private Sub MetroPanelCategoryH1_Click(sender As Object, e As EventArgs) Handles MetroPanelCategoryH1.Click
        isfunction = "ets2"
        get_go()

        ' The game directory is read from TextBox1 of the Optionen form, which is shown, read,
        ' hidden and closed in that order.
        Optionen.Show()
        Dim option_file As String = Optionen.TextBox1.Text
        Optionen.Hide()
        Optionen.Close()

        ' For example, "D:\ETS2" becomes "D:\ETS2\bin\win_x86\eurotrucks2.exe".
        option_file &= "\bin\win_x86\eurotrucks2.exe"


        ' Every CRLF is removed, wherever it appears, so a line break typed into the text box does
        ' not end up in the path.
        option_file = Replace(option_file, vbCrLf, "")

        System.Diagnostics.Process.Start(option_file)

        ' This blocks the UI thread for ten seconds after launch, and only then is the window
        ' minimized.
        Call Threading.Thread.Sleep(10000)

        WindowState = FormWindowState.Minimized
    End Sub

    Private Sub Label2_Click(sender As Object, e As EventArgs) Handles Label2.Click
        Info.Show()
    End Sub

    Private Sub Form1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' update_suchen runs before any folder or settings work.
        Call update_suchen()

        If My.Computer.FileSystem.DirectoryExists((My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString & "\RenroNor\Dieselupdater")) Then
        Else
            My.Computer.FileSystem.CreateDirectory((My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString & "\RenroNor\Dieselupdater"))
        End If

        Try
            ' The archive is extracted into a folder of the same name next to it. Any failure,
            ' such as a missing zip, is silently ignored.
            Using zf1 As Zimpler.ZipFile = Zimpler.ZipFile.FromFile(My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString & "\Euro Truck Simulator 2\mod\zDieselpreise.zip")
                zf1.ExportAll((My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString & "\Euro Truck Simulator 2\mod\zDieselpreise"))
            End Using
        Catch ex As Exception

        End Try

        Try
            Dim options = My.Computer.FileSystem.ReadAllText((My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString & "\RenroNor\Dieselupdater\options.st"))
            ' With the "ets: " prefix and the "real:" flag removed, only the install path and any
            ' leftover line breaks remain in options.
            options = options.Replace("ets: ", "")
            Try
                options = options.Replace("real: true", "")
            Catch ex As Exception

            End Try
            Try
                options = options.Replace("real: false", "")
            Catch ex As Exception

            End Try
            pfad_ets = options
        Catch ex As Exception

        End Try

        sprache_initialisieren()
    End Sub

    Private Sub MetroPanelCategoryH4_Click(sender As Object, e As EventArgs) Handles MetroPanelCategoryH4.Click
        Optionen.Show()
    End Sub

    ''' <summary>
    ''' This fires on every completed page load, so preise_updaten can run more than once.
    ''' </summary>
    Private Sub WebBrowser1_DocumentCompleted(sender As Object, e As WebBrowserDocumentCompletedEventArgs) Handles WebBrowser1.DocumentCompleted
        Call preise_updaten()
    End Sub

    Private Sub Form1_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' If there is no settings file yet, the user is sent to Optionen and the main form is
        ' hidden. The method then returns before pfad_ets is examined.
        If My.Computer.FileSystem.FileExists((My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString & "\RenroNor\Dieselupdater\options.st")) Then
        Else
            Optionen.Show()
            Optionen.FindForm()
            Me.Hide()
            MsgBox(ml.getML("einstellungen_eingeben"), MsgBoxStyle.Information)
            Optionen.FindForm()
            Exit Sub
        End If

        ' "ERROR!" in the stored path triggers the same prompt for settings.
        If pfad_ets.Contains("ERROR!") = True Then
            Optionen.Show()
            Optionen.FindForm()
            Me.Hide()
            MsgBox(ml.getML("einstellungen_eingeben"), MsgBoxStyle.Information)
            Optionen.FindForm()
        End If
    End Sub
End Class
