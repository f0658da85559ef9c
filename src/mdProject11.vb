' Drives a Microsoft Project instance through the shared ProApp and pro variables and marks
' holiday dates as non-working in a named base calendar. ProjectStarten must run first to set both
' variables. KalenderVorhanden makes sure the calendar exists, and each Eintragen routine works
' out one date per year over a range of years and sets that period's Working to False.
' ProjectSchließen ends the session.
Imports Microsoft.Office.Interop
Imports Microsoft.Office.Interop.MSProject

Module mdProject11
    ''' <summary>
    ''' Any lookup failure counts as absence. The calendar is then created and False is returned, so
    ''' False means it was just created, not that it is still missing.
    ''' </summary>
    Function KalenderVorhanden(ByVal Kalender As String) As Boolean

        Try

            Dim test As String = pro.BaseCalendars.Item(Kalender).Name

            Return True

        Catch ex As Exception

            ProApp.BaseCalendarCreate(Kalender)

            Return False

        End Try

    End Function

    ''' <summary>
    ''' Close errors are ignored. Project quits only when no window remains, and ProApp is cleared
    ''' either way, so ProjectStarten must run again before further use.
    ''' </summary>
    Sub ProjectSchließen(Optional ByVal Speichern As Short = 2)

        Try
            ProApp.FileCloseEx(Speichern)
        Catch ex As Exception
        End Try

        If ProApp.Windows.Count < 1 Then ProApp.Quit(PjSaveType.pjPromptSave)
        ProApp = Nothing

    End Sub
    ''' <summary>
    ''' Always opens a new, visible Project instance. An empty name adds a project, Aktuell takes
    ''' that instance's active project, and anything else is opened as a file.
    ''' </summary>
    Sub ProjectStarten(Optional ByVal Dateiname As String = "")

        ProApp = New Microsoft.Office.Interop.MSProject.Application

        ProApp.Visible = True

        If Dateiname = "" Then
            pro = ProApp.Projects.Add
        ElseIf Dateiname = "Aktuell" Then
            pro = ProApp.ActiveProject
        Else
            ProApp.FileOpen(Dateiname)
            pro = ProApp.ActiveProject
        End If

    End Sub

    ''' <summary>
    ''' Reads source\&lt;Datei&gt;.inop as back-to-back 10-character records, with the day in
    ''' characters 1-2, the month in 4-5 and the year from 7. The record 31.03.2024 with Jahr 2024
    ''' yields 31 March 2024. If no year matches, the function returns the default Date, which the
    ''' caller checks.
    ''' </summary>
    Private Function OsternSuchen(ByVal Jahr As String, ByVal Datei As String) As Date
        Dim OsternString As String = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath + "\source\" + Datei + ".inop")
        Dim SuchDatum As String

        Do Until OsternString = ""
            SuchDatum = Mid(OsternString, 1, 10)
            OsternString = Mid(OsternString, 11)

            If Mid(SuchDatum, 7) = Jahr Then

                Return DateSerial(Mid(SuchDatum, 7), Mid(SuchDatum, 4, 2), Mid(SuchDatum, 1, 2))

            End If
        Loop
    End Function
    Sub OstertagEintragen(ByVal Diff As Short, ByVal Von As Short, ByVal Bis As Short, ByVal Tagname As String, ByVal Kalender As String, ByVal Datei As String)
        Dim i As Short
        Dim Datum As Date

        For i = Von To Bis

            ' Diff counts days from the file's date. Diff = -2 marks two days before it. A year
            ' missing from the file gives the default Date value and is skipped.
            Datum = OsternSuchen(i, Datei)
            If Datum = Nothing Then Continue For
            Datum = DateAdd(DateInterval.Day, Diff, Datum)

            ' An error for one year is ignored so the remaining years still run.
            Try
                pro.BaseCalendars.Item(Kalender).Period(Datum).Working = False
            Catch ex As Exception
            End Try
        Next

    End Sub
    ''' <summary>
    ''' Von and Bis only count passes. The dates come from Datum, which moves forward one year each
    ''' pass, so Datum 25 December 2024 with Von 2024 and Bis 2026 marks 25 December of 2024, 2025
    ''' and 2026.
    ''' </summary>
    Sub TagEintragen(ByVal Datum As Date, ByVal Von As Short, ByVal Bis As Short, ByVal Tagname As String, ByVal Kalender As String)
        Dim i As Short

        For i = Von To Bis
            Try
                pro.BaseCalendars.Item(Kalender).Period(Datum).Working = False
            Catch ex As Exception
            End Try

            ' A 29 February start becomes 28 February the next year and stays on the 28th.
            Datum = DateAdd(DateInterval.Year, 1, Datum)
        Next

    End Sub

    Sub BußBettagEintragen(ByVal Von As Short, ByVal Bis As Short, ByVal Tagname As String, ByVal Kalender As String)
        Dim i As Short
        Dim WochenTag As Short
        Dim BußBettag As Date

        For i = Von To Bis
            ' With Sunday as 1, Wednesday is 4. Days 1-4 step back 3+W and days 5-7 step back W-4,
            ' which gives the Wednesday strictly before 23 November. In 2024 the 23rd is a
            ' Saturday (7), so stepping back 3 gives 20 November.
            WochenTag = Weekday(DateSerial(i, 11, 23), FirstDayOfWeek.Sunday)

            If WochenTag < 5 Then
                BußBettag = DateAdd(DateInterval.Day, (3 + WochenTag) * -1, DateSerial(i, 11, 23))
            Else
                BußBettag = DateAdd(DateInterval.Day, (WochenTag - 4) * -1, DateSerial(i, 11, 23))
            End If

            Try
                pro.BaseCalendars.Item(Kalender).Period(BußBettag).Working = False
            Catch ex As Exception
            End Try
        Next

    End Sub

    ''' <summary>
    ''' The day is the first two characters of Wert. The month is read from the third character on,
    ''' or from the fourth if that text does not convert.
    ''' </summary>
    Sub MontagEintragen(ByVal Wert As String, ByVal Von As Short, ByVal Bis As Short, ByVal Tagname As String, ByVal Kalender As String)
        Dim i As Short
        Dim Tag As Integer
        Dim WochenTag As Short
        Dim Monat As Integer
        Dim NewDay As Date

        For i = Von To Bis
            Try
                Monat = CInt(Mid(Wert, 3))
            Catch ex As Exception
                Monat = CInt(Mid(Wert, 4))
            End Try

            Tag = Mid(Wert, 1, 2)

            WochenTag = Weekday(DateSerial(i, Monat, Tag), FirstDayOfWeek.Sunday)

            ' Monday is 2 with Sunday first. Sunday steps back 6 and other days step back W-2,
            ' which gives the last Monday on or before the date. For example, 31 May 2024, a
            ' Friday (6), becomes 27 May.
            If WochenTag < 2 Then
                NewDay = DateAdd(DateInterval.Day, (5 + WochenTag) * -1, DateSerial(i, Monat, Tag))
            Else
                NewDay = DateAdd(DateInterval.Day, (WochenTag - 2) * -1, DateSerial(i, Monat, Tag))
            End If

            Try
                pro.BaseCalendars.Item(Kalender).Period(NewDay).Working = False
            Catch ex As Exception
            End Try
        Next

    End Sub
    Sub DonnerstagEintragen(ByVal Wert As String, ByVal Von As Short, ByVal Bis As Short, ByVal Tagname As String, ByVal Kalender As String)
        Dim i As Short
        Dim Tag As Integer
        Dim WochenTag As Short
        Dim Monat As Integer
        Dim NewDay As Date

        For i = Von To Bis
            Try
                Monat = CInt(Mid(Wert, 3))
            Catch ex As Exception
                Monat = CInt(Mid(Wert, 4))
            End Try

            Tag = Mid(Wert, 1, 2)

            WochenTag = Weekday(DateSerial(i, Monat, Tag), FirstDayOfWeek.Sunday)

            ' Sunday to Thursday step back 2+W, and Friday or Saturday step back W-5. This gives
            ' the Thursday strictly before the date, so 29 November 2024, a Friday (6), becomes 28
            ' November.
            If WochenTag < 6 Then
                NewDay = DateAdd(DateInterval.Day, (2 + WochenTag) * -1, DateSerial(i, Monat, Tag))
            Else
                NewDay = DateAdd(DateInterval.Day, (WochenTag - 5) * -1, DateSerial(i, Monat, Tag))
            End If

            Try
                pro.BaseCalendars.Item(Kalender).Period(NewDay).Working = False
            Catch ex As Exception
            End Try
        Next

    End Sub
    ''' <summary>
    ''' Only weekend dates are handled, and only their substitute day is marked, never the date
    ''' itself. The years run from Datum's own year to Bis.
    ''' </summary>
    Sub BankHolidayEintragen(ByVal Datum As Date, ByVal Bis As Short, ByVal Tagname As String, ByVal Kalender As String)
        Dim i As Short
        Dim WochenTag As Short
        Dim Von As Short = Year(Datum)
        Dim NewDay As Date

        For i = Von To Bis
            WochenTag = Weekday(Datum, FirstDayOfWeek.Monday)

            If WochenTag > 5 Then
                ' Monday is 1, so Saturday moves 2 days and Sunday moves 1, and the search starts
                ' on the next Monday. Days already non-working are passed over. So 25 and 26
                ' December 2021, handled in that order, give 27 and then 28 December.
                NewDay = DateAdd(DateInterval.Day, (8 - WochenTag), Datum)

                Do
                    Try
                        If Not pro.BaseCalendars.Item(Kalender).Period(NewDay).Working Then
                            NewDay = DateAdd(DateInterval.Day, 1, NewDay)
                        Else
                            pro.BaseCalendars.Item(Kalender).Period(NewDay).Working = False
                            Exit Do
                        End If
                    Catch ex As Exception
                        Exit Do
                    End Try

                Loop

            End If
            Datum = DateAdd(DateInterval.Year, 1, Datum)
        Next

    End Sub
    Sub BankHolidaySonntagEintragen(ByVal Datum As Date, ByVal Bis As Short, ByVal Tagname As String, ByVal Kalender As String)
        Dim i As Short
        Dim WochenTag As Short
        Dim Von As Short = Year(Datum)
        Dim NewDay As Date

        For i = Von To Bis
            WochenTag = Weekday(Datum, FirstDayOfWeek.Monday)

            ' Unlike BankHolidayEintragen, only a Sunday date gets a substitute. Saturdays are
            ' left alone.
            If WochenTag > 6 Then
                NewDay = DateAdd(DateInterval.Day, (8 - WochenTag), Datum)

                Do
                    Try
                        If Not pro.BaseCalendars.Item(Kalender).Period(NewDay).Working Then
                            NewDay = DateAdd(DateInterval.Day, 1, NewDay)
                        Else
                            pro.BaseCalendars.Item(Kalender).Period(NewDay).Working = False
                            Exit Do
                        End If
                    Catch ex As Exception
                        Exit Do
                    End Try

                Loop

            End If
            Datum = DateAdd(DateInterval.Year, 1, Datum)
        Next

    End Sub
    Sub InaugurationDayEintragen(ByVal Datum As Date, ByVal Bis As Short, ByVal Tagname As String, ByVal Kalender As String)
        Dim i As Short
        Dim WochenTag As Short
        Dim Von As Short = Year(Datum)
        Dim NewDay As Date

        For i = Von To Bis
            ' Only years leaving remainder 1 when divided by 4, such as 2025, are marked. Datum
            ' still advances every pass so it stays in step with i.
            If i Mod 4 = 1 Then
                WochenTag = Weekday(Datum, FirstDayOfWeek.Monday)

                ' A Sunday is replaced by the next Monday, and any other day is marked as it is.
                ' The Do loop exits on its first pass.
                If WochenTag > 6 Then
                    NewDay = DateAdd(DateInterval.Day, (8 - WochenTag), Datum)

                    Do
                        Try
                            pro.BaseCalendars.Item(Kalender).Period(NewDay).Working = False
                            Exit Do
                        Catch ex As Exception
                            Exit Do
                        End Try

                    Loop
                Else

                    Try
                        pro.BaseCalendars.Item(Kalender).Period(Datum).Working = False
                    Catch ex As Exception
                    End Try

                End If
            End If
            Datum = DateAdd(DateInterval.Year, 1, Datum)
        Next

    End Sub


    ''' <summary>
    ''' FeiertageLesen receives the 11-slot array, and its result is used as the count of filled
    ''' entries. Only those entries are sorted and scanned. Art 12 adds the Monday before each
    ''' Tuesday holiday, and Art 11 adds the Friday after each Thursday holiday.
    ''' </summary>
    Sub Brückentag(ByVal Art As Short, ByVal Tagname As String, ByVal Kalender As String)
        Dim Tagmax As Short = 10
        Dim Feiertage(Tagmax) As Date
        Dim i As Short
        Dim TeilDatum As Date

        i = FeiertageLesen(Feiertage)
        Array.Sort(Feiertage, 0, i)

        ' The bound is read once before i becomes the loop variable, so this runs from 1 to
        ' count-1. On exit, i again equals count, the bound the later loops use. Holidays two days
        ' apart, such as a Thursday and a Saturday, get the day between them marked.
        For i = 1 To i - 1
            If DateDiff(DateInterval.Day, Feiertage(i - 1), Feiertage(i), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1) = 2 Then
                TeilDatum = DateAdd(DateInterval.Day, -1, Feiertage(i))

                pro.BaseCalendars.Item(Kalender).Period(TeilDatum).Working = False
            End If
        Next

        If Art = 12 Then
            For i = 0 To i - 1
                If Weekday(Feiertage(i), FirstDayOfWeek.Monday) = 2 Then
                    TeilDatum = DateAdd(DateInterval.Day, -1, Feiertage(i))

                    Try
                        pro.BaseCalendars.Item(Kalender).Period(TeilDatum).Working = False
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If

        If Art = 11 Then
            For i = 0 To i - 1
                If Weekday(Feiertage(i), FirstDayOfWeek.Monday) = 4 Then
                    TeilDatum = DateAdd(DateInterval.Day, 1, Feiertage(i))

                    Try
                        pro.BaseCalendars.Item(Kalender).Period(TeilDatum).Working = False
                    Catch ex As Exception
                    End Try
                End If
            Next
        End If


    End Sub
    ''' <summary>
    ''' Marks Datum only in years divisible by 5, from its own year through Bis. Starting at 5 May
    ''' 2024 with Bis 2030, it marks 2025 and 2030.
    ''' </summary>
    Sub NLBefreiungstag(ByVal Datum As Date, ByVal Bis As Short, ByVal Tagname As String, ByVal Kalender As String)

        Do Until Year(Datum) > Bis
            If Year(Datum) Mod 5 = 0 Then
                Try
                    pro.BaseCalendars.Item(Kalender).Period(Datum).Working = False
                Catch ex As Exception
                End Try
            End If

            Datum = DateAdd(DateInterval.Year, 1, Datum)
        Loop
    End Sub

End Module
