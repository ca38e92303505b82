<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TerminPrint2Dialog
    Inherits Priderex.Control.FormBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblZeit As System.Windows.Forms.Label
    Friend WithEvents lblHeader As System.Windows.Forms.Label
    Friend WithEvents panMiddle As System.Windows.Forms.Panel
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents lblUhrzeit As System.Windows.Forms.Label
    Friend WithEvents txtUhrzeit As System.Windows.Forms.Label
    Friend WithEvents lblTag As System.Windows.Forms.Label
    Friend WithEvents panTag As System.Windows.Forms.Panel
    Friend WithEvents panDatum As System.Windows.Forms.Panel
    Friend WithEvents panUhrzeit As System.Windows.Forms.Panel
    Friend WithEvents txtDatum As System.Windows.Forms.Label
    Friend WithEvents txtTag As System.Windows.Forms.Label
    Friend WithEvents lblPatient As System.Windows.Forms.Label
    Friend WithEvents panCommand As System.Windows.Forms.Panel
    Friend WithEvents setAbsage As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setWerbung As Priderex.TelteVex.Database.DbSetting
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Kann mit dem Windows Form-Designer bearbeitet werden.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(TerminPrint2Dialog))
        Me.setAbsage = New Priderex.TelteVex.Database.DbSetting()
        Me.setWerbung = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcAuftrag = New Priderex.Common.DbCommand()
        Me.dbpAuftragId = New Priderex.Common.DbParameter()
        Me.dtsAuftrag = New Priderex.Common.DbDataSet()
        Me.dbcTermin = New Priderex.Common.DbCommand()
        Me.dbpTerminId = New Priderex.Common.DbParameter()
        Me.dtsTermin = New Priderex.Common.DbDataSet()
        Me.panData = New System.Windows.Forms.Panel()
        Me.lblOverflow = New System.Windows.Forms.Label()
        Me.txtWerbung = New Priderex.Control.RichTextBoxEx()
        Me.panCommand = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnEdit = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblPatient = New System.Windows.Forms.Label()
        Me.txtAbsage = New Priderex.Control.TextBoxBase()
        Me.lblHeader = New System.Windows.Forms.Label()
        Me.panUhrzeit = New System.Windows.Forms.Panel()
        Me.lblUhrzeit = New System.Windows.Forms.Label()
        Me.txtUhrzeit = New System.Windows.Forms.Label()
        Me.panDatum = New System.Windows.Forms.Panel()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.txtDatum = New System.Windows.Forms.Label()
        Me.panTag = New System.Windows.Forms.Panel()
        Me.txtTag = New System.Windows.Forms.Label()
        Me.lblTag = New System.Windows.Forms.Label()
        Me.panMiddle = New System.Windows.Forms.Panel()
        Me.lblZeit = New System.Windows.Forms.Label()
        Me.dbcAuftragTermin = New Priderex.Common.DbCommand()
        Me.dbpAuftragTerminAufId = New Priderex.Common.DbParameter()
        Me.dbpAuftragTerminBeginn = New Priderex.Common.DbParameter()
        Me.dbcPatientTermin = New Priderex.Common.DbCommand()
        Me.dbpPatientTerminBenKurz = New Priderex.Common.DbParameter()
        Me.dbpPatientTerminAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpPatientTerminPatId = New Priderex.Common.DbParameter()
        Me.dbpPatientTerminBeginn = New Priderex.Common.DbParameter()
        Me.dbpPatientTerminStatus = New Priderex.Common.DbParameter()
        Me.dbcPatient = New Priderex.Common.DbCommand()
        Me.dbpPatientId = New Priderex.Common.DbParameter()
        Me.dtsPatient = New Priderex.Common.DbDataSet()
        Me.setTerminzettelPage = New Priderex.TelteVex.Database.DbSetting()
        Me.panData.SuspendLayout()
        Me.panCommand.SuspendLayout()
        Me.panUhrzeit.SuspendLayout()
        Me.panDatum.SuspendLayout()
        Me.panTag.SuspendLayout()
        Me.SuspendLayout()
        '
        'setAbsage
        '
        Me.setAbsage.DefaultValue = "Bitte beachten Sie:|Eine Absage sollte nur in dringenden Fällen, spätestens jedoc" & _
    "h 24 Stunden vor der Behandlung erfolgen.|Nicht rechtzeitig abgesagte Termine mü" & _
    "ssen wir Ihnen leider privat in Rechnung stellen."
        Me.setAbsage.Group = "TerminPrintDialog"
        Me.setAbsage.SettingName = "Absage"
        '
        'setWerbung
        '
        Me.setWerbung.Group = "TerminPrintDialog"
        Me.setWerbung.SettingName = "Werbung"
        '
        'dbcAuftrag
        '
        Me.dbcAuftrag.CommandText = "select * from ST_AUFTRAG where AUF_ID = ?"
        Me.dbcAuftrag.Name = "dbcAuftrag"
        Me.dbcAuftrag.Parameters.Add(Me.dbpAuftragId)
        Me.dbcAuftrag.PrimaryKey = "AUF_ID"
        Me.dbcAuftrag.TableName = "ST_AUFTRAG"
        Me.dbcAuftrag.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpAuftragId
        '
        Me.dbpAuftragId.DbType = System.Data.DbType.[Int32]
        Me.dbpAuftragId.ParameterName = "@id"
        Me.dbpAuftragId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpAuftragId.ValueObject = CType(resources.GetObject("dbpAuftragId.ValueObject"), Object)
        '
        'dtsAuftrag
        '
        Me.dtsAuftrag.IndexValue = Nothing
        Me.dtsAuftrag.Name = "dtsAuftrag"
        '
        'dbcTermin
        '
        Me.dbcTermin.CommandText = "select * from ST_TERMIN where TER_ID = ?"
        Me.dbcTermin.Name = "dbcTermin"
        Me.dbcTermin.Parameters.Add(Me.dbpTerminId)
        Me.dbcTermin.PrimaryKey = "TER_ID"
        Me.dbcTermin.TableName = "ST_TERMIN"
        Me.dbcTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpTerminId
        '
        Me.dbpTerminId.DbType = System.Data.DbType.[Int32]
        Me.dbpTerminId.ParameterName = "@id"
        Me.dbpTerminId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpTerminId.ValueObject = CType(resources.GetObject("dbpTerminId.ValueObject"), Object)
        '
        'dtsTermin
        '
        Me.dtsTermin.IndexValue = Nothing
        Me.dtsTermin.Name = "dtsTermin"
        '
        'panData
        '
        Me.panData.BackColor = System.Drawing.Color.Transparent
        Me.panData.Controls.Add(Me.lblOverflow)
        Me.panData.Controls.Add(Me.txtWerbung)
        Me.panData.Controls.Add(Me.panCommand)
        Me.panData.Controls.Add(Me.lblPatient)
        Me.panData.Controls.Add(Me.txtAbsage)
        Me.panData.Controls.Add(Me.lblHeader)
        Me.panData.Controls.Add(Me.panUhrzeit)
        Me.panData.Controls.Add(Me.panDatum)
        Me.panData.Controls.Add(Me.panTag)
        Me.panData.Controls.Add(Me.panMiddle)
        Me.panData.Controls.Add(Me.lblZeit)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(326, 430)
        Me.panData.TabIndex = 0
        Me.panData.Tag = "NoPrint"
        '
        'lblOverflow
        '
        Me.lblOverflow.BackColor = System.Drawing.Color.White
        Me.lblOverflow.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblOverflow.ForeColor = System.Drawing.Color.Black
        Me.lblOverflow.Location = New System.Drawing.Point(66, 358)
        Me.lblOverflow.Name = "lblOverflow"
        Me.lblOverflow.Size = New System.Drawing.Size(230, 18)
        Me.lblOverflow.TabIndex = 2
        Me.lblOverflow.Tag = "Left"
        Me.lblOverflow.Text = "Es sind weitere Termine geplant."
        Me.lblOverflow.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblOverflow.Visible = False
        '
        'txtWerbung
        '
        Me.txtWerbung.DetectUrls = False
        Me.txtWerbung.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtWerbung.Location = New System.Drawing.Point(-297, 20)
        Me.txtWerbung.Name = "txtWerbung"
        Me.txtWerbung.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.txtWerbung.Size = New System.Drawing.Size(300, 566)
        Me.txtWerbung.TabIndex = 20
        Me.txtWerbung.Tag = "Left;Visible"
        Me.txtWerbung.Text = ""
        Me.txtWerbung.Visible = False
        '
        'panCommand
        '
        Me.panCommand.BackColor = System.Drawing.SystemColors.Control
        Me.panCommand.Controls.Add(Me.btnCancel)
        Me.panCommand.Controls.Add(Me.btnEdit)
        Me.panCommand.Controls.Add(Me.btnOK)
        Me.panCommand.Location = New System.Drawing.Point(0, 390)
        Me.panCommand.Name = "panCommand"
        Me.panCommand.Size = New System.Drawing.Size(332, 40)
        Me.panCommand.TabIndex = 7
        Me.panCommand.Tag = "NoPrint"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnCancel.Location = New System.Drawing.Point(121, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnEdit
        '
        Me.btnEdit.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnEdit.Location = New System.Drawing.Point(207, 8)
        Me.btnEdit.Name = "btnEdit"
        Me.btnEdit.Size = New System.Drawing.Size(90, 24)
        Me.btnEdit.TabIndex = 2
        Me.btnEdit.Tag = "NoPrint"
        Me.btnEdit.Text = "&Einstellungen"
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.SystemColors.Control
        Me.btnOK.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnOK.Location = New System.Drawing.Point(35, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Tag = "NoPrint"
        Me.btnOK.Text = "OK"
        '
        'lblPatient
        '
        Me.lblPatient.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.lblPatient.Location = New System.Drawing.Point(18, 22)
        Me.lblPatient.Name = "lblPatient"
        Me.lblPatient.Size = New System.Drawing.Size(290, 18)
        Me.lblPatient.TabIndex = 2
        Me.lblPatient.Tag = "Left"
        Me.lblPatient.Text = "Name, Vorname"
        '
        'txtAbsage
        '
        Me.txtAbsage.Font = New System.Drawing.Font("Arial", 6.75!)
        Me.txtAbsage.Location = New System.Drawing.Point(26, 392)
        Me.txtAbsage.MaxLength = 1000
        Me.txtAbsage.Multiline = True
        Me.txtAbsage.Name = "txtAbsage"
        Me.txtAbsage.Size = New System.Drawing.Size(272, 66)
        Me.txtAbsage.TabIndex = 8
        Me.txtAbsage.Tag = "Left;Visible"
        Me.txtAbsage.Text = ""
        Me.txtAbsage.ValidateName = "Absage"
        Me.txtAbsage.Visible = False
        '
        'lblHeader
        '
        Me.lblHeader.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblHeader.Location = New System.Drawing.Point(18, 54)
        Me.lblHeader.Name = "lblHeader"
        Me.lblHeader.Size = New System.Drawing.Size(290, 18)
        Me.lblHeader.TabIndex = 3
        Me.lblHeader.Tag = "Left"
        Me.lblHeader.Text = "I H R   N Ä C H S T E R   T E R M I N"
        '
        'panUhrzeit
        '
        Me.panUhrzeit.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panUhrzeit.Controls.Add(Me.lblUhrzeit)
        Me.panUhrzeit.Controls.Add(Me.txtUhrzeit)
        Me.panUhrzeit.ForeColor = System.Drawing.Color.LightGray
        Me.panUhrzeit.Location = New System.Drawing.Point(196, 76)
        Me.panUhrzeit.Name = "panUhrzeit"
        Me.panUhrzeit.Size = New System.Drawing.Size(110, 308)
        Me.panUhrzeit.TabIndex = 6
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
        'txtUhrzeit
        '
        Me.txtUhrzeit.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.txtUhrzeit.ForeColor = System.Drawing.Color.Black
        Me.txtUhrzeit.Location = New System.Drawing.Point(4, 36)
        Me.txtUhrzeit.Name = "txtUhrzeit"
        Me.txtUhrzeit.Size = New System.Drawing.Size(102, 18)
        Me.txtUhrzeit.TabIndex = 1
        Me.txtUhrzeit.Text = "00:00 Uhr"
        Me.txtUhrzeit.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'panDatum
        '
        Me.panDatum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panDatum.Controls.Add(Me.lblDatum)
        Me.panDatum.Controls.Add(Me.txtDatum)
        Me.panDatum.ForeColor = System.Drawing.Color.LightGray
        Me.panDatum.Location = New System.Drawing.Point(88, 76)
        Me.panDatum.Name = "panDatum"
        Me.panDatum.Size = New System.Drawing.Size(109, 308)
        Me.panDatum.TabIndex = 5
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
        'txtDatum
        '
        Me.txtDatum.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtDatum.ForeColor = System.Drawing.Color.Black
        Me.txtDatum.Location = New System.Drawing.Point(4, 36)
        Me.txtDatum.Name = "txtDatum"
        Me.txtDatum.Size = New System.Drawing.Size(102, 18)
        Me.txtDatum.TabIndex = 1
        Me.txtDatum.Text = "00.00.0000"
        Me.txtDatum.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'panTag
        '
        Me.panTag.BackColor = System.Drawing.Color.Transparent
        Me.panTag.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panTag.Controls.Add(Me.txtTag)
        Me.panTag.Controls.Add(Me.lblTag)
        Me.panTag.ForeColor = System.Drawing.Color.LightGray
        Me.panTag.Location = New System.Drawing.Point(18, 76)
        Me.panTag.Name = "panTag"
        Me.panTag.Size = New System.Drawing.Size(71, 308)
        Me.panTag.TabIndex = 4
        Me.panTag.Tag = "Left"
        '
        'txtTag
        '
        Me.txtTag.Font = New System.Drawing.Font("Arial", 9.75!)
        Me.txtTag.ForeColor = System.Drawing.Color.Black
        Me.txtTag.Location = New System.Drawing.Point(4, 36)
        Me.txtTag.Name = "txtTag"
        Me.txtTag.Size = New System.Drawing.Size(62, 18)
        Me.txtTag.TabIndex = 1
        Me.txtTag.Text = "Mo"
        Me.txtTag.TextAlign = System.Drawing.ContentAlignment.TopCenter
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
        'panMiddle
        '
        Me.panMiddle.BackColor = System.Drawing.Color.LightGray
        Me.panMiddle.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.panMiddle.Enabled = False
        Me.panMiddle.Location = New System.Drawing.Point(0, 0)
        Me.panMiddle.Name = "panMiddle"
        Me.panMiddle.Size = New System.Drawing.Size(1, 462)
        Me.panMiddle.TabIndex = 1
        Me.panMiddle.Tag = "Left;NoPrint"
        '
        'lblZeit
        '
        Me.lblZeit.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblZeit.Location = New System.Drawing.Point(694, 52)
        Me.lblZeit.Name = "lblZeit"
        Me.lblZeit.Size = New System.Drawing.Size(56, 18)
        Me.lblZeit.TabIndex = 19
        Me.lblZeit.Text = "Uhrzeit"
        Me.lblZeit.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'dbcAuftragTermin
        '
        Me.dbcAuftragTermin.CommandText = "select * from ST_TERMIN where TER_AUF_ID = ? and TER_BEGINN >= ? and TER_STATUS " & _
    "= 'TERMINIERT' order by TER_BEGINN"
        Me.dbcAuftragTermin.Name = "dbcAuftragTermin"
        Me.dbcAuftragTermin.Parameters.Add(Me.dbpAuftragTerminAufId)
        Me.dbcAuftragTermin.Parameters.Add(Me.dbpAuftragTerminBeginn)
        Me.dbcAuftragTermin.PrimaryKey = "TER_ID"
        Me.dbcAuftragTermin.TableName = "ST_TERMIN"
        Me.dbcAuftragTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpAuftragTerminAufId
        '
        Me.dbpAuftragTerminAufId.DbType = System.Data.DbType.[Int32]
        Me.dbpAuftragTerminAufId.ParameterName = "@auf_id"
        Me.dbpAuftragTerminAufId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpAuftragTerminAufId.ValueObject = CType(resources.GetObject("dbpAuftragTerminAufId.ValueObject"), Object)
        '
        'dbpAuftragTerminBeginn
        '
        Me.dbpAuftragTerminBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpAuftragTerminBeginn.ParameterName = "@beginn"
        Me.dbpAuftragTerminBeginn.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpAuftragTerminBeginn.ValueObject = CType(resources.GetObject("dbpAuftragTerminBeginn.ValueObject"), Object)
        '
        'dbcPatientTermin
        '
        Me.dbcPatientTermin.CommandText = "PRC_FILL_PATIENT_TERMIN"
        Me.dbcPatientTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcPatientTermin.HasResult = False
        Me.dbcPatientTermin.Name = "dbcPatientTermin"
        Me.dbcPatientTermin.Parameters.Add(Me.dbpPatientTerminBenKurz)
        Me.dbcPatientTermin.Parameters.Add(Me.dbpPatientTerminAnmZeit)
        Me.dbcPatientTermin.Parameters.Add(Me.dbpPatientTerminPatId)
        Me.dbcPatientTermin.Parameters.Add(Me.dbpPatientTerminBeginn)
        Me.dbcPatientTermin.Parameters.Add(Me.dbpPatientTerminStatus)
        Me.dbcPatientTermin.PrimaryKey = "TER_ID"
        Me.dbcPatientTermin.TableName = "ST_TERMIN"
        Me.dbcPatientTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpPatientTerminBenKurz
        '
        Me.dbpPatientTerminBenKurz.ParameterName = "@ben_kurz"
        Me.dbpPatientTerminBenKurz.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpPatientTerminBenKurz.ValueObject = CType(resources.GetObject("dbpPatientTerminBenKurz.ValueObject"), Object)
        '
        'dbpPatientTerminAnmZeit
        '
        Me.dbpPatientTerminAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpPatientTerminAnmZeit.ParameterName = "@anm_zeit"
        Me.dbpPatientTerminAnmZeit.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpPatientTerminAnmZeit.ValueObject = CType(resources.GetObject("dbpPatientTerminAnmZeit.ValueObject"), Object)
        '
        'dbpPatientTerminPatId
        '
        Me.dbpPatientTerminPatId.DbType = System.Data.DbType.[Int32]
        Me.dbpPatientTerminPatId.ParameterName = "@pat_id"
        Me.dbpPatientTerminPatId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpPatientTerminPatId.ValueObject = CType(resources.GetObject("dbpPatientTerminPatId.ValueObject"), Object)
        '
        'dbpPatientTerminBeginn
        '
        Me.dbpPatientTerminBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpPatientTerminBeginn.ParameterName = "@beginn"
        Me.dbpPatientTerminBeginn.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpPatientTerminBeginn.ValueObject = CType(resources.GetObject("dbpPatientTerminBeginn.ValueObject"), Object)
        '
        'dbpPatientTerminStatus
        '
        Me.dbpPatientTerminStatus.ParameterName = "@status"
        Me.dbpPatientTerminStatus.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpPatientTerminStatus.Value = "TERMINIERT"
        Me.dbpPatientTerminStatus.ValueObject = "TERMINIERT"
        '
        'dbcPatient
        '
        Me.dbcPatient.CommandText = "select * from ST_PATIENT where PAT_ID = ?"
        Me.dbcPatient.Name = "dbcPatient"
        Me.dbcPatient.Parameters.Add(Me.dbpPatientId)
        Me.dbcPatient.PrimaryKey = "PAT_ID"
        Me.dbcPatient.TableName = "ST_PATIENT"
        Me.dbcPatient.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpPatientId
        '
        Me.dbpPatientId.DbType = System.Data.DbType.[Int32]
        Me.dbpPatientId.ParameterName = "@id"
        Me.dbpPatientId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpPatientId.ValueObject = CType(resources.GetObject("dbpPatientId.ValueObject"), Object)
        '
        'dtsPatient
        '
        Me.dtsPatient.IndexValue = Nothing
        Me.dtsPatient.Name = "dtsPatient"
        '
        'setTerminzettelPage
        '
        Me.setTerminzettelPage.DefaultValue = ""
        Me.setTerminzettelPage.Group = "PageSettings"
        Me.setTerminzettelPage.SettingName = "Terminzettel"
        '
        'TerminPrint2Dialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AccessibleRole = System.Windows.Forms.AccessibleRole.Document
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(326, 430)
        Me.Controls.Add(Me.panData)
        Me.Font = New System.Drawing.Font("Arial", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ForeColor = System.Drawing.Color.Black
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "TerminPrint2Dialog"
        Me.Text = "Terminzettel drucken"
        Me.panData.ResumeLayout(False)
        Me.panCommand.ResumeLayout(False)
        Me.panUhrzeit.ResumeLayout(False)
        Me.panDatum.ResumeLayout(False)
        Me.panTag.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dbcAuftrag As Priderex.Common.DbCommand
    Friend WithEvents dbpAuftragId As Priderex.Common.DbParameter
    Friend WithEvents dtsAuftrag As Priderex.Common.DbDataSet
    Friend WithEvents dbcTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpTerminId As Priderex.Common.DbParameter
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbcAuftragTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpAuftragTerminAufId As Priderex.Common.DbParameter
    Friend WithEvents dbpAuftragTerminBeginn As Priderex.Common.DbParameter
    Friend WithEvents dtsTermin As Priderex.Common.DbDataSet
    Friend WithEvents txtAbsage As Priderex.Control.TextBoxBase
    Friend WithEvents txtWerbung As Priderex.Control.RichTextBoxEx
    Friend WithEvents btnEdit As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dbcPatientTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpPatientTerminPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpPatientTerminBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbcPatient As Priderex.Common.DbCommand
    Friend WithEvents dbpPatientId As Priderex.Common.DbParameter
    Friend WithEvents dtsPatient As Priderex.Common.DbDataSet
    Friend WithEvents lblOverflow As System.Windows.Forms.Label
    Friend WithEvents dbpPatientTerminStatus As Priderex.Common.DbParameter
    Friend WithEvents dbpPatientTerminBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpPatientTerminAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents setTerminzettelPage As Priderex.TelteVex.Database.DbSetting
End Class
