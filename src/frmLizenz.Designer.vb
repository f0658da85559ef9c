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
        Me.lblFirma = New System.Windows.Forms.Label
        Me.lblOrt = New System.Windows.Forms.Label
        Me.lblLand = New System.Windows.Forms.Label
        Me.lblLizenz = New System.Windows.Forms.Label
        Me.lblSprache = New System.Windows.Forms.Label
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
        'lblFirma
        '
        Me.lblFirma.AutoSize = True
        Me.lblFirma.Location = New System.Drawing.Point(13, 25)
        Me.lblFirma.Name = "lblFirma"
        Me.lblFirma.Size = New System.Drawing.Size(39, 13)
        Me.lblFirma.TabIndex = 8
        Me.lblFirma.Text = "Label1"
        '
        'lblOrt
        '
        Me.lblOrt.AutoSize = True
        Me.lblOrt.Location = New System.Drawing.Point(12, 51)
        Me.lblOrt.Name = "lblOrt"
        Me.lblOrt.Size = New System.Drawing.Size(39, 13)
        Me.lblOrt.TabIndex = 8
        Me.lblOrt.Text = "Label1"
        '
        'lblLand
        '
        Me.lblLand.AutoSize = True
        Me.lblLand.Location = New System.Drawing.Point(13, 77)
        Me.lblLand.Name = "lblLand"
        Me.lblLand.Size = New System.Drawing.Size(39, 13)
        Me.lblLand.TabIndex = 8
        Me.lblLand.Text = "Label1"
        '
        'lblLizenz
        '
        Me.lblLizenz.AutoSize = True
        Me.lblLizenz.Location = New System.Drawing.Point(12, 146)
        Me.lblLizenz.Name = "lblLizenz"
        Me.lblLizenz.Size = New System.Drawing.Size(39, 13)
        Me.lblLizenz.TabIndex = 8
        Me.lblLizenz.Text = "Label1"
        '
        'lblSprache
        '
        Me.lblSprache.AutoSize = True
        Me.lblSprache.Location = New System.Drawing.Point(12, 193)
        Me.lblSprache.Name = "lblSprache"
        Me.lblSprache.Size = New System.Drawing.Size(39, 13)
        Me.lblSprache.TabIndex = 8
        Me.lblSprache.Text = "Label1"
        '
        'frmLizenz
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(396, 273)
        Me.Controls.Add(Me.lblSprache)
        Me.Controls.Add(Me.lblLizenz)
        Me.Controls.Add(Me.lblLand)
        Me.Controls.Add(Me.lblOrt)
        Me.Controls.Add(Me.lblFirma)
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
    Friend WithEvents lblFirma As System.Windows.Forms.Label
    Friend WithEvents lblOrt As System.Windows.Forms.Label
    Friend WithEvents lblLand As System.Windows.Forms.Label
    Friend WithEvents lblLizenz As System.Windows.Forms.Label
    Friend WithEvents lblSprache As System.Windows.Forms.Label
End Class
