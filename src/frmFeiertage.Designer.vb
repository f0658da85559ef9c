<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFeiertage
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
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmFeiertage))
        Me.cboSprache = New System.Windows.Forms.ComboBox
        Me.cboJahr = New System.Windows.Forms.ComboBox
        Me.dgTage = New System.Windows.Forms.DataGridView
        Me.cmdEintragen = New System.Windows.Forms.Button
        Me.txtDateiname = New System.Windows.Forms.TextBox
        Me.odDatei = New System.Windows.Forms.OpenFileDialog
        Me.cmdDateiwahl = New System.Windows.Forms.Button
        Me.cmdTest = New System.Windows.Forms.Button
        Me.cbKalender = New System.Windows.Forms.ComboBox
        Me.txtTag = New System.Windows.Forms.TextBox
        Me.txtEng = New System.Windows.Forms.TextBox
        Me.txtLand = New System.Windows.Forms.TextBox
        Me.cmdHinzu = New System.Windows.Forms.Button
        Me.chkAktuell = New System.Windows.Forms.CheckBox
        Me.cmdInfo = New System.Windows.Forms.Button
        Me.lblLand = New System.Windows.Forms.Label
        Me.lblVon = New System.Windows.Forms.Label
        Me.lblBis = New System.Windows.Forms.Label
        Me.lblDatum = New System.Windows.Forms.Label
        Me.lblEng = New System.Windows.Forms.Label
        Me.lblLocal = New System.Windows.Forms.Label
        Me.lblDatei = New System.Windows.Forms.Label
        Me.lblKalender = New System.Windows.Forms.Label
        Me.lblÜbersicht = New System.Windows.Forms.Label
        Me.cmdEnde = New System.Windows.Forms.Button
        Me.cboSpracheDarstellung = New System.Windows.Forms.ComboBox
        Me.cboJahreBis = New System.Windows.Forms.ComboBox
        Me.lblSprache = New System.Windows.Forms.Label
        Me.ttFeiertage = New System.Windows.Forms.ToolTip(Me.components)
        CType(Me.dgTage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'cboSprache
        '
        Me.cboSprache.FormattingEnabled = True
        Me.cboSprache.Location = New System.Drawing.Point(26, 29)
        Me.cboSprache.Name = "cboSprache"
        Me.cboSprache.Size = New System.Drawing.Size(129, 21)
        Me.cboSprache.TabIndex = 0
        '
        'cboJahr
        '
        Me.cboJahr.FormattingEnabled = True
        Me.cboJahr.Location = New System.Drawing.Point(26, 112)
        Me.cboJahr.Name = "cboJahr"
        Me.cboJahr.Size = New System.Drawing.Size(52, 21)
        Me.cboJahr.TabIndex = 6
        '
        'dgTage
        '
        Me.dgTage.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgTage.Location = New System.Drawing.Point(25, 211)
        Me.dgTage.Name = "dgTage"
        Me.dgTage.Size = New System.Drawing.Size(481, 195)
        Me.dgTage.TabIndex = 12
        '
        'cmdEintragen
        '
        Me.cmdEintragen.Location = New System.Drawing.Point(430, 156)
        Me.cmdEintragen.Name = "cmdEintragen"
        Me.cmdEintragen.Size = New System.Drawing.Size(72, 23)
        Me.cmdEintragen.TabIndex = 13
        Me.cmdEintragen.Text = "Eintragen"
        Me.cmdEintragen.UseVisualStyleBackColor = True
        '
        'txtDateiname
        '
        Me.txtDateiname.Location = New System.Drawing.Point(24, 157)
        Me.txtDateiname.Name = "txtDateiname"
        Me.txtDateiname.Size = New System.Drawing.Size(158, 20)
        Me.txtDateiname.TabIndex = 8
        '
        'odDatei
        '
        Me.odDatei.FileName = "OpenFileDialog1"
        '
        'cmdDateiwahl
        '
        Me.cmdDateiwahl.Location = New System.Drawing.Point(181, 157)
        Me.cmdDateiwahl.Name = "cmdDateiwahl"
        Me.cmdDateiwahl.Size = New System.Drawing.Size(22, 19)
        Me.cmdDateiwahl.TabIndex = 9
        Me.cmdDateiwahl.Text = "..."
        Me.cmdDateiwahl.UseVisualStyleBackColor = True
        '
        'cmdTest
        '
        Me.cmdTest.Location = New System.Drawing.Point(428, 19)
        Me.cmdTest.Name = "cmdTest"
        Me.cmdTest.Size = New System.Drawing.Size(36, 22)
        Me.cmdTest.TabIndex = 16
        Me.cmdTest.Text = "Button1"
        Me.cmdTest.UseVisualStyleBackColor = True
        Me.cmdTest.Visible = False
        '
        'cbKalender
        '
        Me.cbKalender.FormattingEnabled = True
        Me.cbKalender.Location = New System.Drawing.Point(205, 156)
        Me.cbKalender.Name = "cbKalender"
        Me.cbKalender.Size = New System.Drawing.Size(121, 21)
        Me.cbKalender.TabIndex = 10
        '
        'txtTag
        '
        Me.txtTag.Location = New System.Drawing.Point(25, 69)
        Me.txtTag.Name = "txtTag"
        Me.txtTag.Size = New System.Drawing.Size(67, 20)
        Me.txtTag.TabIndex = 2
        '
        'txtEng
        '
        Me.txtEng.Location = New System.Drawing.Point(98, 69)
        Me.txtEng.Name = "txtEng"
        Me.txtEng.Size = New System.Drawing.Size(101, 20)
        Me.txtEng.TabIndex = 3
        '
        'txtLand
        '
        Me.txtLand.Location = New System.Drawing.Point(205, 69)
        Me.txtLand.Name = "txtLand"
        Me.txtLand.Size = New System.Drawing.Size(110, 20)
        Me.txtLand.TabIndex = 4
        '
        'cmdHinzu
        '
        Me.cmdHinzu.Location = New System.Drawing.Point(321, 69)
        Me.cmdHinzu.Name = "cmdHinzu"
        Me.cmdHinzu.Size = New System.Drawing.Size(72, 23)
        Me.cmdHinzu.TabIndex = 5
        Me.cmdHinzu.Text = "hinzu"
        Me.cmdHinzu.UseVisualStyleBackColor = True
        '
        'chkAktuell
        '
        Me.chkAktuell.AutoSize = True
        Me.chkAktuell.Location = New System.Drawing.Point(332, 156)
        Me.chkAktuell.Name = "chkAktuell"
        Me.chkAktuell.Size = New System.Drawing.Size(92, 17)
        Me.chkAktuell.TabIndex = 11
        Me.chkAktuell.Text = "Aktuelle Datei"
        Me.chkAktuell.UseVisualStyleBackColor = True
        '
        'cmdInfo
        '
        Me.cmdInfo.Font = New System.Drawing.Font("Microsoft Sans Serif", 6.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cmdInfo.Location = New System.Drawing.Point(470, 20)
        Me.cmdInfo.Name = "cmdInfo"
        Me.cmdInfo.Size = New System.Drawing.Size(36, 21)
        Me.cmdInfo.TabIndex = 15
        Me.cmdInfo.Text = "Info"
        Me.cmdInfo.UseVisualStyleBackColor = True
        '
        'lblLand
        '
        Me.lblLand.AutoSize = True
        Me.lblLand.Location = New System.Drawing.Point(23, 13)
        Me.lblLand.Name = "lblLand"
        Me.lblLand.Size = New System.Drawing.Size(39, 13)
        Me.lblLand.TabIndex = 13
        Me.lblLand.Text = "Label1"
        '
        'lblVon
        '
        Me.lblVon.AutoSize = True
        Me.lblVon.Location = New System.Drawing.Point(22, 96)
        Me.lblVon.Name = "lblVon"
        Me.lblVon.Size = New System.Drawing.Size(39, 13)
        Me.lblVon.TabIndex = 13
        Me.lblVon.Text = "Label1"
        '
        'lblBis
        '
        Me.lblBis.AutoSize = True
        Me.lblBis.Location = New System.Drawing.Point(95, 96)
        Me.lblBis.Name = "lblBis"
        Me.lblBis.Size = New System.Drawing.Size(39, 13)
        Me.lblBis.TabIndex = 13
        Me.lblBis.Text = "Label1"
        '
        'lblDatum
        '
        Me.lblDatum.AutoSize = True
        Me.lblDatum.Location = New System.Drawing.Point(22, 53)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(39, 13)
        Me.lblDatum.TabIndex = 13
        Me.lblDatum.Text = "Label1"
        '
        'lblEng
        '
        Me.lblEng.AutoSize = True
        Me.lblEng.Location = New System.Drawing.Point(95, 53)
        Me.lblEng.Name = "lblEng"
        Me.lblEng.Size = New System.Drawing.Size(39, 13)
        Me.lblEng.TabIndex = 13
        Me.lblEng.Text = "Label1"
        '
        'lblLocal
        '
        Me.lblLocal.AutoSize = True
        Me.lblLocal.Location = New System.Drawing.Point(202, 53)
        Me.lblLocal.Name = "lblLocal"
        Me.lblLocal.Size = New System.Drawing.Size(39, 13)
        Me.lblLocal.TabIndex = 13
        Me.lblLocal.Text = "Label1"
        '
        'lblDatei
        '
        Me.lblDatei.AutoSize = True
        Me.lblDatei.Location = New System.Drawing.Point(23, 141)
        Me.lblDatei.Name = "lblDatei"
        Me.lblDatei.Size = New System.Drawing.Size(39, 13)
        Me.lblDatei.TabIndex = 13
        Me.lblDatei.Text = "Label1"
        '
        'lblKalender
        '
        Me.lblKalender.AutoSize = True
        Me.lblKalender.Location = New System.Drawing.Point(202, 140)
        Me.lblKalender.Name = "lblKalender"
        Me.lblKalender.Size = New System.Drawing.Size(39, 13)
        Me.lblKalender.TabIndex = 13
        Me.lblKalender.Text = "Label1"
        '
        'lblÜbersicht
        '
        Me.lblÜbersicht.AutoSize = True
        Me.lblÜbersicht.Location = New System.Drawing.Point(22, 195)
        Me.lblÜbersicht.Name = "lblÜbersicht"
        Me.lblÜbersicht.Size = New System.Drawing.Size(39, 13)
        Me.lblÜbersicht.TabIndex = 13
        Me.lblÜbersicht.Text = "Label1"
        '
        'cmdEnde
        '
        Me.cmdEnde.Location = New System.Drawing.Point(433, 69)
        Me.cmdEnde.Name = "cmdEnde"
        Me.cmdEnde.Size = New System.Drawing.Size(72, 23)
        Me.cmdEnde.TabIndex = 14
        Me.cmdEnde.Text = "Schließen"
        Me.cmdEnde.UseVisualStyleBackColor = True
        '
        'cboSpracheDarstellung
        '
        Me.cboSpracheDarstellung.FormattingEnabled = True
        Me.cboSpracheDarstellung.Location = New System.Drawing.Point(224, 29)
        Me.cboSpracheDarstellung.Name = "cboSpracheDarstellung"
        Me.cboSpracheDarstellung.Size = New System.Drawing.Size(121, 21)
        Me.cboSpracheDarstellung.TabIndex = 1
        '
        'cboJahreBis
        '
        Me.cboJahreBis.FormattingEnabled = True
        Me.cboJahreBis.Location = New System.Drawing.Point(98, 112)
        Me.cboJahreBis.Name = "cboJahreBis"
        Me.cboJahreBis.Size = New System.Drawing.Size(52, 21)
        Me.cboJahreBis.TabIndex = 7
        '
        'lblSprache
        '
        Me.lblSprache.AutoSize = True
        Me.lblSprache.Location = New System.Drawing.Point(221, 16)
        Me.lblSprache.Name = "lblSprache"
        Me.lblSprache.Size = New System.Drawing.Size(39, 13)
        Me.lblSprache.TabIndex = 13
        Me.lblSprache.Text = "Label1"
        '
        'frmFeiertage
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(551, 411)
        Me.Controls.Add(Me.lblLand)
        Me.Controls.Add(Me.cboSpracheDarstellung)
        Me.Controls.Add(Me.cmdEnde)
        Me.Controls.Add(Me.lblBis)
        Me.Controls.Add(Me.lblÜbersicht)
        Me.Controls.Add(Me.lblKalender)
        Me.Controls.Add(Me.lblDatei)
        Me.Controls.Add(Me.lblSprache)
        Me.Controls.Add(Me.lblLocal)
        Me.Controls.Add(Me.lblEng)
        Me.Controls.Add(Me.lblDatum)
        Me.Controls.Add(Me.lblVon)
        Me.Controls.Add(Me.cmdInfo)
        Me.Controls.Add(Me.chkAktuell)
        Me.Controls.Add(Me.cmdHinzu)
        Me.Controls.Add(Me.txtLand)
        Me.Controls.Add(Me.txtEng)
        Me.Controls.Add(Me.txtTag)
        Me.Controls.Add(Me.cbKalender)
        Me.Controls.Add(Me.cmdTest)
        Me.Controls.Add(Me.cmdDateiwahl)
        Me.Controls.Add(Me.txtDateiname)
        Me.Controls.Add(Me.cmdEintragen)
        Me.Controls.Add(Me.dgTage)
        Me.Controls.Add(Me.cboJahreBis)
        Me.Controls.Add(Me.cboJahr)
        Me.Controls.Add(Me.cboSprache)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "frmFeiertage"
        Me.Text = "frmFeiertage"
        CType(Me.dgTage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents cboSprache As System.Windows.Forms.ComboBox
    Friend WithEvents cboJahr As System.Windows.Forms.ComboBox
    Friend WithEvents dgTage As System.Windows.Forms.DataGridView
    Friend WithEvents cmdEintragen As System.Windows.Forms.Button
    Friend WithEvents txtDateiname As System.Windows.Forms.TextBox
    Friend WithEvents odDatei As System.Windows.Forms.OpenFileDialog
    Friend WithEvents cmdDateiwahl As System.Windows.Forms.Button
    Friend WithEvents cmdTest As System.Windows.Forms.Button
    Friend WithEvents cbKalender As System.Windows.Forms.ComboBox
    Friend WithEvents txtTag As System.Windows.Forms.TextBox
    Friend WithEvents txtEng As System.Windows.Forms.TextBox
    Friend WithEvents txtLand As System.Windows.Forms.TextBox
    Friend WithEvents cmdHinzu As System.Windows.Forms.Button
    Friend WithEvents chkAktuell As System.Windows.Forms.CheckBox
    Friend WithEvents cmdInfo As System.Windows.Forms.Button
    Friend WithEvents lblLand As System.Windows.Forms.Label
    Friend WithEvents lblVon As System.Windows.Forms.Label
    Friend WithEvents lblBis As System.Windows.Forms.Label
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents lblEng As System.Windows.Forms.Label
    Friend WithEvents lblLocal As System.Windows.Forms.Label
    Friend WithEvents lblDatei As System.Windows.Forms.Label
    Friend WithEvents lblKalender As System.Windows.Forms.Label
    Friend WithEvents lblÜbersicht As System.Windows.Forms.Label
    Friend WithEvents cmdEnde As System.Windows.Forms.Button
    Friend WithEvents cboSpracheDarstellung As System.Windows.Forms.ComboBox
    Friend WithEvents cboJahreBis As System.Windows.Forms.ComboBox
    Friend WithEvents lblSprache As System.Windows.Forms.Label
    Friend WithEvents ttFeiertage As System.Windows.Forms.ToolTip
End Class
