''' <summary>
''' Starts a visible Microsoft Project instance through COM, adds a new project, and shows each base
''' calendar name and then the calendar count in message boxes. Two named exceptions, one repeating
''' monthly on a day and one daily, are then added to the first base calendar. That calendar is
''' addressed with index 1 because the Project collections are 1-based.
''' </summary>
Public Class frmTestProject

    '*********************************************************************************
    '**      Achtung: ausschließlich zum Testen
    '*********************************************************************************

    Private ProApp As Microsoft.Office.Interop.MSProject.Application


    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ProApp = CreateObject("msproject.application")
        ProApp.Visible = True
        Dim NeuesProjekt As Microsoft.Office.Interop.MSProject.Project
        NeuesProjekt = ProApp.Projects.Add

        Dim AktKal As Microsoft.Office.Interop.MSProject.Calendar
        For Each AktKal In NeuesProjekt.BaseCalendars
            MsgBox(AktKal.Name)
        Next
        MsgBox(NeuesProjekt.BaseCalendars.Count)
        Try
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

        NeuesProjekt.BaseCalendars(1).Exceptions.Add(Microsoft.Office.Interop.MSProject.PjExceptionType.pjMonthlyMonthDay, #1/1/2008#, #1/1/2018#, , "Neujahr")

        NeuesProjekt.BaseCalendars(1).Exceptions.Add(Microsoft.Office.Interop.MSProject.PjExceptionType.pjDaily, #1/6/2008#, #1/6/2008#, , "Könige")

    End Sub
End Class
