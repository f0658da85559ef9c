''' <summary>
''' Keeps a list of fixed-width records in lbDaten and saves them to or loads them from a .inop file
''' in the application's source folder. Datentext packs each record, and cmdÄndern slices the same
''' columns back into the input fields. Änd and ÄndNr mark edit mode and the edited row, and the
''' delete and move handlers keep ÄndNr on that row. Writing and reading pass each record through
''' clsCode with a line counter that starts at 25.
''' </summary>
Public Class frmDatei

    Private Änd As Boolean

    Dim ÄndNr As Short

    Private Sub cmdAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAdd.Click

        ' In edit mode the row at ÄndNr is replaced in place and reselected; otherwise the record
        ' is appended.
        If Änd = True Then
            lbDaten.Items.RemoveAt(ÄndNr)
            lbDaten.Items.Insert(ÄndNr, Datentext(txtDatum.Text, cboOption.SelectedIndex, txtEnglisch.Text, txtLandessprache.Text))
            Änd = False
            lbDaten.SelectedIndex = ÄndNr
        Else
            lbDaten.Items.Add(Datentext(txtDatum.Text, cboOption.SelectedIndex, txtEnglisch.Text, txtLandessprache.Text))
        End If

    End Sub

    ''' <summary>
    ''' The layout is date in columns 1–10, option index in 11–12, first text in 13–112, a space at
    ''' 113 and second text in 114–213. For example, date "1.3" gets 7 spaces and index 4 becomes "4
    ''' ", so the first text always starts at column 13.
    ''' </summary>
    Private Function Datentext(ByVal Datum As String, ByVal Art As Integer, ByVal E As String, ByVal O As String) As String

        Dim D As String = ""

        D = Datum & Space(10 - Len(Datum)) & Art & Space(2 - Len(CStr(Art)))
        D = D & E & Space(100 - Len(E))
        D = D & " " & O & Space(100 - Len(O))

        Datentext = D


    End Function

    Private Sub cmdWrite_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdWrite.Click


        DateiSchreiben(txtDatei.Text)


    End Sub

    Private Sub DateiSchreiben(ByVal Datei)


        Dim I As Integer
        Dim Zeile As Integer = 25
        Dim Code As New clsCode
        Dim Fehler As Exception


        ' WriteAllText below appends, so the old file is deleted first; any failure, such as a
        ' missing file, is ignored.
        Try
            Kill(My.Application.Info.DirectoryPath & "\source\" & Datei & ".inop")
        Catch Fehler

        End Try

        ' Zeile starts at 25 here and in DateiLesen, so each record gets the same counter when it
        ' is encoded and when it is decoded.
        For I = 0 To lbDaten.Items.Count - 1


            My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\source\" & Datei & ".inop", Code.TextCode(Zeile, lbDaten.Items(I).ToString), True)
            Zeile = Zeile + 1
        Next I

    End Sub

    Private Sub cmdRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRead.Click

        ' Clearing the list ends any edit, because ÄndNr would point at a discarded row.
        lbDaten.Items.Clear()
        Änd = False
        DateiLesen(txtDatei.Text)



    End Sub

    Private Sub DateiLesen(ByVal Datei As String)

        Dim Text As String
        Dim Datum As String
        Dim Code As New clsCode


        Try
            Text = My.Computer.FileSystem.ReadAllText(My.Application.Info.DirectoryPath & "\source\" & Datei & ".inop")
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        End Try

        Dim Zeile As Integer = 25

        ' The text is cut into 213-character pieces, so each stored record must be exactly that
        ' long.
        Do Until Text = ""

            Datum = Mid(Text, 1, 213)
            Text = Mid(Text, 214)

            lbDaten.Items.Add(Code.TextDecode(Zeile, Datum))

            Zeile = Zeile + 1

        Loop

    End Sub

    Private Sub cmdÄndern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdÄndern.Click

        If lbDaten.SelectedIndex >= 0 Then

            ' The offsets match Datentext's columns; the option column is trimmed before CInt, so
            ' "4 " gives 4.
            txtDatum.Text = Trim(Mid(lbDaten.SelectedItem.ToString, 1, 10))
            txtEnglisch.Text = Trim(Mid(lbDaten.SelectedItem.ToString, 13, 100))
            txtLandessprache.Text = Trim(Mid(lbDaten.SelectedItem.ToString, 114, 100))
            cboOption.SelectedIndex = CInt(Trim(Mid(lbDaten.SelectedItem.ToString, 11, 2)))
            Änd = True
            ÄndNr = lbDaten.SelectedIndex

        End If

    End Sub

    Private Sub frmDatei_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Änd = False

    End Sub

    Private Sub cmdLösch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLösch.Click
        If lbDaten.SelectedIndex >= 0 Then
            ' The row being edited keeps its place in ÄndNr; deleting it ends the edit.
            If ÄndNr = lbDaten.SelectedIndex Then Änd = False Else If ÄndNr > lbDaten.SelectedIndex Then ÄndNr -= 1
            lbDaten.Items.RemoveAt(lbDaten.SelectedIndex)
        End If
    End Sub

    Private Sub cmdHoch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdHoch.Click

        Dim T As String
        Dim Z As Short

        If lbDaten.SelectedIndex > 0 Then

            T = lbDaten.SelectedItem.ToString
            Z = lbDaten.SelectedIndex

            ' When rows Z and Z-1 swap, ÄndNr moves with the edited record. For example, if ÄndNr
            ' is 3 and row 4 moves up, ÄndNr becomes 4.
            If ÄndNr = Z Then ÄndNr = Z - 1 Else If ÄndNr = Z - 1 Then ÄndNr = Z
            lbDaten.Items.RemoveAt(Z)
            lbDaten.Items.Insert(Z - 1, T)
            lbDaten.SelectedIndex = Z - 1

        End If

    End Sub

    Private Sub cmdRunter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRunter.Click
        Dim T As String
        Dim Z As Short

        ' The last row cannot move down.
        If lbDaten.SelectedIndex >= 0 AndAlso lbDaten.SelectedIndex < lbDaten.Items.Count - 1 Then

            T = lbDaten.SelectedItem.ToString
            Z = lbDaten.SelectedIndex

            ' This is the same bookkeeping as moving up, but toward Z+1.
            If ÄndNr = Z Then ÄndNr = Z + 1 Else If ÄndNr = Z + 1 Then ÄndNr = Z
            lbDaten.Items.RemoveAt(Z)
            lbDaten.Items.Insert(Z + 1, T)
            lbDaten.SelectedIndex = Z + 1

        End If
    End Sub
End Class
