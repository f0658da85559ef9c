Option Explicit On

Public Class frmLizenz

    ''' <summary>
    ''' Sprache(0) is Nothing until the language table is filled, and adding Nothing to the combo
    ''' throws. The Catch then loads the licence file through StatusPrüfen, forces demo mode
    ''' whatever StatusPrüfen found, and adds again.
    ''' </summary>
    Private Sub frmLizenz_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        With Me.cboSprache.Items
            Try
                .Add(mdDatei.Sprache(0))
            Catch ex As Exception
                mdDatei.StatusPrüfen()
                mdDatei.Demo = True
                .Add(mdDatei.Sprache(0))
            End Try
            .Add(mdDatei.Sprache(1))
        End With
        ' Liz(0) holds the one-character language digit, which converts implicitly to the index,
        ' so "1" selects the second entry.
        Me.cboSprache.SelectedIndex = mdDatei.Liz(0)
        Me.txtFirma.Text = mdDatei.Liz(2)
        Me.txtLand.Text = mdDatei.Liz(4)
        Me.txtOrt.Text = mdDatei.Liz(3)
        SpracheSetzen()
        Einstellung()
    End Sub

    Private Sub cmdEnde_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEnde.Click
        Me.Close()
    End Sub
    Private Sub DateiSchreiben()

        Dim Kr As Integer = 25
        Dim Code As New clsCode
        Dim ZeileRo As String
        Try
            ' WriteAllText below appends, so the old file is deleted first; otherwise every save
            ' would add another record. A failed delete, such as a missing file, is ignored.
            Kill(My.Application.Info.DirectoryPath & "\source\liz.inop")
        Catch ex As Exception

        End Try

        If mdDatei.Demo = False Then
            ' The record has a fixed layout: language digit, four spaces, "ProCa" at positions 6
            ' to 10, then company, town and country each padded to 50 characters. This matches the
            ' Mid offsets 11, 61 and 111 in DateiLesen. A field over 50 characters makes Space
            ' raise an exception.
            ZeileRo = CStr(Me.cboSprache.SelectedIndex) & Space(4) & "ProCa" & Me.txtFirma.Text & Space(50 - Len(Me.txtFirma.Text)) & Me.txtOrt.Text & Space(50 - Len(Me.txtOrt.Text)) & Me.txtLand.Text & Space(50 - Len(Me.txtLand.Text))
        Else
            ' In demo mode the stored company, town and country are written back unchanged, so
            ' only the language choice is saved.
            ZeileRo = CStr(Me.cboSprache.SelectedIndex) & Space(4) & "ProCa" & mdDatei.Liz(2) & Space(50 - Len(mdDatei.Liz(2))) & mdDatei.Liz(3) & Space(50 - Len(mdDatei.Liz(3))) & mdDatei.Liz(4) & Space(50 - Len(mdDatei.Liz(4)))
        End If
        ' The encoding value 23 must match the one DateiLesen passes to TextDecode, or the file
        ' cannot be read back.
        My.Computer.FileSystem.WriteAllText(My.Application.Info.DirectoryPath & "\source\liz.inop", Code.TextCode(23, ZeileRo), True)
    End Sub

    Private Sub cmdSpeichern_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSpeichern.Click
        DateiSchreiben()
    End Sub
    Private Sub SpracheSetzen()
        Me.Text = mdDatei.Sprache(2)
        Me.cmdEnde.Text = mdDatei.Sprache(3)
        Me.cmdLizenz.Text = mdDatei.Sprache(4)
        Me.cmdSpeichern.Text = mdDatei.Sprache(5)
        Me.lblFirma.Text = mdDatei.Sprache(6)
        Me.lblOrt.Text = mdDatei.Sprache(7)
        Me.lblLand.Text = mdDatei.Sprache(8)
        Me.lblLizenz.Text = mdDatei.Sprache(9)
        Me.lblSprache.Text = mdDatei.Sprache(10)
    End Sub

    Private Sub cmdLizenz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdLizenz.Click
        Me.txtLizenz.Text = LizenzBerechnen(mdDatei.Liz(1), Me.txtFirma.Text, Me.txtOrt.Text, Me.txtLand.Text)
        ' Demo is cleared before writing so that DateiSchreiben takes the text-box values instead
        ' of the stored ones.
        mdDatei.Demo = False
        DateiSchreiben()
    End Sub
    Private Sub Einstellung()

        If mdDatei.Demo = True Then
            Me.lblLizenz.Visible = True
            Me.txtLizenz.Visible = True
            Me.cmdLizenz.Visible = True
        Else
            Me.lblLizenz.Visible = False
            Me.txtLizenz.Visible = False
            Me.cmdLizenz.Visible = False
        End If
    End Sub
End Class
