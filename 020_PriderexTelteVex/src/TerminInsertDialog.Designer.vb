Partial Class TerminInsertDialog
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
        Me.lblTyp = New System.Windows.Forms.Label()
        Me.lblPatient = New System.Windows.Forms.Label()
        Me.lblAuftrag = New System.Windows.Forms.Label()
        Me.lblGruppe = New System.Windows.Forms.Label()
        Me.lblLeistung = New System.Windows.Forms.Label()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.lblBeginn = New System.Windows.Forms.Label()
        Me.lblDauer = New System.Windows.Forms.Label()
        Me.lblMitarbeiter = New System.Windows.Forms.Label()
        Me.lblRaum = New System.Windows.Forms.Label()
        Me.lblGeraet = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblSerie = New System.Windows.Forms.Label()
        Me.cboTyp = New System.Windows.Forms.ComboBox()
        Me.cboPatient = New Priderex.Control.DbComboBox()
        Me.cboAuftrag = New Priderex.Control.DbComboBox()
        Me.cboGruppe = New Priderex.Control.DbComboBox()
        Me.cboLeistung = New Priderex.Control.DbComboBox()
        Me.calDatum = New Priderex.Control.CalendarComboBase()
        Me.calBeginn = New Priderex.Control.CalendarComboBase()
        Me.numDauer = New Priderex.Control.NumericUpDownBase()
        Me.cboMitarbeiter = New Priderex.Control.DbComboBox()
        Me.cboRaum = New Priderex.Control.DbComboBox()
        Me.cboGeraet = New Priderex.Control.DbComboBox()
        Me.chkHausbesuch = New System.Windows.Forms.CheckBox()
        Me.txtText = New Priderex.Control.TextBoxBase()
        Me.btnSerie = New System.Windows.Forms.Button()
        Me.setInit = New Priderex.TelteVex.Database.DbSetting()
        Me.setCheckPast = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcPatient = New Priderex.Common.DbCommand()
        Me.dbcAuftrag = New Priderex.Common.DbCommand()
        Me.dbpAuftragPatId = New Priderex.Common.DbParameter()
        Me.dbcGruppe = New Priderex.Common.DbCommand()
        Me.dbcLeistung = New Priderex.Common.DbCommand()
        Me.dbcMitarbeiter = New Priderex.Common.DbCommand()
        Me.dbcRaum = New Priderex.Common.DbCommand()
        Me.dbcGeraet = New Priderex.Common.DbCommand()
        Me.dbcAuftragLeistung = New Priderex.Common.DbCommand()
        Me.dbpAuftragLeistungId = New Priderex.Common.DbParameter()
        Me.dbcInsert = New Priderex.Common.DbCommand()
        Me.dbpInsertBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertTyp = New Priderex.Common.DbParameter()
        Me.dbpInsertBeginn = New Priderex.Common.DbParameter()
        Me.dbpInsertEnde = New Priderex.Common.DbParameter()
        Me.dbpInsertDauer = New Priderex.Common.DbParameter()
        Me.dbpInsertGesamtdauer = New Priderex.Common.DbParameter()
        Me.dbpInsertAufId = New Priderex.Common.DbParameter()
        Me.dbpInsertPatId = New Priderex.Common.DbParameter()
        Me.dbpInsertGruId = New Priderex.Common.DbParameter()
        Me.dbpInsertGruMinimum = New Priderex.Common.DbParameter()
        Me.dbpInsertGruMaximum = New Priderex.Common.DbParameter()
        Me.dbpInsertKatId = New Priderex.Common.DbParameter()
        Me.dbpInsertLgrId = New Priderex.Common.DbParameter()
        Me.dbpInsertLeiId = New Priderex.Common.DbParameter()
        Me.dbpInsertMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertNewMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertNewRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertNewGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertSerId = New Priderex.Common.DbParameter()
        Me.dbpInsertVorbereitung = New Priderex.Common.DbParameter()
        Me.dbpInsertNachbereitung = New Priderex.Common.DbParameter()
        Me.dbpInsertHausbesuch = New Priderex.Common.DbParameter()
        Me.dbpInsertWegegeld = New Priderex.Common.DbParameter()
        Me.dbpInsertText = New Priderex.Common.DbParameter()
        Me.dbpInsertStatus = New Priderex.Common.DbParameter()
        Me.dbpInsertInit = New Priderex.Common.DbParameter()
        Me.dbpInsertCheckPast = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminprotokoll = New Priderex.Common.DbParameter()
        Me.dbcInsertParameter = New Priderex.Common.DbCommand()
        Me.dbpInsertParameterBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertParameterAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertParameterBereich = New Priderex.Common.DbParameter()
        Me.dbpInsertParameterFolge = New Priderex.Common.DbParameter()
        Me.dbpInsertParameterName = New Priderex.Common.DbParameter()
        Me.dbpInsertParameterWert = New Priderex.Common.DbParameter()
        Me.dbcDeleteParameter = New Priderex.Common.DbCommand()
        Me.dbpDeleteParameterBenKurz = New Priderex.Common.DbParameter()
        Me.dbpDeleteParameterAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpDeleteParameterBereich = New Priderex.Common.DbParameter()
        Me.dbcInsertSerieDefinition = New Priderex.Common.DbCommand()
        Me.dbpInsertSerieDefinitionBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionTyp = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionMuster = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionFarbe = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionBeginn = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionDauer = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionEnde = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionStatus = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionHausbesuch = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionWegegeld = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionBetreff = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionText = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionForce = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieDefinitionSms = New Priderex.Common.DbParameter()
        CType(Me.numDauer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'panData
        '
        Me.panData.Controls.Add(Me.lblTyp)
        Me.panData.Controls.Add(Me.lblPatient)
        Me.panData.Controls.Add(Me.lblAuftrag)
        Me.panData.Controls.Add(Me.lblGruppe)
        Me.panData.Controls.Add(Me.lblLeistung)
        Me.panData.Controls.Add(Me.lblDatum)
        Me.panData.Controls.Add(Me.lblBeginn)
        Me.panData.Controls.Add(Me.lblDauer)
        Me.panData.Controls.Add(Me.lblMitarbeiter)
        Me.panData.Controls.Add(Me.lblRaum)
        Me.panData.Controls.Add(Me.lblGeraet)
        Me.panData.Controls.Add(Me.lblText)
        Me.panData.Controls.Add(Me.lblSerie)
        Me.panData.Controls.Add(Me.cboTyp)
        Me.panData.Controls.Add(Me.cboPatient)
        Me.panData.Controls.Add(Me.cboAuftrag)
        Me.panData.Controls.Add(Me.cboGruppe)
        Me.panData.Controls.Add(Me.cboLeistung)
        Me.panData.Controls.Add(Me.calDatum)
        Me.panData.Controls.Add(Me.calBeginn)
        Me.panData.Controls.Add(Me.numDauer)
        Me.panData.Controls.Add(Me.cboMitarbeiter)
        Me.panData.Controls.Add(Me.cboRaum)
        Me.panData.Controls.Add(Me.cboGeraet)
        Me.panData.Controls.Add(Me.chkHausbesuch)
        Me.panData.Controls.Add(Me.txtText)
        Me.panData.Controls.Add(Me.btnSerie)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(464, 420)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'lblTyp
        '
        Me.lblTyp.Location = New System.Drawing.Point(10, 13)
        Me.lblTyp.Size = New System.Drawing.Size(100, 13)
        Me.lblTyp.Text = "Art"
        Me.lblTyp.Name = "lblTyp"
        '
        'lblPatient
        '
        Me.lblPatient.Location = New System.Drawing.Point(10, 43)
        Me.lblPatient.Size = New System.Drawing.Size(100, 13)
        Me.lblPatient.Text = "Patient"
        Me.lblPatient.Name = "lblPatient"
        '
        'lblAuftrag
        '
        Me.lblAuftrag.Location = New System.Drawing.Point(10, 73)
        Me.lblAuftrag.Size = New System.Drawing.Size(100, 13)
        Me.lblAuftrag.Text = "Verordnung"
        Me.lblAuftrag.Name = "lblAuftrag"
        '
        'lblGruppe
        '
        Me.lblGruppe.Location = New System.Drawing.Point(10, 103)
        Me.lblGruppe.Size = New System.Drawing.Size(100, 13)
        Me.lblGruppe.Text = "Gruppe"
        Me.lblGruppe.Name = "lblGruppe"
        '
        'lblLeistung
        '
        Me.lblLeistung.Location = New System.Drawing.Point(10, 133)
        Me.lblLeistung.Size = New System.Drawing.Size(100, 13)
        Me.lblLeistung.Text = "Leistung"
        Me.lblLeistung.Name = "lblLeistung"
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 163)
        Me.lblDatum.Size = New System.Drawing.Size(100, 13)
        Me.lblDatum.Text = "Datum"
        Me.lblDatum.Name = "lblDatum"
        '
        'lblBeginn
        '
        Me.lblBeginn.Location = New System.Drawing.Point(240, 163)
        Me.lblBeginn.Size = New System.Drawing.Size(50, 13)
        Me.lblBeginn.Text = "Beginn"
        Me.lblBeginn.Name = "lblBeginn"
        '
        'lblDauer
        '
        Me.lblDauer.Location = New System.Drawing.Point(10, 193)
        Me.lblDauer.Size = New System.Drawing.Size(100, 13)
        Me.lblDauer.Text = "Dauer (Minuten)"
        Me.lblDauer.Name = "lblDauer"
        '
        'lblMitarbeiter
        '
        Me.lblMitarbeiter.Location = New System.Drawing.Point(10, 223)
        Me.lblMitarbeiter.Size = New System.Drawing.Size(100, 13)
        Me.lblMitarbeiter.Text = "Mitarbeiter"
        Me.lblMitarbeiter.Name = "lblMitarbeiter"
        '
        'lblRaum
        '
        Me.lblRaum.Location = New System.Drawing.Point(10, 253)
        Me.lblRaum.Size = New System.Drawing.Size(100, 13)
        Me.lblRaum.Text = "Raum"
        Me.lblRaum.Name = "lblRaum"
        '
        'lblGeraet
        '
        Me.lblGeraet.Location = New System.Drawing.Point(10, 283)
        Me.lblGeraet.Size = New System.Drawing.Size(100, 13)
        Me.lblGeraet.Text = "Gerät"
        Me.lblGeraet.Name = "lblGeraet"
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(10, 340)
        Me.lblText.Size = New System.Drawing.Size(100, 13)
        Me.lblText.Text = "Text"
        Me.lblText.Name = "lblText"
        '
        'lblSerie
        '
        Me.lblSerie.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.lblSerie.Location = New System.Drawing.Point(120, 395)
        Me.lblSerie.Size = New System.Drawing.Size(320, 20)
        Me.lblSerie.Name = "lblSerie"
        '
        'cboTyp
        '
        Me.cboTyp.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTyp.Location = New System.Drawing.Point(120, 10)
        Me.cboTyp.Size = New System.Drawing.Size(200, 21)
        Me.cboTyp.TabIndex = 10
        Me.cboTyp.Name = "cboTyp"
        '
        'cboPatient
        '
        Me.cboPatient.Command = Me.dbcPatient
        Me.cboPatient.DisableWhenNull = False
        Me.cboPatient.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPatient.DisplayMember = "PAT_NAME"
        Me.cboPatient.Location = New System.Drawing.Point(120, 40)
        Me.cboPatient.Nullable = True
        Me.cboPatient.NullText = "Kein Patient"
        Me.cboPatient.NullValue = 0
        Me.cboPatient.Size = New System.Drawing.Size(320, 21)
        Me.cboPatient.TabIndex = 11
        Me.cboPatient.ValueMember = "PAT_ID"
        Me.cboPatient.Name = "cboPatient"
        '
        'cboAuftrag
        '
        Me.cboAuftrag.Command = Me.dbcAuftrag
        Me.cboAuftrag.DisableWhenNull = False
        Me.cboAuftrag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboAuftrag.DisplayMember = "AUF_NUMMER"
        Me.cboAuftrag.Location = New System.Drawing.Point(120, 70)
        Me.cboAuftrag.Nullable = True
        Me.cboAuftrag.NullText = "Keine Verordnung"
        Me.cboAuftrag.NullValue = 0
        Me.cboAuftrag.Size = New System.Drawing.Size(200, 21)
        Me.cboAuftrag.TabIndex = 12
        Me.cboAuftrag.ValueMember = "AUF_ID"
        Me.cboAuftrag.Name = "cboAuftrag"
        '
        'cboGruppe
        '
        Me.cboGruppe.Command = Me.dbcGruppe
        Me.cboGruppe.DisableWhenNull = False
        Me.cboGruppe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGruppe.DisplayMember = "GRU_NAME"
        Me.cboGruppe.Location = New System.Drawing.Point(120, 100)
        Me.cboGruppe.Nullable = True
        Me.cboGruppe.NullText = "Keine Gruppe"
        Me.cboGruppe.NullValue = 0
        Me.cboGruppe.Size = New System.Drawing.Size(200, 21)
        Me.cboGruppe.TabIndex = 13
        Me.cboGruppe.ValueMember = "GRU_ID"
        Me.cboGruppe.Name = "cboGruppe"
        '
        'cboLeistung
        '
        Me.cboLeistung.Command = Me.dbcLeistung
        Me.cboLeistung.DisableWhenNull = False
        Me.cboLeistung.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLeistung.DisplayMember = "LEI_KURZ"
        Me.cboLeistung.Location = New System.Drawing.Point(120, 130)
        Me.cboLeistung.Nullable = True
        Me.cboLeistung.NullText = "Keine Leistung"
        Me.cboLeistung.NullValue = 0
        Me.cboLeistung.Size = New System.Drawing.Size(200, 21)
        Me.cboLeistung.TabIndex = 14
        Me.cboLeistung.ValueMember = "LEI_ID"
        Me.cboLeistung.Name = "cboLeistung"
        '
        'calDatum
        '
        Me.calDatum.Location = New System.Drawing.Point(120, 160)
        Me.calDatum.Size = New System.Drawing.Size(100, 20)
        Me.calDatum.TabIndex = 15
        Me.calDatum.Required = True
        Me.calDatum.Name = "calDatum"
        '
        'calBeginn
        '
        Me.calBeginn.CustomFormat = "HH:mm"
        Me.calBeginn.DateFormat = Janus.Windows.CalendarCombo.DateFormat.CustomFormat
        Me.calBeginn.Location = New System.Drawing.Point(300, 160)
        Me.calBeginn.Size = New System.Drawing.Size(60, 20)
        Me.calBeginn.TabIndex = 16
        Me.calBeginn.Required = True
        Me.calBeginn.Name = "calBeginn"
        '
        'numDauer
        '
        Me.numDauer.Location = New System.Drawing.Point(120, 190)
        Me.numDauer.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.numDauer.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.numDauer.Size = New System.Drawing.Size(60, 20)
        Me.numDauer.TabIndex = 17
        Me.numDauer.Name = "numDauer"
        '
        'cboMitarbeiter
        '
        Me.cboMitarbeiter.Command = Me.dbcMitarbeiter
        Me.cboMitarbeiter.DisableWhenNull = False
        Me.cboMitarbeiter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboMitarbeiter.DisplayMember = "MIT_KURZ"
        Me.cboMitarbeiter.Location = New System.Drawing.Point(120, 220)
        Me.cboMitarbeiter.Nullable = True
        Me.cboMitarbeiter.NullText = "Kein Mitarbeiter"
        Me.cboMitarbeiter.NullValue = 0
        Me.cboMitarbeiter.Size = New System.Drawing.Size(200, 21)
        Me.cboMitarbeiter.TabIndex = 18
        Me.cboMitarbeiter.ValueMember = "MIT_ID"
        Me.cboMitarbeiter.Name = "cboMitarbeiter"
        '
        'cboRaum
        '
        Me.cboRaum.Command = Me.dbcRaum
        Me.cboRaum.DisableWhenNull = False
        Me.cboRaum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRaum.DisplayMember = "RAU_KURZ"
        Me.cboRaum.Location = New System.Drawing.Point(120, 250)
        Me.cboRaum.Nullable = True
        Me.cboRaum.NullText = "Kein Raum"
        Me.cboRaum.NullValue = 0
        Me.cboRaum.Size = New System.Drawing.Size(200, 21)
        Me.cboRaum.TabIndex = 19
        Me.cboRaum.ValueMember = "RAU_ID"
        Me.cboRaum.Name = "cboRaum"
        '
        'cboGeraet
        '
        Me.cboGeraet.Command = Me.dbcGeraet
        Me.cboGeraet.DisableWhenNull = False
        Me.cboGeraet.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGeraet.DisplayMember = "GER_KURZ"
        Me.cboGeraet.Location = New System.Drawing.Point(120, 280)
        Me.cboGeraet.Nullable = True
        Me.cboGeraet.NullText = "Kein Gerät"
        Me.cboGeraet.NullValue = 0
        Me.cboGeraet.Size = New System.Drawing.Size(200, 21)
        Me.cboGeraet.TabIndex = 20
        Me.cboGeraet.ValueMember = "GER_ID"
        Me.cboGeraet.Name = "cboGeraet"
        '
        'chkHausbesuch
        '
        Me.chkHausbesuch.Location = New System.Drawing.Point(120, 310)
        Me.chkHausbesuch.Size = New System.Drawing.Size(100, 20)
        Me.chkHausbesuch.TabIndex = 21
        Me.chkHausbesuch.Text = "Hausbesuch"
        Me.chkHausbesuch.Name = "chkHausbesuch"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(120, 337)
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
        Me.btnSerie.Location = New System.Drawing.Point(10, 390)
        Me.btnSerie.Size = New System.Drawing.Size(100, 23)
        Me.btnSerie.TabIndex = 23
        Me.btnSerie.Text = "Serie..."
        Me.btnSerie.Name = "btnSerie"
        '
        'setInit
        '
        Me.setInit.DefaultValue = "True"
        Me.setInit.Group = "Global"
        Me.setInit.SettingName = "Init"
        '
        'setCheckPast
        '
        Me.setCheckPast.DefaultValue = "True"
        Me.setCheckPast.Group = "Global"
        Me.setCheckPast.SettingName = "CheckPast"
        '
        'dbcPatient
        '
        Me.dbcPatient.CommandText = "select PAT_ID, PAT_NAME from ST_PATIENT where PAT_STATUS is null or not PAT_STATUS = 'D' order by PAT_NAME"
        Me.dbcPatient.Name = "dbcPatient"
        Me.dbcPatient.PrimaryKey = "PAT_ID"
        Me.dbcPatient.TableName = "ST_PATIENT"
        Me.dbcPatient.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcAuftrag
        '
        Me.dbcAuftrag.CommandText = "select AUF_ID, AUF_NUMMER from ST_AUFTRAG where AUF_PAT_ID = ? and not AUF_STATUS = 'D' order by AUF_DATUM desc"
        Me.dbcAuftrag.Name = "dbcAuftrag"
        Me.dbcAuftrag.Parameters.Add(Me.dbpAuftragPatId)
        Me.dbcAuftrag.PrimaryKey = "AUF_ID"
        Me.dbcAuftrag.TableName = "ST_AUFTRAG"
        Me.dbcAuftrag.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpAuftragPatId
        '
        Me.dbpAuftragPatId.DbType = System.Data.DbType.Int32
        Me.dbpAuftragPatId.ParameterName = "@pat_id"
        '
        'dbcGruppe
        '
        Me.dbcGruppe.CommandText = "select GRU_ID, GRU_NAME, GRU_MINIMUM, GRU_MAXIMUM from ST_GRUPPE where GRU_STATUS is null or not GRU_STATUS = 'D' order by GRU_NAME"
        Me.dbcGruppe.Name = "dbcGruppe"
        Me.dbcGruppe.PrimaryKey = "GRU_ID"
        Me.dbcGruppe.TableName = "ST_GRUPPE"
        Me.dbcGruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcLeistung
        '
        Me.dbcLeistung.CommandText = "select LEI_ID, LEI_KURZ, LEI_DAUER from ST_LEISTUNG where LEI_STATUS is null or not LEI_STATUS = 'D' order by LEI_KURZ"
        Me.dbcLeistung.Name = "dbcLeistung"
        Me.dbcLeistung.PrimaryKey = "LEI_ID"
        Me.dbcLeistung.TableName = "ST_LEISTUNG"
        Me.dbcLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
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
        'dbcAuftragLeistung
        '
        Me.dbcAuftragLeistung.CommandText = "select * from ST_AUFTRAG_LEISTUNG where ALE_ID = ?"
        Me.dbcAuftragLeistung.Name = "dbcAuftragLeistung"
        Me.dbcAuftragLeistung.Parameters.Add(Me.dbpAuftragLeistungId)
        Me.dbcAuftragLeistung.PrimaryKey = "ALE_ID"
        Me.dbcAuftragLeistung.TableName = "ST_AUFTRAG_LEISTUNG"
        Me.dbcAuftragLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpAuftragLeistungId
        '
        Me.dbpAuftragLeistungId.DbType = System.Data.DbType.Int32
        Me.dbpAuftragLeistungId.ParameterName = "@id"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_TERMIN"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.ShowErrors = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertTyp)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBeginn)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertEnde)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertDauer)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGesamtdauer)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAufId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertPatId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruMinimum)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGruMaximum)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKatId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertLgrId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertLeiId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertMitId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertRauId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGerId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNewMitId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNewRauId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNewGerId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertSerId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertVorbereitung)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNachbereitung)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertHausbesuch)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertWegegeld)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertStatus)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertInit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertCheckPast)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertTerminprotokoll)
        Me.dbcInsert.PrimaryKey = ""
        Me.dbcInsert.TableName = ""
        Me.dbcInsert.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertBenKurz
        '
        Me.dbpInsertBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertAnmZeit
        '
        Me.dbpInsertAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertTyp
        '
        Me.dbpInsertTyp.DbType = System.Data.DbType.Int32
        Me.dbpInsertTyp.ParameterName = "@typ"
        '
        'dbpInsertBeginn
        '
        Me.dbpInsertBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertBeginn.ParameterName = "@beginn"
        '
        'dbpInsertEnde
        '
        Me.dbpInsertEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInsertEnde.ParameterName = "@ende"
        '
        'dbpInsertDauer
        '
        Me.dbpInsertDauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertDauer.ParameterName = "@dauer"
        '
        'dbpInsertGesamtdauer
        '
        Me.dbpInsertGesamtdauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertGesamtdauer.ParameterName = "@gesamtdauer"
        '
        'dbpInsertAufId
        '
        Me.dbpInsertAufId.DbType = System.Data.DbType.Int32
        Me.dbpInsertAufId.ParameterName = "@auf_id"
        '
        'dbpInsertPatId
        '
        Me.dbpInsertPatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertPatId.ParameterName = "@pat_id"
        '
        'dbpInsertGruId
        '
        Me.dbpInsertGruId.DbType = System.Data.DbType.Int32
        Me.dbpInsertGruId.ParameterName = "@gru_id"
        '
        'dbpInsertGruMinimum
        '
        Me.dbpInsertGruMinimum.DbType = System.Data.DbType.Int32
        Me.dbpInsertGruMinimum.ParameterName = "@gru_minimum"
        '
        'dbpInsertGruMaximum
        '
        Me.dbpInsertGruMaximum.DbType = System.Data.DbType.Int32
        Me.dbpInsertGruMaximum.ParameterName = "@gru_maximum"
        '
        'dbpInsertKatId
        '
        Me.dbpInsertKatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertKatId.ParameterName = "@kat_id"
        '
        'dbpInsertLgrId
        '
        Me.dbpInsertLgrId.DbType = System.Data.DbType.Int32
        Me.dbpInsertLgrId.ParameterName = "@lgr_id"
        '
        'dbpInsertLeiId
        '
        Me.dbpInsertLeiId.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeiId.ParameterName = "@lei_id"
        '
        'dbpInsertMitId
        '
        Me.dbpInsertMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertMitId.ParameterName = "@mit_id"
        '
        'dbpInsertRauId
        '
        Me.dbpInsertRauId.DbType = System.Data.DbType.Int32
        Me.dbpInsertRauId.ParameterName = "@rau_id"
        '
        'dbpInsertGerId
        '
        Me.dbpInsertGerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertGerId.ParameterName = "@ger_id"
        '
        'dbpInsertNewMitId
        '
        Me.dbpInsertNewMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertNewMitId.ParameterName = "@new_mit_id"
        '
        'dbpInsertNewRauId
        '
        Me.dbpInsertNewRauId.DbType = System.Data.DbType.Int32
        Me.dbpInsertNewRauId.ParameterName = "@new_rau_id"
        '
        'dbpInsertNewGerId
        '
        Me.dbpInsertNewGerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertNewGerId.ParameterName = "@new_ger_id"
        '
        'dbpInsertSerId
        '
        Me.dbpInsertSerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerId.ParameterName = "@ser_id"
        '
        'dbpInsertVorbereitung
        '
        Me.dbpInsertVorbereitung.DbType = System.Data.DbType.Boolean
        Me.dbpInsertVorbereitung.ParameterName = "@vorbereitung"
        '
        'dbpInsertNachbereitung
        '
        Me.dbpInsertNachbereitung.DbType = System.Data.DbType.Boolean
        Me.dbpInsertNachbereitung.ParameterName = "@nachbereitung"
        '
        'dbpInsertHausbesuch
        '
        Me.dbpInsertHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpInsertHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpInsertWegegeld
        '
        Me.dbpInsertWegegeld.DbType = System.Data.DbType.Boolean
        Me.dbpInsertWegegeld.ParameterName = "@wegegeld"
        '
        'dbpInsertText
        '
        Me.dbpInsertText.ParameterName = "@text"
        '
        'dbpInsertStatus
        '
        Me.dbpInsertStatus.ParameterName = "@status"
        '
        'dbpInsertInit
        '
        Me.dbpInsertInit.DbType = System.Data.DbType.Boolean
        Me.dbpInsertInit.ParameterName = "@init"
        '
        'dbpInsertCheckPast
        '
        Me.dbpInsertCheckPast.DbType = System.Data.DbType.Boolean
        Me.dbpInsertCheckPast.ParameterName = "@checkpast"
        '
        'dbpInsertTerminprotokoll
        '
        Me.dbpInsertTerminprotokoll.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminprotokoll.ParameterName = "@terminprotokoll"
        '
        'dbcInsertParameter
        '
        Me.dbcInsertParameter.CommandText = "PRC_INSERT_PARAMETER"
        Me.dbcInsertParameter.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertParameter.HasResult = False
        Me.dbcInsertParameter.Name = "dbcInsertParameter"
        Me.dbcInsertParameter.Parameters.Add(Me.dbpInsertParameterBenKurz)
        Me.dbcInsertParameter.Parameters.Add(Me.dbpInsertParameterAnmZeit)
        Me.dbcInsertParameter.Parameters.Add(Me.dbpInsertParameterBereich)
        Me.dbcInsertParameter.Parameters.Add(Me.dbpInsertParameterFolge)
        Me.dbcInsertParameter.Parameters.Add(Me.dbpInsertParameterName)
        Me.dbcInsertParameter.Parameters.Add(Me.dbpInsertParameterWert)
        Me.dbcInsertParameter.PrimaryKey = ""
        Me.dbcInsertParameter.TableName = ""
        Me.dbcInsertParameter.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertParameterBenKurz
        '
        Me.dbpInsertParameterBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertParameterAnmZeit
        '
        Me.dbpInsertParameterAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertParameterAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertParameterBereich
        '
        Me.dbpInsertParameterBereich.ParameterName = "@bereich"
        '
        'dbpInsertParameterFolge
        '
        Me.dbpInsertParameterFolge.DbType = System.Data.DbType.Int32
        Me.dbpInsertParameterFolge.ParameterName = "@folge"
        '
        'dbpInsertParameterName
        '
        Me.dbpInsertParameterName.ParameterName = "@name"
        '
        'dbpInsertParameterWert
        '
        Me.dbpInsertParameterWert.ParameterName = "@wert"
        '
        'dbcDeleteParameter
        '
        Me.dbcDeleteParameter.CommandText = "PRC_DELETE_PARAMETER"
        Me.dbcDeleteParameter.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcDeleteParameter.HasResult = False
        Me.dbcDeleteParameter.Name = "dbcDeleteParameter"
        Me.dbcDeleteParameter.Parameters.Add(Me.dbpDeleteParameterBenKurz)
        Me.dbcDeleteParameter.Parameters.Add(Me.dbpDeleteParameterAnmZeit)
        Me.dbcDeleteParameter.Parameters.Add(Me.dbpDeleteParameterBereich)
        Me.dbcDeleteParameter.PrimaryKey = ""
        Me.dbcDeleteParameter.TableName = ""
        Me.dbcDeleteParameter.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpDeleteParameterBenKurz
        '
        Me.dbpDeleteParameterBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpDeleteParameterAnmZeit
        '
        Me.dbpDeleteParameterAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpDeleteParameterAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpDeleteParameterBereich
        '
        Me.dbpDeleteParameterBereich.ParameterName = "@bereich"
        '
        'dbcInsertSerieDefinition
        '
        Me.dbcInsertSerieDefinition.CommandText = "PRC_INSERT_SERIE_DEFINITION"
        Me.dbcInsertSerieDefinition.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertSerieDefinition.HasResult = False
        Me.dbcInsertSerieDefinition.Name = "dbcInsertSerieDefinition"
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionBenKurz)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionAnmZeit)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionTyp)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionMuster)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionFarbe)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionBeginn)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionDauer)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionEnde)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionStatus)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionHausbesuch)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionWegegeld)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionBetreff)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionText)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionForce)
        Me.dbcInsertSerieDefinition.Parameters.Add(Me.dbpInsertSerieDefinitionSms)
        Me.dbcInsertSerieDefinition.PrimaryKey = ""
        Me.dbcInsertSerieDefinition.TableName = ""
        Me.dbcInsertSerieDefinition.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertSerieDefinitionBenKurz
        '
        Me.dbpInsertSerieDefinitionBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertSerieDefinitionAnmZeit
        '
        Me.dbpInsertSerieDefinitionAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertSerieDefinitionAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertSerieDefinitionTyp
        '
        Me.dbpInsertSerieDefinitionTyp.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerieDefinitionTyp.ParameterName = "@typ"
        '
        'dbpInsertSerieDefinitionMuster
        '
        Me.dbpInsertSerieDefinitionMuster.ParameterName = "@muster"
        '
        'dbpInsertSerieDefinitionFarbe
        '
        Me.dbpInsertSerieDefinitionFarbe.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerieDefinitionFarbe.ParameterName = "@farbe"
        '
        'dbpInsertSerieDefinitionBeginn
        '
        Me.dbpInsertSerieDefinitionBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertSerieDefinitionBeginn.ParameterName = "@beginn"
        '
        'dbpInsertSerieDefinitionDauer
        '
        Me.dbpInsertSerieDefinitionDauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerieDefinitionDauer.ParameterName = "@dauer"
        '
        'dbpInsertSerieDefinitionEnde
        '
        Me.dbpInsertSerieDefinitionEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInsertSerieDefinitionEnde.ParameterName = "@ende"
        '
        'dbpInsertSerieDefinitionStatus
        '
        Me.dbpInsertSerieDefinitionStatus.ParameterName = "@status"
        '
        'dbpInsertSerieDefinitionHausbesuch
        '
        Me.dbpInsertSerieDefinitionHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpInsertSerieDefinitionHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpInsertSerieDefinitionWegegeld
        '
        Me.dbpInsertSerieDefinitionWegegeld.DbType = System.Data.DbType.Boolean
        Me.dbpInsertSerieDefinitionWegegeld.ParameterName = "@wegegeld"
        '
        'dbpInsertSerieDefinitionBetreff
        '
        Me.dbpInsertSerieDefinitionBetreff.ParameterName = "@betreff"
        '
        'dbpInsertSerieDefinitionText
        '
        Me.dbpInsertSerieDefinitionText.ParameterName = "@text"
        '
        'dbpInsertSerieDefinitionForce
        '
        Me.dbpInsertSerieDefinitionForce.DbType = System.Data.DbType.Boolean
        Me.dbpInsertSerieDefinitionForce.ParameterName = "@force"
        '
        'dbpInsertSerieDefinitionSms
        '
        Me.dbpInsertSerieDefinitionSms.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerieDefinitionSms.ParameterName = "@sms"
        '
        'TerminInsertDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 446)
        Me.Controls.Add(Me.panData)
        Me.MinimumSize = New System.Drawing.Size(472, 480)
        Me.Name = "TerminInsertDialog"
        Me.Text = "Neuer Termin"
        Me.Controls.SetChildIndex(Me.panData, 0)
        CType(Me.numDauer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.panData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents lblTyp As System.Windows.Forms.Label
    Friend WithEvents lblPatient As System.Windows.Forms.Label
    Friend WithEvents lblAuftrag As System.Windows.Forms.Label
    Friend WithEvents lblGruppe As System.Windows.Forms.Label
    Friend WithEvents lblLeistung As System.Windows.Forms.Label
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents lblBeginn As System.Windows.Forms.Label
    Friend WithEvents lblDauer As System.Windows.Forms.Label
    Friend WithEvents lblMitarbeiter As System.Windows.Forms.Label
    Friend WithEvents lblRaum As System.Windows.Forms.Label
    Friend WithEvents lblGeraet As System.Windows.Forms.Label
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents lblSerie As System.Windows.Forms.Label
    Friend WithEvents cboTyp As System.Windows.Forms.ComboBox
    Friend WithEvents cboPatient As Priderex.Control.DbComboBox
    Friend WithEvents cboAuftrag As Priderex.Control.DbComboBox
    Friend WithEvents cboGruppe As Priderex.Control.DbComboBox
    Friend WithEvents cboLeistung As Priderex.Control.DbComboBox
    Friend WithEvents calDatum As Priderex.Control.CalendarComboBase
    Friend WithEvents calBeginn As Priderex.Control.CalendarComboBase
    Friend WithEvents numDauer As Priderex.Control.NumericUpDownBase
    Friend WithEvents cboMitarbeiter As Priderex.Control.DbComboBox
    Friend WithEvents cboRaum As Priderex.Control.DbComboBox
    Friend WithEvents cboGeraet As Priderex.Control.DbComboBox
    Friend WithEvents chkHausbesuch As System.Windows.Forms.CheckBox
    Friend WithEvents txtText As Priderex.Control.TextBoxBase
    Friend WithEvents btnSerie As System.Windows.Forms.Button
    Friend WithEvents setInit As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setCheckPast As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbcPatient As Priderex.Common.DbCommand
    Friend WithEvents dbcAuftrag As Priderex.Common.DbCommand
    Friend WithEvents dbpAuftragPatId As Priderex.Common.DbParameter
    Friend WithEvents dbcGruppe As Priderex.Common.DbCommand
    Friend WithEvents dbcLeistung As Priderex.Common.DbCommand
    Friend WithEvents dbcMitarbeiter As Priderex.Common.DbCommand
    Friend WithEvents dbcRaum As Priderex.Common.DbCommand
    Friend WithEvents dbcGeraet As Priderex.Common.DbCommand
    Friend WithEvents dbcAuftragLeistung As Priderex.Common.DbCommand
    Friend WithEvents dbpAuftragLeistungId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsert As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTyp As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertDauer As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGesamtdauer As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAufId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGruMinimum As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGruMaximum As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertKatId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLgrId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeiId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertNewMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertNewRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertNewGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertVorbereitung As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertNachbereitung As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertHausbesuch As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertWegegeld As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertText As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertStatus As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertInit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertCheckPast As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminprotokoll As Priderex.Common.DbParameter
    Friend WithEvents dbcInsertParameter As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertParameterBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertParameterAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertParameterBereich As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertParameterFolge As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertParameterName As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertParameterWert As Priderex.Common.DbParameter
    Friend WithEvents dbcDeleteParameter As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteParameterBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteParameterAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteParameterBereich As Priderex.Common.DbParameter
    Friend WithEvents dbcInsertSerieDefinition As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertSerieDefinitionBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionTyp As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionMuster As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionFarbe As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionDauer As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionStatus As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionHausbesuch As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionWegegeld As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionBetreff As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionText As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionForce As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionSms As Priderex.Common.DbParameter
End Class
