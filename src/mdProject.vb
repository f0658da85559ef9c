' Adds holiday and working-day exceptions to the base calendars of a Microsoft Project instance
' driven through COM interop, year by year over a given range. ProjectStarten must run first,
' since every other routine works through the shared ProApp and pro fields it sets;
' ProjectSchließen closes the file and drops ProApp. Most routines compute one date per year from
' a weekday rule, an Easter table file or a fixed date. They then call Exceptions.Add on the named
' calendar and either ignore the error it throws or step around it. Brückentag reads the chosen
' holidays back from the grid on frmFeiertage to derive bridge days between them.
Imports MSProj = Microsoft.Office.Interop.MSProject

Module mdProject

    ''' <summary>
    ''' Application instance created by ProjectStarten and set to Nothing by ProjectSchließen;
    ''' ProjectVersion and KalenderVorhanden call into it.
    ''' </summary>
    Public ProApp As MSProj.Application
    ''' <summary>
    ''' Project whose BaseCalendars every entry routine writes to; only ProjectStarten assigns it.
    ''' </summary>
    Public pro As MSProj.Project

    ''' <summary>
    ''' Always starts a new visible Project instance; an empty name adds a blank project, "Aktuell"
    ''' takes that instance's active project, and any other value is opened as a file.
    ''' </summary>
    Public Sub ProjectStarten(Optional ByVal Dateiname As String = "")
        ProApp = New MSProj.Application
        ProApp.Visible = True
        If Dateiname = "" Then
            pro = ProApp.Projects.Add()
        ElseIf Dateiname = "Aktuell" Then
            pro = ProApp.ActiveProject
        Else
            ' Version "12.0" opens the file with FileOpenEx, every other version with FileOpen;
            ' either way the opened file becomes the active project read next.
            If ProjectVersion() = "12.0" Then
                ProApp.FileOpenEx(Dateiname)
            Else
                ProApp.FileOpen(Dateiname)
            End If
            pro = ProApp.ActiveProject
        End If
    End Sub

    ''' <summary>
    ''' Adds one yearly recurring exception from Datum through 31 December of Bis, repeating on
    ''' Datum's month and day.
    ''' </summary>
    Public Sub TagEintragen(ByVal Datum As Date, ByVal Bis As Int16, ByVal Tagname As String, ByVal Kalender As String)
        'trägt Festtage- und Halbtage ein, die jährlich immer am gleichen Datum stattfinden
        Do
            Try
                pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjYearlyMonthDay, Datum, DateSerial(Bis, 12, 31), , Tagname, , , , , Month(Datum), DateAndTime.Day(Datum))
            Catch ex As Exception
                ' When Add throws, the start moves one year on and Add is retried; e.g. Datum
                ' 25.12.2020 failing is retried from 25.12.2021. Once the start passes 31.12 of
                ' Bis, the loop ends without an entry.
                Datum = DateAdd(DateInterval.Year, 1, Datum)
                If Datum <= DateSerial(Bis, 12, 31) Then Continue Do
            End Try
            Exit Do
        Loop
    End Sub

    ''' <summary>
    ''' Diff may be negative; each year gets its own daily exception, and a failure only skips that
    ''' year.
    ''' </summary>
    Public Sub OstertagEintragen(ByVal Diff As Int16, ByVal Von As Int16, ByVal Bis As Int16, ByVal Tagname As String, ByVal Kalender As String, ByVal Datei As String)
        'trägt alle Tag ein die immer x Tage vor- oder nach Ostern liegen.
        Dim Y As Int16
        Dim Datum As Date
        For Y = Von To Bis

            ' Diff is counted from the date read for year Y, so Diff = -2 gives two days before
            ' it. A year missing from the file gives the default Date value and is skipped.
            Datum = OsternSuchen(Y, Datei)
            If Datum = Nothing Then Continue For
            Datum = DateAdd(DateInterval.Day, Diff, Datum)
            'damit kein Fehler auftritt wenn es den Kalendereintrag für das Datum schon gibt
            Try
                pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjDaily, Datum, Datum, , Tagname)
            Catch ex As Exception
            End Try
        Next Y
    End Sub

    ''' <summary>
    ''' Reads the whole file source\&lt;Datei&gt;.inop under the application folder on every call
    ''' and walks it in consecutive 10-character records, with the day in characters 1-2, the month
    ''' in 4-5 and the year in 7-10.
    ''' </summary>
    Private Function OsternSuchen(ByVal Jahr As String, ByVal Datei As String) As Date
        Dim funddatum As Date
        Dim liste As String
        Dim einzeln As String

        liste = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\source\" & Datei & ".inop")

        Do Until liste = ""
            einzeln = Mid(liste, 1, 10)
            liste = Mid(liste, 11)
            ' Jahr arrives as the text of the year, so this compares the record's last four
            ' characters; e.g. a record 05.04.2015 matches "2015" and gives 5 April 2015.
            If Mid(einzeln, 7) = Jahr Then
                funddatum = DateSerial(Mid(einzeln, 7), Mid(einzeln, 4, 2), Mid(einzeln, 1, 2))
                Exit Do
            End If
        Loop
        ' With no matching record funddatum keeps the default Date value, which the caller treats
        ' as not found.
        OsternSuchen = funddatum
    End Function

    ''' <summary>
    ''' Returns the calendar names joined with a trailing "|", e.g. "Standard|Nacht|";
    ''' "CallatorFehler" replaces the list if enumerating fails.
    ''' </summary>
    Public Function KalenderBestimmen() As String
        'stellt alle im Projekt vorhandenen Kalender in einer Textform zur Wahl, damit der für jeden User mögliche Kalender
        'genutzt wird.
        Dim cal As MSProj.Calendar
        Dim Liste As String = ""
        Try
            For Each cal In pro.BaseCalendars
                Liste = Liste & cal.Name & "|"
            Next
        Catch ex As Exception
            Liste = "CallatorFehler"
        End Try
        KalenderBestimmen = Liste
    End Function

    ''' <summary>
    ''' Returns True when the calendar exists; when reading its name throws, a base calendar of that
    ''' name is created and False is returned, so False means it was just created.
    ''' </summary>
    Public Function KalenderVorhanden(ByVal Kalender As String) As Boolean
        Dim test As String
        Try
            test = pro.BaseCalendars(Kalender).Name
            KalenderVorhanden = True
        Catch ex As Exception
            ProApp.BaseCalendarCreate(Kalender)
            KalenderVorhanden = False
        End Try
    End Function

    ''' <summary>
    ''' Speichern is passed unchanged to FileCloseEx, and any error from closing is ignored.
    ''' </summary>
    Public Sub ProjectSchließen(Optional ByVal Speichern As Int16 = 2)
        Try
            ProApp.FileCloseEx(Speichern)
        Catch ex As Exception
        End Try
        ' Project is quit only when no window is left open, so other open files keep the
        ' application running.
        If ProApp.Windows.Count < 1 Then ProApp.Quit(MSProj.PjSaveType.pjPromptSave)
        ProApp = Nothing
    End Sub

    Public Sub BußBettagEintragen(ByVal Von As Int16, ByVal Bis As Int16, ByVal Tagname As String, ByVal Kalender As String)
        'Buß- und Bettag = der Mittwoch, der vor dem 23.11 liegt. Der 23.11 kann auch der Mittwoch sein.
        Dim Datum As Date
        Dim X As Int16
        Dim Wtag As Int16
        For X = Von To Bis
            Wtag = Weekday(DateSerial(X, 11, 23), vbSunday)
            If Wtag < 5 Then
                ' With vbSunday, Sunday is 1 and Wednesday 4; Sunday to Wednesday step back 3+Wtag
                ' days, so Sunday goes back 4 and a Wednesday 23.11 goes back 7 to 16.11.
                Datum = DateAdd(DateInterval.Day, (3 + Wtag) * -1, DateSerial(X, 11, 23))
            Else
                ' Thursday to Saturday step back Wtag-4 days; 2023 has 23.11 on a Thursday (5),
                ' giving Wednesday 22.11. Results always fall between 16.11 and 22.11.
                Datum = DateAdd(DateInterval.Day, (Wtag - 4) * -1, DateSerial(X, 11, 23))
            End If
            Try
                pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjDaily, Datum, Datum, , Tagname)
            Catch ex As Exception
            End Try
        Next X
    End Sub

    ''' <summary>
    ''' Wert holds the day in its first two characters; the month is read from the third character
    ''' on, or from the fourth if that conversion throws.
    ''' </summary>
    Public Sub MontagEintragen(ByVal Wert As String, ByVal Von As Int16, ByVal Bis As Int16, ByVal Tagname As String, ByVal Kalender As String)
        'trägt für die Tage, die immer Montag sind, insgesamt also für nur einen Montag den Kalendereintrag ein, an dem dann gearbeitet wird
        Dim Datum As Date
        Dim X, Wtag As Int16
        Dim tag, Monat As Integer
        For X = Von To Bis
            Try
                Monat = Mid(Wert, 3)
            Catch ex As Exception
                Monat = Mid(Wert, 4)
            End Try
            tag = Mid(Wert, 1, 2)
            Wtag = Weekday(DateSerial(X, Monat, tag), vbSunday)
            ' The result is the Monday on or before the date: a Sunday (1) goes back 6 days, a
            ' Monday stays, a Saturday (7) goes back 5.
            If Wtag < 2 Then
                Datum = DateAdd(DateInterval.Day, (5 + Wtag) * -1, DateSerial(X, Monat, tag))
            Else
                Datum = DateAdd(DateInterval.Day, (Wtag - 2) * -1, DateSerial(X, Monat, tag))
            End If
            Try
                pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjDaily, Datum, Datum, , Tagname)
            Catch ex As Exception
            End Try
        Next X
    End Sub

    Public Sub DonnerstagEintragen(ByVal Wert As String, ByVal Von As Int16, ByVal Bis As Int16, ByVal Tagname As String, ByVal Kalender As String)
        'trägt für die Tage, die immer Donnerstag sind, insgesamt also für nur einen Donnerstag deb Kalendereintrag ein,
        '(immer den Donnerstag der bereits dagewesen ist)
        Dim Datum As Date
        Dim X, Wtag As Int16
        Dim tag, Monat As Integer
        For X = Von To Bis
            Try
                Monat = Mid(Wert, 3)
            Catch ex As Exception
                Monat = Mid(Wert, 4)
            End Try
            tag = Mid(Wert, 1, 2)
            Wtag = Weekday(DateSerial(X, Monat, tag), vbSunday)
            ' The result is the Thursday strictly before the date: Thursday (5) goes back a full
            ' week, Sunday (1) back 3, Friday (6) back 1, Saturday back 2.
            If Wtag < 6 Then
                Datum = DateAdd(DateInterval.Day, (2 + Wtag) * -1, DateSerial(X, Monat, tag))
            Else
                Datum = DateAdd(DateInterval.Day, (Wtag - 5) * -1, DateSerial(X, Monat, tag))
            End If
            Try
                pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjDaily, Datum, Datum, , Tagname)
            Catch ex As Exception
            End Try
        Next X
    End Sub

    ''' <summary>
    ''' Loops from Datum's year to Bis, moving Datum one year each pass; dates on weekdays add
    ''' nothing.
    ''' </summary>
    Public Sub BankHolidayEintragen(ByVal Datum As Date, ByVal Bis As Int16, ByVal Tagname As String, ByVal Kalender As String)
        'trägt Bank- und gesetzliche Feiertage ein, wenn sie auf einen Sonnabend fallen oder in der USA
        ' auch auf einen Sonntag
        Dim Anfang As Int16 = Year(Datum)
        Dim Datweg As Date
        Dim Wtag As Int16
        Dim X As Int16
        For X = Anfang To Bis
            ' With vbMonday, Saturday is 6 and Sunday 7, so 8-Wtag moves Saturday two days and
            ' Sunday one day on to the following Monday.
            Wtag = Weekday(Datum, vbMonday)
            If Wtag > 5 Then
                Datweg = DateAdd(DateInterval.Day, 8 - Wtag, Datum)
                Do
                    Try
                        pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjDaily, Datweg, Datweg, , Tagname)
                    Catch ex As Exception
                        ' If that day cannot be added, the next day is tried, so a Saturday 25.12
                        ' goes to Monday 27.12 and, if that fails, to 28.12.
                        Datweg = DateAdd(DateInterval.Day, 1, Datweg)
                        Continue Do
                    End Try
                    Exit Do
                Loop
            End If
            Datum = DateAdd(DateInterval.Year, 1, Datum)
        Next X
    End Sub

    ''' <summary>
    ''' Same as BankHolidayEintragen, but only a Sunday (7) is moved, one day on to Monday.
    ''' </summary>
    Public Sub BankHolidaySonntagEintragen(ByVal Datum As Date, ByVal Bis As Int16, ByVal Tagname As String, ByVal Kalender As String)
        'trägt Bank- und gesetzliche Feiertage ein, wenn sie auf einen Sonntag fallen
        Dim Anfang As Int16 = Year(Datum)
        Dim Datweg As Date
        Dim Wtag As Int16
        Dim X As Int16
        For X = Anfang To Bis
            Wtag = Weekday(Datum, vbMonday)
            If Wtag > 6 Then
                Datweg = DateAdd(DateInterval.Day, 8 - Wtag, Datum)
                Do
                    Try
                        pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjDaily, Datweg, Datweg, , Tagname)
                    Catch ex As Exception
                        Datweg = DateAdd(DateInterval.Day, 1, Datweg)
                        Continue Do
                    End Try
                    Exit Do
                Loop
            End If
            Datum = DateAdd(DateInterval.Year, 1, Datum)
        Next X
    End Sub

    Public Sub InaugurationDayEintragen(ByVal Datum As Date, ByVal Bis As Int16, ByVal Tagname As String, ByVal Kalender As String)
        'trägt für Präsidentenwechsel in den USA alle 4 Jahre den Inauguration Day ein, der am 20.1 stattfindet
        'alle 4 Jahre
        Dim Anfang As Int16 = Year(Datum)
        Dim Datweg As Date
        Dim Wtag As Int16
        Dim X As Int16
        For X = Anfang To Bis
            ' Only years leaving remainder 1 when divided by 4 are handled, e.g. 2021 and 2025; a
            ' Sunday date is moved to Monday, any other day is entered as is.
            If X Mod 4 = 1 Then
                Wtag = Weekday(Datum, vbMonday)
                If Wtag > 6 Then
                    Datweg = DateAdd(DateInterval.Day, 8 - Wtag, Datum)
                    Do
                        Try
                            pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjDaily, Datweg, Datweg, , Tagname)
                        Catch ex As Exception
                            Datweg = DateAdd(DateInterval.Day, 1, Datweg)
                            Continue Do
                        End Try
                        Exit Do
                    Loop
                Else
                    Try
                        pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjDaily, Datum, Datum, , Tagname)
                    Catch ex As Exception
                    End Try
                End If
            End If
            Datum = DateAdd(DateInterval.Year, 1, Datum)
        Next X
    End Sub

    Public Sub Brückentag(ByVal Art As Int16, ByVal Tagname As String, ByVal Kalender As String)
        'erstellt 'brückentage'
        Dim Tagmax As Int16 = 10
        ' Upper bound 10 gives eleven slots, which caps how many holidays FeiertageLesen returns.
        Dim Tag(Tagmax) As Date

        Dim Zaehler, Anzahl As Int16
        Dim Neues As Date

        Anzahl = FeiertageLesen(Tag)
        ' Only the filled part is sorted, so unused default dates do not land in front of the
        ' holidays.
        Array.Sort(Tag, 0, Anzahl)
        For Zaehler = 1 To Anzahl - 1
            ' Two holidays exactly two days apart get the day between them, e.g. 1.5 and 3.5 give
            ' 2.5; equal dates give 0 and are skipped.
            If DateDiff(DateInterval.Day, Tag(Zaehler - 1), Tag(Zaehler), vbSunday, FirstWeekOfYear.Jan1) = 2 Then
                Neues = DateAdd(DateInterval.Day, -1, Tag(Zaehler))
                Try
                    pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjDaily, Neues, Neues, , Tagname)
                Catch ex As Exception
                End Try
            End If
        Next Zaehler

        ' Art 12 also adds the Monday before each holiday that falls on a Tuesday (vbMonday
        ' weekday 2).
        If Art = 12 Then

            For Zaehler = 0 To Anzahl - 1
                If Weekday(Tag(Zaehler), vbMonday) = 2 Then
                    Neues = DateAdd(DateInterval.Day, -1, Tag(Zaehler))
                    Try
                        pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjDaily, Neues, Neues, , Tagname)
                    Catch ex As Exception
                    End Try
                End If
            Next Zaehler
        End If
        ' Art 11 also adds the Friday after each holiday that falls on a Thursday (vbMonday
        ' weekday 4).
        If Art = 11 Then
            For Zaehler = 0 To Anzahl - 1
                If Weekday(Tag(Zaehler), vbMonday) = 4 Then
                    Neues = DateAdd(DateInterval.Day, 1, Tag(Zaehler))
                    Try
                        pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjDaily, Neues, Neues, , Tagname)
                    Catch ex As Exception
                    End Try
                End If
            Next Zaehler
        End If
    End Sub

    ''' <summary>
    ''' Tage is filled in place, since the array reference is shared with the caller; the return
    ''' value is how many leading slots hold dates.
    ''' </summary>
    Public Function FeiertageLesen(ByVal Tage() As Date) As Int16
        'die Daten der Feiertage, die Eintragen einträgt (angehakt, mit Datum, ohne Brückentage), höchstens so viele wie Tage fasst
        Dim Anzahl As Int16 = 0
        For Each dgRow As DataGridViewRow In frmFeiertage.dgTage.Rows
            ' Stops once every slot is filled, or at the ninth row while Demo is set.
            If Anzahl > UBound(Tage) Or (Demo And dgRow.Index >= 8) Then Exit For
            ' A row counts when cell 5 is a non-null true value, cell 0 is a date after 1.1.2000
            ' and cell 3 lies outside 11 to 13.
            If IsDBNull(dgRow.Cells(5).Value) = False AndAlso dgRow.Cells(5).Value And dgRow.Cells(0).Value > #1/1/2000# And (dgRow.Cells(3).Value < 11 Or dgRow.Cells(3).Value > 13) Then
                Tage(Anzahl) = dgRow.Cells(0).Value
                Anzahl += 1
            End If
        Next dgRow
        Return Anzahl
    End Function

    ''' <summary>
    ''' Keeps Datum's day and month and steps one year at a time through Bis, adding the date only
    ''' in years divisible by 5; e.g. from 2023 through 2031 this gives 2025 and 2030.
    ''' </summary>
    Public Sub NLBefreiungstag(ByVal Datum As Date, ByVal Bis As Int16, ByVal Tagname As String, ByVal Kalender As String)
        'ist eine Haupt- und unterabteilung eines Ministeriums von der Arbeit befreit, soll trotzdem gearbeitet werden
        'muss der Organisationseinheit X Tage des Kalenderjahres noch arbeiten.
        Do Until Year(Datum) > Bis
            If Year(Datum) Mod 5 = 0 Then
                Try
                    pro.BaseCalendars(Kalender).Exceptions.Add(MSProj.PjExceptionType.pjDaily, Datum, Datum, , Tagname)
                Catch ex As Exception
                End Try
            End If
            Datum = DateAdd(DateInterval.Year, 1, Datum)
        Loop
    End Sub

    ''' <summary>
    ''' Version string of the running application; ProjectStarten calls this only after it has set
    ''' ProApp.
    ''' </summary>
    Public Function ProjectVersion() As String
        Return ProApp.Version
    End Function

End Module
