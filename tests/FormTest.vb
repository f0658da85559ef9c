Imports System.IO
Imports MSProj = Microsoft.Office.Interop.MSProject

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test runs its steps on a thread of its own, so it gets its own default forms. The files in
''' source\ and MS Project's stand-in are put back as they were, and the stand-in's printed lines
''' are kept in Ausgabe.
''' </summary>
Public MustInherit Class FormTest
    Implements IDisposable

    Protected Shared ReadOnly Quelle As String = Path.Combine(Feiertage1.My.MyProject.Application.Info.DirectoryPath, "source")
    Protected ReadOnly Jahr As Integer = Now.Year
    Protected ReadOnly Meldungen As New List(Of String)
    Protected ReadOnly Ausgabe As New StringWriter
    Private ReadOnly Konsole As TextWriter = Console.Out
    Private ReadOnly Dateien As New Dictionary(Of String, Byte())

    Protected Sub New()
        For Each Datei As String In Directory.GetFiles(Quelle)
            Dateien(Datei) = File.ReadAllBytes(Datei)
        Next
        Call New MSProj.Application().Quit()
        Console.SetOut(Ausgabe)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Console.SetOut(Konsole)
        Environment.SetEnvironmentVariable("MSPROJECT_VERSION", Nothing)
        For Each Datei As String In Directory.GetFiles(Quelle)
            If Not Dateien.ContainsKey(Datei) Then File.Delete(Datei)
        Next
        For Each Datei In Dateien
            File.WriteAllBytes(Datei.Key, Datei.Value)
        Next
    End Sub

    Friend Shared ReadOnly Property Formen As Feiertage1.My.MyProject.MyForms
        Get
            Return Feiertage1.My.MyProject.Forms
        End Get
    End Property

    ' Runs the steps on a new thread; each dialog they open is closed and its text noted in Meldungen.
    Protected Sub Ausführen(ByVal Schritte As Action)
        Dim Fehler As Exception = Nothing
        Dim Faden As New Threading.Thread(
            Sub()
                Dim Uhr As New Timer With {.Interval = 100}
                AddHandler Uhr.Tick, AddressOf DialogeSchließen
                Uhr.Start()
                Try
                    Schritte()
                Catch ex As Exception
                    Fehler = ex
                End Try
                Uhr.Dispose()
                For Each Fenster As Form In Application.OpenForms.Cast(Of Form).ToList()
                    Fenster.Dispose()
                Next
            End Sub)
        Faden.SetApartmentState(Threading.ApartmentState.STA)
        Faden.Start()
        Faden.Join()
        If Fehler IsNot Nothing Then Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(Fehler).Throw()
    End Sub

    Private Sub DialogeSchließen(ByVal sender As Object, ByVal e As EventArgs)
        For Each Fenster As Form In Application.OpenForms.Cast(Of Form).ToList()
            If Fenster.Modal Then
                ' Mono's message box keeps its text in this field.
                Dim Text = Fenster.GetType().GetField("msgbox_text", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic)
                Meldungen.Add(If(Text Is Nothing, Fenster.Text, Text.GetValue(Fenster)))
                Fenster.Close()
            End If
        Next
    End Sub

    Friend Shared Function Hauptfenster() As Feiertage1.frmFeiertage
        Formen.frmFeiertage.Show()
        Return Formen.frmFeiertage
    End Function

    ' The overview row of the holiday with this local name.
    Friend Shared Function Zeile(ByVal Fenster As Feiertage1.frmFeiertage, ByVal Name As String) As DataGridViewRow
        Return Fenster.dgTage.Rows.Cast(Of DataGridViewRow).Single(Function(Reihe) Name.Equals(Reihe.Cells(2).Value))
    End Function

    ' Writes source\Name.inop as the data-file editor does; each record is "value|type|English|local".
    Protected Shared Sub LandSchreiben(ByVal Name As String, ByVal ParamArray Sätze As String())
        Dim Code As New Feiertage1.clsCode
        Dim Text As String = ""
        For i = 0 To Sätze.Length - 1
            Dim Teil = Sätze(i).Split("|"c)
            Text &= Code.TextCode(25 + i, Teil(0).PadRight(10) & Teil(1).PadRight(2) & Teil(2).PadRight(100) & " " & Teil(3).PadRight(100))
        Next
        File.WriteAllText(Path.Combine(Quelle, Name & ".inop"), Text)
    End Sub

    ' A project file of the MS Project stand-in: one base calendar a line.
    Protected Shared Function ProjektDatei(ByVal ParamArray Kalender As String()) As String
        Dim Datei = Path.Combine(Path.GetTempPath(), "feiertage-projekt.txt")
        File.WriteAllLines(Datei, Kalender)
        Return Datei
    End Function

    Protected Shared Function Ostern(ByVal Jahr As Integer, ByVal Datei As String) As Date
        Dim Text = File.ReadAllText(Path.Combine(Quelle, Datei & ".inop"))
        Return Date.ParseExact(Text.Substring(Text.IndexOf("." & Jahr) - 5, 10), "dd.MM.yyyy", Nothing)
    End Function

    ' The first day of that weekday in the month.
    Protected Shared Function Erster(ByVal Jahr As Integer, ByVal Monat As Integer, ByVal Wochentag As DayOfWeek) As Date
        Dim Tag As New Date(Jahr, Monat, 1)
        Return Tag.AddDays((Wochentag - Tag.DayOfWeek + 7) Mod 7)
    End Function

    ' Enter goes into calendar "Feiertage" (made new) of a stand-in project file, for this year and the next.
    ' Choosing a year ticks the rows anew, so a row is (un)ticked after this.
    Friend Shared Function Vorbereiten() As Feiertage1.frmFeiertage
        Dim Fenster = Hauptfenster()
        Fenster.txtDateiname.Text = ProjektDatei("Standard")
        Fenster.cbKalender.Text = "Feiertage"
        Fenster.cboJahreBis.SelectedIndex = 1
        Return Fenster
    End Function

    ' The Monday on or before the day, the Thursday before it, and the Wednesday before 23 November.
    Protected Shared Function MontagBis(ByVal Tag As Date) As Date
        Return Tag.AddDays(-((Tag.DayOfWeek + 6) Mod 7))
    End Function

    Protected Shared Function DonnerstagVor(ByVal Tag As Date) As Date
        Return Tag.AddDays(-((Tag.DayOfWeek - DayOfWeek.Thursday + 6) Mod 7 + 1))
    End Function

    Protected Shared Function BußUndBettag(ByVal Jahr As Integer) As Date
        Dim Tag As New Date(Jahr, 11, 22)
        Return Tag.AddDays(-((Tag.DayOfWeek - DayOfWeek.Wednesday + 7) Mod 7))
    End Function

    Protected Shared Function Text(ByVal Tag As Date) As String
        Return Tag.ToString("dd.MM.yyyy")
    End Function
End Class
