<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TerminPrint2EditDialog
    Inherits Priderex.Control.FormBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents setWerbung As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents txtWerbung As Priderex.Control.RichTextBoxEx
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblPatient As System.Windows.Forms.Label
    Friend WithEvents txtAbsage As Priderex.Control.TextBoxBase
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents panUhrzeit As System.Windows.Forms.Panel
    Friend WithEvents lblUhrzeit As System.Windows.Forms.Label
    Friend WithEvents panDatum As System.Windows.Forms.Panel
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents panTag As System.Windows.Forms.Panel
    Friend WithEvents lblTag As System.Windows.Forms.Label
    Friend WithEvents setAbsage As Priderex.TelteVex.Database.DbSetting

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TerminPrint2EditDialog))
        Me.setWerbung = New Priderex.TelteVex.Database.DbSetting()
        Me.txtWerbung = New Priderex.Control.RichTextBoxEx()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.panData = New System.Windows.Forms.Panel()
        Me.lblPatient = New System.Windows.Forms.Label()
        Me.txtAbsage = New Priderex.Control.TextBoxBase()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.panUhrzeit = New System.Windows.Forms.Panel()
        Me.lblUhrzeit = New System.Windows.Forms.Label()
        Me.panDatum = New System.Windows.Forms.Panel()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.panTag = New System.Windows.Forms.Panel()
        Me.lblTag = New System.Windows.Forms.Label()
        Me.setAbsage = New Priderex.TelteVex.Database.DbSetting()
        Me.panData.SuspendLayout()
        Me.panUhrzeit.SuspendLayout()
        Me.panDatum.SuspendLayout()
        Me.panTag.SuspendLayout()
        Me.SuspendLayout()
        '
        'setWerbung
        '
        Me.setWerbung.Group = "TerminPrintDialog"
        Me.setWerbung.SettingName = "Werbung"
        '
        'txtWerbung
        '
        Me.txtWerbung.Location = New System.Drawing.Point(4, 4)
        Me.txtWerbung.Name = "txtWerbung"
        Me.txtWerbung.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.txtWerbung.Size = New System.Drawing.Size(320, 554)
        Me.txtWerbung.TabIndex = 0
        Me.txtWerbung.Text = ""
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(235, 566)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(320, 566)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "Abbrechen"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.lblPatient)
        Me.panData.Controls.Add(Me.txtAbsage)
        Me.panData.Controls.Add(Me.lblHeader)
        Me.panData.Controls.Add(Me.panUhrzeit)
        Me.panData.Controls.Add(Me.panDatum)
        Me.panData.Controls.Add(Me.panTag)
        Me.panData.Controls.Add(Me.btnCancel)
        Me.panData.Controls.Add(Me.btnOK)
        Me.panData.Controls.Add(Me.txtWerbung)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.panData.ForeColor = System.Drawing.Color.Black
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(634, 598)
        Me.panData.TabIndex = 0
        '
        'lblPatient
        '
        Me.lblPatient.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lblPatient.Location = New System.Drawing.Point(334, 12)
        Me.lblPatient.Name = "lblPatient"
        Me.lblPatient.Size = New System.Drawing.Size(290, 18)
        Me.lblPatient.TabIndex = 1
        Me.lblPatient.Tag = "Left"
        Me.lblPatient.Text = "Name, Vorname"
        '
        'txtAbsage
        '
        Me.txtAbsage.Font = New System.Drawing.Font("Arial", 6.75!)
        Me.txtAbsage.Location = New System.Drawing.Point(342, 492)
        Me.txtAbsage.MaxLength = 1000
        Me.txtAbsage.Multiline = True
        Me.txtAbsage.Name = "txtAbsage"
        Me.txtAbsage.Size = New System.Drawing.Size(272, 66)
        Me.txtAbsage.TabIndex = 6
        Me.txtAbsage.Tag = "Left"
        Me.txtAbsage.ValidateName = "Absage"
        '
        'lblHeader
        '
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(334, 44)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(290, 18)
        Me.lblHeader.TabIndex = 2
        Me.lblHeader.Tag = "Left"
        Me.lblHeader.Text = "I H R   N Ä C H S T E R   T E R M I N"
        '
        'panUhrzeit
        '
        Me.panUhrzeit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panUhrzeit.Controls.Add(Me.lblUhrzeit)
        Me.panUhrzeit.ForeColor = System.Drawing.Color.LightGray
        Me.panUhrzeit.Location = New System.Drawing.Point(512, 66)
        Me.panUhrzeit.Name = "panUhrzeit"
        Me.panUhrzeit.Size = New System.Drawing.Size(110, 418)
        Me.panUhrzeit.TabIndex = 5
        Me.panUhrzeit.Tag = "Left"
        '
        'lblUhrzeit
        '
        Me.lblUhrzeit.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lblUhrzeit.ForeColor = System.Drawing.Color.Black
        Me.lblUhrzeit.Location = New System.Drawing.Point(4, 6)
        Me.lblUhrzeit.Name = "lblUhrzeit"
        Me.lblUhrzeit.Size = New System.Drawing.Size(102, 18)
        Me.lblUhrzeit.TabIndex = 0
        Me.lblUhrzeit.Text = "Uhrzeit"
        Me.lblUhrzeit.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'panDatum
        '
        Me.panDatum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panDatum.Controls.Add(Me.lblDatum)
        Me.panDatum.ForeColor = System.Drawing.Color.LightGray
        Me.panDatum.Location = New System.Drawing.Point(404, 66)
        Me.panDatum.Name = "panDatum"
        Me.panDatum.Size = New System.Drawing.Size(109, 418)
        Me.panDatum.TabIndex = 4
        Me.panDatum.Tag = "Left"
        '
        'lblDatum
        '
        Me.lblDatum.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lblDatum.ForeColor = System.Drawing.Color.Black
        Me.lblDatum.Location = New System.Drawing.Point(4, 6)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(102, 18)
        Me.lblDatum.TabIndex = 0
        Me.lblDatum.Text = "Datum"
        Me.lblDatum.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'panTag
        '
        Me.panTag.BackColor = System.Drawing.Color.Transparent
        Me.panTag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panTag.Controls.Add(Me.lblTag)
        Me.panTag.ForeColor = System.Drawing.Color.LightGray
        Me.panTag.Location = New System.Drawing.Point(334, 66)
        Me.panTag.Name = "panTag"
        Me.panTag.Size = New System.Drawing.Size(71, 418)
        Me.panTag.TabIndex = 3
        Me.panTag.Tag = "Left"
        '
        'lblTag
        '
        Me.lblTag.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lblTag.ForeColor = System.Drawing.Color.Black
        Me.lblTag.Location = New System.Drawing.Point(4, 6)
        Me.lblTag.Name = "lblTag"
        Me.lblTag.Size = New System.Drawing.Size(62, 18)
        Me.lblTag.TabIndex = 0
        Me.lblTag.Text = "Tag"
        Me.lblTag.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'setAbsage
        '
        Me.setAbsage.DefaultValue = resources.GetString("setAbsage.DefaultValue")
        Me.setAbsage.Group = "TerminPrintDialog"
        Me.setAbsage.SettingName = "Absage"
        '
        'TerminPrint2EditDialog
        '
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.Document
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 14.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(634, 598)
        Me.Controls.Add(Me.panData)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "TerminPrint2EditDialog"
        Me.Text = "Terminzettel bearbeiten"
        Me.panData.ResumeLayout(False)
        Me.panData.PerformLayout()
        Me.panUhrzeit.ResumeLayout(False)
        Me.panDatum.ResumeLayout(False)
        Me.panTag.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
