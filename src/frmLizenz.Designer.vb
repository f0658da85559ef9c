<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLizenz
    Inherits System.Windows.Forms.Form

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLizenz))
        Me.cmdEnde = New System.Windows.Forms.Button
        Me.cmdLizenz = New System.Windows.Forms.Button
        Me.cmdSpeichern = New System.Windows.Forms.Button
        Me.txtFirma = New System.Windows.Forms.TextBox
        Me.txtOrt = New System.Windows.Forms.TextBox
        Me.txtLand = New System.Windows.Forms.TextBox
        Me.cboSprache = New System.Windows.Forms.ComboBox
        Me.txtLizenz = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'cmdEnde
        '
        Me.cmdEnde.Location = New System.Drawing.Point(315, 23)
        Me.cmdEnde.Name = "cmdEnde"
        Me.cmdEnde.Size = New System.Drawing.Size(75, 34)
        Me.cmdEnde.TabIndex = 0
        Me.cmdEnde.Text = "Schließen"
        Me.cmdEnde.UseVisualStyleBackColor = True
        '
        'cmdLizenz
        '
        Me.cmdLizenz.Location = New System.Drawing.Point(315, 74)
        Me.cmdLizenz.Name = "cmdLizenz"
        Me.cmdLizenz.Size = New System.Drawing.Size(75, 34)
        Me.cmdLizenz.TabIndex = 1
        Me.cmdLizenz.Text = "Lizenz speichern"
        Me.cmdLizenz.UseVisualStyleBackColor = True
        '
        'cmdSpeichern
        '
        Me.cmdSpeichern.Location = New System.Drawing.Point(315, 125)
        Me.cmdSpeichern.Name = "cmdSpeichern"
        Me.cmdSpeichern.Size = New System.Drawing.Size(75, 34)
        Me.cmdSpeichern.TabIndex = 2
        Me.cmdSpeichern.Text = "Speichern"
        Me.cmdSpeichern.UseVisualStyleBackColor = True
        '
        'txtFirma
        '
        Me.txtFirma.Location = New System.Drawing.Point(113, 25)
        Me.txtFirma.Name = "txtFirma"
        Me.txtFirma.Size = New System.Drawing.Size(121, 20)
        Me.txtFirma.TabIndex = 3
        '
        'txtOrt
        '
        Me.txtOrt.Location = New System.Drawing.Point(113, 51)
        Me.txtOrt.Name = "txtOrt"
        Me.txtOrt.Size = New System.Drawing.Size(121, 20)
        Me.txtOrt.TabIndex = 4
        '
        'txtLand
        '
        Me.txtLand.Location = New System.Drawing.Point(113, 77)
        Me.txtLand.Name = "txtLand"
        Me.txtLand.Size = New System.Drawing.Size(121, 20)
        Me.txtLand.TabIndex = 5
        '
        'cboSprache
        '
        Me.cboSprache.FormattingEnabled = True
        Me.cboSprache.Location = New System.Drawing.Point(113, 193)
        Me.cboSprache.Name = "cboSprache"
        Me.cboSprache.Size = New System.Drawing.Size(121, 21)
        Me.cboSprache.TabIndex = 6
        '
        'txtLizenz
        '
        Me.txtLizenz.Location = New System.Drawing.Point(113, 146)
        Me.txtLizenz.Name = "txtLizenz"
        Me.txtLizenz.Size = New System.Drawing.Size(121, 20)
        Me.txtLizenz.TabIndex = 7
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 25)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(39, 13)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "Label1"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 51)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(39, 13)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "Label1"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(39, 13)
        Me.Label3.TabIndex = 8
        Me.Label3.Text = "Label1"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 146)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(39, 13)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "Label1"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 193)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(39, 13)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "Label1"
        '
        'frmLizenz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(396, 273)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtLizenz)
        Me.Controls.Add(Me.cboSprache)
        Me.Controls.Add(Me.txtLand)
        Me.Controls.Add(Me.txtOrt)
        Me.Controls.Add(Me.txtFirma)
        Me.Controls.Add(Me.cmdSpeichern)
        Me.Controls.Add(Me.cmdLizenz)
        Me.Controls.Add(Me.cmdEnde)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmLizenz"
        Me.Text = "frmLizenz"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cmdEnde As System.Windows.Forms.Button
    Friend WithEvents cmdLizenz As System.Windows.Forms.Button
    Friend WithEvents cmdSpeichern As System.Windows.Forms.Button
    Friend WithEvents txtFirma As System.Windows.Forms.TextBox
    Friend WithEvents txtOrt As System.Windows.Forms.TextBox
    Friend WithEvents txtLand As System.Windows.Forms.TextBox
    Friend WithEvents cboSprache As System.Windows.Forms.ComboBox
    Friend WithEvents txtLizenz As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
End Class
