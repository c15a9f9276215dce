Imports MySqlLib3
Imports System.IO.Path
Imports ETS2_Dieselpreisupdater.My
Imports System.Reflection
Imports Zimpler

''' <summary>
''' Fetches one diesel price per country from a remote query endpoint, writes those prices into the
''' country definition files of a zipped mod package under My Documents, and localizes the program's
''' forms. preise_updaten fills the twelve country fields and then calls prüfen, which picks the
''' plain or extended package from the options file and hands off to daten_einsetzen to unpack,
''' patch, repack and clean up. The module-level string fields are the state these steps share: the
''' prices, the modifikation flag set by prüfen, and isfunction, which decides whether a success
''' message appears. update_suchen compares a remote version string with the running version.
''' sprache_initialisieren loads the language table and applies the chosen texts to four forms.
''' </summary>
Module functions
    ''' <summary>
    ''' Reused by every query in preise_updaten; each assignment replaces the previous result before
    ''' its first row is read.
    ''' </summary>
    Dim rc As MySqlLib.ResultCollection
    Private db As MySqlLib = New MySqlLib("http://fuel-prices.example/Manager_DB_scriptfiles/query.php", True)

    'Vorbereitungen'
    Public ml As MultiLanguage = New MultiLanguage
    ''' <summary>
    ''' Base for every path in this module: the mod folder, the settings folder holding options.st
    ''' and sprache.st, and the unpacked language file.
    ''' </summary>
    Private mydocuments As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString
    ''' <summary>
    ''' Price text per country exactly as the query returns it; daten_einsetzen appends it unchanged
    ''' after "fuel_price: ", so until preise_updaten runs each stays empty and the written line
    ''' ends after the colon.
    ''' </summary>
    Public austria As String = ""
    Public belgium As String = ""
    Public czech As String = ""
    Public france As String = ""
    Public germany As String = ""
    Public italy As String = ""
    Public luxembourg As String = ""
    Public netherlands As String = ""
    Public poland As String = ""
    Public slovakia As String = ""
    Public switzerland As String = ""
    Public uk As String = ""
    ''' <summary>
    ''' Only the value "update" makes daten_einsetzen show the success message; any other value
    ''' updates the files silently.
    ''' </summary>
    Public isfunction As String = "none"
    ''' <summary>
    ''' Set by prüfen to "true" when the options file asks for the extended package, otherwise
    ''' "none"; daten_einsetzen branches on it.
    ''' </summary>
    Public modifikation As String = "none"
    ''' <summary>
    ''' Stays "n/a" until update_suchen runs, then becomes "yes" when a newer version was found and
    ''' "no" otherwise.
    ''' </summary>
    Public Update_stat As String = "n/a"


    Sub get_go()
        ' Only loads the page in the main form's browser control; nothing here waits for or reads
        ' the response.
        Form1.WebBrowser1.Navigate("http://fuel-prices.example/sprit/auslesen.php")
    End Sub

    Sub preise_updaten()
        ' Set before the queries so the returned text is decoded as ISO-8859-1.
        db.Encoding = System.Text.Encoding.GetEncoding("ISO-8859-1")

        ' Each country takes its own query and reads column preis from the first row, so the table
        ' is expected to hold a row for each of the twelve names used here.
        rc = db.Query("SELECT preis FROM spritpreise WHERE land = 'austria'")
        austria = rc.Row(0).Columns("preis")
        rc = db.Query("SELECT preis FROM spritpreise WHERE land = 'belgium'")
        belgium = rc.Row(0).Columns("preis")
        rc = db.Query("SELECT preis FROM spritpreise WHERE land = 'czech'")
        czech = rc.Row(0).Columns("preis")
        rc = db.Query("SELECT preis FROM spritpreise WHERE land = 'france'")
        france = rc.Row(0).Columns("preis")
        rc = db.Query("SELECT preis FROM spritpreise WHERE land = 'germany'")
        germany = rc.Row(0).Columns("preis")
        rc = db.Query("SELECT preis FROM spritpreise WHERE land = 'italy'")
        italy = rc.Row(0).Columns("preis")
        rc = db.Query("SELECT preis FROM spritpreise WHERE land = 'luxembourg'")
        luxembourg = rc.Row(0).Columns("preis")
        rc = db.Query("SELECT preis FROM spritpreise WHERE land = 'netherlands'")
        netherlands = rc.Row(0).Columns("preis")
        rc = db.Query("SELECT preis FROM spritpreise WHERE land = 'poland'")
        poland = rc.Row(0).Columns("preis")
        rc = db.Query("SELECT preis FROM spritpreise WHERE land = 'slovakia'")
        slovakia = rc.Row(0).Columns("preis")
        rc = db.Query("SELECT preis FROM spritpreise WHERE land = 'switzerland'")
        switzerland = rc.Row(0).Columns("preis")
        rc = db.Query("SELECT preis FROM spritpreise WHERE land = 'uk'")
        uk = rc.Row(0).Columns("preis")

        ' Writing starts only after all twelve prices are loaded, so the files are patched with
        ' values from this run only.
        prüfen()

    End Sub

    Sub prüfen()
        Dim options As String
        ' Without the mod folder nothing is written and only a localized warning is shown.
        If My.Computer.FileSystem.DirectoryExists(mydocuments & "\Euro Truck Simulator 2\mod") Then
            options = My.Computer.FileSystem.ReadAllText(mydocuments & "\RenroNor\Dieselupdater\options.st")
            ' A plain substring test: any occurrence of "real: true" anywhere in options.st
            ' selects the extended package.
            If options.Contains("real: true") Then
                modifikation = "true"
                daten_einsetzen()
            Else
                modifikation = "none"
                daten_einsetzen()
            End If
        Else
            MsgBox(ml.getML("ets2_fehler"), MsgBoxStyle.Exclamation)
        End If


    End Sub

    Private Sub daten_einsetzen()
        ' Both branches follow the same steps on different names: remove the other variant's zip,
        ' write the embedded package, unpack it, patch the country files, zip the folder back over
        ' the written package and delete the folder.
        If modifikation = "true" Then
            Try
                ' Removing the other variant keeps only one of the two price packages in the mod
                ' folder; the empty Catch lets a missing file pass.
                My.Computer.FileSystem.DeleteFile(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise.zip")
            Catch ex As Exception

            End Try
            ' Overwrites any earlier package with the embedded original, so each run patches fresh
            ' files rather than the last run's output.
            System.IO.File.WriteAllBytes(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended.zip", My.Resources.zDieselpreise_extended)

            Using zip As ZipFile = ZipFile.FromFile(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended.zip")
                zip.ExportAll(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended")
            End Using

            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\def\country\austria.sii", 7, "     fuel_price: " & austria)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\def\country\belgium.sii", 7, "     fuel_price: " & belgium)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\def\country\czech.sii", 7, "     fuel_price: " & czech)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\def\country\france.sii", 7, "     fuel_price: " & france)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\def\country\germany.sii", 7, "     fuel_price: " & germany)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\def\country\italy.sii", 7, "     fuel_price: " & italy)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\def\country\luxembourg.sii", 7, "     fuel_price: " & luxembourg)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\def\country\netherlands.sii", 7, "     fuel_price: " & netherlands)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\def\country\poland.sii", 7, "     fuel_price: " & poland)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\def\country\slovakia.sii", 7, "     fuel_price: " & slovakia)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\def\country\switzerland.sii", 7, "     fuel_price: " & switzerland)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\def\country\uk.sii", 7, "     fuel_price: " & uk)


            ' AddFolder with True and saving under the same zip name replaces the unpacked
            ' original with the patched copy.
            Using aZip = New Zimpler.ZipFile()
                aZip.AddFolder(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended", True)
                aZip.Save(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended.zip")
            End Using
            ' Deletes the unpacked copy once the zip is saved, leaving only the zip in the mod
            ' folder.
            My.Computer.FileSystem.DeleteDirectory(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended\", FileIO.DeleteDirectoryOption.DeleteAllContents)
        Else
            Try
                My.Computer.FileSystem.DeleteFile(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise_extended.zip")
            Catch ex As Exception

            End Try
            System.IO.File.WriteAllBytes(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise.zip", My.Resources.zDieselpreise)

            Using zip As ZipFile = ZipFile.FromFile(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise.zip")
                zip.ExportAll(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise")
            End Using

            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\def\country\austria.sii", 7, "     fuel_price: " & austria)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\def\country\belgium.sii", 7, "     fuel_price: " & belgium)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\def\country\czech.sii", 7, "     fuel_price: " & czech)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\def\country\france.sii", 7, "     fuel_price: " & france)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\def\country\germany.sii", 7, "     fuel_price: " & germany)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\def\country\italy.sii", 7, "     fuel_price: " & italy)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\def\country\luxembourg.sii", 7, "     fuel_price: " & luxembourg)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\def\country\netherlands.sii", 7, "     fuel_price: " & netherlands)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\def\country\poland.sii", 7, "     fuel_price: " & poland)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\def\country\slovakia.sii", 7, "     fuel_price: " & slovakia)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\def\country\switzerland.sii", 7, "     fuel_price: " & switzerland)
            ChangeLine(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\def\country\uk.sii", 7, "     fuel_price: " & uk)

            Using aZip = New Zimpler.ZipFile()
                aZip.AddFolder(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise", True)
                aZip.Save(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise.zip")
            End Using

            My.Computer.FileSystem.DeleteDirectory(mydocuments & "\Euro Truck Simulator 2\mod\zDieselpreise\", FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
        If isfunction = "update" Then
            MsgBox(ml.getML("diesel_updated"), MsgBoxStyle.Information, "Erfolgreich")
        End If


    End Sub

    ''' <summary>
    ''' Reads the whole file into a list, replaces one line counted from 1, and writes every line
    ''' back. For lineNumber 7 the entry at index 6 changes; a file with 6 or fewer lines is
    ''' rewritten unchanged, and every line, the last included, ends with a newline.
    ''' </summary>
    Private Sub ChangeLine(file As String, lineNumber As UInteger, newvalue As String)
        'https://msdn.microsoft.com/en-us/library/cwhahh2k(v=vs.110).aspx
        Dim reader As New IO.StreamReader(file)
        Dim lines As New List(Of String)
        While (Not reader.EndOfStream)
            lines.Add(reader.ReadLine())
        End While
        reader.Close()
        If lines.Count >= lineNumber Then lines(lineNumber - 1) = newvalue
        ' A new StreamWriter truncates the file, so the reader has to be closed first to release
        ' it.
        Dim writer As New IO.StreamWriter(file)
        For Each line In lines
            writer.WriteLine(line)
        Next
        writer.Flush()
        writer.Close()
    End Sub

    Sub update_suchen()
        '0. Modulklasse vorbereiten '
        Dim internet As New Net.WebClient

        Dim ergebnis As String
        ' Expected to hold just a version string such as 1.2.0 that the Version constructor can
        ' parse.
        ergebnis = internet.DownloadString("http://updates.example/downloads/dieselpreisupdater/version.txt")

        ' Compares component by component: remote 1.2.0 against running 1.1.5 is newer, so the
        ' changelog form opens and the main form closes; an equal or older version only sets
        ' Update_stat to "no".
        If New Version(ergebnis) > My.Application.Info.Version Then
            'Sofern neue Version erkannt wurde.'
            Update_stat = "yes"
            Changelog.Show()
            Form1.Close()
        Else

            Update_stat = "no"
            Exit Sub
        End If
    End Sub

    Sub sprache_initialisieren()
        Dim sprache As String = ""
        ' Reads the saved language choice; if the file cannot be read, English is used and written
        ' back so the next start finds it.
        Try
            sprache = My.Computer.FileSystem.ReadAllText(My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString & "\RenroNor\Dieselupdater\sprache.st")
        Catch ex As Exception
            sprache = "English"
            My.Computer.FileSystem.WriteAllText(My.Computer.FileSystem.SpecialDirectories.MyDocuments.ToString & "\RenroNor\Dieselupdater\sprache.st", sprache, False)
        End Try
        ' The embedded language table is written out on every call, replacing any copy on disk,
        ' before it is passed to setFile.
        System.IO.File.WriteAllText(mydocuments & "\RenroNor\Dieselupdater\Multilanguage.txt", My.Resources.Multilanguage)
        ml.setFile(functions.mydocuments & "\RenroNor\Dieselupdater\Multilanguage.txt", False)

        ' Substring tests with English checked first; text containing neither name leaves the
        ' language unset here.
        If sprache.Contains("English") Then
            ml.setLang("English")

        ElseIf sprache.Contains("Deutsch") Then
            ml.setLang("Deutsch")
        End If
        ' The same title key is applied to all four forms.
        Form1.Text = ml.getML("titel")
        Optionen.Text = ml.getML("titel")
        Info.Text = ml.getML("titel")
        Changelog.Text = ml.getML("titel")

        Form1.Label1.Text = ml.getML("form1_headline")
        Form1.MetroPanelCategoryH1.TextHeadline = ml.getML("form1_button1_headline")
        Form1.MetroPanelCategoryH1.TextSubline = ml.getML("form1_button1_text")
        Form1.MetroPanelCategoryH2.TextHeadline = ml.getML("form1_button2_headline")
        Form1.MetroPanelCategoryH2.TextSubline = ml.getML("form1_button2_text")
        Form1.MetroPanelCategoryH4.TextHeadline = ml.getML("form1_button3_headline")
        Form1.MetroPanelCategoryH3.TextHeadline = ml.getML("form1_button4_headline")

        Info.MetroPanelCategoryH1.TextHeadline = ml.getML("info_button1_headline")
        Info.MetroPanelCategoryH3.TextSubline = ml.getML("info_button3_text")
        Info.LinkLabel1.Text = ml.getML("info_feedback")

        Optionen.Label1.Text = ml.getML("einstellungen_headline")
        Optionen.MetroPanelCategoryH3.TextHeadline = ml.getML("einstellungen_button1_headline")
        Optionen.MetroPanelSelection2.TextSubline = ml.getML("einstellungen_mod2_text")
        Optionen.LinkLabel3.Text = ml.getML("einstellungen_modsint")
        Optionen.MetroPanelCategoryH2.TextHeadline = ml.getML("einstellungen_button2_headline")
        Optionen.MetroPanelCategoryH1.TextHeadline = ml.getML("einstellungen_sprache")
        Optionen.LinkLabel4.Text = ml.getML("einstellungen_updatessuchen")
        Optionen.sprache.Text = ml.getML("sprache")


    End Sub
End Module
