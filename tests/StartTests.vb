Imports Feiertage1

Public Class StartTests
    Inherits FormTest

    ''' <summary>
    ''' The window title ending in "Demo" and the demo flag are checked together, with the default
    ''' country preset, before any holiday dates are compared.
    ''' </summary>
    <Fact>
    Public Sub StartZeigtDeutschlandsFeiertageImDemomodus()
        Ausführen(Sub()
                      Dim Fenster = Hauptfenster()
                      Assert.Equal("Feiertage in MS Project-Kalender eintragen Demo", Fenster.Text)
                      Assert.True(mdDatei.Demo)
                      Assert.Equal("Deutschland", Fenster.cboSprache.Text)
                      Assert.Equal(New Date(Jahr, 1, 1), Zeile(Fenster, "Neujahr").Cells(0).Value)
                      ' Karfreitag must fall two days before the date returned by Ostern, and
                      ' Ostermontag one day after it.
                      Assert.Equal(Ostern(Jahr, "ost").AddDays(-2), Zeile(Fenster, "Karfreitag").Cells(0).Value)
                      Assert.Equal(Ostern(Jahr, "ost").AddDays(1), Zeile(Fenster, "Ostermontag").Cells(0).Value)
                  End Sub)
    End Sub

    <Fact>
    Public Sub LiestEineMitClsCodeGeschriebeneLanddatei()
        ' Each record is pipe-separated; the first is a fixed day and month, the second is
        ' relative to Easter.
        LandSchreiben("de", "06.01.|2|Epiphany|Heilige Drei Könige", "1|1|Easter Monday|Ostermontag")
        Ausführen(Sub()
                      Dim Fenster = Hauptfenster()
                      Dim Könige = Zeile(Fenster, "Heilige Drei Könige")
                      ' The fields map to cells 4, 3 and 1, and "06.01." resolves to 6 January of
                      ' Jahr.
                      Assert.Equal({"Epiphany", "2", "06.01."}, {Könige.Cells(1).Value, Könige.Cells(3).Value, Könige.Cells(4).Value})
                      Assert.Equal(New Date(Jahr, 1, 6), Könige.Cells(0).Value)
                      ' Only the Easter-relative row gets True in cell 5; the fixed-date row stays
                      ' DBNull.
                      Assert.IsType(Of DBNull)(Könige.Cells(5).Value)
                      Assert.Equal(True, Zeile(Fenster, "Ostermontag").Cells(5).Value)
                      ' A count of 2 shows the grid holds only the two written records.
                      Assert.Equal(2, CType(Fenster.dgTage.DataSource, DataView).Count)
                  End Sub)
    End Sub
End Class
