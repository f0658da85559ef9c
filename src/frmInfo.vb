''' <summary>
''' Fills an about dialog from the assembly's metadata on load, taking its caption prefix, button
''' text and description suffix from Sprache entries and Liz(2); the OK button closes it, and
''' cmdOption opens frmLizenz.
''' </summary>
Public NotInheritable Class frmInfo

#Region "Assemblyattributzugriff"

    Private Sub frmInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Titel des Formulars im Format "Info Produktname" festlegen.
        Dim ApplicationTitle As String
        ' An empty Title falls back to the assembly name without extension, so the caption still
        ' names the program.
        If My.Application.Info.Title <> "" Then
            ApplicationTitle = My.Application.Info.Title
        Else
            ApplicationTitle = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If
        Me.Text = String.Format(Sprache(17) & " {0}", ApplicationTitle)
        ' Der Bezeichnung alle Informationen zur Anwendung zuweisen.
        Me.LabelProductName.Text = My.Application.Info.ProductName
        Me.LabelVersion.Text = String.Format("Version {0}", My.Application.Info.Version.ToString)
        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName
        ' Sprache(15) and Liz(2) are joined with no separator, on a new line after the
        ' description.
        Me.TextBoxDescription.Text = My.Application.Info.Description & vbNewLine & Sprache(15) & Liz(2)
        cmdOption.Text = Sprache(16)
    End Sub

#End Region

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()

    End Sub

    Private Sub cmdOption_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOption.Click
        ' Show is non-modal, so this dialog stays usable while frmLizenz is open.
        frmLizenz.Show()
    End Sub
End Class
