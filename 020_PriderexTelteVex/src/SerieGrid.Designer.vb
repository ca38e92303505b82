<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SerieGrid
    Inherits Priderex.Control.GridBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectStatus As Priderex.Common.DbParameter
    Friend WithEvents panTop As System.Windows.Forms.Panel
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents calBeginn As Priderex.Control.CalendarComboBase
    Friend WithEvents lblEnde As System.Windows.Forms.Label
    Friend WithEvents calEnde As Priderex.Control.CalendarComboBase
    Friend WithEvents btnGeraet As Priderex.Control.FormLink
    Friend WithEvents cboGeraet As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents btnRaum As Priderex.Control.FormLink
    Friend WithEvents cboRaum As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents cboMitarbeiter As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents btnMitarbeiter As Priderex.Control.FormLink
    Friend WithEvents dbcMitarbeiter As Priderex.Common.DbCommand
    Friend WithEvents dbpMitarbeiterBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterBerId As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterQuaId As Priderex.Common.DbParameter
    Friend WithEvents dbcRaum As Priderex.Common.DbCommand
    Friend WithEvents dbpRaumBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpRaumAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpRaumDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpRaumRgrId As Priderex.Common.DbParameter
    Friend WithEvents dbcGeraet As Priderex.Common.DbCommand
    Friend WithEvents dbpGeraetBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetGgrId As Priderex.Common.DbParameter
    Friend WithEvents cboStatus As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcStatus As Priderex.Common.DbCommand
    Friend WithEvents dbpStatusBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpStatusAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpStatusGruppe As Priderex.Common.DbParameter
    Friend WithEvents cboPatient As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents btnPatientSuche As Priderex.TelteVex.Database.PatientLink = New Priderex.TelteVex.Database.PatientLink()
    Friend WithEvents dbcPatient As Priderex.Common.DbCommand
    Friend WithEvents dbpPatientBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpPatientAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpPatientDeleted As Priderex.Common.DbParameter
    Friend WithEvents btnGruppeSuche As Priderex.Control.FormLink
    Friend WithEvents cboGruppe As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcGruppe As Priderex.Common.DbCommand
    Friend WithEvents dbpGruppeBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeClosed As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpPatientUnique As Priderex.Common.DbParameter
    Friend WithEvents grdSerie As Priderex.Control.GridExBase
    Friend WithEvents dtsSerie As Priderex.Common.DbDataSet
    Friend WithEvents dbcCheckAuftrag As Priderex.Common.DbCommand
    Friend WithEvents dbpSelectWochentage As Priderex.Common.DbParameter
    Friend WithEvents chkWochentage As Janus.Windows.EditControls.UICheckBox
    Friend WithEvents setHorizont As Priderex.TelteVex.Database.DbSetting

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SerieGrid))
        Dim GridEXLayout8 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout9 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout3 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout4 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout5 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout6 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.dbpSelectPatId = New Priderex.Common.DbParameter()
        Me.dbpSelectGruId = New Priderex.Common.DbParameter()
        Me.dbpSelectMitId = New Priderex.Common.DbParameter()
        Me.dbpSelectRauId = New Priderex.Common.DbParameter()
        Me.dbpSelectGerId = New Priderex.Common.DbParameter()
        Me.dbpSelectBeginn = New Priderex.Common.DbParameter()
        Me.dbpSelectEnde = New Priderex.Common.DbParameter()
        Me.dbpSelectStatus = New Priderex.Common.DbParameter()
        Me.dbpSelectWochentage = New Priderex.Common.DbParameter()
        Me.grdSerie = New Priderex.Control.GridExBase()
        Me.panData = New System.Windows.Forms.Panel()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.panTop = New System.Windows.Forms.Panel()
        Me.chkWochentage = New Janus.Windows.EditControls.UICheckBox()
        Me.btnGruppeSuche = New Priderex.Control.FormLink()
        Me.cboGruppe = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcGruppe = New Priderex.Common.DbCommand()
        Me.dbpGruppeBenKurz = New Priderex.Common.DbParameter()
        Me.dbpGruppeAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpGruppeDeleted = New Priderex.Common.DbParameter()
        Me.dbpGruppeClosed = New Priderex.Common.DbParameter()
        Me.dbpGruppeGruId = New Priderex.Common.DbParameter()
        Me.btnPatientSuche = New Priderex.TelteVex.Database.PatientLink()
        Me.cboPatient = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcPatient = New Priderex.Common.DbCommand()
        Me.dbpPatientBenKurz = New Priderex.Common.DbParameter()
        Me.dbpPatientAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpPatientDeleted = New Priderex.Common.DbParameter()
        Me.dbpPatientUnique = New Priderex.Common.DbParameter()
        Me.cboStatus = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcStatus = New Priderex.Common.DbCommand()
        Me.dbpStatusBenKurz = New Priderex.Common.DbParameter()
        Me.dbpStatusAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpStatusGruppe = New Priderex.Common.DbParameter()
        Me.btnGeraet = New Priderex.Control.FormLink()
        Me.cboGeraet = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcGeraet = New Priderex.Common.DbCommand()
        Me.dbpGeraetBenKurz = New Priderex.Common.DbParameter()
        Me.dbpGeraetAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpGeraetDeleted = New Priderex.Common.DbParameter()
        Me.dbpGeraetGgrId = New Priderex.Common.DbParameter()
        Me.btnRaum = New Priderex.Control.FormLink()
        Me.cboRaum = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcRaum = New Priderex.Common.DbCommand()
        Me.dbpRaumBenKurz = New Priderex.Common.DbParameter()
        Me.dbpRaumAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpRaumDeleted = New Priderex.Common.DbParameter()
        Me.dbpRaumRgrId = New Priderex.Common.DbParameter()
        Me.cboMitarbeiter = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcMitarbeiter = New Priderex.Common.DbCommand()
        Me.dbpMitarbeiterBenKurz = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterDeleted = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterBerId = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterQuaId = New Priderex.Common.DbParameter()
        Me.btnMitarbeiter = New Priderex.Control.FormLink()
        Me.calEnde = New Priderex.Control.CalendarComboBase()
        Me.lblEnde = New System.Windows.Forms.Label()
        Me.calBeginn = New Priderex.Control.CalendarComboBase()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        Me.dtsSerie = New Priderex.Common.DbDataSet()
        Me.dbcCheckAuftrag = New Priderex.Common.DbCommand()
        Me.setHorizont = New Priderex.TelteVex.Database.DbSetting()
        Me.panBar.SuspendLayout()
        CType(Me.grdSerie, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.panTop.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(762, 26)
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.Images.SetKeyName(0, "")
        Me.imlCommand.Images.SetKeyName(1, "")
        Me.imlCommand.Images.SetKeyName(2, "")
        Me.imlCommand.Images.SetKeyName(3, "")
        Me.imlCommand.Images.SetKeyName(4, "")
        Me.imlCommand.Images.SetKeyName(5, "")
        '
        'panBar
        '
        Me.panBar.Size = New System.Drawing.Size(762, 26)
        Me.panBar.TabIndex = 0
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_SERIE"
        Me.dbcSelect.CommandTimeout = 0
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectPatId)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectGruId)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectMitId)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectRauId)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectGerId)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBeginn)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectEnde)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectStatus)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectWochentage)
        Me.dbcSelect.PrimaryKey = "SER_ID;ID"
        Me.dbcSelect.TableName = "ST_SERIE"
        Me.dbcSelect.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSelectBenKurz
        '
        Me.dbpSelectBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpSelectAnmZeit
        '
        Me.dbpSelectAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpSelectAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpSelectDeleted
        '
        Me.dbpSelectDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpSelectDeleted.ParameterName = "@deleted"
        '
        'dbpSelectPatId
        '
        Me.dbpSelectPatId.DbType = System.Data.DbType.Int32
        Me.dbpSelectPatId.ParameterName = "@pat_id"
        '
        'dbpSelectGruId
        '
        Me.dbpSelectGruId.DbType = System.Data.DbType.Int32
        Me.dbpSelectGruId.ParameterName = "@gru_id"
        '
        'dbpSelectMitId
        '
        Me.dbpSelectMitId.DbType = System.Data.DbType.Int32
        Me.dbpSelectMitId.ParameterName = "@mit_id"
        '
        'dbpSelectRauId
        '
        Me.dbpSelectRauId.DbType = System.Data.DbType.Int32
        Me.dbpSelectRauId.ParameterName = "@rau_id"
        '
        'dbpSelectGerId
        '
        Me.dbpSelectGerId.DbType = System.Data.DbType.Int32
        Me.dbpSelectGerId.ParameterName = "@ger_id"
        '
        'dbpSelectBeginn
        '
        Me.dbpSelectBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpSelectBeginn.ParameterName = "@beginn"
        '
        'dbpSelectEnde
        '
        Me.dbpSelectEnde.DbType = System.Data.DbType.DateTime
        Me.dbpSelectEnde.ParameterName = "@ende"
        '
        'dbpSelectStatus
        '
        Me.dbpSelectStatus.ParameterName = "@status"
        '
        'dbpSelectWochentage
        '
        Me.dbpSelectWochentage.DbType = System.Data.DbType.Boolean
        Me.dbpSelectWochentage.ParameterName = "@wochentage"
        Me.dbpSelectWochentage.Value = "True"
        '
        'grdSerie
        '
        Me.grdSerie.AcceptsEscape = False
        Me.grdSerie.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.True
        Me.grdSerie.AutoSizeColumns = False
        Me.grdSerie.BuiltInTextsData = resources.GetString("grdSerie.BuiltInTextsData")
        Me.grdSerie.DataMember = "ST_SERIE"
        GridEXLayout8.LayoutString = resources.GetString("GridEXLayout8.LayoutString")
        Me.grdSerie.DesignTimeLayout = GridEXLayout8
        Me.grdSerie.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdSerie.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdSerie.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.TabForward
        Me.grdSerie.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdSerie.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdSerie.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdSerie.FocusStyle = Janus.Windows.GridEX.FocusStyle.Dotted
        Me.grdSerie.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdSerie.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdSerie.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdSerie.IndexMember = "SER_ID;ID"
        Me.grdSerie.Location = New System.Drawing.Point(0, 0)
        Me.grdSerie.Name = "grdSerie"
        Me.grdSerie.RecordNavigator = True
        Me.grdSerie.Size = New System.Drawing.Size(762, 250)
        Me.grdSerie.TabIndex = 0
        Me.grdSerie.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.CellNavigation
        Me.grdSerie.TextMember = ""
        '
        'panData
        '
        Me.panData.Controls.Add(Me.panBottom)
        Me.panData.Controls.Add(Me.panTop)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(762, 344)
        Me.panData.TabIndex = 1
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.grdSerie)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBottom.Location = New System.Drawing.Point(0, 94)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(762, 250)
        Me.panBottom.TabIndex = 1
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.chkWochentage)
        Me.panTop.Controls.Add(Me.btnGruppeSuche)
        Me.panTop.Controls.Add(Me.cboGruppe)
        Me.panTop.Controls.Add(Me.btnPatientSuche)
        Me.panTop.Controls.Add(Me.cboPatient)
        Me.panTop.Controls.Add(Me.cboStatus)
        Me.panTop.Controls.Add(Me.btnGeraet)
        Me.panTop.Controls.Add(Me.cboGeraet)
        Me.panTop.Controls.Add(Me.btnRaum)
        Me.panTop.Controls.Add(Me.cboRaum)
        Me.panTop.Controls.Add(Me.cboMitarbeiter)
        Me.panTop.Controls.Add(Me.btnMitarbeiter)
        Me.panTop.Controls.Add(Me.calEnde)
        Me.panTop.Controls.Add(Me.lblEnde)
        Me.panTop.Controls.Add(Me.calBeginn)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(762, 94)
        Me.panTop.TabIndex = 0
        '
        'chkWochentage
        '
        Me.chkWochentage.Checked = True
        Me.chkWochentage.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkWochentage.Location = New System.Drawing.Point(228, 8)
        Me.chkWochentage.Name = "chkWochentage"
        Me.chkWochentage.Size = New System.Drawing.Size(88, 16)
        Me.chkWochentage.TabIndex = 3
        Me.chkWochentage.Text = "Wochentage"
        '
        'btnGruppeSuche
        '
        Me.btnGruppeSuche.Control = Me.cboGruppe
        Me.btnGruppeSuche.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGruppeSuche.LinkColor = System.Drawing.Color.Blue
        Me.btnGruppeSuche.Location = New System.Drawing.Point(614, 70)
        Me.btnGruppeSuche.Name = "btnGruppeSuche"
        Me.btnGruppeSuche.Size = New System.Drawing.Size(44, 13)
        Me.btnGruppeSuche.TabIndex = 14
        Me.btnGruppeSuche.TabStop = True
        Me.btnGruppeSuche.Text = "Suchen"
        Me.btnGruppeSuche.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'cboGruppe
        '
        Me.cboGruppe.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboGruppe.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboGruppe.Command = Me.dbcGruppe
        Me.cboGruppe.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboGruppe.DataMember = "ST_GRUPPE"
        GridEXLayout9.LayoutString = resources.GetString("GridEXLayout9.LayoutString")
        Me.cboGruppe.DesignTimeLayout = GridEXLayout9
        Me.cboGruppe.DisplayMember = "DisplayMember"
        Me.cboGruppe.DisplayMember1 = "DisplayMember"
        Me.cboGruppe.EmptyText = "Keine Gruppe vorhanden"
        Me.cboGruppe.Location = New System.Drawing.Point(346, 66)
        Me.cboGruppe.Name = "cboGruppe"
        Me.cboGruppe.Nullable = True
        Me.cboGruppe.NullText = "Bitte wählen Sie eine Gruppe aus"
        Me.cboGruppe.SelectedItem = Nothing
        Me.cboGruppe.Size = New System.Drawing.Size(260, 21)
        Me.cboGruppe.TabIndex = 13
        Me.cboGruppe.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboGruppe.ValidateName = "Gruppe"
        Me.cboGruppe.ValueMember = "GRU_ID"
        Me.cboGruppe.ValueMember1 = "GRU_ID"
        '
        'dbcGruppe
        '
        Me.dbcGruppe.CommandText = "PRC_FILL_GRUPPE"
        Me.dbcGruppe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGruppe.HasResult = False
        Me.dbcGruppe.Name = "dbcGruppe"
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeBenKurz)
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeAnmZeit)
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeDeleted)
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeClosed)
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeGruId)
        Me.dbcGruppe.PrimaryKey = "GRU_ID"
        Me.dbcGruppe.TableName = "ST_GRUPPE"
        Me.dbcGruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGruppeBenKurz
        '
        Me.dbpGruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpGruppeAnmZeit
        '
        Me.dbpGruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpGruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpGruppeDeleted
        '
        Me.dbpGruppeDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpGruppeDeleted.ParameterName = "@deleted"
        Me.dbpGruppeDeleted.Value = "False"
        '
        'dbpGruppeClosed
        '
        Me.dbpGruppeClosed.DbType = System.Data.DbType.Boolean
        Me.dbpGruppeClosed.ParameterName = "@closed"
        Me.dbpGruppeClosed.Value = "True"
        '
        'dbpGruppeGruId
        '
        Me.dbpGruppeGruId.DbType = System.Data.DbType.Int32
        Me.dbpGruppeGruId.ParameterName = "@gru_id"
        '
        'btnPatientSuche
        '
        Me.btnPatientSuche.Control = Me.cboPatient
        Me.btnPatientSuche.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnPatientSuche.LinkColor = System.Drawing.Color.Blue
        Me.btnPatientSuche.Location = New System.Drawing.Point(278, 70)
        Me.btnPatientSuche.Name = "btnPatientSuche"
        Me.btnPatientSuche.Size = New System.Drawing.Size(44, 13)
        Me.btnPatientSuche.TabIndex = 12
        Me.btnPatientSuche.TabStop = True
        Me.btnPatientSuche.Text = "Suchen"
        Me.btnPatientSuche.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'cboPatient
        '
        Me.cboPatient.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboPatient.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboPatient.Command = Me.dbcPatient
        Me.cboPatient.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboPatient.DataMember = "ST_PATIENT"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.cboPatient.DesignTimeLayout = GridEXLayout2
        Me.cboPatient.DisplayMember = "DisplayMember"
        Me.cboPatient.DisplayMember1 = "DisplayMember"
        Me.cboPatient.EmptyText = "Kein Patient vorhanden"
        Me.cboPatient.Location = New System.Drawing.Point(10, 66)
        Me.cboPatient.Name = "cboPatient"
        Me.cboPatient.Nullable = True
        Me.cboPatient.NullText = "Bitte wählen Sie einen Patienten aus"
        Me.cboPatient.SelectedItem = Nothing
        Me.cboPatient.Size = New System.Drawing.Size(260, 21)
        Me.cboPatient.TabIndex = 11
        Me.cboPatient.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboPatient.ValidateName = "Patient"
        Me.cboPatient.ValueMember = "PAT_ID"
        Me.cboPatient.ValueMember1 = "PAT_ID"
        '
        'dbcPatient
        '
        Me.dbcPatient.CommandText = "PRC_FILL_PATIENT"
        Me.dbcPatient.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcPatient.HasResult = False
        Me.dbcPatient.Name = "dbcPatient"
        Me.dbcPatient.Parameters.Add(Me.dbpPatientBenKurz)
        Me.dbcPatient.Parameters.Add(Me.dbpPatientAnmZeit)
        Me.dbcPatient.Parameters.Add(Me.dbpPatientDeleted)
        Me.dbcPatient.Parameters.Add(Me.dbpPatientUnique)
        Me.dbcPatient.PrimaryKey = "PAT_ID"
        Me.dbcPatient.TableName = "ST_PATIENT"
        Me.dbcPatient.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpPatientBenKurz
        '
        Me.dbpPatientBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpPatientAnmZeit
        '
        Me.dbpPatientAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpPatientAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpPatientDeleted
        '
        Me.dbpPatientDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpPatientDeleted.ParameterName = "@deleted"
        Me.dbpPatientDeleted.Value = "False"
        '
        'dbpPatientUnique
        '
        Me.dbpPatientUnique.DbType = System.Data.DbType.Boolean
        Me.dbpPatientUnique.ParameterName = "@unique"
        Me.dbpPatientUnique.Value = "True"
        '
        'cboStatus
        '
        Me.cboStatus.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboStatus.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboStatus.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        Me.cboStatus.Command = Me.dbcStatus
        Me.cboStatus.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboStatus.DataMember = "ST_AUSWAHL"
        GridEXLayout3.LayoutString = resources.GetString("GridEXLayout3.LayoutString")
        Me.cboStatus.DesignTimeLayout = GridEXLayout3
        Me.cboStatus.DisplayMember = "DisplayMember"
        Me.cboStatus.DisplayMember1 = "DisplayMember"
        Me.cboStatus.EmptyText = "Kein Serienstatus vorhanden"
        Me.cboStatus.Location = New System.Drawing.Point(446, 6)
        Me.cboStatus.Name = "cboStatus"
        Me.cboStatus.Nullable = True
        Me.cboStatus.NullText = "Status auswählen"
        Me.cboStatus.SelectedItem = Nothing
        Me.cboStatus.Size = New System.Drawing.Size(160, 21)
        Me.cboStatus.TabIndex = 4
        Me.cboStatus.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboStatus.ValidateName = "Status"
        Me.cboStatus.ValueMember = "AUS_WERT"
        Me.cboStatus.ValueMember1 = "AUS_WERT"
        '
        'dbcStatus
        '
        Me.dbcStatus.CommandText = "PRC_FILL_AUSWAHL"
        Me.dbcStatus.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcStatus.HasResult = False
        Me.dbcStatus.Name = "dbcStatus"
        Me.dbcStatus.Parameters.Add(Me.dbpStatusBenKurz)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusAnmZeit)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusGruppe)
        Me.dbcStatus.PrimaryKey = "AUS_WERT"
        Me.dbcStatus.TableName = "ST_AUSWAHL"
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
        'dbpStatusGruppe
        '
        Me.dbpStatusGruppe.ParameterName = "@gruppe"
        Me.dbpStatusGruppe.Value = "Serienstatus"
        '
        'btnGeraet
        '
        Me.btnGeraet.Control = Me.cboGeraet
        Me.btnGeraet.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnGeraet.LinkColor = System.Drawing.Color.Blue
        Me.btnGeraet.Location = New System.Drawing.Point(614, 40)
        Me.btnGeraet.Name = "btnGeraet"
        Me.btnGeraet.Size = New System.Drawing.Size(44, 13)
        Me.btnGeraet.TabIndex = 10
        Me.btnGeraet.TabStop = True
        Me.btnGeraet.Text = "Suchen"
        Me.btnGeraet.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'cboGeraet
        '
        Me.cboGeraet.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboGeraet.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboGeraet.Command = Me.dbcGeraet
        Me.cboGeraet.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboGeraet.DataMember = "ST_GERAET"
        GridEXLayout4.LayoutString = resources.GetString("GridEXLayout4.LayoutString")
        Me.cboGeraet.DesignTimeLayout = GridEXLayout4
        Me.cboGeraet.DisplayMember = "DisplayMember"
        Me.cboGeraet.DisplayMember1 = "DisplayMember"
        Me.cboGeraet.EmptyText = "Kein Gerät vorhanden"
        Me.cboGeraet.Location = New System.Drawing.Point(446, 36)
        Me.cboGeraet.Name = "cboGeraet"
        Me.cboGeraet.Nullable = True
        Me.cboGeraet.NullText = "Gerät auswählen"
        Me.cboGeraet.SelectedItem = Nothing
        Me.cboGeraet.Size = New System.Drawing.Size(160, 21)
        Me.cboGeraet.TabIndex = 9
        Me.cboGeraet.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboGeraet.ValidateName = "Gerät"
        Me.cboGeraet.ValueMember = "GER_ID"
        Me.cboGeraet.ValueMember1 = "GER_ID"
        '
        'dbcGeraet
        '
        Me.dbcGeraet.CommandText = "PRC_FILL_GERAET"
        Me.dbcGeraet.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGeraet.HasResult = False
        Me.dbcGeraet.Name = "dbcGeraet"
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetBenKurz)
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetAnmZeit)
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetDeleted)
        Me.dbcGeraet.Parameters.Add(Me.dbpGeraetGgrId)
        Me.dbcGeraet.PrimaryKey = "GER_ID"
        Me.dbcGeraet.TableName = "ST_GERAET"
        Me.dbcGeraet.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGeraetBenKurz
        '
        Me.dbpGeraetBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpGeraetAnmZeit
        '
        Me.dbpGeraetAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpGeraetAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpGeraetDeleted
        '
        Me.dbpGeraetDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpGeraetDeleted.ParameterName = "@deleted"
        Me.dbpGeraetDeleted.Value = "False"
        '
        'dbpGeraetGgrId
        '
        Me.dbpGeraetGgrId.DbType = System.Data.DbType.Int32
        Me.dbpGeraetGgrId.ParameterName = "@ggr_id"
        '
        'btnRaum
        '
        Me.btnRaum.Control = Me.cboRaum
        Me.btnRaum.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRaum.LinkColor = System.Drawing.Color.Blue
        Me.btnRaum.Location = New System.Drawing.Point(396, 40)
        Me.btnRaum.Name = "btnRaum"
        Me.btnRaum.Size = New System.Drawing.Size(44, 13)
        Me.btnRaum.TabIndex = 8
        Me.btnRaum.TabStop = True
        Me.btnRaum.Text = "Suchen"
        Me.btnRaum.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'cboRaum
        '
        Me.cboRaum.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboRaum.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboRaum.Command = Me.dbcRaum
        Me.cboRaum.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboRaum.DataMember = "ST_RAUM"
        GridEXLayout5.LayoutString = resources.GetString("GridEXLayout5.LayoutString")
        Me.cboRaum.DesignTimeLayout = GridEXLayout5
        Me.cboRaum.DisplayMember = "DisplayMember"
        Me.cboRaum.DisplayMember1 = "DisplayMember"
        Me.cboRaum.EmptyText = "Kein Raum vorhanden"
        Me.cboRaum.Location = New System.Drawing.Point(228, 36)
        Me.cboRaum.Name = "cboRaum"
        Me.cboRaum.Nullable = True
        Me.cboRaum.NullText = "Raum auswählen"
        Me.cboRaum.SelectedItem = Nothing
        Me.cboRaum.Size = New System.Drawing.Size(160, 21)
        Me.cboRaum.TabIndex = 7
        Me.cboRaum.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboRaum.ValidateName = "Raum"
        Me.cboRaum.ValueMember = "RAU_ID"
        Me.cboRaum.ValueMember1 = "RAU_ID"
        '
        'dbcRaum
        '
        Me.dbcRaum.CommandText = "PRC_FILL_RAUM"
        Me.dbcRaum.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcRaum.HasResult = False
        Me.dbcRaum.Name = "dbcRaum"
        Me.dbcRaum.Parameters.Add(Me.dbpRaumBenKurz)
        Me.dbcRaum.Parameters.Add(Me.dbpRaumAnmZeit)
        Me.dbcRaum.Parameters.Add(Me.dbpRaumDeleted)
        Me.dbcRaum.Parameters.Add(Me.dbpRaumRgrId)
        Me.dbcRaum.PrimaryKey = "RAU_ID"
        Me.dbcRaum.TableName = "ST_RAUM"
        Me.dbcRaum.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpRaumBenKurz
        '
        Me.dbpRaumBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpRaumAnmZeit
        '
        Me.dbpRaumAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpRaumAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpRaumDeleted
        '
        Me.dbpRaumDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpRaumDeleted.ParameterName = "@deleted"
        Me.dbpRaumDeleted.Value = "False"
        '
        'dbpRaumRgrId
        '
        Me.dbpRaumRgrId.DbType = System.Data.DbType.Int32
        Me.dbpRaumRgrId.ParameterName = "@rgr_id"
        '
        'cboMitarbeiter
        '
        Me.cboMitarbeiter.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboMitarbeiter.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboMitarbeiter.Command = Me.dbcMitarbeiter
        Me.cboMitarbeiter.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboMitarbeiter.DataMember = "ST_MITARBEITER"
        GridEXLayout6.LayoutString = resources.GetString("GridEXLayout6.LayoutString")
        Me.cboMitarbeiter.DesignTimeLayout = GridEXLayout6
        Me.cboMitarbeiter.DisplayMember = "DisplayMember"
        Me.cboMitarbeiter.DisplayMember1 = "DisplayMember"
        Me.cboMitarbeiter.EmptyText = "Kein Mitarbeiter vorhanden"
        Me.cboMitarbeiter.Location = New System.Drawing.Point(10, 36)
        Me.cboMitarbeiter.Name = "cboMitarbeiter"
        Me.cboMitarbeiter.Nullable = True
        Me.cboMitarbeiter.NullText = "Mitarbeiter auswählen"
        Me.cboMitarbeiter.SelectedItem = Nothing
        Me.cboMitarbeiter.Size = New System.Drawing.Size(160, 21)
        Me.cboMitarbeiter.TabIndex = 5
        Me.cboMitarbeiter.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.cboMitarbeiter.ValidateName = "Mitarbeiter"
        Me.cboMitarbeiter.ValueMember = "MIT_ID"
        Me.cboMitarbeiter.ValueMember1 = "MIT_ID"
        '
        'dbcMitarbeiter
        '
        Me.dbcMitarbeiter.CommandText = "PRC_FILL_MITARBEITER"
        Me.dbcMitarbeiter.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcMitarbeiter.HasResult = False
        Me.dbcMitarbeiter.Name = "dbcMitarbeiter"
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterBenKurz)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterAnmZeit)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterDeleted)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterBerId)
        Me.dbcMitarbeiter.Parameters.Add(Me.dbpMitarbeiterQuaId)
        Me.dbcMitarbeiter.PrimaryKey = "MIT_ID"
        Me.dbcMitarbeiter.TableName = "ST_MITARBEITER"
        Me.dbcMitarbeiter.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpMitarbeiterBenKurz
        '
        Me.dbpMitarbeiterBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpMitarbeiterAnmZeit
        '
        Me.dbpMitarbeiterAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpMitarbeiterAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpMitarbeiterDeleted
        '
        Me.dbpMitarbeiterDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpMitarbeiterDeleted.ParameterName = "@deleted"
        Me.dbpMitarbeiterDeleted.Value = "False"
        '
        'dbpMitarbeiterBerId
        '
        Me.dbpMitarbeiterBerId.DbType = System.Data.DbType.Int32
        Me.dbpMitarbeiterBerId.ParameterName = "@ber_id"
        '
        'dbpMitarbeiterQuaId
        '
        Me.dbpMitarbeiterQuaId.DbType = System.Data.DbType.Int32
        Me.dbpMitarbeiterQuaId.ParameterName = "@qua_id"
        '
        'btnMitarbeiter
        '
        Me.btnMitarbeiter.Control = Me.cboMitarbeiter
        Me.btnMitarbeiter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMitarbeiter.LinkColor = System.Drawing.Color.Blue
        Me.btnMitarbeiter.Location = New System.Drawing.Point(178, 40)
        Me.btnMitarbeiter.Name = "btnMitarbeiter"
        Me.btnMitarbeiter.Size = New System.Drawing.Size(44, 13)
        Me.btnMitarbeiter.TabIndex = 6
        Me.btnMitarbeiter.TabStop = True
        Me.btnMitarbeiter.Text = "Suchen"
        Me.btnMitarbeiter.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'calEnde
        '
        Me.calEnde.DropDownCalendar.FirstMonth = New Date(2008, 3, 1, 0, 0, 0, 0)
        Me.calEnde.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calEnde.DropDownCalendar.Name = ""
        Me.calEnde.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calEnde.DropDownCalendar.TabIndex = 0
        Me.calEnde.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calEnde.EditStyle = Janus.Windows.CalendarCombo.EditStyle.TextBoxWithDropDown
        Me.calEnde.IsNullDate = True
        Me.calEnde.Location = New System.Drawing.Point(122, 6)
        Me.calEnde.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calEnde.MaxValue = New Date(&H0S)
        Me.calEnde.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calEnde.MinValue = New Date(&H0S)
        Me.calEnde.Name = "calEnde"
        Me.calEnde.Nullable = True
        Me.calEnde.NullButtonText = "Kein"
        Me.calEnde.Size = New System.Drawing.Size(80, 20)
        Me.calEnde.TabIndex = 2
        Me.calEnde.TodayButtonText = "Heute"
        Me.calEnde.ValidateName = "Ende"
        Me.calEnde.ValueFixed = False
        '
        'lblEnde
        '
        Me.lblEnde.Location = New System.Drawing.Point(96, 10)
        Me.lblEnde.Name = "lblEnde"
        Me.lblEnde.Size = New System.Drawing.Size(20, 13)
        Me.lblEnde.TabIndex = 1
        Me.lblEnde.Text = "bis"
        '
        'calBeginn
        '
        Me.calBeginn.DropDownCalendar.FirstMonth = New Date(2008, 3, 1, 0, 0, 0, 0)
        Me.calBeginn.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calBeginn.DropDownCalendar.Name = ""
        Me.calBeginn.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calBeginn.DropDownCalendar.TabIndex = 0
        Me.calBeginn.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calBeginn.EditStyle = Janus.Windows.CalendarCombo.EditStyle.TextBoxWithDropDown
        Me.calBeginn.IsNullDate = True
        Me.calBeginn.Location = New System.Drawing.Point(10, 6)
        Me.calBeginn.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calBeginn.MaxValue = New Date(&H0S)
        Me.calBeginn.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calBeginn.MinValue = New Date(&H0S)
        Me.calBeginn.Name = "calBeginn"
        Me.calBeginn.Nullable = True
        Me.calBeginn.NullButtonText = "Kein"
        Me.calBeginn.Size = New System.Drawing.Size(80, 20)
        Me.calBeginn.TabIndex = 0
        Me.calBeginn.TodayButtonText = "Heute"
        Me.calBeginn.ValidateName = "Beginn"
        Me.calBeginn.ValueFixed = False
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.Boolean
        '
        'dtsSerie
        '
        Me.dtsSerie.IndexValue = Nothing
        Me.dtsSerie.Name = "dtsSerie"
        '
        'dbcCheckAuftrag
        '
        Me.dbcCheckAuftrag.CommandText = "select count(1) from ST_AUFTRAG where AUF_STATUS = 'A'"
        Me.dbcCheckAuftrag.Name = "dbcCheckAuftrag"
        Me.dbcCheckAuftrag.PrimaryKey = "AUF_ID"
        Me.dbcCheckAuftrag.TableName = "ST_AUFTRAG"
        Me.dbcCheckAuftrag.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'setHorizont
        '
        Me.setHorizont.DefaultValue = "42"
        Me.setHorizont.Group = "Global"
        Me.setHorizont.SettingName = "TerminHorizont"
        Me.setHorizont.Type = Priderex.TelteVex.Database.DbSettingType.Boolean
        '
        'SerieGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(762, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SerieGrid"
        Me.Text = "Serie auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdSerie, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.panTop.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
