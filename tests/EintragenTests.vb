Imports Feiertage1
Imports MSProj = Microsoft.Office.Interop.MSProject

''' <summary>
''' Drives the main form's enter button end to end. Each test writes a country file with
''' LandSchreiben, fills the form, clicks inside Ausführen, and then checks two things: the dialog
''' texts gathered in Meldungen and the lines the in-memory MS Project calendars print to Ausgabe.
''' MSPROJECT_VERSION picks the path. At 12.0 and above, a line ends with the holiday name and may
''' list several dates; at 11.0, each day gets a line of its own ending in a blank. Expected dates
''' come from FormTest's date helpers and the Easter files, so the tests hold in any current year.
''' </summary>
Public Class EintragenTests
    Inherits FormTest

    <Fact>
    Public Sub EintragenVersion12TrägtJedeArtFürJedesJahrEin()
        ' Samstag is the first Saturday in June and Dienstag the first Tuesday in October of this
        ' year. The rows built from their day and month therefore fall on known weekdays now, but
        ' generally on other weekdays next year.
        Dim Samstag = Erster(Jahr, 6, DayOfWeek.Saturday), Dienstag = Erster(Jahr, 10, DayOfWeek.Tuesday)
        ' Nine records in all. Zweiter is unticked below, and Fünfjahr must print nothing in these
        ' two years, so both names are checked as absent at the end.
        LandSchreiben("de", "02.01.|0|Second|Zweiter", "-2|1|Good Friday|Karfreitag", "31.05.|7|Monday|Montag",
                      Samstag.ToString("dd.MM.") & "|5|Saturday|Samstag", "15.09.|17|Thursday|Donnerstag",
                      Dienstag.ToString("dd.MM.") & "|0|Tuesday|Dienstag", Dienstag.AddDays(2).ToString("dd.MM.") & "|0|Thursday 2|Donnerstag2",
                      "01.12.|11|Bridge|Brücke", "31.12.|14|Fifth|Fünfjahr")
        Ausführen(Sub()
                      Dim Fenster = Vorbereiten()
                      ' Cells(5) is the tick column. Unticking must come after Vorbereiten,
                      ' because choosing the years ticks the rows again.
                      Zeile(Fenster, "Zweiter").Cells(5).Value = False
                      Fenster.cmdEintragen.PerformClick()
                      ' A single dialog, the closing message, shows that no calendar exception
                      ' (such as the one for a day already covered) stopped the run.
                      Assert.Equal({"Eintragungen abgeschlossen."}, Meldungen)
                  End Sub)
        Dim Zeilen = Ausgabe.ToString()
        ' For rows fixed by day and month, the June Saturday and the October Tuesday each give one
        ' line holding both years' dates. The Monday two days after the Saturday gets its own
        ' line. The Wednesday and Friday around the Tuesday and the Thursday two days later are
        ' expected as bridge days.
        Dim Erwartet As New List(Of String) From {
            Text(Samstag) & ", " & Text(Samstag.AddYears(1)) & " Samstag", Text(Samstag.AddDays(2)) & " Samstag",
            Text(Dienstag) & ", " & Text(Dienstag.AddYears(1)) & " Dienstag",
            Text(Dienstag.AddDays(1)) & " brückentag", Text(Dienstag.AddDays(3)) & " brückentag"}
        ' Rows moved by Easter or by weekday rules get one line per year: Good Friday two days
        ' before Easter from ost.inop, the Monday on or before 31 May, and the Thursday before 15
        ' September.
        For Each J In {Jahr, Jahr + 1}
            Dim Donnerstag = DonnerstagVor(New Date(J, 9, 15))
            Erwartet.Add(Text(Ostern(J, "ost").AddDays(-2)) & " Karfreitag")
            Erwartet.Add(Text(MontagBis(New Date(J, 5, 31))) & " Montag")
            Erwartet.Add(Text(Donnerstag) & " Donnerstag")
            ' The bridge day after that Thursday is expected for the start year only.
            If J = Jahr Then Erwartet.Add(Text(Donnerstag.AddDays(1)) & " brückentag")
        Next
        For Each Eintrag In Erwartet
            ' The prefix is the calendar name set by Vorbereiten. The trailing newline makes each
            ' check match the end of a whole line, not the start of a longer date list.
            Assert.Contains("Feiertage: " & Eintrag & Environment.NewLine, Zeilen)
        Next
        ' Neither the unticked row nor Fünfjahr may appear anywhere in the output.
        Assert.DoesNotContain("Zweiter", Zeilen)
        Assert.DoesNotContain("Fünfjahr", Zeilen)
    End Sub

    ' Six rows and the grid's new row: in demo mode the second pass must count from 1 again.
    <Fact>
    Public Sub EintragenVersion12TrägtImDemoDieOstertageEinerKurzenListeFürJedesJahrEin()
        ' Karfreitag is checked against ost.inop and the Orthodox Easter Monday against
        ' ostort.inop, with one line per year each.
        LandSchreiben("de", "01.01.|0|New Year|Neujahr", "-2|1|Good Friday|Karfreitag", "1|15|Orthodox Easter Monday|Orthodoxer Ostermontag",
                      "01.05.|0|Labour Day|Tag der Arbeit", "03.10.|0|Unity Day|Tag der Einheit", "25.12.|0|Christmas|Weihnachten")
        Ausführen(Sub() Vorbereiten().cmdEintragen.PerformClick())
        For Each J In {Jahr, Jahr + 1}
            Assert.Contains("Feiertage: " & Text(Ostern(J, "ost").AddDays(-2)) & " Karfreitag" & Environment.NewLine, Ausgabe.ToString())
            Assert.Contains("Feiertage: " & Text(Ostern(J, "ostort").AddDays(1)) & " Orthodoxer Ostermontag" & Environment.NewLine, Ausgabe.ToString())
        Next
    End Sub

    <Fact>
    Public Sub EintragenSpätererVersionenWieVersion12()
        ' With 16.0 the test expects the version-12 form: one line holding New Year's Day of both
        ' years. It comes from the de file already in source\, since this test writes none.
        Environment.SetEnvironmentVariable("MSPROJECT_VERSION", "16.0")
        Ausführen(Sub() Vorbereiten().cmdEintragen.PerformClick())
        Assert.Contains("Feiertage: " & Text(New Date(Jahr, 1, 1)) & ", " & Text(New Date(Jahr + 1, 1, 1)) & " Neujahr" & Environment.NewLine, Ausgabe.ToString())
    End Sub

    ' A bridge-day row with no other holiday ticked, in both versions; then two bridge-day rows that find the same day.
    <Fact>
    Public Sub EintragenBrückentagOhneFeiertageUndZweimalDerselbe()
        ' Only a bridge row is in the file, so there is no holiday for it to lie next to. The run
        ' must still end with the closing message in both versions.
        LandSchreiben("de", "01.12.|11|Bridge|Brücke")
        For Each Version In {"12.0", "11.0"}
            Environment.SetEnvironmentVariable("MSPROJECT_VERSION", Version)
            Ausführen(Sub() Vorbereiten().cmdEintragen.PerformClick())
        Next
        Environment.SetEnvironmentVariable("MSPROJECT_VERSION", Nothing)
        ' The holidays on 10.11. and 12.11. leave 11.11. between them, and both bridge rows find
        ' that day. The calendar throws for a day already covered, so three closing messages mean
        ' this run did not fail on the shared day.
        LandSchreiben("de", "10.11.|0|First|Erster", "12.11.|0|Second|Zweiter", "01.12.|11|Bridge|Brücke", "01.12.|12|Bridge 2|Brücke 2")
        Ausführen(Sub() Vorbereiten().cmdEintragen.PerformClick())
        Assert.Equal(Enumerable.Repeat("Eintragungen abgeschlossen.", 3), Meldungen)
        Assert.Contains("Feiertage: " & Text(New Date(Jahr, 11, 11)) & " brückentag" & Environment.NewLine, Ausgabe.ToString())
    End Sub

    ' Easter of this year only: the next year is skipped in both versions, and as start year it shows no date to enter.
    <Fact>
    Public Sub EintragenLässtEinJahrOhneOsterdatumAus()
        ' Good Friday is computed first, while ost.inop still holds every year.
        Dim Karfreitag = Text(Ostern(Jahr, "ost").AddDays(-2))
        ' The file now holds only this year's Easter as dd.MM.yyyy. Ostern finds "." plus the year
        ' and reads ten characters from five before it, which is the whole date.
        IO.File.WriteAllText(IO.Path.Combine(Quelle, "ost.inop"), Text(Ostern(Jahr, "ost")))
        LandSchreiben("de", "-2|1|Good Friday|Karfreitag")
        For Each Version In {"12.0", "11.0"}
            Environment.SetEnvironmentVariable("MSPROJECT_VERSION", Version)
            Ausführen(Sub() Vorbereiten().cmdEintragen.PerformClick())
        Next
        ' Choosing next year as the start year, with no Easter date for it, must print nothing.
        Ausführen(Sub() Hauptfenster().cboJahr.SelectedIndex = 1)
        ' Exactly two lines are expected: the version-12 run names Karfreitag, the 11.0 run ends
        ' in a blank, and neither shows next year.
        Assert.Equal({"Feiertage: " & Karfreitag & " Karfreitag", "Feiertage: " & Karfreitag & " "}, Ausgabe.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries))
    End Sub

    <Fact>
    Public Sub EintragenVersion11SetztDieTageArbeitsfrei()
        Environment.SetEnvironmentVariable("MSPROJECT_VERSION", "11.0")
        ' These are the first Sunday in July and the first Tuesday in October of this year.
        Dim Sonntag = Erster(Jahr, 7, DayOfWeek.Sunday), Dienstag = Erster(Jahr, 10, DayOfWeek.Tuesday)
        LandSchreiben("de", "01.01.|0|New Year|Neujahr", "02.01.|0|Second|Zweiter", "1|15|Orthodox Easter Monday|Orthodoxer Ostermontag",
                      "|4|Repentance|Buß- und Bettag", Sonntag.ToString("dd.MM.") & "|9|Sunday|Sonntag",
                      Dienstag.ToString("dd.MM.") & "|0|Tuesday|Dienstag", "01.12.|12|Bridge|Brücke")
        Ausführen(Sub()
                      Dim Fenster = Vorbereiten()
                      Zeile(Fenster, "Zweiter").Cells(5).Value = False
                      ' Both tick changes come after Vorbereiten: Zweiter is unticked and Buß- und
                      ' Bettag is ticked by hand.
                      Zeile(Fenster, "Buß- und Bettag").Cells(5).Value = True
                      Fenster.cmdEintragen.PerformClick()
                      Assert.Equal({"Eintragungen abgeschlossen."}, Meldungen)
                  End Sub)
        Dim Zeilen = Ausgabe.ToString()
        ' In version 11 each day gets its own line ending in a blank. Expected are the Sunday and
        ' the Monday after it, the Monday before the Tuesday as bridge day, and, in both years,
        ' New Year, Orthodox Easter Monday and the Wednesday before 23 November.
        Dim Erwartet As New List(Of Date) From {Sonntag, Sonntag.AddDays(1), Dienstag.AddDays(-1)}
        For Each J In {Jahr, Jahr + 1}
            Erwartet.AddRange({New Date(J, 1, 1), Ostern(J, "ostort").AddDays(1), BußUndBettag(J)})
        Next
        For Each Tag In Erwartet
            Assert.Contains("Feiertage: " & Text(Tag) & " " & Environment.NewLine, Zeilen)
        Next
        ' The unticked 2 January of this year must not appear at all.
        Assert.DoesNotContain(Text(New Date(Jahr, 1, 2)), Zeilen)
    End Sub

    <Fact>
    Public Sub EintragenMeldetEinEndjahrVorDemStartjahr()
        Ausführen(Sub()
                      Dim Fenster = Hauptfenster()
                      ' The start year moves to next year while the end year stays this year, so
                      ' the run must refuse with one message and print nothing.
                      Fenster.cboJahr.SelectedIndex = 1
                      Fenster.cbKalender.Text = "Feiertage"
                      Fenster.cmdEintragen.PerformClick()
                  End Sub)
        Assert.Equal({"Datumauswahl ist nicht verarbeitbar."}, Meldungen)
        Assert.Equal("", Ausgabe.ToString())
    End Sub

    <Fact>
    Public Sub EintragenMeldetEinenFehlendenKalender()
        ' A fresh main form has no calendar name, so only the message appears and nothing prints.
        Ausführen(Sub() Hauptfenster().cmdEintragen.PerformClick())
        Assert.Equal({"Es muss noch ein Kalender angegeben werden."}, Meldungen)
        Assert.Equal("", Ausgabe.ToString())
    End Sub

    <Fact>
    Public Sub DateiwahlListetDieKalenderDerDateiUndSchließtSie()
        Ausführen(Sub()
                      Dim Fenster = Hauptfenster()
                      Fenster.txtDateiname.Text = ProjektDatei("Standard", "Nachtschicht")
                      Fenster.cmdDateiwahl.PerformClick()
                      ' The combo box is bound to rows whose first column is the calendar name, in
                      ' the file's order.
                      Assert.Equal({"Standard", "Nachtschicht"}, Fenster.cbKalender.Items.Cast(Of DataRowView).Select(Function(Reihe) Reihe(0)))
                  End Sub)
        Assert.Single(Meldungen)
        ' The file must be closed again. All Application objects of the process share one list of
        ' open projects, so a new one sees the count.
        Assert.Equal(0, New MSProj.Application().Windows.Count)
    End Sub

    <Fact>
    Public Sub AktuelleDateiListetDieKalenderDesAktivenProjekts()
        Ausführen(Sub()
                      Dim Fenster = Hauptfenster()
                      Fenster.chkAktuell.Checked = True
                      ' With no project open, ticking the box shows the message, unticks it again
                      ' and leaves the list empty.
                      Assert.Equal({"MS Project hat keine aktuelle Datei oder ist noch nicht gestartet."}, Meldungen)
                      Assert.False(Fenster.chkAktuell.Checked)
                      Assert.Equal(0, Fenster.cbKalender.Items.Count)

                      ' Projects.Add opens a project with the base calendar Standard. The form
                      ' sees it because the open projects are shared.
                      Call New MSProj.Application().Projects.Add()
                      Fenster.chkAktuell.Checked = True
                      Assert.Equal("Standard", Fenster.cbKalender.Text)
                  End Sub)
    End Sub
End Class
