Imports System.IO
Imports Feiertage1

''' <summary>
''' Tests the main form's controls outside the enter run, plus the program's other dialogs. On
''' frmFeiertage it covers country choice, start year, display language and adding a row by hand; it
''' also covers the info and licence dialogs, saved settings and the data-file editor frmDatei.
''' Einträge and Hinzufügen are local helpers, and everything else comes from FormTest, which
''' restores the files in source\ after each test. A second Ausführen runs on a new thread with
''' fresh default forms, which is how the next start of the program is checked.
''' </summary>
Public Class FensterTests
    Inherits FormTest

    ''' <summary>
    ''' GetItemText returns the text the box shows, so data-bound items compare as display names
    ''' rather than as row objects.
    ''' </summary>
    Private Shared Function Einträge(ByVal Liste As ComboBox) As IEnumerable(Of String)
        Return Liste.Items.Cast(Of Object).Select(Function(Eintrag) Liste.GetItemText(Eintrag))
    End Function

    ' Adds a record "value|type|English|local" through the data-file editor's fields and "hinzu".
    Private Shared Sub Hinzufügen(ByVal Editor As frmDatei, ByVal ParamArray Sätze As String())
        For Each Satz In Sätze
            Dim Teil = Satz.Split("|"c)
            Editor.txtDatum.Text = Teil(0)
            ' Teil(1) is a string converted implicitly to the index. The type must therefore be
            ' numeric and within cboOption's range, or the assignment throws.
            Editor.cboOption.SelectedIndex = Teil(1)
            Editor.txtEnglisch.Text = Teil(2)
            Editor.txtLandessprache.Text = Teil(3)
            ' Each click adds one record from the current field values, so all four fields are set
            ' again before every click.
            Editor.cmdAdd.PerformClick()
        Next
    End Sub

    <Fact>
    Public Sub LandwahlZeigtDieFeiertageDesLandes()
        ' The lang file lists three codes, but the box is expected to show only Deutschland and
        ' Österreich, in that order.
        LandSchreiben("lang", "at|0|Austria|Österreich", "de|0|Germany|Deutschland", "zz|0|Zland|Zetland")
        LandSchreiben("at", "26.10.|0|National Day|Nationalfeiertag")
        Ausführen(Sub()
                      Dim Fenster = Hauptfenster()
                      Assert.Equal({"Deutschland", "Österreich"}, Einträge(Fenster.cboSprache))
                      ' SelectedValue is the country code, so "at" loads at.inop. Its one record
                      ' becomes the only grid row, dated this year.
                      Fenster.cboSprache.SelectedValue = "at"
                      Assert.Equal(New Date(Jahr, 10, 26), Zeile(Fenster, "Nationalfeiertag").Cells(0).Value)
                      Assert.Equal(1, CType(Fenster.dgTage.DataSource, DataView).Count)
                  End Sub)
    End Sub

    <Fact>
    Public Sub StartjahrBerechnetJedesDatumNeu()
        LandSchreiben("de", "01.01.|0|New Year|Neujahr", "1|15|Orthodox Easter Monday|Orthodoxer Ostermontag", "|4|Repentance|Buß- und Bettag",
                      "31.05.|7|Monday|Montag", "15.09.|17|Thursday|Donnerstag")
        Ausführen(Sub()
                      Dim Fenster = Hauptfenster()
                      ' Index 1 is next year. Every row, whether fixed or derived from Easter or a
                      ' weekday rule, must be recomputed for it.
                      Fenster.cboJahr.SelectedIndex = 1
                      Dim Daten = {"Neujahr", "Orthodoxer Ostermontag", "Buß- und Bettag", "Montag", "Donnerstag"}.Select(Function(Name) Zeile(Fenster, Name).Cells(0).Value)
                      Assert.Equal({New Date(Jahr + 1, 1, 1), Ostern(Jahr + 1, "ostort").AddDays(1), BußUndBettag(Jahr + 1),
                                    MontagBis(New Date(Jahr + 1, 5, 31)), DonnerstagVor(New Date(Jahr + 1, 9, 15))}, Daten)
                  End Sub)
    End Sub

    <Fact>
    Public Sub EnglischTrägtDieEnglischenNamenEin()
        Ausführen(Sub()
                      Dim Fenster = Vorbereiten()
                      Assert.Equal({"Landessprache", "Englisch"}, Einträge(Fenster.cboSpracheDarstellung))
                      ' Index 1 is English, so the calendar line carries the English name from the
                      ' de file.
                      Fenster.cboSpracheDarstellung.SelectedIndex = 1
                      Fenster.cmdEintragen.PerformClick()
                  End Sub)
        Assert.Contains("Feiertage: " & Text(New Date(Jahr, 1, 1)) & ", " & Text(New Date(Jahr + 1, 1, 1)) & " New Year's Day" & Environment.NewLine, Ausgabe.ToString())
    End Sub

    <Fact>
    Public Sub HinzufügenNimmtEinenAngehaktenFestenTagAuf()
        Ausführen(Sub()
                      Dim Fenster = Hauptfenster()
                      Fenster.txtTag.Text = "24.12."
                      Fenster.txtEng.Text = "Christmas Eve"
                      Fenster.txtLand.Text = "Heiligabend"
                      Fenster.cmdHinzu.PerformClick()
                      Dim Reihe = Zeile(Fenster, "Heiligabend")
                      ' A row added by hand takes this year for its date, keeps the English name
                      ' in column 1, gets type "0" as text in column 3 and is ticked in column 5.
                      Assert.Equal({New Date(Jahr, 12, 24), "Christmas Eve", "0", True}, {Reihe.Cells(0).Value, Reihe.Cells(1).Value, Reihe.Cells(3).Value, Reihe.Cells(5).Value})
                  End Sub)
    End Sub

    <Fact>
    Public Sub InfoZeigtProgrammUndLizenzUndÖffnetDieOptionen()
        Ausführen(Sub()
                      Hauptfenster().cmdInfo.PerformClick()
                      Dim Info = Formen.frmInfo
                      ' The info dialog shows title and version, and its description ends with the
                      ' licensee, which is Demo here.
                      Assert.Equal({"Info über Feiertage1", "Version 1.0.0.0"}, {Info.Text, Info.LabelVersion.Text})
                      Assert.EndsWith("Lizenziert für Demo", Info.TextBoxDescription.Text)
                      Info.cmdOption.PerformClick()
                      Assert.True(Formen.frmLizenz.Visible)
                  End Sub)
    End Sub

    <Fact>
    Public Sub EinstellungenSpeichernDieSpracheFürDenNächstenStart()
        Ausführen(Sub()
                      Dim Lizenz = Formen.frmLizenz
                      Lizenz.Show()
                      Assert.Equal({"Deutsch", "Englisch"}, Einträge(Lizenz.cboSprache))
                      ' These are the defaults on first show: German selected, firm Demo, place
                      ' and country empty.
                      Assert.Equal({"0", "Demo", "", ""}, {Lizenz.cboSprache.SelectedIndex.ToString(), Lizenz.txtFirma.Text, Lizenz.txtOrt.Text, Lizenz.txtLand.Text})
                      Lizenz.txtFirma.Text = "Firma"
                      Lizenz.cboSprache.SelectedIndex = 1
                      Lizenz.cmdSpeichern.PerformClick()
                  End Sub)
        Ausführen(Sub()
                      Dim Fenster = Hauptfenster()
                      ' In the next run the title and country list are in English, and the title
                      ' still ends in Demo even though Firma was typed before saving.
                      Assert.Equal("Insert holidays into MS Project calendar Demo", Fenster.Text)
                      Assert.Equal("Germany", Fenster.cboSprache.Text)
                  End Sub)
    End Sub

    <Fact>
    Public Sub LizenzWirdAbgelehntUndDasProgrammBleibtDemo()
        Dim Datei = Path.Combine(Quelle, "liz.inop")
        ' The licence file is read before the attempt, to show that the refused licence leaves it
        ' byte for byte unchanged.
        Dim Vorher = File.ReadAllBytes(Datei)
        Ausführen(Sub()
                      Dim Lizenz = Formen.frmLizenz
                      Lizenz.Show()
                      Lizenz.txtFirma.Text = "Firma"
                      ' The issuer throws and the click passes the exception on. Demo stays True,
                      ' and a later run still ends its title in Demo.
                      Dim Fehler = Assert.Throws(Of InvalidOperationException)(Sub() Lizenz.cmdLizenz.PerformClick())
                      Assert.Contains("refused", Fehler.Message)
                      Assert.True(mdDatei.Demo)
                  End Sub)
        Assert.Equal(Vorher, File.ReadAllBytes(Datei))
        Ausführen(Sub() Assert.EndsWith(" Demo", Hauptfenster().Text))
    End Sub

    <Fact>
    Public Sub DateieditorSchreibtUndLiestDieDateiDesProgramms()
        Ausführen(Sub()
                      Dim Editor = Formen.frmDatei
                      Editor.Show()
                      ' After the three records are added, the third moves up to index 1 and back
                      ' down, and the first is deleted, leaving Karfreitag and 2. Weihnachtstag.
                      Hinzufügen(Editor, "01.01.|0|New Year's Day|Neujahr", "-2|1|Good Friday|Karfreitag", "26.12.|0|St Stephen's Day|2. Weihnachtstag")
                      Editor.lbDaten.SelectedIndex = 2
                      Editor.cmdHoch.PerformClick()
                      Assert.Equal(1, Editor.lbDaten.SelectedIndex)
                      Editor.cmdRunter.PerformClick()
                      Editor.lbDaten.SelectedIndex = 0
                      Editor.cmdLösch.PerformClick()
                      Dim Liste = Editor.lbDaten.Items.Cast(Of String).ToList()
                      ' A list line holds the value (10), the type (2), the English name (100) and
                      ' a blank, so the local name starts at 10+2+100+1 = 113.
                      Assert.Equal({"Karfreitag", "2. Weihnachtstag"}, Liste.Select(Function(Eintrag) Eintrag.Substring(113).Trim()))
                      Editor.txtDatei.Text = "de"
                      Editor.cmdWrite.PerformClick()
                      Editor.cmdRead.PerformClick()
                      ' Writing to de and reading it back must give the same lines.
                      Assert.Equal(Liste, Editor.lbDaten.Items.Cast(Of String))
                      Editor.txtDatei.Text = "fehlt"
                      ' Reading a missing file shows one message naming it and empties the list.
                      Editor.cmdRead.PerformClick()
                      Assert.Contains("fehlt.inop", Assert.Single(Meldungen))
                      Assert.Equal(0, Editor.lbDaten.Items.Count)
                      Dim Fenster = Hauptfenster()
                      ' The main form opened afterwards reads the de file just written: two rows,
                      ' with Good Friday taken from ost.inop.
                      Assert.Equal(Ostern(Jahr, "ost").AddDays(-2), Zeile(Fenster, "Karfreitag").Cells(0).Value)
                      Assert.Equal(2, CType(Fenster.dgTage.DataSource, DataView).Count)
                  End Sub)
    End Sub

    <Fact>
    Public Sub DateieditorErsetztDenGeladenenSatz()
        Ausführen(Sub()
                      Dim Editor = Formen.frmDatei
                      Editor.Show()
                      Hinzufügen(Editor, "31.05.|7|Spring Bank Holiday|Spring Bank Holiday", "25.12.|0|Christmas Day|Christmas Day")
                      Editor.lbDaten.SelectedIndex = 0
                      ' cmdÄndern loads the selected record into the fields, and the next cmdAdd
                      ' replaces that record instead of appending one.
                      Editor.cmdÄndern.PerformClick()
                      Assert.Equal({"31.05.", "Spring Bank Holiday", "7"}, {Editor.txtDatum.Text, Editor.txtEnglisch.Text, Editor.cboOption.SelectedIndex.ToString()})
                      Editor.txtEnglisch.Text = "Late May Bank Holiday"
                      Editor.cmdAdd.PerformClick()
                      Assert.Equal(2, Editor.lbDaten.Items.Count)
                      ' The English name starts after the value (10) and the type (2), at 12, and
                      ' is 100 wide.
                      Assert.Equal("Late May Bank Holiday", Editor.lbDaten.Items(0).ToString().Substring(12, 100).Trim())
                      Assert.Equal(0, Editor.lbDaten.SelectedIndex)
                      ' The row being edited keeps its place when a row before it is deleted.
                      Editor.lbDaten.SelectedIndex = 1
                      Editor.cmdÄndern.PerformClick()
                      Editor.lbDaten.SelectedIndex = 0
                      Editor.cmdLösch.PerformClick()
                      Editor.txtEnglisch.Text = "Christmas"
                      ' This add replaces the record loaded from row 1, which now sits at index 0,
                      ' so only one record remains.
                      Editor.cmdAdd.PerformClick()
                      Assert.Equal({"Christmas"}, Editor.lbDaten.Items.Cast(Of String).Select(Function(Eintrag) Eintrag.Substring(12, 100).Trim()))
                  End Sub)
    End Sub
End Class
