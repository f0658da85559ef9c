<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmDatei
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDatei))
        Me.txtDatei = New System.Windows.Forms.TextBox
        Me.txtDatum = New System.Windows.Forms.TextBox
        Me.txtEnglisch = New System.Windows.Forms.TextBox
        Me.txtLandessprache = New System.Windows.Forms.TextBox
        Me.lbDaten = New System.Windows.Forms.ListBox
        Me.cmdWrite = New System.Windows.Forms.Button
        Me.cmdAdd = New System.Windows.Forms.Button
        Me.cmdRead = New System.Windows.Forms.Button
        Me.cboOption = New System.Windows.Forms.ComboBox
        Me.cmdÄndern = New System.Windows.Forms.Button
        Me.cmdLösch = New System.Windows.Forms.Button
        Me.cmdHoch = New System.Windows.Forms.Button
        Me.cmdRunter = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txtDatei
        '
        Me.txtDatei.Location = New System.Drawing.Point(29, 42)
        Me.txtDatei.Name = "txtDatei"
        Me.txtDatei.Size = New System.Drawing.Size(159, 20)
        Me.txtDatei.TabIndex = 0
        '
        'txtDatum
        '
        Me.txtDatum.Location = New System.Drawing.Point(29, 85)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Size = New System.Drawing.Size(157, 20)
        Me.txtDatum.TabIndex = 2
        '
        'txtEnglisch
        '
        Me.txtEnglisch.Location = New System.Drawing.Point(29, 111)
        Me.txtEnglisch.Name = "txtEnglisch"
        Me.txtEnglisch.Size = New System.Drawing.Size(157, 20)
        Me.txtEnglisch.TabIndex = 3
        '
        'txtLandessprache
        '
        Me.txtLandessprache.Location = New System.Drawing.Point(29, 137)
        Me.txtLandessprache.Name = "txtLandessprache"
        Me.txtLandessprache.Size = New System.Drawing.Size(157, 20)
        Me.txtLandessprache.TabIndex = 4
        '
        'lbDaten
        '
        Me.lbDaten.FormattingEnabled = True
        Me.lbDaten.Location = New System.Drawing.Point(224, 122)
        Me.lbDaten.Name = "lbDaten"
        Me.lbDaten.Size = New System.Drawing.Size(434, 95)
        Me.lbDaten.TabIndex = 8
        '
        'cmdWrite
        '
        Me.cmdWrite.Location = New System.Drawing.Point(194, 42)
        Me.cmdWrite.Name = "cmdWrite"
        Me.cmdWrite.Size = New System.Drawing.Size(52, 19)
        Me.cmdWrite.TabIndex = 1
        Me.cmdWrite.Text = "Speichern"
        Me.cmdWrite.UseVisualStyleBackColor = True
        '
        'cmdAdd
        '
        Me.cmdAdd.Location = New System.Drawing.Point(192, 85)
        Me.cmdAdd.Name = "cmdAdd"
        Me.cmdAdd.Size = New System.Drawing.Size(52, 19)
        Me.cmdAdd.TabIndex = 6
        Me.cmdAdd.Text = "hinzu"
        Me.cmdAdd.UseVisualStyleBackColor = True
        '
        'cmdRead
        '
        Me.cmdRead.Location = New System.Drawing.Point(329, 85)
        Me.cmdRead.Name = "cmdRead"
        Me.cmdRead.Size = New System.Drawing.Size(52, 19)
        Me.cmdRead.TabIndex = 7
        Me.cmdRead.Text = "Laden"
        Me.cmdRead.UseVisualStyleBackColor = True
        '
        'cboOption
        '
        Me.cboOption.FormattingEnabled = True
        Me.cboOption.Items.AddRange(New Object() {"normal", "Ostern", "Optional", "OsternOptional", "Buß-Bettag", "BankHoliday", "Bankholiday Optional", "Montag", "Montag optional", "Bankholiday Sonntag", "Bankholiday Sonntag optional", "Brückentag", "Brückentag Sonntag", "Brückentag Feiertag", "NL 5 Jahre", "Ostern Orthodox", "Ostern Orthodox optional", "Donnerstag", "Donnerstag optional", "Inauguration Day"})
        Me.cboOption.Location = New System.Drawing.Point(29, 174)
        Me.cboOption.Name = "cboOption"
        Me.cboOption.Size = New System.Drawing.Size(161, 21)
        Me.cboOption.TabIndex = 5
        '
        'cmdÄndern
        '
        Me.cmdÄndern.Location = New System.Drawing.Point(194, 136)
        Me.cmdÄndern.Name = "cmdÄndern"
        Me.cmdÄndern.Size = New System.Drawing.Size(25, 21)
        Me.cmdÄndern.TabIndex = 9
        Me.cmdÄndern.Text = "<-"
        Me.cmdÄndern.UseVisualStyleBackColor = True
        '
        'cmdLösch
        '
        Me.cmdLösch.Location = New System.Drawing.Point(194, 173)
        Me.cmdLösch.Name = "cmdLösch"
        Me.cmdLösch.Size = New System.Drawing.Size(25, 21)
        Me.cmdLösch.TabIndex = 9
        Me.cmdLösch.Text = "L"
        Me.cmdLösch.UseVisualStyleBackColor = True
        '
        'cmdHoch
        '
        Me.cmdHoch.Location = New System.Drawing.Point(194, 200)
        Me.cmdHoch.Name = "cmdHoch"
        Me.cmdHoch.Size = New System.Drawing.Size(25, 21)
        Me.cmdHoch.TabIndex = 9
        Me.cmdHoch.Text = "H"
        Me.cmdHoch.UseVisualStyleBackColor = True
        '
        'cmdRunter
        '
        Me.cmdRunter.Location = New System.Drawing.Point(194, 227)
        Me.cmdRunter.Name = "cmdRunter"
        Me.cmdRunter.Size = New System.Drawing.Size(25, 21)
        Me.cmdRunter.TabIndex = 9
        Me.cmdRunter.Text = "R"
        Me.cmdRunter.UseVisualStyleBackColor = True
        '
        'frmDatei
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(662, 273)
        Me.Controls.Add(Me.cmdRunter)
        Me.Controls.Add(Me.cmdHoch)
        Me.Controls.Add(Me.cmdLösch)
        Me.Controls.Add(Me.cmdÄndern)
        Me.Controls.Add(Me.cboOption)
        Me.Controls.Add(Me.cmdRead)
        Me.Controls.Add(Me.cmdAdd)
        Me.Controls.Add(Me.cmdWrite)
        Me.Controls.Add(Me.lbDaten)
        Me.Controls.Add(Me.txtLandessprache)
        Me.Controls.Add(Me.txtEnglisch)
        Me.Controls.Add(Me.txtDatum)
        Me.Controls.Add(Me.txtDatei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmDatei"
        Me.Text = "frmDatei"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDatei As System.Windows.Forms.TextBox
    Friend WithEvents txtDatum As System.Windows.Forms.TextBox
    Friend WithEvents txtEnglisch As System.Windows.Forms.TextBox
    Friend WithEvents txtLandessprache As System.Windows.Forms.TextBox
    Friend WithEvents lbDaten As System.Windows.Forms.ListBox
    Friend WithEvents cmdWrite As System.Windows.Forms.Button
    Friend WithEvents cmdAdd As System.Windows.Forms.Button
    Friend WithEvents cmdRead As System.Windows.Forms.Button
    Friend WithEvents cboOption As System.Windows.Forms.ComboBox
    Friend WithEvents cmdÄndern As System.Windows.Forms.Button
    Friend WithEvents cmdLösch As System.Windows.Forms.Button
    Friend WithEvents cmdHoch As System.Windows.Forms.Button
    Friend WithEvents cmdRunter As System.Windows.Forms.Button
End Class
