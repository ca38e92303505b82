Partial Class ReportDialog
    Inherits Priderex.Control.FormBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ReportDialog))
        Me.panTop = New Priderex.Control.PanelBase()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.txtStatus = New System.Windows.Forms.Label()
        Me.txtVersion = New System.Windows.Forms.Label()
        Me.txtStand = New System.Windows.Forms.Label()
        Me.txtDatei = New System.Windows.Forms.Label()
        Me.chkSystem = New System.Windows.Forms.CheckBox()
        Me.txtBeschreibung = New Priderex.Control.TextBoxBase()
        Me.chkTerminliste = New System.Windows.Forms.CheckBox()
        Me.chkKalender = New System.Windows.Forms.CheckBox()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblVersion = New System.Windows.Forms.Label()
        Me.lblStand = New System.Windows.Forms.Label()
        Me.lblDatei = New System.Windows.Forms.Label()
        Me.lblBeschreibung = New System.Windows.Forms.Label()
        Me.lblBereich = New System.Windows.Forms.Label()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnDesigner = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.dtsReport = New Priderex.Common.DbDataSet()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBereich = New Priderex.Common.DbParameter()
        Me.dbpUpdateKommentar = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.panTop.SuspendLayout()
        Me.panRight.SuspendLayout()
        Me.panLeft.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.panRight)
        Me.panTop.Controls.Add(Me.panLeft)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Padding = New System.Windows.Forms.Padding(0, 0, 0, 36)
        Me.panTop.Size = New System.Drawing.Size(423, 236)
        Me.panTop.TabIndex = 0
        Me.panTop.ValidateName = "Top"
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.txtStatus)
        Me.panRight.Controls.Add(Me.txtVersion)
        Me.panRight.Controls.Add(Me.txtStand)
        Me.panRight.Controls.Add(Me.txtDatei)
        Me.panRight.Controls.Add(Me.chkSystem)
        Me.panRight.Controls.Add(Me.txtBeschreibung)
        Me.panRight.Controls.Add(Me.chkTerminliste)
        Me.panRight.Controls.Add(Me.chkKalender)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(120, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(303, 200)
        Me.panRight.TabIndex = 1
        Me.panRight.ValidateName = "Right"
        '
        'txtStatus
        '
        Me.txtStatus.Location = New System.Drawing.Point(10, 104)
        Me.txtStatus.Name = "txtStatus"
        Me.txtStatus.Size = New System.Drawing.Size(85, 13)
        Me.txtStatus.TabIndex = 5
        Me.txtStatus.Text = "Aktiv"
        '
        'txtVersion
        '
        Me.txtVersion.Location = New System.Drawing.Point(10, 164)
        Me.txtVersion.Name = "txtVersion"
        Me.txtVersion.Size = New System.Drawing.Size(85, 13)
        Me.txtVersion.TabIndex = 7
        Me.txtVersion.Text = "1"
        '
        'txtStand
        '
        Me.txtStand.Location = New System.Drawing.Point(10, 134)
        Me.txtStand.Name = "txtStand"
        Me.txtStand.Size = New System.Drawing.Size(85, 13)
        Me.txtStand.TabIndex = 6
        Me.txtStand.Text = "01.01.2013"
        '
        'txtDatei
        '
        Me.txtDatei.Location = New System.Drawing.Point(10, 44)
        Me.txtDatei.Name = "txtDatei"
        Me.txtDatei.Size = New System.Drawing.Size(284, 13)
        Me.txtDatei.TabIndex = 1
        Me.txtDatei.Text = "vorlage.rpx"
        '
        'chkSystem
        '
        Me.chkSystem.AutoSize = True
        Me.chkSystem.Enabled = False
        Me.chkSystem.Location = New System.Drawing.Point(166, 73)
        Me.chkSystem.Name = "chkSystem"
        Me.chkSystem.Size = New System.Drawing.Size(60, 17)
        Me.chkSystem.TabIndex = 4
        Me.chkSystem.Text = "System"
        Me.chkSystem.UseVisualStyleBackColor = True
        Me.chkSystem.Visible = False
        '
        'txtBeschreibung
        '
        Me.txtBeschreibung.BackColor = System.Drawing.SystemColors.Info
        Me.txtBeschreibung.Location = New System.Drawing.Point(10, 10)
        Me.txtBeschreibung.MaxLength = 50
        Me.txtBeschreibung.Name = "txtBeschreibung"
        Me.txtBeschreibung.Required = True
        Me.txtBeschreibung.Size = New System.Drawing.Size(284, 20)
        Me.txtBeschreibung.TabIndex = 0
        Me.txtBeschreibung.ValidateName = "Beschreibung"
        '
        'chkTerminliste
        '
        Me.chkTerminliste.AutoSize = True
        Me.chkTerminliste.Location = New System.Drawing.Point(84, 73)
        Me.chkTerminliste.Name = "chkTerminliste"
        Me.chkTerminliste.Size = New System.Drawing.Size(76, 17)
        Me.chkTerminliste.TabIndex = 3
        Me.chkTerminliste.Text = "Terminliste"
        Me.chkTerminliste.UseVisualStyleBackColor = True
        '
        'chkKalender
        '
        Me.chkKalender.AutoSize = True
        Me.chkKalender.Location = New System.Drawing.Point(10, 73)
        Me.chkKalender.Name = "chkKalender"
        Me.chkKalender.Size = New System.Drawing.Size(68, 17)
        Me.chkKalender.TabIndex = 2
        Me.chkKalender.Text = "Kalender"
        Me.chkKalender.UseVisualStyleBackColor = True
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblStatus)
        Me.panLeft.Controls.Add(Me.lblVersion)
        Me.panLeft.Controls.Add(Me.lblStand)
        Me.panLeft.Controls.Add(Me.lblDatei)
        Me.panLeft.Controls.Add(Me.lblBeschreibung)
        Me.panLeft.Controls.Add(Me.lblBereich)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(120, 200)
        Me.panLeft.TabIndex = 0
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(10, 104)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(100, 13)
        Me.lblStatus.TabIndex = 3
        Me.lblStatus.Text = "Status"
        '
        'lblVersion
        '
        Me.lblVersion.Location = New System.Drawing.Point(10, 164)
        Me.lblVersion.Name = "lblVersion"
        Me.lblVersion.Size = New System.Drawing.Size(100, 13)
        Me.lblVersion.TabIndex = 5
        Me.lblVersion.Text = "Version"
        '
        'lblStand
        '
        Me.lblStand.Location = New System.Drawing.Point(10, 134)
        Me.lblStand.Name = "lblStand"
        Me.lblStand.Size = New System.Drawing.Size(100, 13)
        Me.lblStand.TabIndex = 4
        Me.lblStand.Text = "Stand"
        '
        'lblDatei
        '
        Me.lblDatei.Location = New System.Drawing.Point(10, 44)
        Me.lblDatei.Name = "lblDatei"
        Me.lblDatei.Size = New System.Drawing.Size(100, 13)
        Me.lblDatei.TabIndex = 1
        Me.lblDatei.Text = "Dateiname"
        '
        'lblBeschreibung
        '
        Me.lblBeschreibung.Location = New System.Drawing.Point(10, 14)
        Me.lblBeschreibung.Name = "lblBeschreibung"
        Me.lblBeschreibung.Size = New System.Drawing.Size(100, 13)
        Me.lblBeschreibung.TabIndex = 0
        Me.lblBeschreibung.Text = "Beschreibung"
        '
        'lblBereich
        '
        Me.lblBereich.Location = New System.Drawing.Point(10, 74)
        Me.lblBereich.Name = "lblBereich"
        Me.lblBereich.Size = New System.Drawing.Size(100, 13)
        Me.lblBereich.TabIndex = 2
        Me.lblBereich.Text = "Bereich"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnDesigner)
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnOK)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 200)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(423, 36)
        Me.panBottom.TabIndex = 0
        '
        'btnDesigner
        '
        Me.btnDesigner.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnDesigner.Location = New System.Drawing.Point(153, 6)
        Me.btnDesigner.Name = "btnDesigner"
        Me.btnDesigner.Size = New System.Drawing.Size(117, 24)
        Me.btnDesigner.TabIndex = 2
        Me.btnDesigner.Text = "Designer öffnen..."
        Me.btnDesigner.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(276, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnOK.Location = New System.Drawing.Point(67, 6)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'dtsReport
        '
        Me.dtsReport.IndexValue = Nothing
        Me.dtsReport.Name = "dtsReport"
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select * from ST_REPORT where REP_ID = ?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.Int32
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "update ST_REPORT set REP_BEREICH = ?, REP_KOMMENTAR = ? where REP_ID = ?"
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBereich)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKommentar)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateBereich
        '
        Me.dbpUpdateBereich.ParameterName = "@bereich"
        '
        'dbpUpdateKommentar
        '
        Me.dbpUpdateKommentar.ParameterName = "@kommentar"
        '
        'dbpUpdateId
        '
        Me.dbpUpdateId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateId.ParameterName = "@id"
        '
        'ReportDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(423, 236)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.panTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(439, 274)
        Me.Name = "ReportDialog"
        Me.Text = "Druckvorlage bearbeiten"
        Me.panTop.ResumeLayout(False)
        Me.panRight.ResumeLayout(False)
        Me.panRight.PerformLayout()
        Me.panLeft.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblBereich As System.Windows.Forms.Label
    Friend WithEvents chkTerminliste As System.Windows.Forms.CheckBox
    Friend WithEvents lblBeschreibung As System.Windows.Forms.Label
    Friend WithEvents txtBeschreibung As Priderex.Control.TextBoxBase
    Friend WithEvents chkSystem As System.Windows.Forms.CheckBox
    Friend WithEvents btnDesigner As System.Windows.Forms.Button
    Friend WithEvents txtDatei As System.Windows.Forms.Label
    Friend WithEvents lblDatei As System.Windows.Forms.Label
    Friend WithEvents dtsReport As Priderex.Common.DbDataSet
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateBereich As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateKommentar As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateId As Priderex.Common.DbParameter
    Friend WithEvents txtStand As System.Windows.Forms.Label
    Friend WithEvents lblStand As System.Windows.Forms.Label
    Friend WithEvents txtVersion As System.Windows.Forms.Label
    Friend WithEvents lblVersion As System.Windows.Forms.Label
    Friend WithEvents txtStatus As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents chkKalender As System.Windows.Forms.CheckBox
End Class
