Public Class Optionen
    Dim mydocuments As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString
    ''' <summary>
    ''' Closing the options window brings Form1 back into view.
    ''' </summary>
    Private Sub Optionen_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Form1.Show()
    End Sub

    ''' <summary>
    ''' On first run the folder and a default options.st are created, with "ERROR!" standing in as
    ''' the game path, which the text box then shows.
    ''' </summary>
    Private Sub Optionen_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Me.MetroLabel3.Text = "Version " & My.Application.Info.Version.ToString
        If My.Computer.FileSystem.FileExists(mydocuments + "\RenroNor\Dieselupdater\options.st") Then
            laden()
        Else
            My.Computer.FileSystem.CreateDirectory(mydocuments & "\RenroNor\Dieselupdater")
            My.Computer.FileSystem.WriteAllText(mydocuments + "\RenroNor\Dieselupdater\options.st", "real: false" & Chr(13) & Chr(10) & "ets: ERROR!", False)
            TextBox1.Text = "ERROR!"
        End If
    End Sub

    ''' <summary>
    ''' Replaces the 1-based line lineNumber and rewrites the whole file with CRLF endings. The line
    ''' is replaced only when the file has at least lineNumber lines; otherwise the file is
    ''' rewritten unchanged.
    ''' </summary>
    Private Sub ChangeLine(file As String, lineNumber As UInt32, newvalue As String)
        Dim sr As New System.IO.StreamReader([file])
        Dim lines As New List(Of String)
        While (Not sr.EndOfStream)
            lines.Add(sr.ReadLine())
        End While
        sr.Close()
        If (lines.Count() >= lineNumber) Then
            lines(lineNumber - 1) = newvalue
        End If
        ' The reader is closed before this line so the same file can be reopened for overwriting;
        ' the kept lines are written back, each ending in CRLF.
        Dim sw As New System.IO.StreamWriter([file])
        For Each line In lines
            sw.Write(line & vbCrLf)
        Next
        sw.Flush()
        sw.Close()
    End Sub
    Private Sub laden()
        Dim text As String = My.Computer.FileSystem.ReadAllText(mydocuments + "\RenroNor\Dieselupdater\options.st")
        ' The text is checked only for "real: false" anywhere in it, so any other content, even a
        ' missing line, leaves the selection checked.
        If text.Contains("real: false") Then
            Me.MetroPanelSelection1.Checked = False
        Else
            Me.MetroPanelSelection1.Checked = True
        End If
        Me.MetroLabel3.Text = "Version " & My.Application.Info.Version.ToString
        Try
            text = text.Replace("real: false", "")
        Catch ex As Exception
        End Try
        Try
            text = text.Replace("real: true", "")
        Catch ex As Exception
        End Try
        text = text.Replace("ets: ", "")
        ' Removing the markers and every CRLF collapses the file to the bare path, e.g. "real:
        ' true", CRLF, "ets: D:\Euro Truck Simulator 2" becomes "D:\Euro Truck Simulator 2".
        text = text.Replace(vbCrLf, "")
        TextBox1.Text = text
        Dim spr As String = ""
        spr = My.Computer.FileSystem.ReadAllText(My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString + "\RenroNor\Dieselupdater\sprache.st")
        ' If neither language word is found, the combo box keeps its current text.
        If spr.Contains("English") Then
            Me.ComboBox1.Text = "English"
        ElseIf spr.Contains("Deutsch") Then
            Me.ComboBox1.Text = "Deutsch"
        End If
    End Sub


    Private Sub MetroLabel2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MetroLabel2.Click
        Dim text As String = ""
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.Cancel Then Exit Sub
        ' A folder is accepted only when its path contains the game's name; any other choice shows
        ' the localized error message instead.
        If FolderBrowserDialog1.SelectedPath.Contains("Euro Truck Simulator 2") Then
            Me.TextBox1.Text = FolderBrowserDialog1.SelectedPath
            Dim file As Object = Nothing
            Dim i As Integer = 0
            Try
                file = System.IO.File.ReadAllLines(mydocuments + "\RenroNor\Dieselupdater\options.st")
                ' The file is rebuilt from its "real:" line plus CRLF and an "ets:" line holding
                ' the new path; lines with other prefixes are dropped. A read failure is
                ' swallowed, and whatever text was gathered is still written at the end.
                Do While i <= file.Length - 1
                    If file(i).StartsWith("real:") Then
                        text = file(i) & vbCrLf
                    End If
                    If file(i).StartsWith("ets:") Then
                        text = text + file(i).replace(file(i), "ets: " & Me.TextBox1.Text)
                    End If
                    i = i + 1
                Loop
            Catch ex As Exception
            End Try
            My.Computer.FileSystem.WriteAllText(mydocuments + "\RenroNor\Dieselupdater\options.st", text, False)
        Else
            fehler()
        End If
    End Sub
    Private Sub fehler()
        MsgBox(functions.ml.getML("fehler"), MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly)
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        Info.Show()
    End Sub

    Private Sub MetroPanelSelection1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MetroPanelSelection1.Click
        ' Checked writes "real: true" and deletes the plain zDieselpreise.zip mod; unchecked
        ' writes "real: false" and deletes the _extended zip. A missing file is ignored.
        If MetroPanelSelection1.Checked Then
            ChangeLine(mydocuments + "\RenroNor\Dieselupdater\options.st", 1, "real: true")
            Try
                My.Computer.FileSystem.DeleteFile(mydocuments + "\Euro Truck Simulator 2\mod\zDieselpreise.zip")
            Catch ex As Exception
            End Try
        Else
            ChangeLine(mydocuments + "\RenroNor\Dieselupdater\options.st", 1, "real: false")
            Try
                My.Computer.FileSystem.DeleteFile(mydocuments + "\Euro Truck Simulator 2\mod\zDieselpreise_extended.zip")
            Catch ex As Exception
                ' Also nix da, besser so.
            End Try
        End If
    End Sub

    Private Sub LinkLabel3_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel3.LinkClicked
        System.Diagnostics.Process.Start("mailto:tool@mods.example")
    End Sub

    Private Sub LinkLabel4_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel4.LinkClicked
        functions.update_suchen()
        ' Update_stat is read only after a fixed three-second pause, and only the value "no"
        ' produces the no-update message.
        System.Threading.Thread.Sleep(3000)
        If functions.Update_stat = "no" Then
            MsgBox(functions.ml.getML("noupdate"), MsgBoxStyle.Information)
        End If
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        Try
            ' "Germany" or "Deutsch" store Deutsch, and any other selection stores English. A
            ' failed write is ignored, and the language setup still runs afterwards.
            If ComboBox1.SelectedItem.ToString = "Germany" Or ComboBox1.SelectedItem.ToString = "Deutsch" Then
                My.Computer.FileSystem.WriteAllText(My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString + "\RenroNor\Dieselupdater\sprache.st", "Deutsch", False)
            Else
                My.Computer.FileSystem.WriteAllText(My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString + "\RenroNor\Dieselupdater\sprache.st", "English", False)
            End If
        Catch ex As Exception

        End Try


        functions.sprache_initialisieren()
    End Sub

    Private Sub sprache_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles sprache.TextChanged
        ' Any text without "Deutsch" maps the combo box to English.
        If sprache.Text.Contains("Deutsch") Then
            ComboBox1.Text = "Deutsch"
        Else
            ComboBox1.Text = "English"
        End If
    End Sub
End Class
