''' <summary>
''' Loads a language list and a holiday list from fixed-width encoded files in the application's
''' source folder, works out each holiday's date for the chosen start year, and shows the holidays
''' in a grid where the user ticks the ones to enter. On load, the language file fills cboSprache,
''' the holiday file for the chosen code fills dtTage/dvTage bound to dgTage, and DatumSetzen fills
''' the date and default tick per holiday type, which is column 3. Changing the language rereads the
''' holiday file, and changing a year recomputes the dates. cmdEintragen opens a project, reads its
''' major version, and passes each ticked row to an mdProject or mdProject11 routine chosen by type.
''' SpracheID, set from cboSpracheDarstellung, picks whether the English or the local name column is
''' passed.
''' </summary>
Public Class frmFeiertage


    Dim dtSprache As New DataTable
    Dim dvSprache As DataView
    ''' <summary>
    ''' Replaced by a new table on every TagDateiLesen call, so dvTage and the grid are rebound each
    ''' time and rows added by cmdHinzu do not survive a language change.
    ''' </summary>
    Dim dtTage As New DataTable
    Dim dvTage As DataView
    Dim dtKal As New DataTable
    Dim dvKal As DataView
    ''' <summary>
    ''' Grid column index of the name handed to the entry routines: 2 for the local name, 1 for the
    ''' English name. It stays 0 until cboSpracheDarstellung's selection changes.
    ''' </summary>
    Dim SpracheID As Short

    Private Sub frmFeiertage_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim x As Integer

        ' The year combos get eleven entries: the current year and the ten that follow it.
        StatusPrüfen()

        'Jahre einsetzen
        For x = Year(Now) To Year(Now) + 10
            cboJahr.Items.Add(x)
            cboJahreBis.Items.Add(x)
        Next

        ' Index 0 and index 1 map to SpracheID 2 and 1 in
        ' cboSpracheDarstellung_SelectedIndexChanged, so their order fixes which name column is
        ' used.
        With cboSpracheDarstellung.Items
            .Add(Sprache(38))
            .Add(Sprache(37))
        End With

        'Sprachdatei laden
        SprachDateiLesen("lang")

        ' Moving the selection from none to 0 raises the change handler, which sets SpracheID to
        ' 2. The language file is read before "de" is selected because SelectedValue can only
        ' match once the data source and ValueMember are bound.
        cboSpracheDarstellung.SelectedIndex = 0
        cboSprache.SelectedValue = "de"
        cboJahr.SelectedIndex = 0
        cboJahreBis.SelectedIndex = 0

        'Feiertage-Liste laden
        TagDateiLesen(cboSprache.SelectedValue)

        'Datum einsetzen
        DatumSetzen(cboJahr.Text)
        ' The grid generates its columns from the bound view, so type and value can only be hidden
        ' after TagDateiLesen has bound it.
        dgTage.Columns(3).Visible = False
        dgTage.Columns(4).Visible = False
        SpracheSetzen()
    End Sub

    ''' <summary>
    ''' Reads the whole file and splits it into 213-character records, decoding each one with
    ''' clsCode.TextDecode. A counter that starts at 25 and rises by one per record is passed with
    ''' each record. Mid past the end of the text returns an empty string, which ends the loop, so a
    ''' shorter last record is still read. The resulting view becomes the data source of cboSprache,
    ''' with the code as the value.
    ''' </summary>
    Private Sub SprachDateiLesen(ByVal Datei As String)
        Dim cd As New clsCode
        Dim strInhalt As String

        Dim strZeichen As String
        Dim rowEin As DataRow
        Dim strAlles As String

        Dim Zeile As Integer = 25

        'Inhalt einlesen
        strInhalt = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\source\" & Datei & ".inop")

        'DAtentabelle aufsetzen
        With dtSprache
            .Columns.Add("code", GetType(String))
            .Columns.Add("Eng", GetType(String))
            .Columns.Add("Land", GetType(String))

            Do While strInhalt <> ""
                'Einen Satz lesen
                strZeichen = Mid(strInhalt, 1, 213)
                strInhalt = Mid(strInhalt, 214)

                'Template einfügen
                rowEin = .NewRow

                'Entschlüsseln
                strAlles = cd.TextDecode(Zeile, strZeichen)
                ' Decoded layout: characters 1-5 hold the code, 13-112 the English name and
                ' 114-213 the local name.
                rowEin.Item(0) = Trim(Mid(strAlles, 1, 5))      'Code
                rowEin.Item(1) = Trim(Mid(strAlles, 13, 100))   'Engl Bezeichnung
                rowEin.Item(2) = Trim(Mid(strAlles, 114, 100))  'Örtlich, Landessprache
                .Rows.Add(rowEin)
                Zeile += 1

                ' In the Demo state, reading stops right after the record whose code starts with
                ' "de" has been added, so the list holds only the records up to and including it.
                If Demo Then
                    'Demoversion, nur einen Datensatz lesen
                    If Mid(strAlles, 1, 2) = "de" Then Exit Do
                End If

            Loop
        End With

        'Sortieren
        dvSprache = New DataView(dtSprache)
        ' A zero in Liz(0) lists languages by local name; any other value lists them by
        ' English name.
        If CDbl(Liz(0)) = 0 Then dvSprache.Sort = "Land" Else dvSprache.Sort = "Eng"
        With cboSprache
            .DataSource = dvSprache
            If CDbl(Liz(0)) = 0 Then .DisplayMember = "Land" Else .DisplayMember = "Eng"
            .ValueMember = "code"
        End With

    End Sub

    ''' <summary>
    ''' Datei is the language code chosen in cboSprache, so each language has its own holiday file.
    ''' Record splitting and the per-record counter work as in SprachDateiLesen. Date and tick
    ''' columns are left empty here for DatumSetzen to fill. Every other method in the form
    ''' addresses these columns by position: 0 date, 1 English, 2 local, 3 type, 4 value, 5 tick.
    ''' </summary>
    Private Sub TagDateiLesen(ByVal Datei As String)
        Dim cd As New clsCode
        Dim strInhalt As String

        Dim strZeichen As String
        Dim rowEin As DataRow
        Dim strAlles As String

        Dim Zeile As Integer = 25

        'Inhalt einlesen
        dtTage = New DataTable

        strInhalt = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\source\" & Datei & ".inop")

        'DAtentabelle aufsetzen
        With dtTage
            .Columns.Add("Datum", GetType(DateTime))
            .Columns.Add("Eng", GetType(String))
            .Columns.Add("Land", GetType(String))
            .Columns.Add("Art", GetType(String))
            .Columns.Add("Wert", GetType(String))
            .Columns.Add("Einfügen", GetType(Boolean))

            Do While strInhalt <> ""
                'Einen Satz lesen
                strZeichen = Mid(strInhalt, 1, 213)
                strInhalt = Mid(strInhalt, 214)

                'Template einfügen
                rowEin = .NewRow

                'Entschlüsseln
                strAlles = cd.TextDecode(Zeile, strZeichen)
                ' Decoded layout: characters 1-9 hold the value, 11-12 the type, 13-112 the
                ' English name and 114-213 the local name.
                rowEin.Item(4) = Trim(Mid(strAlles, 1, 9))       'Wert
                rowEin.Item(1) = Trim(Mid(strAlles, 13, 100))    'Feiertag Englisch
                rowEin.Item(2) = Trim(Mid(strAlles, 114, 100))   'Feiertag Und Dialekt
                rowEin.Item(3) = Trim(Mid(strAlles, 11, 2))      'Art

                .Rows.Add(rowEin)

                Zeile += 1
            Loop
        End With

        dvTage = New DataView(dtTage)
        With dgTage
            .DataSource = dvTage
        End With

    End Sub

    ''' <summary>
    ''' Fills the date column of every row for the given year, and for some types sets the tick,
    ''' according to the type in column 3. Fixed-day values give the day in the first two characters
    ''' and the month from the third onward, so "2512" gives day 25 and month 12. Ticks are only
    ''' ever set to True here. A rerun, such as a year change, therefore ticks the default types
    ''' again while leaving other rows as the user set them.
    ''' </summary>
    Private Sub DatumSetzen(ByVal Jahr)
        Dim dtOst As DateTime
        Dim Monat As Integer
        Dim Tag As Integer

        For Each rowEin As DataRow In dtTage.Rows
            Select Case rowEin.Item(3)
                ' Types 0 and 2 are fixed days, but only type 0 is ticked by default.
                Case 0, 2        'Fester Tag
                    Try
                        ' If the text from the third character does not convert to a number, the
                        ' month is read from the fourth, which leaves room for one separator
                        ' between day and month.
                        Monat = Mid(rowEin.Item(4).ToString, 3)
                    Catch ex As Exception
                        Monat = Mid(rowEin.Item(4).ToString, 4)
                    End Try

                    Tag = Mid(rowEin.Item(4).ToString, 1, 2)
                    rowEin.Item(0) = DateSerial(Jahr, Monat, Tag)
                    If rowEin.Item(3) = 0 Then
                        rowEin.Item(5) = True
                    End If

                ' Types 1 and 3 take Easter from the "ost" file, and types 15 and 16 take it from
                ' "ostort". Only 1 and 15 are ticked by default.
                Case 1, 3, 15, 16        'Feiertag Ostern / Karfreitag
                    'Ostern suchen
                    If rowEin.Item(3) = 1 Or rowEin.Item(3) = 3 Then
                        dtOst = OsternSuchen(Jahr, "ost")
                    Else
                        dtOst = OsternSuchen(Jahr, "ostort")
                    End If
                    ' Wert is a day offset from Easter; negative values give earlier days. A year
                    ' missing from the file keeps the default date, which cmdEintragen drops.
                    rowEin.Item(0) = If(dtOst = Nothing, dtOst, DateAdd(DateInterval.Day, rowEin.Item(4), dtOst))

                    If rowEin.Item(3) = 1 Or rowEin.Item(3) = 15 Then rowEin.Item(5) = True

                ' Type 4 is computed by BußBettag and is not ticked here.
                Case 4
                    rowEin.Item(0) = BußBettag(Jahr)

                Case 5, 6, 9, 10
                    Try
                        Monat = Mid(rowEin.Item(4).ToString, 3)
                    Catch ex As Exception
                        Monat = Mid(rowEin.Item(4).ToString, 4)
                    End Try
                    Tag = Mid(rowEin.Item(4).ToString, 1, 2)
                    rowEin.Item(0) = DateSerial(Jahr, Monat, Tag)

                    If rowEin.Item(3) = 5 Or rowEin.Item(3) = 9 Then
                        rowEin.Item(5) = True
                    End If

                ' Types 7 and 8 move the given day back to a Monday, and types 17 and 18 move it
                ' back to a Thursday. Only the lower type of each pair is ticked.
                Case 7, 8
                    rowEin.Item(0) = Montag(Jahr, rowEin.Item(4).ToString)
                    If rowEin.Item(3) = 7 Then
                        rowEin.Item(5) = True
                    End If

                Case 11 To 13
                    Try
                        Monat = Mid(rowEin.Item(4).ToString, 3)
                    Catch ex As Exception
                        Monat = Mid(rowEin.Item(4).ToString, 4)
                    End Try
                    Tag = Mid(rowEin.Item(4).ToString, 1, 2)
                    rowEin.Item(0) = DateSerial(Jahr, Monat, Tag)

                    rowEin.Item(5) = True

                Case 14, 19
                    Try
                        Monat = Mid(rowEin.Item(4).ToString, 3)
                    Catch ex As Exception
                        Monat = Mid(rowEin.Item(4).ToString, 4)
                    End Try
                    Tag = Mid(rowEin.Item(4).ToString, 1, 2)
                    rowEin.Item(0) = DateSerial(Jahr, Monat, Tag)
                    rowEin.Item(5) = True

                Case 17, 18        'Feiertag Donnerstag
                    rowEin.Item(0) = Donnerstag(Jahr, rowEin.Item(4).ToString)
                    If rowEin.Item(3) = 17 Then
                        rowEin.Item(5) = True
                    End If

                Case Else
            End Select
        Next

        ' The view is sorted by date ascending, so grid order can differ from row order in dtTage.
        ' Any failure while sorting is ignored.
        Try
            dgTage.Columns(0).SortMode = DataGridViewColumnSortMode.Automatic
            dgTage.Sort(dgTage.Columns(0), System.ComponentModel.ListSortDirection.Ascending)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Scans a file of 10-character records laid out as day in characters 1-2, month in 4-5 and
    ''' year in 7-10, and returns the date of the first record whose year text equals Jahr. If no
    ''' record matches, the function returns the default Date, which DatumSetzen tests for.
    ''' </summary>
    Private Function OsternSuchen(ByVal Jahr As String, ByVal Datei As String) As Date
        Dim Text As String
        Dim Wert As String

        'Ostern berechnen
        Text = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\source\" & Datei & ".inop")

        Do While Text <> ""
            'Einen Satz lesen
            Wert = Mid(Text, 1, 10)
            Text = Mid(Text, 11)
            If Mid(Wert, 7) = Jahr Then
                OsternSuchen = DateSerial(Mid(Wert, 7), Mid(Wert, 4, 2), Mid(Wert, 1, 2))
                Exit Do
            End If
        Loop

    End Function

    ''' <summary>
    ''' Both year combos share this handler, but only cboJahr sets the year whose dates are shown.
    ''' The end year is used only when the entries are written.
    ''' </summary>
    Private Sub cboJahr_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboJahr.SelectedIndexChanged, cboJahreBis.SelectedIndexChanged
        DatumSetzen(cboJahr.Text)
    End Sub

    Private Sub cmdEintragen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEintragen.Click
        Dim version As String
        Dim intVersion As Integer
        Dim z As Short
        Dim y As Short

        ' The years are compared as text, which matches numeric order for the four-digit years in
        ' the lists. The end year must be numeric and a calendar must be named before anything is
        ' opened.
        If cboJahr.Text > cboJahreBis.Text Or IsNumeric(cboJahreBis.Text) = False Then
            MsgBox(Sprache(36), MsgBoxStyle.OkOnly, Sprache(35))
            Exit Sub
        ElseIf cbKalender.Text = "" Then
            MsgBox(Sprache(40), MsgBoxStyle.OkOnly, Sprache(35))
            Exit Sub
        End If

        ' The project opened is either the current one or the file named in txtDateiname.
        If chkAktuell.Checked = True Then
            mdProject.ProjectStarten("Aktuell")
        Else
            mdProject.ProjectStarten(txtDateiname.Text)
        End If

        'Version checken
        version = ProjectVersion()
        ' The major version is the text before the first dot, so "12.0" gives 12. Later versions
        ' enter like version 12.
        intVersion = Mid(version, 1, InStr(version, ".") - 1)

        Select Case intVersion
            ' Two passes run here. The first writes the fixed days (types 0, 2, 5, 6, 9, 10) with
            ' the date and end year. The second runs the type-specific routines, so types 5, 6, 9
            ' and 10 are handled in both passes.
            Case Is >= 12     'ab Version 2007
                mdProject.KalenderVorhanden(cbKalender.Text)
                y = 1
                For Each dgRow As DataGridViewRow In dgTage.Rows
                    'Demo
                    If Demo And y > 8 Then
                        y = 1 : Exit For
                    End If

                    ' Only ticked rows are entered; a flag that was never set is still DBNull. The date
                    ' check drops rows left without a real date, such as those whose Easter year
                    ' is missing.
                    If IsDBNull(dgRow.Cells(5).Value) = False AndAlso dgRow.Cells(5).Value And dgRow.Cells(0).Value > #1/1/2000# Then

                        Select Case dgRow.Cells(3).Value
                            Case 0, 2, 5, 6, 9, 10        'Fester Tag
                                mdProject.TagEintragen(dgRow.Cells(0).Value, CShort(cboJahreBis.Text), dgRow.Cells(SpracheID).Value, cbKalender.Text)
                        End Select
                    End If
                    y += 1
                Next dgRow

                y = 1
                For Each dgRow As DataGridViewRow In dgTage.Rows
                    'Demo
                    If Demo And y > 8 Then
                        y = 1 : Exit For
                    End If

                    If IsDBNull(dgRow.Cells(5).Value) = False AndAlso dgRow.Cells(5).Value And dgRow.Cells(0).Value > #1/1/2000# Then

                        Select Case dgRow.Cells(3).Value
                            Case 1, 3        'Ostertag
                                ' Easter-based types pass the day offset and the year range, not
                                ' the date computed for the start year.
                                mdProject.OstertagEintragen(dgRow.Cells(4).Value, cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text, "ost")
                            Case 4        'Buß und Bettag
                                mdProject.BußBettagEintragen(cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 5, 6        'Bank Holiday
                                mdProject.BankHolidayEintragen(dgRow.Cells(0).Value, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 7, 8        'Montag
                                mdProject.MontagEintragen(dgRow.Cells(4).Value, cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 9, 10        'Bank Holiday
                                mdProject.BankHolidaySonntagEintragen(dgRow.Cells(0).Value, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 11 To 13        'Sondertag
                                ' Brückentag receives the type code, not a date or a name.
                                mdProject.Brückentag(dgRow.Cells(3).Value, "brückentag", cbKalender.Text)
                            Case 14        'nicht arbeiten
                                mdProject.NLBefreiungstag(dgRow.Cells(0).Value, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 15, 16        'Feiertag Ostern / Karfreitag
                                mdProject.OstertagEintragen(dgRow.Cells(4).Value, cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text, "ostort")
                            Case 17, 18        'Feiertag Donnerstag
                                mdProject.DonnerstagEintragen(dgRow.Cells(4).Value, cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 19
                                mdProject.InaugurationDayEintragen(dgRow.Cells(0).Value, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                        End Select

                    End If
                    y += 1
                Next dgRow

            ' The older branch uses a single pass, with types 5, 6, 9 and 10 calling TagEintragen
            ' first and then their bank holiday routine for the same row. Here TagEintragen also
            ' takes the start year.
            Case Is < 12     'Version kleiner 2007
                mdProject11.KalenderVorhanden(cbKalender.Text)
                z = 1
                For Each dgRow As DataGridViewRow In dgTage.Rows
                    'Demo
                    If Demo And z > 8 Then
                        z = 1 : Exit For
                    End If

                    If IsDBNull(dgRow.Cells(5).Value) = False AndAlso dgRow.Cells(5).Value And dgRow.Cells(0).Value > #1/1/2000# Then

                        Select Case dgRow.Cells(3).Value
                            Case 0, 2        'Fester Tag
                                mdProject11.TagEintragen(dgRow.Cells(0).Value, cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 1, 3        'Ostertag
                                mdProject11.OstertagEintragen(dgRow.Cells(4).Value, cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text, "ost")
                            Case 4        'Buß und Bettag
                                mdProject11.BußBettagEintragen(cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 5, 6        'Bank Holiday
                                mdProject11.TagEintragen(dgRow.Cells(0).Value, cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                                mdProject11.BankHolidayEintragen(dgRow.Cells(0).Value, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 7, 8        'Montag
                                mdProject11.MontagEintragen(dgRow.Cells(4).Value, cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 9, 10        'Bank Holiday
                                mdProject11.TagEintragen(dgRow.Cells(0).Value, cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                                mdProject11.BankHolidaySonntagEintragen(dgRow.Cells(0).Value, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 11 To 13        'Sondertag
                                mdProject11.Brückentag(dgRow.Cells(3).Value, "brückentag", cbKalender.Text)
                            Case 14        'nicht arbeiten NL
                                mdProject11.NLBefreiungstag(dgRow.Cells(0).Value, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 15, 16        'Feiertag Ostern / Karfreitag
                                mdProject11.OstertagEintragen(dgRow.Cells(4).Value, cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text, "ostort")
                            Case 17, 18        'Feiertag Donnerstag
                                mdProject11.DonnerstagEintragen(dgRow.Cells(4).Value, cboJahr.Text, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                            Case 19
                                mdProject11.InaugurationDayEintragen(dgRow.Cells(0).Value, cboJahreBis.Text, dgRow.Cells(SpracheID).Value, cbKalender.Text)
                        End Select
                    End If
                    z += 1
                Next dgRow
        End Select

        ' The completion message is shown after either branch, without checking what the routines
        ' did.
        MsgBox(Sprache(34), MsgBoxStyle.OkOnly, Sprache(35))

    End Sub

    ''' <summary>
    ''' The project is opened with whatever txtDateiname holds, even when the dialog is cancelled.
    ''' It is closed with 0 once the calendars have been read, and cmdEintragen opens it again.
    ''' </summary>
    Private Sub cmdDateiwahl_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDateiwahl.Click
        If odDatei.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtDateiname.Text = odDatei.FileName
        End If

        mdProject.ProjectStarten(txtDateiname.Text)
        KalenderEinlesen()
        mdProject.ProjectSchließen(0)

    End Sub

    Private Sub cmdTest_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdTest.Click
        frmDatei.Show()
    End Sub

    Private Sub Test()
        mdProject.ProjectStarten(txtDateiname.Text)
        KalenderEinlesen()
    End Sub

    ''' <summary>
    ''' KalenderBestimmen returns the calendar names, each ending in "|". For example, "A|B|" gives
    ''' the two rows A and B, and text after the last bar is dropped. The table is rebuilt on each
    ''' call and bound to cbKalender.
    ''' </summary>
    Private Sub KalenderEinlesen()
        Dim Inhalt As String
        Dim dtKalEin As DataRow

        Inhalt = KalenderBestimmen()

        'Fehler abfangen
        If Inhalt = "CallatorFehler" Then
            mdProject.ProjectSchließen(2)
            MsgBox(Sprache(41), MsgBoxStyle.OkOnly, Sprache(35))
            chkAktuell.Checked = False
        End If

        dtKal = New DataTable
        With dtKal
            .Columns.Add("Kalender", GetType(String))

            Do While InStr(Inhalt, "|") <> 0
                dtKalEin = .NewRow
                dtKalEin.Item(0) = Mid(Inhalt, 1, InStr(Inhalt, "|") - 1)
                Inhalt = Mid(Inhalt, InStr(Inhalt, "|") + 1)

                .Rows.Add(dtKalEin)
            Loop

        End With

        dvKal = New DataView(dtKal)
        With cbKalender
            .DataSource = dvKal
            .DisplayMember = "Kalender"
        End With

    End Sub

    ''' <summary>
    ''' Returns the last Wednesday strictly before 23 November, using weekday numbers in which
    ''' Sunday is 1. If the 23rd is a Sunday (1), it goes back 3+1=4 days to the 19th. If it is a
    ''' Wednesday (4), it goes back 7 days. If it is a Thursday (5), it goes back 5-4=1 day. The
    ''' result always falls on the 16th to the 22nd.
    ''' </summary>
    Private Function BußBettag(ByVal Jahr As Integer) As Date
        Dim intWeekday As Short

        intWeekday = Weekday(DateSerial(Jahr, 11, 23), FirstDayOfWeek.Sunday)
        If intWeekday < 5 Then ' Das Datum sollte nicht kleiner als der Mittwoch vor dem 23. November sein.
            BußBettag = DateAdd(DateInterval.Day, (3 + intWeekday) * -1, DateSerial(Jahr, 11, 23))
        Else
            BußBettag = DateAdd(DateInterval.Day, (intWeekday - 4) * -1, DateSerial(Jahr, 11, 23))
        End If
    End Function

    ''' <summary>
    ''' A user-added row gets type 0, so DatumSetzen treats it as a fixed day and ticks it. txtTag
    ''' must therefore follow the same day-then-month form as the file values.
    ''' </summary>
    Private Sub cmdHinzu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHinzu.Click
        Dim dtRow As DataRow

        With dtTage
            dtRow = .NewRow
            dtRow.Item(4) = txtTag.Text
            dtRow.Item(1) = txtEng.Text
            dtRow.Item(2) = txtLand.Text
            dtRow.Item(3) = 0
            .Rows.Add(dtRow)
        End With

        DatumSetzen(cboJahr.Text)
    End Sub

    ''' <summary>
    ''' Any error is swallowed, including those raised while cboSprache is still being bound and
    ''' SelectedValue is not yet a language code.
    ''' </summary>
    Private Sub cboSprache_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSprache.SelectedIndexChanged
        Try
            TagDateiLesen(cboSprache.SelectedValue)
            DatumSetzen(cboJahr.Text)
            ' The new view brings new columns: hide type and value again and set the headers.
            dgTage.Columns(3).Visible = False
            dgTage.Columns(4).Visible = False
            SpracheSetzen()
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Returns the Monday on or before the given day, with Sunday as weekday 1. A Sunday goes back
    ''' 5+1=6 days, and a Monday (2) goes back 0 days. For example, the value "3105" gives the last
    ''' Monday in May, and a value of day 7 gives the first Monday of its month.
    ''' </summary>
    Private Function Montag(ByVal Jahr As Integer, ByVal Wert As String) As Date
        Dim Monat As Integer
        Dim Tag As Integer
        Dim intWeekday As Short

        'Datum aufsetzen
        Try
            Monat = Mid(Wert, 3)
        Catch ex As Exception
            Monat = Mid(Wert, 4)
        End Try

        Tag = Mid(Wert, 1, 2)
        intWeekday = Weekday(DateSerial(Jahr, Monat, Tag), FirstDayOfWeek.Sunday)        'Erster Montag von Monat + Tag
        If intWeekday < 2 Then
            Montag = DateAdd(DateInterval.Day, (5 + intWeekday) * -1, DateSerial(Jahr, Monat, Tag))
        Else
            Montag = DateAdd(DateInterval.Day, (intWeekday - 2) * -1, DateSerial(Jahr, Monat, Tag))
        End If

    End Function

    ''' <summary>
    ''' Returns the Thursday strictly before the given day, unlike Montag, which may return the day
    ''' itself. A Sunday (1) goes back 3 days, a Thursday (5) goes back 7 days, and a Friday (6)
    ''' goes back 1 day. For example, day 29 of month 11 always lands on the 22nd to the 28th.
    ''' </summary>
    Private Function Donnerstag(ByVal Jahr As Integer, ByVal Wert As String) As Date
        Dim Monat As Integer
        Dim Tag As Integer
        Dim intWeekday As Short

        'Datum aufsetzen
        Try
            Monat = Mid(Wert, 3)
        Catch ex As Exception
            Monat = Mid(Wert, 4)
        End Try
        Tag = Mid(Wert, 1, 2)
        intWeekday = Weekday(DateSerial(Jahr, Monat, Tag), FirstDayOfWeek.Sunday)
        If intWeekday < 6 Then
            Donnerstag = DateAdd(DateInterval.Day, (2 + intWeekday) * -1, DateSerial(Jahr, Monat, Tag))
        Else
            Donnerstag = DateAdd(DateInterval.Day, (intWeekday - 5) * -1, DateSerial(Jahr, Monat, Tag))
        End If
    End Function

    ''' <summary>
    ''' Only ticking the box opens the current project and reloads the calendar list. Unticking does
    ''' nothing here.
    ''' </summary>
    Private Sub chkAktuell_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkAktuell.CheckedChanged
        If chkAktuell.Checked = True Then
            mdProject.ProjectStarten("Aktuell")
            KalenderEinlesen()
        End If

    End Sub

    Private Sub cmdInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdInfo.Click
        frmInfo.Show()
    End Sub

    ''' <summary>
    ''' End stops the whole application at once, without closing forms or the project.
    ''' </summary>
    Private Sub cmdEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnde.Click
        End
    End Sub

    ''' <summary>
    ''' Maps the display choice to the grid column index that cmdEintragen passes as the name:
    ''' choice 0 gives column 2 (local) and choice 1 gives column 1 (English).
    ''' </summary>
    Private Sub cboSpracheDarstellung_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboSpracheDarstellung.SelectedIndexChanged
        If cboSpracheDarstellung.SelectedIndex = 0 Then
            SpracheID = 2
        Else
            SpracheID = 1
        End If
    End Sub

    ''' <summary>
    ''' Sets the window, label and button texts from Sprache by fixed index, and adds "Demo" to the
    ''' title in the Demo state. The header indexes follow the column order set up in TagDateiLesen.
    ''' </summary>
    Private Sub SpracheSetzen()

        If Demo = True Then
            Me.Text = Sprache(20) & " Demo"
        Else
            Me.Text = Sprache(20)
        End If

        'Text des Fensters
        lblLand.Text = Sprache(21)
        lblSprache.Text = Sprache(22)
        lblDatum.Text = Sprache(23)
        lblEng.Text = Sprache(24)
        lblLocal.Text = Sprache(25)
        lblVon.Text = Sprache(26)
        lblBis.Text = Sprache(27)
        lblDatei.Text = Sprache(28)
        lblKalender.Text = Sprache(29)
        lblÜbersicht.Text = Sprache(30)
        chkAktuell.Text = Sprache(31)
        cmdHinzu.Text = Sprache(32)
        cmdEintragen.Text = Sprache(33)
        cmdEnde.Text = Sprache(3)

        'ColumHeadertext
        With dgTage
            .Columns(0).HeaderText = Sprache(23)
            .Columns(1).HeaderText = Sprache(24)
            .Columns(2).HeaderText = Sprache(25)
            .Columns(5).HeaderText = Sprache(33)
        End With

        'TooltipText
        ttFeiertage.SetToolTip(txtTag, Sprache(39))
    End Sub
End Class
