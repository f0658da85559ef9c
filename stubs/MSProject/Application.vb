' Stand-in for MS Project's automation objects (Microsoft.Office.Interop.MSProject).
' MS Project is a host program these machines lack. This keeps the open projects and their base
' calendars in memory, one running MS Project shared by every Application of the process, and
' prints a line for each exception added and each day set non-working.

Public Enum PjExceptionType
    pjDaily = 1
    pjYearlyMonthDay = 2
    pjYearlyPositional = 3
    pjMonthlyMonthDay
End Enum

Public Enum PjSaveType
    pjDoNotSave = 0
    pjSave = 1
    pjPromptSave = 2
End Enum

<System.Runtime.InteropServices.ProgId("MSProject.Application")>
Public Class Application
    Private Shared Offen As New Projects

    Public Property Visible As Boolean

    ' Set MSPROJECT_VERSION to run the program's path for older versions, e.g. "11.0".
    Public ReadOnly Property Version As String
        Get
            Return If(Environment.GetEnvironmentVariable("MSPROJECT_VERSION"), "12.0")
        End Get
    End Property

    Public ReadOnly Property Projects As Projects
        Get
            Return Offen
        End Get
    End Property

    ' One window a project.
    Public ReadOnly Property Windows As Projects
        Get
            Return Offen
        End Get
    End Property

    Public ReadOnly Property ActiveProject As Project
        Get
            Return Offen.Aktiv
        End Get
    End Property

    ' A project file of the stand-in is a text file with one base calendar name a line.
    Public Sub FileOpen(ByVal Name As String)
        Offen.Öffnen(IO.File.ReadAllLines(Name).Where(Function(Zeile) Zeile.Trim() <> ""))
    End Sub

    Public Sub FileOpenEx(ByVal Name As String)
        FileOpen(Name)
    End Sub

    ' Closes the active project; the stand-in saves no file.
    Public Sub FileCloseEx(Optional ByVal Save As PjSaveType = PjSaveType.pjPromptSave)
        Offen.Schließen()
    End Sub

    Public Sub BaseCalendarCreate(ByVal Name As String)
        Offen.Aktiv.BaseCalendars.Hinzu(Name)
    End Sub

    Public Sub Quit(Optional ByVal SaveChanges As PjSaveType = PjSaveType.pjPromptSave)
        Offen = New Projects
    End Sub
End Class

Public Class Projects
    Private ReadOnly Liste As New List(Of Project)
    Friend Aktiv As Project

    Public Function Add() As Project
        Return Öffnen({"Standard"})
    End Function

    Public ReadOnly Property Count As Integer
        Get
            Return Liste.Count
        End Get
    End Property

    Friend Function Öffnen(ByVal Kalender As IEnumerable(Of String)) As Project
        Aktiv = New Project
        For Each Name As String In Kalender
            Aktiv.BaseCalendars.Hinzu(Name)
        Next
        Liste.Add(Aktiv)
        Return Aktiv
    End Function

    Friend Sub Schließen()
        If Aktiv Is Nothing Then Throw New InvalidOperationException("Es ist kein Projekt geöffnet.")
        Liste.Remove(Aktiv)
        Aktiv = Liste.LastOrDefault()
    End Sub
End Class

Public Class Project
    Public ReadOnly Property BaseCalendars As New Calendars
End Class

Public Class Calendars
    Private ReadOnly Liste As New List(Of Calendar)

    ' By name, or by number counted from 1.
    Default Public ReadOnly Property Item(ByVal Index As Object) As Calendar
        Get
            If Not TypeOf Index Is String Then Return Liste(CInt(Index) - 1)
            Dim Gefunden As Calendar = Liste.Find(Function(Kalender) Kalender.Name = Index)
            If Gefunden Is Nothing Then Throw New ArgumentException("Kalender nicht vorhanden: " & Index)
            Return Gefunden
        End Get
    End Property

    Public ReadOnly Property Count As Integer
        Get
            Return Liste.Count
        End Get
    End Property

    Public Function GetEnumerator() As IEnumerator
        Return Liste.GetEnumerator()
    End Function

    Friend Sub Hinzu(ByVal Name As String)
        Liste.Add(New Calendar(Name))
    End Sub
End Class

Public Class Calendar
    Friend ReadOnly Ausnahmen As New HashSet(Of Date)
    Friend ReadOnly Frei As New HashSet(Of Date)

    Public ReadOnly Property Name As String
    Public ReadOnly Property Exceptions As Exceptions

    Friend Sub New(ByVal Name As String)
        Me.Name = Name
        Exceptions = New Exceptions(Me)
    End Sub

    Public Function Period(ByVal Datum As Date) As Period
        Return New Period(Me, Datum.Date)
    End Function

    Friend Sub Melden(ByVal Tage As IEnumerable(Of Date), Optional ByVal Tagname As String = "")
        Console.WriteLine(Name & ": " & String.Join(", ", Tage.Select(Function(Tag) Tag.ToString("dd.MM.yyyy"))) & " " & Tagname)
    End Sub
End Class

Public Class Exceptions
    Private ReadOnly Kalender As Calendar

    Friend Sub New(ByVal Kalender As Calendar)
        Me.Kalender = Kalender
    End Sub

    ' Covers each day from Start to Finish (daily), the Month and Day of each year (yearly) or the
    ' Day of each month (monthly); a day that an exception of this calendar covers already throws.
    Public Sub Add(ByVal Type As PjExceptionType, ByVal Start As Date, ByVal Finish As Date, Optional ByVal Occurrences As Object = Nothing, Optional ByVal Name As String = "", Optional ByVal Period As Object = Nothing, Optional ByVal DaysOfWeek As Object = Nothing, Optional ByVal MonthPosition As Object = Nothing, Optional ByVal MonthItem As Object = Nothing, Optional ByVal Month As Integer = 0, Optional ByVal Day As Integer = 0)
        Dim Tage As New List(Of Date)
        Dim Tag As Date = Start.Date
        If Month = 0 Then Month = Start.Month
        If Day = 0 Then Day = Start.Day
        Do While Tag <= Finish.Date
            If Type = PjExceptionType.pjDaily OrElse (Tag.Day = Day AndAlso (Tag.Month = Month OrElse Type = PjExceptionType.pjMonthlyMonthDay)) Then Tage.Add(Tag)
            Tag = Tag.AddDays(1)
        Loop
        If Tage.Exists(Function(Belegt) Kalender.Ausnahmen.Contains(Belegt)) Then Throw New ArgumentException("Der Tag hat schon eine Ausnahme: " & Name)
        Kalender.Ausnahmen.UnionWith(Tage)
        Kalender.Melden(Tage, Name)
    End Sub
End Class

Public Class Period
    Private ReadOnly Kalender As Calendar
    Private ReadOnly Tag As Date

    Friend Sub New(ByVal Kalender As Calendar, ByVal Tag As Date)
        Me.Kalender = Kalender
        Me.Tag = Tag
    End Sub

    ' Saturdays, Sundays, days that an exception covers and days set non-working are not working days.
    Public Property Working As Boolean
        Get
            Return Tag.DayOfWeek <> DayOfWeek.Saturday AndAlso Tag.DayOfWeek <> DayOfWeek.Sunday AndAlso Not Kalender.Ausnahmen.Contains(Tag) AndAlso Not Kalender.Frei.Contains(Tag)
        End Get
        Set(ByVal value As Boolean)
            If value Then
                Kalender.Frei.Remove(Tag)
            Else
                Kalender.Frei.Add(Tag)
                Kalender.Melden({Tag})
            End If
        End Set
    End Property
End Class
