Partial Class TerminDialog
    Inherits Priderex.Control.DialogBase

    'Dialog überschreibt den Löschvorgang zum Bereinigen der Komponentenliste.
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur wird vom Windows Form-Designer benötigt.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.panData = New Priderex.Control.PanelBase()
        Me.lblPatient = New System.Windows.Forms.Label()
        Me.lblLeistung = New System.Windows.Forms.Label()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.lblBeginn = New System.Windows.Forms.Label()
        Me.lblDauer = New System.Windows.Forms.Label()
        Me.lblMitarbeiter = New System.Windows.Forms.Label()
        Me.lblRaum = New System.Windows.Forms.Label()
        Me.lblGeraet = New System.Windows.Forms.Label()
        Me.lblStatus = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.txtPatient = New Priderex.Control.TextBoxBase()
        Me.txtLeistung = New Priderex.Control.TextBoxBase()
        Me.calDatum = New Priderex.Control.CalendarComboBase()
        Me.calBeginn = New Priderex.Control.CalendarComboBase()
        Me.numDauer = New Priderex.Control.NumericUpDownBase()
        Me.cboMitarbeiter = New Priderex.Control.DbComboBox()
        Me.cboRaum = New Priderex.Control.DbComboBox()
        Me.cboGeraet = New Priderex.Control.DbComboBox()
        Me.cboStatus = New System.Windows.Forms.ComboBox()
        Me.chkHausbesuch = New System.Windows.Forms.CheckBox()
        Me.chkVideobehandlung = New System.Windows.Forms.CheckBox()
        Me.chkSMS = New System.Windows.Forms.CheckBox()
        Me.txtText = New Priderex.Control.TextBoxBase()
        Me.btnSerie = New System.Windows.Forms.Button()
        Me.setInit = New Priderex.TelteVex.Database.DbSetting()
        Me.setCheckStrict = New Priderex.TelteVex.Database.DbSetting()
        Me.setCheckHoliday = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcMitarbeiter = New Priderex.Common.DbCommand()
        Me.dbcRaum = New Priderex.Common.DbCommand()
        Me.dbcGeraet = New Priderex.Common.DbCommand()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dbcKonflikt = New Priderex.Common.DbCommand()
        Me.dbpKonfliktAnmId = New Priderex.Common.DbParameter()
        Me.dbpKonfliktId = New Priderex.Common.DbParameter()
        Me.dbpKonfliktBeginn = New Priderex.Common.DbParameter()
        Me.dbpKonfliktEnde = New Priderex.Common.DbParameter()
        Me.dbpKonfliktMitId = New Priderex.Common.DbParameter()
        Me.dbpKonfliktRauId = New Priderex.Common.DbParameter()
        Me.dbpKonfliktGerId = New Priderex.Common.DbParameter()
        Me.dbpKonfliktStatus = New Priderex.Common.DbParameter()
        Me.dbpKonfliktMulti = New Priderex.Common.DbParameter()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerId = New Priderex.Common.DbParameter()
        Me.dbpUpdateAufId = New Priderex.Common.DbParameter()
        Me.dbpUpdateGruMinimum = New Priderex.Common.DbParameter()
        Me.dbpUpdateGruMaximum = New Priderex.Common.DbParameter()
        Me.dbpUpdateKatId = New Priderex.Common.DbParameter()
        Me.dbpUpdateBeginn = New Priderex.Common.DbParameter()
        Me.dbpUpdateEnde = New Priderex.Common.DbParameter()
        Me.dbpUpdateDauer = New Priderex.Common.DbParameter()
        Me.dbpUpdateMitId = New Priderex.Common.DbParameter()
        Me.dbpUpdateRauId = New Priderex.Common.DbParameter()
        Me.dbpUpdateGerId = New Priderex.Common.DbParameter()
        Me.dbpUpdateSerId = New Priderex.Common.DbParameter()
        Me.dbpUpdateHausbesuch = New Priderex.Common.DbParameter()
        Me.dbpUpdateWegegeld = New Priderex.Common.DbParameter()
        Me.dbpUpdateVideobehandlung = New Priderex.Common.DbParameter()
        Me.dbpUpdateText = New Priderex.Common.DbParameter()
        Me.dbpUpdateStatus = New Priderex.Common.DbParameter()
        Me.dbpUpdateInit = New Priderex.Common.DbParameter()
        Me.dbpUpdateFull = New Priderex.Common.DbParameter()
        Me.dbpUpdateMulti = New Priderex.Common.DbParameter()
        Me.dbpUpdateSms = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminprotokoll = New Priderex.Common.DbParameter()
        Me.dbcStatus = New Priderex.Common.DbCommand()
        Me.dbpStatusBenKurz = New Priderex.Common.DbParameter()
        Me.dbpStatusAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpStatusId = New Priderex.Common.DbParameter()
        Me.dbpStatusStatus = New Priderex.Common.DbParameter()
        Me.dbpStatusInit = New Priderex.Common.DbParameter()
        Me.dbpStatusMulti = New Priderex.Common.DbParameter()
        Me.dbcDeleteSerie = New Priderex.Common.DbCommand()
        Me.dbpDeleteSerieBenKurz = New Priderex.Common.DbParameter()
        Me.dbpDeleteSerieAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpDeleteSerieId = New Priderex.Common.DbParameter()
        Me.dbpDeleteSerieAbgesetzt = New Priderex.Common.DbParameter()
        Me.dbpDeleteSerieTerminprotokoll = New Priderex.Common.DbParameter()
        Me.dtsTermin = New Priderex.Common.DbDataSet()
        CType(Me.numDauer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'panData
        '
        Me.panData.Controls.Add(Me.lblPatient)
        Me.panData.Controls.Add(Me.lblLeistung)
        Me.panData.Controls.Add(Me.lblDatum)
        Me.panData.Controls.Add(Me.lblBeginn)
        Me.panData.Controls.Add(Me.lblDauer)
        Me.panData.Controls.Add(Me.lblMitarbeiter)
        Me.panData.Controls.Add(Me.lblRaum)
        Me.panData.Controls.Add(Me.lblGeraet)
        Me.panData.Controls.Add(Me.lblStatus)
        Me.panData.Controls.Add(Me.lblText)
        Me.panData.Controls.Add(Me.txtPatient)
        Me.panData.Controls.Add(Me.txtLeistung)
        Me.panData.Controls.Add(Me.calDatum)
        Me.panData.Controls.Add(Me.calBeginn)
        Me.panData.Controls.Add(Me.numDauer)
        Me.panData.Controls.Add(Me.cboMitarbeiter)
        Me.panData.Controls.Add(Me.cboRaum)
        Me.panData.Controls.Add(Me.cboGeraet)
        Me.panData.Controls.Add(Me.cboStatus)
        Me.panData.Controls.Add(Me.chkHausbesuch)
        Me.panData.Controls.Add(Me.chkVideobehandlung)
        Me.panData.Controls.Add(Me.chkSMS)
        Me.panData.Controls.Add(Me.txtText)
        Me.panData.Controls.Add(Me.btnSerie)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(464, 330)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'lblPatient
        '
        Me.lblPatient.Location = New System.Drawing.Point(10, 13)
        Me.lblPatient.Size = New System.Drawing.Size(100, 13)
        Me.lblPatient.Text = "Patient / Gruppe"
        Me.lblPatient.Name = "lblPatient"
        '
        'lblLeistung
        '
        Me.lblLeistung.Location = New System.Drawing.Point(10, 43)
        Me.lblLeistung.Size = New System.Drawing.Size(100, 13)
        Me.lblLeistung.Text = "Leistung"
        Me.lblLeistung.Name = "lblLeistung"
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 73)
        Me.lblDatum.Size = New System.Drawing.Size(100, 13)
        Me.lblDatum.Text = "Datum"
        Me.lblDatum.Name = "lblDatum"
        '
        'lblBeginn
        '
        Me.lblBeginn.Location = New System.Drawing.Point(240, 73)
        Me.lblBeginn.Size = New System.Drawing.Size(50, 13)
        Me.lblBeginn.Text = "Beginn"
        Me.lblBeginn.Name = "lblBeginn"
        '
        'lblDauer
        '
        Me.lblDauer.Location = New System.Drawing.Point(10, 103)
        Me.lblDauer.Size = New System.Drawing.Size(100, 13)
        Me.lblDauer.Text = "Dauer (Minuten)"
        Me.lblDauer.Name = "lblDauer"
        '
        'lblMitarbeiter
        '
        Me.lblMitarbeiter.Location = New System.Drawing.Point(10, 133)
        Me.lblMitarbeiter.Size = New System.Drawing.Size(100, 13)
        Me.lblMitarbeiter.Text = "Mitarbeiter"
        Me.lblMitarbeiter.Name = "lblMitarbeiter"
        '
        'lblRaum
        '
        Me.lblRaum.Location = New System.Drawing.Point(10, 163)
        Me.lblRaum.Size = New System.Drawing.Size(100, 13)
        Me.lblRaum.Text = "Raum"
        Me.lblRaum.Name = "lblRaum"
        '
        'lblGeraet
        '
        Me.lblGeraet.Location = New System.Drawing.Point(10, 193)
        Me.lblGeraet.Size = New System.Drawing.Size(100, 13)
        Me.lblGeraet.Text = "Gerät"
        Me.lblGeraet.Name = "lblGeraet"
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(240, 103)
        Me.lblStatus.Size = New System.Drawing.Size(50, 13)
        Me.lblStatus.Text = "Status"
        Me.lblStatus.Name = "lblStatus"
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(10, 250)
        Me.lblText.Size = New System.Drawing.Size(100, 13)
        Me.lblText.Text = "Text"
        Me.lblText.Name = "lblText"
        '
        'txtPatient
        '
        Me.txtPatient.Location = New System.Drawing.Point(120, 10)
        Me.txtPatient.Size = New System.Drawing.Size(320, 20)
        Me.txtPatient.TabIndex = 10
        Me.txtPatient.ReadOnly = True
        Me.txtPatient.TabStop = False
        Me.txtPatient.Name = "txtPatient"
        '
        'txtLeistung
        '
        Me.txtLeistung.Location = New System.Drawing.Point(120, 40)
        Me.txtLeistung.Size = New System.Drawing.Size(320, 20)
        Me.txtLeistung.TabIndex = 11
        Me.txtLeistung.ReadOnly = True
        Me.txtLeistung.TabStop = False
        Me.txtLeistung.Name = "txtLeistung"
        '
        'calDatum
        '
        Me.calDatum.Location = New System.Drawing.Point(120, 70)
        Me.calDatum.Size = New System.Drawing.Size(100, 20)
        Me.calDatum.TabIndex = 12
        Me.calDatum.Required = True
        Me.calDatum.Name = "calDatum"
        '
        'calBeginn
        '
        Me.calBeginn.CustomFormat = "HH:mm"
        Me.calBeginn.DateFormat = Janus.Windows.CalendarCombo.DateFormat.CustomFormat
        Me.calBeginn.Location = New System.Drawing.Point(300, 70)
        Me.calBeginn.Size = New System.Drawing.Size(60, 20)
        Me.calBeginn.TabIndex = 13
        Me.calBeginn.Required = True
        Me.calBeginn.Name = "calBeginn"
        '
        'numDauer
        '
        Me.numDauer.Location = New System.Drawing.Point(120, 100)
        Me.numDauer.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.numDauer.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numDauer.Size = New System.Drawing.Size(60, 20)
        Me.numDauer.TabIndex = 14
        Me.numDauer.Name = "numDauer"
        '
        'cboMitarbeiter
        '
        Me.cboMitarbeiter.Command = Me.dbcMitarbeiter
        Me.cboMitarbeiter.DisableWhenNull = False
        Me.cboMitarbeiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMitarbeiter.DisplayMember = "MIT_KURZ"
        Me.cboMitarbeiter.Location = New System.Drawing.Point(120, 130)
        Me.cboMitarbeiter.Nullable = True
        Me.cboMitarbeiter.NullText = "Kein Mitarbeiter"
        Me.cboMitarbeiter.NullValue = 0
        Me.cboMitarbeiter.Size = New System.Drawing.Size(200, 21)
        Me.cboMitarbeiter.TabIndex = 16
        Me.cboMitarbeiter.ValueMember = "MIT_ID"
        Me.cboMitarbeiter.Name = "cboMitarbeiter"
        '
        'cboRaum
        '
        Me.cboRaum.Command = Me.dbcRaum
        Me.cboRaum.DisableWhenNull = False
        Me.cboRaum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRaum.DisplayMember = "RAU_KURZ"
        Me.cboRaum.Location = New System.Drawing.Point(120, 160)
        Me.cboRaum.Nullable = True
        Me.cboRaum.NullText = "Kein Raum"
        Me.cboRaum.NullValue = 0
        Me.cboRaum.Size = New System.Drawing.Size(200, 21)
        Me.cboRaum.TabIndex = 17
        Me.cboRaum.ValueMember = "RAU_ID"
        Me.cboRaum.Name = "cboRaum"
        '
        'cboGeraet
        '
        Me.cboGeraet.Command = Me.dbcGeraet
        Me.cboGeraet.DisableWhenNull = False
        Me.cboGeraet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGeraet.DisplayMember = "GER_KURZ"
        Me.cboGeraet.Location = New System.Drawing.Point(120, 190)
        Me.cboGeraet.Nullable = True
        Me.cboGeraet.NullText = "Kein Gerät"
        Me.cboGeraet.NullValue = 0
        Me.cboGeraet.Size = New System.Drawing.Size(200, 21)
        Me.cboGeraet.TabIndex = 18
        Me.cboGeraet.ValueMember = "GER_ID"
        Me.cboGeraet.Name = "cboGeraet"
        '
        'cboStatus
        '
        Me.cboStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStatus.Items.AddRange(New Object() {"RESERVIERT", "TERMINIERT", "WAHRGENOMMEN", "ABGESAGT", "AUSGEFALLEN", "FREI"})
        Me.cboStatus.Location = New System.Drawing.Point(300, 100)
        Me.cboStatus.Size = New System.Drawing.Size(140, 21)
        Me.cboStatus.TabIndex = 15
        Me.cboStatus.Name = "cboStatus"
        '
        'chkHausbesuch
        '
        Me.chkHausbesuch.Location = New System.Drawing.Point(120, 220)
        Me.chkHausbesuch.Size = New System.Drawing.Size(100, 20)
        Me.chkHausbesuch.TabIndex = 19
        Me.chkHausbesuch.Text = "Hausbesuch"
        Me.chkHausbesuch.Name = "chkHausbesuch"
        '
        'chkVideobehandlung
        '
        Me.chkVideobehandlung.Location = New System.Drawing.Point(225, 220)
        Me.chkVideobehandlung.Size = New System.Drawing.Size(120, 20)
        Me.chkVideobehandlung.TabIndex = 20
        Me.chkVideobehandlung.Text = "Videobehandlung"
        Me.chkVideobehandlung.Name = "chkVideobehandlung"
        '
        'chkSMS
        '
        Me.chkSMS.Location = New System.Drawing.Point(350, 220)
        Me.chkSMS.Size = New System.Drawing.Size(60, 20)
        Me.chkSMS.TabIndex = 21
        Me.chkSMS.Text = "SMS"
        Me.chkSMS.Name = "chkSMS"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(120, 247)
        Me.txtText.Size = New System.Drawing.Size(320, 20)
        Me.txtText.TabIndex = 22
        Me.txtText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.txtText.Multiline = True
        Me.txtText.MaxLength = 4000
        Me.txtText.Name = "txtText"
        '
        'btnSerie
        '
        Me.btnSerie.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.btnSerie.Location = New System.Drawing.Point(10, 300)
        Me.btnSerie.Size = New System.Drawing.Size(100, 23)
        Me.btnSerie.TabIndex = 23
        Me.btnSerie.Text = "Serie bearbeiten"
        Me.btnSerie.Visible = False
        Me.btnSerie.Name = "btnSerie"
        '
        'setInit
        '
        Me.setInit.DefaultValue = "True"
        Me.setInit.Group = "Global"
        Me.setInit.SettingName = "Init"
        '
        'setCheckStrict
        '
        Me.setCheckStrict.DefaultValue = "False"
        Me.setCheckStrict.Group = "Global"
        Me.setCheckStrict.SettingName = "CheckStrict"
        '
        'setCheckHoliday
        '
        Me.setCheckHoliday.DefaultValue = "False"
        Me.setCheckHoliday.Group = "Global"
        Me.setCheckHoliday.SettingName = "CheckHoliday"
        '
        'dbcMitarbeiter
        '
        Me.dbcMitarbeiter.CommandText = "select MIT_ID, MIT_KURZ from ST_MITARBEITER where MIT_STATUS is null or not MIT_STATUS = 'D' order by MIT_KURZ"
        Me.dbcMitarbeiter.Name = "dbcMitarbeiter"
        Me.dbcMitarbeiter.PrimaryKey = "MIT_ID"
        Me.dbcMitarbeiter.TableName = "ST_MITARBEITER"
        Me.dbcMitarbeiter.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcRaum
        '
        Me.dbcRaum.CommandText = "select RAU_ID, RAU_KURZ from ST_RAUM where RAU_STATUS is null or not RAU_STATUS = 'D' order by RAU_KURZ"
        Me.dbcRaum.Name = "dbcRaum"
        Me.dbcRaum.PrimaryKey = "RAU_ID"
        Me.dbcRaum.TableName = "ST_RAUM"
        Me.dbcRaum.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcGeraet
        '
        Me.dbcGeraet.CommandText = "select GER_ID, GER_KURZ from ST_GERAET where GER_STATUS is null or not GER_STATUS = 'D' order by GER_KURZ"
        Me.dbcGeraet.Name = "dbcGeraet"
        Me.dbcGeraet.PrimaryKey = "GER_ID"
        Me.dbcGeraet.TableName = "ST_GERAET"
        Me.dbcGeraet.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select * from ST_TERMIN where TER_ID = ?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.PrimaryKey = "TER_ID"
        Me.dbcLoad.TableName = "ST_TERMIN"
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.Int32
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dbcKonflikt
        '
        Me.dbcKonflikt.CommandText = "PRC_CHECK_KONFLIKT"
        Me.dbcKonflikt.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcKonflikt.HasResult = False
        Me.dbcKonflikt.ShowErrors = False
        Me.dbcKonflikt.Name = "dbcKonflikt"
        Me.dbcKonflikt.Parameters.Add(Me.dbpKonfliktAnmId)
        Me.dbcKonflikt.Parameters.Add(Me.dbpKonfliktId)
        Me.dbcKonflikt.Parameters.Add(Me.dbpKonfliktBeginn)
        Me.dbcKonflikt.Parameters.Add(Me.dbpKonfliktEnde)
        Me.dbcKonflikt.Parameters.Add(Me.dbpKonfliktMitId)
        Me.dbcKonflikt.Parameters.Add(Me.dbpKonfliktRauId)
        Me.dbcKonflikt.Parameters.Add(Me.dbpKonfliktGerId)
        Me.dbcKonflikt.Parameters.Add(Me.dbpKonfliktStatus)
        Me.dbcKonflikt.Parameters.Add(Me.dbpKonfliktMulti)
        Me.dbcKonflikt.PrimaryKey = ""
        Me.dbcKonflikt.TableName = ""
        Me.dbcKonflikt.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpKonfliktAnmId
        '
        Me.dbpKonfliktAnmId.DbType = System.Data.DbType.Int32
        Me.dbpKonfliktAnmId.ParameterName = "@anm_id"
        '
        'dbpKonfliktId
        '
        Me.dbpKonfliktId.DbType = System.Data.DbType.Int32
        Me.dbpKonfliktId.ParameterName = "@id"
        '
        'dbpKonfliktBeginn
        '
        Me.dbpKonfliktBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpKonfliktBeginn.ParameterName = "@beginn"
        '
        'dbpKonfliktEnde
        '
        Me.dbpKonfliktEnde.DbType = System.Data.DbType.DateTime
        Me.dbpKonfliktEnde.ParameterName = "@ende"
        '
        'dbpKonfliktMitId
        '
        Me.dbpKonfliktMitId.DbType = System.Data.DbType.Int32
        Me.dbpKonfliktMitId.ParameterName = "@mit_id"
        '
        'dbpKonfliktRauId
        '
        Me.dbpKonfliktRauId.DbType = System.Data.DbType.Int32
        Me.dbpKonfliktRauId.ParameterName = "@rau_id"
        '
        'dbpKonfliktGerId
        '
        Me.dbpKonfliktGerId.DbType = System.Data.DbType.Int32
        Me.dbpKonfliktGerId.ParameterName = "@ger_id"
        '
        'dbpKonfliktStatus
        '
        Me.dbpKonfliktStatus.ParameterName = "@status"
        '
        'dbpKonfliktMulti
        '
        Me.dbpKonfliktMulti.DbType = System.Data.DbType.Boolean
        Me.dbpKonfliktMulti.ParameterName = "@multi"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_TERMIN"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTerId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAufId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateGruMinimum)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateGruMaximum)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKatId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBeginn)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEnde)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateDauer)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateMitId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateRauId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateGerId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateSerId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateHausbesuch)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateWegegeld)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateVideobehandlung)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateStatus)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateInit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateFull)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateMulti)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateSms)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTerminprotokoll)
        Me.dbcUpdate.PrimaryKey = ""
        Me.dbcUpdate.TableName = ""
        Me.dbcUpdate.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateBenKurz
        '
        Me.dbpUpdateBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateAnmZeit
        '
        Me.dbpUpdateAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdateTerId
        '
        Me.dbpUpdateTerId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerId.ParameterName = "@id"
        '
        'dbpUpdateAufId
        '
        Me.dbpUpdateAufId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateAufId.ParameterName = "@auf_id"
        '
        'dbpUpdateGruMinimum
        '
        Me.dbpUpdateGruMinimum.DbType = System.Data.DbType.Int32
        Me.dbpUpdateGruMinimum.ParameterName = "@gru_minimum"
        '
        'dbpUpdateGruMaximum
        '
        Me.dbpUpdateGruMaximum.DbType = System.Data.DbType.Int32
        Me.dbpUpdateGruMaximum.ParameterName = "@gru_maximum"
        '
        'dbpUpdateKatId
        '
        Me.dbpUpdateKatId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateKatId.ParameterName = "@kat_id"
        '
        'dbpUpdateBeginn
        '
        Me.dbpUpdateBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateBeginn.ParameterName = "@beginn"
        '
        'dbpUpdateEnde
        '
        Me.dbpUpdateEnde.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateEnde.ParameterName = "@ende"
        '
        'dbpUpdateDauer
        '
        Me.dbpUpdateDauer.DbType = System.Data.DbType.Int32
        Me.dbpUpdateDauer.ParameterName = "@dauer"
        '
        'dbpUpdateMitId
        '
        Me.dbpUpdateMitId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateMitId.ParameterName = "@mit_id"
        '
        'dbpUpdateRauId
        '
        Me.dbpUpdateRauId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateRauId.ParameterName = "@rau_id"
        '
        'dbpUpdateGerId
        '
        Me.dbpUpdateGerId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateGerId.ParameterName = "@ger_id"
        '
        'dbpUpdateSerId
        '
        Me.dbpUpdateSerId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateSerId.ParameterName = "@ser_id"
        '
        'dbpUpdateHausbesuch
        '
        Me.dbpUpdateHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpUpdateWegegeld
        '
        Me.dbpUpdateWegegeld.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateWegegeld.ParameterName = "@wegegeld"
        '
        'dbpUpdateVideobehandlung
        '
        Me.dbpUpdateVideobehandlung.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateVideobehandlung.ParameterName = "@videobehandlung"
        '
        'dbpUpdateText
        '
        Me.dbpUpdateText.ParameterName = "@text"
        '
        'dbpUpdateStatus
        '
        Me.dbpUpdateStatus.ParameterName = "@status"
        '
        'dbpUpdateInit
        '
        Me.dbpUpdateInit.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateInit.ParameterName = "@init"
        '
        'dbpUpdateFull
        '
        Me.dbpUpdateFull.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateFull.ParameterName = "@full"
        '
        'dbpUpdateMulti
        '
        Me.dbpUpdateMulti.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateMulti.ParameterName = "@multi"
        '
        'dbpUpdateSms
        '
        Me.dbpUpdateSms.DbType = System.Data.DbType.Int32
        Me.dbpUpdateSms.ParameterName = "@sms"
        '
        'dbpUpdateTerminprotokoll
        '
        Me.dbpUpdateTerminprotokoll.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateTerminprotokoll.ParameterName = "@terminprotokoll"
        '
        'dbcStatus
        '
        Me.dbcStatus.CommandText = "PRC_UPDATE_TERMIN_STATUS"
        Me.dbcStatus.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcStatus.HasResult = False
        Me.dbcStatus.Name = "dbcStatus"
        Me.dbcStatus.Parameters.Add(Me.dbpStatusBenKurz)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusAnmZeit)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusId)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusStatus)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusInit)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusMulti)
        Me.dbcStatus.PrimaryKey = ""
        Me.dbcStatus.TableName = ""
        Me.dbcStatus.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpStatusBenKurz
        '
        Me.dbpStatusBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpStatusAnmZeit
        '
        Me.dbpStatusAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpStatusAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpStatusId
        '
        Me.dbpStatusId.DbType = System.Data.DbType.Int32
        Me.dbpStatusId.ParameterName = "@id"
        '
        'dbpStatusStatus
        '
        Me.dbpStatusStatus.ParameterName = "@status"
        '
        'dbpStatusInit
        '
        Me.dbpStatusInit.DbType = System.Data.DbType.Boolean
        Me.dbpStatusInit.ParameterName = "@init"
        '
        'dbpStatusMulti
        '
        Me.dbpStatusMulti.DbType = System.Data.DbType.Boolean
        Me.dbpStatusMulti.ParameterName = "@multi"
        '
        'dbcDeleteSerie
        '
        Me.dbcDeleteSerie.CommandText = "PRC_DELETE_SERIE"
        Me.dbcDeleteSerie.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcDeleteSerie.HasResult = False
        Me.dbcDeleteSerie.Name = "dbcDeleteSerie"
        Me.dbcDeleteSerie.Parameters.Add(Me.dbpDeleteSerieBenKurz)
        Me.dbcDeleteSerie.Parameters.Add(Me.dbpDeleteSerieAnmZeit)
        Me.dbcDeleteSerie.Parameters.Add(Me.dbpDeleteSerieId)
        Me.dbcDeleteSerie.Parameters.Add(Me.dbpDeleteSerieAbgesetzt)
        Me.dbcDeleteSerie.Parameters.Add(Me.dbpDeleteSerieTerminprotokoll)
        Me.dbcDeleteSerie.PrimaryKey = ""
        Me.dbcDeleteSerie.TableName = ""
        Me.dbcDeleteSerie.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpDeleteSerieBenKurz
        '
        Me.dbpDeleteSerieBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpDeleteSerieAnmZeit
        '
        Me.dbpDeleteSerieAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpDeleteSerieAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpDeleteSerieId
        '
        Me.dbpDeleteSerieId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteSerieId.ParameterName = "@id"
        '
        'dbpDeleteSerieAbgesetzt
        '
        Me.dbpDeleteSerieAbgesetzt.DbType = System.Data.DbType.DateTime
        Me.dbpDeleteSerieAbgesetzt.ParameterName = "@abgesetzt"
        '
        'dbpDeleteSerieTerminprotokoll
        '
        Me.dbpDeleteSerieTerminprotokoll.DbType = System.Data.DbType.Boolean
        Me.dbpDeleteSerieTerminprotokoll.ParameterName = "@terminprotokoll"
        '
        'dtsTermin
        '
        Me.dtsTermin.DataMember = "ST_TERMIN"
        '
        'TerminDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 356)
        Me.Controls.Add(Me.panData)
        Me.MinimumSize = New System.Drawing.Size(472, 390)
        Me.Name = "TerminDialog"
        Me.Text = "Termin"
        Me.Controls.SetChildIndex(Me.panData, 0)
        CType(Me.numDauer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.panData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents lblPatient As System.Windows.Forms.Label
    Friend WithEvents lblLeistung As System.Windows.Forms.Label
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents lblBeginn As System.Windows.Forms.Label
    Friend WithEvents lblDauer As System.Windows.Forms.Label
    Friend WithEvents lblMitarbeiter As System.Windows.Forms.Label
    Friend WithEvents lblRaum As System.Windows.Forms.Label
    Friend WithEvents lblGeraet As System.Windows.Forms.Label
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtPatient As Priderex.Control.TextBoxBase
    Friend WithEvents txtLeistung As Priderex.Control.TextBoxBase
    Friend WithEvents calDatum As Priderex.Control.CalendarComboBase
    Friend WithEvents calBeginn As Priderex.Control.CalendarComboBase
    Friend WithEvents numDauer As Priderex.Control.NumericUpDownBase
    Friend WithEvents cboMitarbeiter As Priderex.Control.DbComboBox
    Friend WithEvents cboRaum As Priderex.Control.DbComboBox
    Friend WithEvents cboGeraet As Priderex.Control.DbComboBox
    Friend WithEvents cboStatus As System.Windows.Forms.ComboBox
    Friend WithEvents chkHausbesuch As System.Windows.Forms.CheckBox
    Friend WithEvents chkVideobehandlung As System.Windows.Forms.CheckBox
    Friend WithEvents chkSMS As System.Windows.Forms.CheckBox
    Friend WithEvents txtText As Priderex.Control.TextBoxBase
    Friend WithEvents btnSerie As System.Windows.Forms.Button
    Friend WithEvents setInit As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setCheckStrict As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setCheckHoliday As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbcMitarbeiter As Priderex.Common.DbCommand
    Friend WithEvents dbcRaum As Priderex.Common.DbCommand
    Friend WithEvents dbcGeraet As Priderex.Common.DbCommand
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
    Friend WithEvents dbcKonflikt As Priderex.Common.DbCommand
    Friend WithEvents dbpKonfliktAnmId As Priderex.Common.DbParameter
    Friend WithEvents dbpKonfliktId As Priderex.Common.DbParameter
    Friend WithEvents dbpKonfliktBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpKonfliktEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpKonfliktMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpKonfliktRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpKonfliktGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpKonfliktStatus As Priderex.Common.DbParameter
    Friend WithEvents dbpKonfliktMulti As Priderex.Common.DbParameter
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAufId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateGruMinimum As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateGruMaximum As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateKatId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateDauer As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateSerId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateHausbesuch As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateWegegeld As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateVideobehandlung As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateText As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateStatus As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateInit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateFull As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateMulti As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateSms As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerminprotokoll As Priderex.Common.DbParameter
    Friend WithEvents dbcStatus As Priderex.Common.DbCommand
    Friend WithEvents dbpStatusBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpStatusAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpStatusId As Priderex.Common.DbParameter
    Friend WithEvents dbpStatusStatus As Priderex.Common.DbParameter
    Friend WithEvents dbpStatusInit As Priderex.Common.DbParameter
    Friend WithEvents dbpStatusMulti As Priderex.Common.DbParameter
    Friend WithEvents dbcDeleteSerie As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteSerieBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteSerieAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteSerieId As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteSerieAbgesetzt As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteSerieTerminprotokoll As Priderex.Common.DbParameter
    Friend WithEvents dtsTermin As Priderex.Common.DbDataSet
End Class
