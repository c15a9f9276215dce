Imports System.IO

''' <summary>
''' Wird für Loading einer MultiLanguage.ini benötigt. siehe Load-Function.
''' </summary>
Public Class MultiLanguage

    ''' <summary>
    ''' Empty until setFile is called; getML returns "Error2" while it is empty.
    ''' </summary>
    Dim gLangFile As String = "" 'Globale Variable. Inhaltet Pfad zur benutzenden MultiLang-datei
    ''' <summary>
    ''' Empty until setLang or setFile(…, True); getML returns "Error 1" while it is empty.
    ''' </summary>
    Dim gLang As String = "" 'Globale Variable. Inhaltet die benutzende Sprache

    ''' <summary>
    ''' Ruft die aktuell Gespeicherte Sprache aus der Gegebenen bzw. globalen (gLangFile) = MultiLanguage-Datei auf.
    ''' </summary>
    ''' <param name="sFile">Optional. Datei, deren erste Zeile die gespeicherte Sprache enthält.</param>
    ''' <returns>Aktuell gespeicherte Sprache</returns>
    ''' <remarks>Wurde der Optionale Parameter nicht verwendet, wird die globale Variable "gLangFile" verwendet.</remarks>
    Public Function getSavedLang(Optional ByVal sFile As String = "") As String

        Dim sText() As String

        If sFile = "" Then
            ' Uses UTF-8 like getLangs and getML, so the saved line, the combo entries and the set
            ' names compare equal.
            sText = System.IO.File.ReadAllLines(gLangFile, System.Text.Encoding.UTF8)
        Else
            sText = System.IO.File.ReadAllLines(sFile, System.Text.Encoding.UTF8)
        End If

        ' The first line holds the saved language; an empty file throws here.
        Return sText(0)
    End Function

    ''' <summary>
    ''' Gibt die Language - Sets (Z.B. ";[GermanDE ...") zurück
    ''' </summary>
    ''' <param name="sFile">Datei, in der nach Languagesets gesucht wird.</param>
    ''' <returns>List of Strings</returns>
    ''' <remarks>Firstline der Datei sollte ein Language-Set. Andere Einträge (selected) werden damit nicht erkannt.</remarks>
    Public Function getLangs(ByVal sFile As String) As List(Of String)
        Dim list As New List(Of String)
        ' getLangCount returns -1 only for an empty file, so a missing file throws instead of
        ' yielding "Error".
        If Me.getLangCount(sFile) <= 0 Then
            list.Add("Error")
            Return list
        End If
        Dim strArray() As String = System.IO.File.ReadAllLines(sFile, System.Text.Encoding.UTF8)
        Dim lastBracketPos As Integer
        For i As Integer = 0 To UBound(strArray)
            If strArray(i).StartsWith(";[") Then
                ' Strips ";[" and cuts at "//", without trimming: ";[GermanDE //x" gives "GermanDE
                ' ".
                strArray(i) = strArray(i).Substring(2)
                lastBracketPos = strArray(i).IndexOf("//")
                If lastBracketPos <> -1 Then
                    strArray(i) = strArray(i).Substring(0, lastBracketPos)
                End If
                list.Add(strArray(i))
            End If
        Next

        Return list
    End Function

    ''' <summary>
    ''' Set the actual Language.
    ''' </summary>
    ''' <param name="sLang">Language you want to use.</param>
    ''' <returns>1</returns>
    Public Function setLang(ByVal sLang As String)
        gLang = sLang
        Return 1
    End Function

    ''' <summary>
    ''' Use the here referenced File a Lang-File.
    ''' </summary>
    ''' <param name="sFile">Filepath (From Application Startup Dir)</param>
    ''' <param name="bSetSavedLang">Der OptionaleBooean-Wert ermöglicht das Setzen der Aktuell gespeicherten Sprache beim Setzen der Datei (Standart: false)</param>
    ''' <returns>Returns 1.</returns>
    ''' <remarks>Function must be called. If you want to use a Multilanguage.ini. </remarks>
    Public Function setFile(ByVal sFile As String, Optional ByVal bSetSavedLang As Boolean = False)
        gLangFile = sFile
        If bSetSavedLang = True Then
            gLang = Me.getSavedLang(sFile)
        End If
        Return 1 'Everything is OK
    End Function

    ''' <summary>
    ''' Liest einen Ausdruck entweder aus der MultiLanguageFile oder der aktuell definierten Datei zurück und gibt ihren Wert zurück.
    ''' </summary>
    ''' <param name="sExpression">Ausdruck</param>
    ''' <param name="sVariables">Optional: Parameter.</param>
    ''' <returns>String</returns>
    Public Function getML(ByVal sExpression As String, ByVal ParamArray sVariables() As String) As String
        Try
            'Checks
            If gLang = "" Then : getML = "Error 1" : Exit Function : End If
            If gLangFile = "" Then : getML = "Error2" : Exit Function : End If 'IsSet File?

            Dim langArray() As String = System.IO.File.ReadAllLines(gLangFile)
            Dim beginPos As Integer = -1

            For i = 1 To UBound(langArray)
                If langArray(i).StartsWith(";[") AndAlso Trim(Split(langArray(i).Substring(2), "//")(0)) = Trim(gLang) Then beginPos = i
            Next

            If beginPos = -1 Then
                getML = "Error3"
                Exit Function    'Language not found
            End If

            For i = beginPos + 1 To UBound(langArray)
                ' A line ending in "];" closes the set, and the search stops before reading it as
                ' an entry.
                If langArray(i).EndsWith("];") Then
                    getML = "Error4"
                    Exit Function
                End If 'Ende des Language-Sets erreicht, Ausdruck nicht gefunden

                ' Lines starting with "//" are comments inside a set.
                If Not langArray(i).StartsWith("//") Then
                    ' Only the text between the first and second "=" is used as the value. A
                    ' matching key with no "=" throws and is caught as "Error6".
                    Dim sTemp() As String = Split(langArray(i), "=")

                    If Trim(sTemp(0)) = Trim(sExpression) Then
                        Dim lastBracketPos As Integer = sTemp(1).IndexOf("//")
                        If lastBracketPos <> -1 Then
                            sTemp(1) = sTemp(1).Substring(0, lastBracketPos)
                        End If

                        If UBound(sVariables) >= 0 Then
                            ' Placeholders are filled after the "//" cut, so a "//" inside an
                            ' argument stays. On a count mismatch the result is "Error".
                            sTemp(1) = replaceParameters(sVariables, sTemp(1))
                        End If

                        ' "%n" in the file becomes a line break, for example "A%nB" gives two
                        ' lines.
                        sTemp(1) = sTemp(1).Replace("%n", vbCrLf)


                        Return Trim(sTemp(1))
                    End If
                End If
            Next

            ' Reached when the file ends before a "];" line closes the set.
            getML = "Error5"
        Catch ex As Exception
            ' Also covers a missing or unreadable file.
            getML = "Error6"
        End Try

    End Function

    ''' <summary>
    ''' Get the amount of Languages of a language file
    ''' </summary>
    ''' <param name="sFile">File</param>
    ''' <returns>Integer amount of Languages or -1 if the file is empty.</returns>
    ''' <remarks>any more errors around this class then you probably call this function without defining the file or anything else.</remarks>
    Public Function getLangCount(Optional ByVal sFile As String = "") As Integer
        Dim sContent As String = ""
        Dim iPos As Integer
        Dim iAnzahl As Integer

        'Read the File
        If sFile = "" Then
            sContent = System.IO.File.ReadAllText(gLangFile)
        Else
            sContent = System.IO.File.ReadAllText(sFile)
        End If


        'Check if file is empty
        If sContent = "" Then : Return -1 : End If

        'Start counting
        iAnzahl = 0
        ' The search starts at index 0. The loop ends after at most 1001 matches.
        iPos = -1
        For i As Integer = 0 To 1000
            iPos = sContent.IndexOf(";[", iPos + 1)

            If iPos <> -1 Then
                iAnzahl = iAnzahl + 1
            Else
                Exit For
            End If
        Next

        'Return
        Return iAnzahl
    End Function

    Public Function getVarCount(ByVal data As String) As Integer
        Dim iNumber As Integer = 0 'Number of Vars
        Dim iPos As Integer = 0 'Position of %var-Code
        Dim iLen As Integer = Len(data)

        For i = 0 To iLen
            ' The search starts at index 1, so a "%var" at index 0 is not counted.
            iPos = data.IndexOf("%var", iPos + 1)
            If iPos <> -1 Then
                iNumber = iNumber + 1
            Else
                Exit For
            End If
        Next

        Return iNumber
    End Function

    Private Function replaceParameters(ByVal parameters As System.Array, ByVal data As String) As String
        Dim sVars() As String = CType(parameters, String())
        ' The leading space moves a "%var" at the start of the text off index 0 so getVarCount
        ' counts it. It is removed again at the end.
        data = data.Insert(0, " ")

        ' The number of arguments must equal the number of "%var" markers, otherwise the result is
        ' "Error".
        If UBound(sVars) + 1 = getVarCount(data) Then 'Check ob Parameter nummer gleich %var-Anzahl

            Dim iPos As Integer
            For i = 0 To getVarCount(data) - 1
                ' Each pass fills the first remaining "%var", so arguments go in order: " Hi %var,
                ' %var" with ("A","B") gives "Hi A, B".
                iPos = data.IndexOf("%var")
                data = data.Remove(iPos, 4)
                data = data.Insert(iPos, sVars(i))
            Next

            data = data.Remove(0, 1)

            Return data

        Else
            Return "Error"
        End If


    End Function

    ''' <summary>
    ''' form and combo are reused across calls and are built only once.
    ''' </summary>
    Dim form As New Form
    Dim combo As New ComboBox
    Dim boolFormControlsWritten As Boolean = False
    ''' <summary>
    ''' Remembers the file for button_Click.
    ''' </summary>
    Dim tempLangFile As String = ""

    ''' <summary>
    ''' Zeigt das Formular an, mit Hilfe dessen die Sprache der Anwendung geändert werden kann.
    ''' </summary>
    ''' <param name="sFile"></param>
    Public Sub formLangSelect(ByVal sFile As String)
        If sFile = "" Then
            Exit Sub
        End If

        ' Controls and the Click handler are added only on the first call, so repeated calls add
        ' no duplicates.
        If Not boolFormControlsWritten = True Then 'Check ob die Labels schon vorhanden sind, um die Paints zu vermeiden

            With form
                .Text = "Select Your Language"
                .FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
                .Size = New Size(230, 115)
                .StartPosition = Windows.Forms.FormStartPosition.CenterScreen
            End With

            Dim lbl As New Label()
            Dim okButt As New Button()

            With combo
                .Location = New Point(70, 20)
                .Width = .Width + 10
            End With

            With lbl
                .Text = "Language"
                .Location = New Point(8, 20)
            End With

            With okButt
                .Text = "OK"
                ' Aligns the button's right edge with the combo's, so it depends on the combo
                ' width set above.
                .Location = New Point(combo.Location.X + combo.Width - okButt.Width, 50)
            End With

            form.Controls.Add(combo)
            form.Controls.Add(lbl)
            form.Controls.Add(okButt)

            boolFormControlsWritten = True
            AddHandler okButt.Click, AddressOf button_Click


        End If

        tempLangFile = sFile
        ' The list is rebuilt on every call, so another file replaces the previous entries.
        combo.Items.Clear()
        Dim langArray As New List(Of String)
        langArray = getLangs(sFile)
        combo.Text = "Select your Language"
        For i As Integer = 0 To langArray.Count - 1
            combo.Items.Add(langArray(i))
        Next
        form.ShowDialog()
    End Sub

    'Click-event from OK-Button
    Private Sub button_Click(ByVal sender As Object, ByVal e As EventArgs)
        Try
            If combo.SelectedIndex <> -1 Then
                form.Close()

                ' Compares against the file's first line, not gLang.
                If combo.Items(combo.SelectedIndex) = getSavedLang(tempLangFile) Then
                    MessageBox.Show("You already have this Language saved!", "Information", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    Dim reader = New StreamReader(tempLangFile)
                    Dim lineList As New List(Of String)

                    'Read lines to list
                    Do Until reader.EndOfStream
                        lineList.Add(reader.ReadLine)
                    Loop
                    reader.Close()

                    lineList(0) = combo.Items(combo.SelectedIndex)

                    'Write File
                    Dim file As New System.IO.StreamWriter(tempLangFile)
                    For Each line As String In lineList
                        file.WriteLine(line)
                    Next
                    file.Flush()
                    file.Close()

                    'Write Info, that a restart is necessary.
                    If MessageBox.Show("Restart Application to change the Language to " & combo.Items(combo.SelectedIndex) & "?", "Restart", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                        ' gLang changes only through setLang or setFile, so this instance keeps
                        ' the old language until it restarts.
                        Application.Restart()
                    End If
                End If


            Else
                MessageBox.Show("You must select a Language", "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        Catch ex As Exception
            ' Any read or write failure above ends up here.
            MessageBox.Show("Unknown Error. Try it again, please.", "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

End Class
