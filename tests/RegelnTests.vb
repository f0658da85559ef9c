Imports Feiertage1

' The date rules of the Eintragen routines, for version 12 (calendar "Standard", with names) and
' older versions (calendar "Alt", days set non-working).
Public Class RegelnTests
    Inherits FormTest

    Public Sub New()
        mdProject.ProjectStarten("")
        mdProject.ProApp.BaseCalendarCreate("Alt")
    End Sub

    Private Function Zeilen() As String()
        Return Ausgabe.ToString().Split({Environment.NewLine}, StringSplitOptions.RemoveEmptyEntries)
    End Function

    <Fact>
    Public Sub WochenendfeiertagRücktAufDenNächstenFreienTag()
        ' Saturday 06.06.2026 and Sunday 07.06.2026, with Monday 08.06. taken already.
        mdProject.TagEintragen(#6/8/2026#, 2026, "Montag", "Standard")
        mdProject.BankHolidayEintragen(#6/6/2026#, 2026, "Samstag", "Standard")
        mdProject.BankHolidaySonntagEintragen(#6/7/2026#, 2026, "Sonntag", "Standard")
        mdProject11.TagEintragen(#6/8/2026#, 2026, 2026, "", "Alt")
        mdProject11.BankHolidayEintragen(#6/6/2026#, 2026, "", "Alt")
        mdProject11.BankHolidaySonntagEintragen(#6/7/2026#, 2026, "", "Alt")
        ' A calendar that is not there ends the search for a free day.
        mdProject11.BankHolidayEintragen(#6/6/2026#, 2026, "", "Fehlt")
        mdProject11.BankHolidaySonntagEintragen(#6/7/2026#, 2026, "", "Fehlt")
        Assert.Equal({"Standard: 08.06.2026 Montag", "Standard: 09.06.2026 Samstag", "Standard: 10.06.2026 Sonntag",
                      "Alt: 08.06.2026 ", "Alt: 09.06.2026 ", "Alt: 10.06.2026 "}, Zeilen())
    End Sub

    <Fact>
    Public Sub AlleVierUndAlleFünfJahre()
        ' Inauguration Day in the years after a leap year, a Sunday (2041) moved to the Monday;
        ' the other day in years divisible by 5.
        mdProject.InaugurationDayEintragen(#1/20/2025#, 2041, "Inauguration", "Standard")
        mdProject.NLBefreiungstag(#5/5/2024#, 2031, "NL", "Standard")
        mdProject11.InaugurationDayEintragen(#1/20/2040#, 2041, "", "Alt")
        mdProject11.InaugurationDayEintragen(#1/20/2041#, 2041, "", "Fehlt")
        mdProject11.NLBefreiungstag(#5/5/2024#, 2026, "", "Alt")
        Assert.Equal({"Standard: 20.01.2025 Inauguration", "Standard: 20.01.2029 Inauguration", "Standard: 20.01.2033 Inauguration",
                      "Standard: 20.01.2037 Inauguration", "Standard: 21.01.2041 Inauguration",
                      "Standard: 05.05.2025 NL", "Standard: 05.05.2030 NL", "Alt: 21.01.2041 ", "Alt: 05.05.2025 "}, Zeilen())
    End Sub

    <Fact>
    Public Sub BußUndBettagIstDerMittwochVorDem23November()
        mdProject.BußBettagEintragen(2021, 2024, "Buß- und Bettag", "Standard")
        mdProject11.BußBettagEintragen(2022, 2023, "", "Alt")
        Assert.Equal({"Standard: 17.11.2021 Buß- und Bettag", "Standard: 16.11.2022 Buß- und Bettag", "Standard: 22.11.2023 Buß- und Bettag",
                      "Standard: 20.11.2024 Buß- und Bettag", "Alt: 16.11.2022 ", "Alt: 22.11.2023 "}, Zeilen())
    End Sub
End Class
