Option Explicit On
Module mdDatei
    ''' <summary>
    ''' Shared demo flag, set by StatusPrüfen and overwritten by frmLizenz, which shows the licence
    ''' controls only while it is True.
    ''' </summary>
    Public Demo As Boolean
    ''' <summary>
    ''' Interface texts by index 0 to 50; SpracheSetzen fills only some indices, and the rest stay
    ''' Nothing.
    ''' </summary>
    Public Sprache(50) As String
    ''' <summary>
    ''' Licence fields in file order: 0 is the language digit, 1 the five characters at positions 6
    ''' to 10, 2 the company, 3 the town and 4 the country.
    ''' </summary>
    Public Liz(4) As String
    Public Sub StatusPrüfen()

        DateiLesen()
        ' Demo mode is chosen when the trimmed company field is exactly "Demo".
        If Liz(2) = "Demo" Then
            Demo = True
        Else
            Demo = False
        End If
    End Sub
    Private Sub DateiLesen()
        Dim Code As New clsCode
        Dim Text As String

        ' ReadAllText fails on a missing or unreadable file, and the exception passes to the
        ' caller. The load handler of frmLizenz calls this from inside a Catch, so there it is not
        ' caught again.
        Text = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\source\liz.inop")

        ' Uses the same 23 that frmLizenz.DateiSchreiben passes to TextCode, so both sides must
        ' change together.
        Text = Code.TextDecode(23, Text)

        ' Mid is 1-based and returns a shorter or empty string when the text ends early, so a
        ' short file yields empty fields rather than an error. For example, the company occupies
        ' positions 11 to 60, the town 61 to 110 and the country 111 to 160.
        Liz(0) = CStr(Mid(Text, 1, 1))
        Liz(1) = Mid(Text, 6, 5)
        Liz(2) = Trim(CStr(Mid(Text, 11, 50)))
        Liz(3) = Trim(CStr(Mid(Text, 61, 50)))
        Liz(4) = Trim(CStr(Mid(Text, 111, 50)))

        ' Runs after Liz(0) is set, since the language choice depends on it.
        SpracheSetzen()

    End Sub
    Private Sub SpracheSetzen()

        ' Liz(0) is converted to a number for the comparison. "0" gives German, any other digit
        ' gives English, and a non-numeric value such as an empty string raises an exception.
        If Liz(0) = 0 Then
            Sprache(0) = "Deutsch"
            Sprache(1) = "Englisch"
            Sprache(2) = "Einstellungen"
            Sprache(3) = "Schließen"
            Sprache(4) = "Lizenz speichern"
            Sprache(5) = "Speichern"
            Sprache(6) = "Firma:"
            Sprache(7) = "Ort:"
            Sprache(8) = "Land:"
            Sprache(9) = "Lizenznummer:"
            Sprache(10) = "Sprache:"
            Sprache(15) = "Lizenziert für "
            Sprache(16) = "Optionen"
            Sprache(17) = "Info über"
            Sprache(20) = "Feiertage in MS Project-Kalender eintragen"
            Sprache(21) = "Land:"
            Sprache(22) = "Sprache:"
            Sprache(23) = "Datum:"
            Sprache(24) = "Feiertag Englisch:"
            Sprache(25) = "Feiertag Landessprache:"
            Sprache(26) = "Ab Jahr:"
            Sprache(27) = "Bis Jahr:"
            Sprache(28) = "Datei:"
            Sprache(29) = "Kalender:"
            Sprache(30) = "Übersicht:"
            Sprache(31) = "Aktuelle Datei"
            Sprache(32) = "Hinzufügen"
            Sprache(33) = "Eintragen"
            Sprache(34) = "Eintragungen abgeschlossen."
            Sprache(35) = "Hinweis"
            Sprache(36) = "Datumauswahl ist nicht verarbeitbar."
            Sprache(37) = "Englisch"
            Sprache(38) = "Landessprache"
            Sprache(39) = "Datum im Format tt.mm. z.B. 24.12. eingeben."
            Sprache(40) = "Es muss noch ein Kalender angegeben werden."
            Sprache(41) = "MS Project hat keine aktuelle Datei oder ist noch nicht gestartet."
        Else
            Sprache(0) = "German"
            Sprache(1) = "English"
            Sprache(2) = "Settings"
            Sprache(3) = "Close"
            Sprache(4) = "Save licence"
            Sprache(5) = "Save"
            Sprache(6) = "Company:"
            Sprache(7) = "Town:"
            Sprache(8) = "County:"
            Sprache(9) = "Licence number:"
            Sprache(10) = "Language:"
            Sprache(15) = "Licenced for "
            Sprache(16) = "Settings"
            Sprache(17) = "Info about"
            Sprache(20) = "Insert holidays into MS Project calendar"
            Sprache(21) = "Country:"
            Sprache(22) = "Language:"
            Sprache(23) = "Date:"
            Sprache(24) = "Holiday English:"
            Sprache(25) = "Holiday local language:"
            Sprache(26) = "From year:"
            Sprache(27) = "To year:"
            Sprache(28) = "File:"
            Sprache(29) = "Calendar:"
            Sprache(30) = "Overview:"
            Sprache(31) = "Actual file"
            Sprache(32) = "Add"
            Sprache(33) = "Insert"
            Sprache(34) = "Inserting finished"
            Sprache(35) = "Note"
            Sprache(36) = "Dates cannot be processed."
            Sprache(37) = "English"
            Sprache(38) = "Local language"
            Sprache(39) = "Enter date in the format dd.mm. eg 24.12."
            Sprache(40) = "Please enter a calender name."
            Sprache(41) = "MS Project as no actual file or is not started ."

        End If

    End Sub
End Module
