<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BenutzerDialog
    Inherits Priderex.Control.DialogBase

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

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(BenutzerDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.txtPasswortValidate = New Priderex.Control.TextBoxBase()
        Me.chkRechte = New System.Windows.Forms.CheckedListBox()
        Me.btnMitarbeiter = New Priderex.Control.FormLink()
        Me.cboMitarbeiter = New Priderex.Control.DbMultiColumnCombo()
        Me.dbcMitarbeiter = New Priderex.Common.DbCommand()
        Me.dbpMitarbeiterBenKurz = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterDeleted = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterBerId = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterQuaId = New Priderex.Common.DbParameter()
        Me.chkAutomatisch = New Priderex.Control.CheckBoxBase()
        Me.chkProtokoll = New Priderex.Control.CheckBoxBase()
        Me.chkEindeutig = New Priderex.Control.CheckBoxBase()
        Me.btnReset = New System.Windows.Forms.Button()
        Me.txtPasswort = New Priderex.Control.TextBoxBase()
        Me.txtText = New Priderex.Control.TextBoxBase()
        Me.txtKurzname = New Priderex.Control.TextBoxBase()
        Me.txtNachname = New Priderex.Control.TextBoxBase()
        Me.txtVorname = New Priderex.Control.TextBoxBase()
        Me.tabData = New Priderex.Control.TabControlBase()
        Me.tabAllgemein = New System.Windows.Forms.TabPage()
        Me.panAllgemein = New Priderex.Control.PanelBase()
        Me.panTop = New Priderex.Control.PanelBase()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.lblPasswortValidate = New System.Windows.Forms.Label()
        Me.lblMitarbeiter = New System.Windows.Forms.Label()
        Me.lblText = New System.Windows.Forms.Label()
        Me.lblKurzname = New System.Windows.Forms.Label()
        Me.lblNachname = New System.Windows.Forms.Label()
        Me.lblVorname = New System.Windows.Forms.Label()
        Me.lblPasswort = New System.Windows.Forms.Label()
        Me.lblRechte = New System.Windows.Forms.Label()
        Me.tabMandanten = New System.Windows.Forms.TabPage()
        Me.lstMandant = New Priderex.Control.LinkList()
        Me.panData = New Priderex.Control.PanelBase()
        Me.btnRemove = New System.Windows.Forms.Button()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dtsBenutzer = New Priderex.Common.DbDataSet()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbpUpdateKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateNachname = New Priderex.Common.DbParameter()
        Me.dbpUpdateVorname = New Priderex.Common.DbParameter()
        Me.dbpUpdateMitId = New Priderex.Common.DbParameter()
        Me.dbpUpdatePasswort = New Priderex.Common.DbParameter()
        Me.dbpUpdateRechte = New Priderex.Common.DbParameter()
        Me.dbpUpdateEindeutig = New Priderex.Common.DbParameter()
        Me.dbpUpdateProtokoll = New Priderex.Common.DbParameter()
        Me.dbpUpdateText = New Priderex.Common.DbParameter()
        Me.dbpUpdateKalId = New Priderex.Common.DbParameter()
        Me.dbcDelete = New Priderex.Common.DbCommand()
        Me.dbpDeleteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpDeleteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpDeleteTableName = New Priderex.Common.DbParameter()
        Me.dbpDeletePrefix = New Priderex.Common.DbParameter()
        Me.dbpDeleteId = New Priderex.Common.DbParameter()
        Me.dbcInsert = New Priderex.Common.DbCommand()
        Me.dbpInsertKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertNachname = New Priderex.Common.DbParameter()
        Me.dbpInsertVorname = New Priderex.Common.DbParameter()
        Me.dbpInsertMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertPasswort = New Priderex.Common.DbParameter()
        Me.dbpInsertRechte = New Priderex.Common.DbParameter()
        Me.dbpInsertEindeutig = New Priderex.Common.DbParameter()
        Me.dbpInsertProtokoll = New Priderex.Common.DbParameter()
        Me.dbpInsertText = New Priderex.Common.DbParameter()
        Me.dbpInsertKalId = New Priderex.Common.DbParameter()
        Me.dbcCheck = New Priderex.Common.DbCommand()
        Me.dbpCheckBenKurz = New Priderex.Common.DbParameter()
        Me.dbpCheckAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpCheckId = New Priderex.Common.DbParameter()
        Me.dbcUpdatePasswort = New Priderex.Common.DbCommand()
        Me.dbpUpdatePasswortBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdatePasswortAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdatePasswortId = New Priderex.Common.DbParameter()
        Me.dbpUpdatePasswortPasswort = New Priderex.Common.DbParameter()
        Me.dbcAutoLogin = New Priderex.Common.DbCommand()
        Me.dbcDeleteAutoLogin = New Priderex.Common.DbCommand()
        Me.panRight.SuspendLayout()
        Me.tabData.SuspendLayout()
        Me.tabAllgemein.SuspendLayout()
        Me.panAllgemein.SuspendLayout()
        Me.panTop.SuspendLayout()
        Me.panLeft.SuspendLayout()
        Me.tabMandanten.SuspendLayout()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(464, 26)
        Me.barCommand.TabIndex = 0
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.Images.SetKeyName(0, "Speichern.ico")
        Me.imlCommand.Images.SetKeyName(1, "Loeschen.ico")
        Me.imlCommand.Images.SetKeyName(2, "Frage.ico")
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.txtPasswortValidate)
        Me.panRight.Controls.Add(Me.chkRechte)
        Me.panRight.Controls.Add(Me.btnMitarbeiter)
        Me.panRight.Controls.Add(Me.chkAutomatisch)
        Me.panRight.Controls.Add(Me.chkProtokoll)
        Me.panRight.Controls.Add(Me.chkEindeutig)
        Me.panRight.Controls.Add(Me.btnReset)
        Me.panRight.Controls.Add(Me.txtPasswort)
        Me.panRight.Controls.Add(Me.txtText)
        Me.panRight.Controls.Add(Me.txtKurzname)
        Me.panRight.Controls.Add(Me.txtNachname)
        Me.panRight.Controls.Add(Me.txtVorname)
        Me.panRight.Controls.Add(Me.cboMitarbeiter)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(120, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(336, 370)
        Me.panRight.TabIndex = 1
        Me.panRight.ValidateName = "AllgemeinRight"
        '
        'txtPasswortValidate
        '
        Me.txtPasswortValidate.Location = New System.Drawing.Point(10, 249)
        Me.txtPasswortValidate.MaxLength = 100
        Me.txtPasswortValidate.Name = "txtPasswortValidate"
        Me.txtPasswortValidate.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswortValidate.Size = New System.Drawing.Size(200, 20)
        Me.txtPasswortValidate.TabIndex = 6
        Me.txtPasswortValidate.ValidateName = "Passwort"
        '
        'chkRechte
        '
        Me.chkRechte.CheckOnClick = True
        Me.chkRechte.Items.AddRange(New Object() {"Administration", "Konfiguration", "Mitarbeiter", "Patienten", "Verordnungen", "Gruppen", "Termine (alle)", "Eigene Termine", "Serien", "Datensicherung"})
        Me.chkRechte.Location = New System.Drawing.Point(10, 128)
        Me.chkRechte.MultiColumn = True
        Me.chkRechte.Name = "chkRechte"
        Me.chkRechte.Size = New System.Drawing.Size(270, 79)
        Me.chkRechte.TabIndex = 6
        '
        'btnMitarbeiter
        '
        Me.btnMitarbeiter.Control = Me.cboMitarbeiter
        Me.btnMitarbeiter.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMitarbeiter.LinkColor = System.Drawing.Color.Blue
        Me.btnMitarbeiter.Location = New System.Drawing.Point(288, 100)
        Me.btnMitarbeiter.Name = "btnMitarbeiter"
        Me.btnMitarbeiter.Size = New System.Drawing.Size(44, 13)
        Me.btnMitarbeiter.TabIndex = 5
        Me.btnMitarbeiter.TabStop = True
        Me.btnMitarbeiter.Text = "Suchen"
        Me.btnMitarbeiter.VisitedLinkColor = System.Drawing.Color.Blue
        '
        'cboMitarbeiter
        '
        Me.cboMitarbeiter.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboMitarbeiter.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboMitarbeiter.Command = Me.dbcMitarbeiter
        Me.cboMitarbeiter.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboMitarbeiter.DataMember = "ST_MITARBEITER"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.cboMitarbeiter.DesignTimeLayout = GridEXLayout1
        Me.cboMitarbeiter.DisplayMember = "DisplayMember"
        Me.cboMitarbeiter.DisplayMember1 = "DisplayMember"
        Me.cboMitarbeiter.EmptyText = "Kein Mitarbeiter erforderlich"
        Me.cboMitarbeiter.Location = New System.Drawing.Point(10, 96)
        Me.cboMitarbeiter.Name = "cboMitarbeiter"
        Me.cboMitarbeiter.Nullable = True
        Me.cboMitarbeiter.NullText = "Bitte wählen Sie einen Mitarbeiter aus"
        Me.cboMitarbeiter.SelectedItem = Nothing
        Me.cboMitarbeiter.Size = New System.Drawing.Size(270, 21)
        Me.cboMitarbeiter.TabIndex = 4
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
        'chkAutomatisch
        '
        Me.chkAutomatisch.Location = New System.Drawing.Point(158, 8)
        Me.chkAutomatisch.Name = "chkAutomatisch"
        Me.chkAutomatisch.Size = New System.Drawing.Size(138, 16)
        Me.chkAutomatisch.TabIndex = 1
        Me.chkAutomatisch.Text = "Automatisch anmelden"
        '
        'chkProtokoll
        '
        Me.chkProtokoll.Location = New System.Drawing.Point(158, 299)
        Me.chkProtokoll.Name = "chkProtokoll"
        Me.chkProtokoll.Size = New System.Drawing.Size(152, 16)
        Me.chkProtokoll.TabIndex = 10
        Me.chkProtokoll.Text = "Anmeldung protokollieren"
        '
        'chkEindeutig
        '
        Me.chkEindeutig.Location = New System.Drawing.Point(10, 299)
        Me.chkEindeutig.Name = "chkEindeutig"
        Me.chkEindeutig.Size = New System.Drawing.Size(138, 16)
        Me.chkEindeutig.TabIndex = 9
        Me.chkEindeutig.Text = "Eindeutige Anmeldung"
        '
        'btnReset
        '
        Me.btnReset.Location = New System.Drawing.Point(10, 215)
        Me.btnReset.Name = "btnReset"
        Me.btnReset.Size = New System.Drawing.Size(82, 20)
        Me.btnReset.TabIndex = 7
        Me.btnReset.Text = "&Zurücksetzen"
        Me.btnReset.Visible = False
        '
        'txtPasswort
        '
        Me.txtPasswort.Location = New System.Drawing.Point(10, 215)
        Me.txtPasswort.MaxLength = 100
        Me.txtPasswort.Name = "txtPasswort"
        Me.txtPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswort.Size = New System.Drawing.Size(200, 20)
        Me.txtPasswort.TabIndex = 5
        Me.txtPasswort.ValidateName = "Passwort"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(10, 319)
        Me.txtText.MaxLength = 1000
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(320, 42)
        Me.txtText.TabIndex = 11
        Me.txtText.ValidateName = "Text"
        '
        'txtKurzname
        '
        Me.txtKurzname.BackColor = System.Drawing.SystemColors.Info
        Me.txtKurzname.Location = New System.Drawing.Point(10, 6)
        Me.txtKurzname.MaxLength = 20
        Me.txtKurzname.Name = "txtKurzname"
        Me.txtKurzname.Required = True
        Me.txtKurzname.Size = New System.Drawing.Size(100, 20)
        Me.txtKurzname.TabIndex = 0
        Me.txtKurzname.ValidateName = "Name"
        '
        'txtNachname
        '
        Me.txtNachname.BackColor = System.Drawing.SystemColors.Info
        Me.txtNachname.Location = New System.Drawing.Point(10, 36)
        Me.txtNachname.MaxLength = 50
        Me.txtNachname.Name = "txtNachname"
        Me.txtNachname.Required = True
        Me.txtNachname.Size = New System.Drawing.Size(320, 20)
        Me.txtNachname.TabIndex = 2
        Me.txtNachname.ValidateName = "Nachname"
        '
        'txtVorname
        '
        Me.txtVorname.Location = New System.Drawing.Point(10, 66)
        Me.txtVorname.MaxLength = 30
        Me.txtVorname.Name = "txtVorname"
        Me.txtVorname.Size = New System.Drawing.Size(320, 20)
        Me.txtVorname.TabIndex = 3
        Me.txtVorname.ValidateName = "Vorname"
        '
        'tabData
        '
        Me.tabData.Controls.Add(Me.tabAllgemein)
        Me.tabData.Controls.Add(Me.tabMandanten)
        Me.tabData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabData.Location = New System.Drawing.Point(0, 0)
        Me.tabData.Name = "tabData"
        Me.tabData.SelectedIndex = 0
        Me.tabData.Size = New System.Drawing.Size(464, 397)
        Me.tabData.TabIndex = 0
        Me.tabData.ValidateName = "Data"
        '
        'tabAllgemein
        '
        Me.tabAllgemein.Controls.Add(Me.panAllgemein)
        Me.tabAllgemein.Location = New System.Drawing.Point(4, 22)
        Me.tabAllgemein.Name = "tabAllgemein"
        Me.tabAllgemein.Size = New System.Drawing.Size(456, 371)
        Me.tabAllgemein.TabIndex = 0
        Me.tabAllgemein.Text = "Allgemein"
        '
        'panAllgemein
        '
        Me.panAllgemein.Controls.Add(Me.panTop)
        Me.panAllgemein.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panAllgemein.Location = New System.Drawing.Point(0, 0)
        Me.panAllgemein.Name = "panAllgemein"
        Me.panAllgemein.Size = New System.Drawing.Size(456, 371)
        Me.panAllgemein.TabIndex = 0
        Me.panAllgemein.ValidateName = "Data"
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.panRight)
        Me.panTop.Controls.Add(Me.panLeft)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(456, 370)
        Me.panTop.TabIndex = 2
        Me.panTop.ValidateName = "Topx"
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblPasswortValidate)
        Me.panLeft.Controls.Add(Me.lblMitarbeiter)
        Me.panLeft.Controls.Add(Me.lblText)
        Me.panLeft.Controls.Add(Me.lblKurzname)
        Me.panLeft.Controls.Add(Me.lblNachname)
        Me.panLeft.Controls.Add(Me.lblVorname)
        Me.panLeft.Controls.Add(Me.lblPasswort)
        Me.panLeft.Controls.Add(Me.lblRechte)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(120, 370)
        Me.panLeft.TabIndex = 0
        '
        'lblPasswortValidate
        '
        Me.lblPasswortValidate.Location = New System.Drawing.Point(10, 252)
        Me.lblPasswortValidate.Name = "lblPasswortValidate"
        Me.lblPasswortValidate.Size = New System.Drawing.Size(107, 13)
        Me.lblPasswortValidate.TabIndex = 7
        Me.lblPasswortValidate.Text = "Passwort bestätigen"
        '
        'lblMitarbeiter
        '
        Me.lblMitarbeiter.Location = New System.Drawing.Point(10, 100)
        Me.lblMitarbeiter.Name = "lblMitarbeiter"
        Me.lblMitarbeiter.Size = New System.Drawing.Size(100, 13)
        Me.lblMitarbeiter.TabIndex = 3
        Me.lblMitarbeiter.Text = "Mitarbeiter"
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(10, 324)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(100, 13)
        Me.lblText.TabIndex = 6
        Me.lblText.Text = "Text"
        '
        'lblKurzname
        '
        Me.lblKurzname.Location = New System.Drawing.Point(10, 10)
        Me.lblKurzname.Name = "lblKurzname"
        Me.lblKurzname.Size = New System.Drawing.Size(100, 13)
        Me.lblKurzname.TabIndex = 0
        Me.lblKurzname.Text = "Kurzname"
        '
        'lblNachname
        '
        Me.lblNachname.Location = New System.Drawing.Point(10, 40)
        Me.lblNachname.Name = "lblNachname"
        Me.lblNachname.Size = New System.Drawing.Size(100, 13)
        Me.lblNachname.TabIndex = 1
        Me.lblNachname.Text = "Nachname"
        '
        'lblVorname
        '
        Me.lblVorname.Location = New System.Drawing.Point(10, 70)
        Me.lblVorname.Name = "lblVorname"
        Me.lblVorname.Size = New System.Drawing.Size(100, 13)
        Me.lblVorname.TabIndex = 2
        Me.lblVorname.Text = "Vorname"
        '
        'lblPasswort
        '
        Me.lblPasswort.Location = New System.Drawing.Point(10, 218)
        Me.lblPasswort.Name = "lblPasswort"
        Me.lblPasswort.Size = New System.Drawing.Size(100, 13)
        Me.lblPasswort.TabIndex = 5
        Me.lblPasswort.Text = "Passwort"
        '
        'lblRechte
        '
        Me.lblRechte.Location = New System.Drawing.Point(10, 130)
        Me.lblRechte.Name = "lblRechte"
        Me.lblRechte.Size = New System.Drawing.Size(100, 13)
        Me.lblRechte.TabIndex = 4
        Me.lblRechte.Text = "Rechte"
        '
        'tabMandanten
        '
        Me.tabMandanten.Controls.Add(Me.lstMandant)
        Me.tabMandanten.Location = New System.Drawing.Point(4, 22)
        Me.tabMandanten.Name = "tabMandanten"
        Me.tabMandanten.Size = New System.Drawing.Size(456, 371)
        Me.tabMandanten.TabIndex = 1
        Me.tabMandanten.Text = "Mandanten"
        '
        'lstMandant
        '
        Me.lstMandant.DataCheckValue = Nothing
        Me.lstMandant.DataMember = "ST_MANDANT"
        Me.lstMandant.DisplayMember = "cast(MAN_ID as varchar) + ' - ' + isnull(MAN_IK, '') + ' - ' + isnull(MAN_NAME, '')"
        Me.lstMandant.LinkDataMember = "BMA_MAN_ID"
        Me.lstMandant.LinkMember = "ST_BENUTZER_MANDANT"
        Me.lstMandant.LinkRelatedMember = "BMA_BEN_ID"
        Me.lstMandant.Location = New System.Drawing.Point(4, 4)
        Me.lstMandant.Name = "lstMandant"
        Me.lstMandant.OrderByClause = "MAN_ID"
        Me.lstMandant.RelatedMember = "ST_BENUTZER"
        Me.lstMandant.RelatedValueMember = "BEN_ID"
        Me.lstMandant.Size = New System.Drawing.Size(448, 264)
        Me.lstMandant.TabIndex = 0
        Me.lstMandant.ValueMember = "MAN_ID"
        Me.lstMandant.WhereClause = "MAN_STATUS = 'A'"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.tabData)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(464, 397)
        Me.panData.TabIndex = 1
        Me.panData.ValidateName = "Data"
        '
        'btnRemove
        '
        Me.btnRemove.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnRemove.Location = New System.Drawing.Point(532, 4)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(80, 24)
        Me.btnRemove.TabIndex = 1
        Me.btnRemove.Text = "&Entfernen"
        '
        'btnAdd
        '
        Me.btnAdd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnAdd.Location = New System.Drawing.Point(446, 4)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(80, 24)
        Me.btnAdd.TabIndex = 0
        Me.btnAdd.Text = "&Hinzufügen"
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select * from ST_BENUTZER where BEN_ID = ?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.Int32
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dtsBenutzer
        '
        Me.dtsBenutzer.IndexValue = Nothing
        Me.dtsBenutzer.Name = "dtsBenutzer"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_BENUTZER"
        Me.dbcUpdate.CommandTimeout = 0
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateNachname)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateVorname)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateMitId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdatePasswort)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateRechte)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEindeutig)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateProtokoll)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKalId)
        Me.dbcUpdate.ShowErrors = False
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
        'dbpUpdateId
        '
        Me.dbpUpdateId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateId.ParameterName = "@id"
        '
        'dbpUpdateKurz
        '
        Me.dbpUpdateKurz.ParameterName = "@kurz"
        '
        'dbpUpdateNachname
        '
        Me.dbpUpdateNachname.ParameterName = "@nachname"
        '
        'dbpUpdateVorname
        '
        Me.dbpUpdateVorname.ParameterName = "@vorname"
        '
        'dbpUpdateMitId
        '
        Me.dbpUpdateMitId.ParameterName = "@mit_id"
        '
        'dbpUpdatePasswort
        '
        Me.dbpUpdatePasswort.ParameterName = "@passwort"
        '
        'dbpUpdateRechte
        '
        Me.dbpUpdateRechte.ParameterName = "@rechte"
        '
        'dbpUpdateEindeutig
        '
        Me.dbpUpdateEindeutig.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateEindeutig.ParameterName = "@eindeutig"
        '
        'dbpUpdateProtokoll
        '
        Me.dbpUpdateProtokoll.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateProtokoll.ParameterName = "@protokoll"
        '
        'dbpUpdateText
        '
        Me.dbpUpdateText.ParameterName = "@text"
        '
        'dbpUpdateKalId
        '
        Me.dbpUpdateKalId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateKalId.ParameterName = "@kal_id"
        '
        'dbcDelete
        '
        Me.dbcDelete.CommandText = "PRC_DELETE"
        Me.dbcDelete.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcDelete.HasResult = False
        Me.dbcDelete.Name = "dbcDelete"
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteBenKurz)
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteAnmZeit)
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteTableName)
        Me.dbcDelete.Parameters.Add(Me.dbpDeletePrefix)
        Me.dbcDelete.Parameters.Add(Me.dbpDeleteId)
        Me.dbcDelete.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpDeleteBenKurz
        '
        Me.dbpDeleteBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpDeleteAnmZeit
        '
        Me.dbpDeleteAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpDeleteAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpDeleteTableName
        '
        Me.dbpDeleteTableName.ParameterName = "@tablename"
        Me.dbpDeleteTableName.Value = "ST_BENUTZER"
        '
        'dbpDeletePrefix
        '
        Me.dbpDeletePrefix.ParameterName = "@prefix"
        Me.dbpDeletePrefix.Value = "BEN"
        '
        'dbpDeleteId
        '
        Me.dbpDeleteId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteId.ParameterName = "@id"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_BENUTZER"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNachname)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertVorname)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertMitId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertPasswort)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertRechte)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertEindeutig)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertProtokoll)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKalId)
        Me.dbcInsert.ShowErrors = False
        Me.dbcInsert.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertKurz
        '
        Me.dbpInsertKurz.ParameterName = "@kurz"
        '
        'dbpInsertNachname
        '
        Me.dbpInsertNachname.ParameterName = "@nachname"
        '
        'dbpInsertVorname
        '
        Me.dbpInsertVorname.ParameterName = "@vorname"
        '
        'dbpInsertMitId
        '
        Me.dbpInsertMitId.ParameterName = "@mit_id"
        '
        'dbpInsertPasswort
        '
        Me.dbpInsertPasswort.ParameterName = "@passwort"
        '
        'dbpInsertRechte
        '
        Me.dbpInsertRechte.ParameterName = "@rechte"
        '
        'dbpInsertEindeutig
        '
        Me.dbpInsertEindeutig.DbType = System.Data.DbType.Boolean
        Me.dbpInsertEindeutig.ParameterName = "@eindeutig"
        '
        'dbpInsertProtokoll
        '
        Me.dbpInsertProtokoll.DbType = System.Data.DbType.Boolean
        Me.dbpInsertProtokoll.ParameterName = "@protokoll"
        '
        'dbpInsertText
        '
        Me.dbpInsertText.ParameterName = "@text"
        '
        'dbpInsertKalId
        '
        Me.dbpInsertKalId.DbType = System.Data.DbType.Int32
        Me.dbpInsertKalId.ParameterName = "@kal_id"
        '
        'dbcCheck
        '
        Me.dbcCheck.CommandText = "PRC_CHECK_BENUTZER"
        Me.dbcCheck.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheck.HasResult = False
        Me.dbcCheck.Name = "dbcCheck"
        Me.dbcCheck.Parameters.Add(Me.dbpCheckBenKurz)
        Me.dbcCheck.Parameters.Add(Me.dbpCheckAnmZeit)
        Me.dbcCheck.Parameters.Add(Me.dbpCheckId)
        Me.dbcCheck.ShowErrors = False
        Me.dbcCheck.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckBenKurz
        '
        Me.dbpCheckBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpCheckAnmZeit
        '
        Me.dbpCheckAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpCheckAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpCheckId
        '
        Me.dbpCheckId.DbType = System.Data.DbType.Int32
        Me.dbpCheckId.ParameterName = "@id"
        '
        'dbcUpdatePasswort
        '
        Me.dbcUpdatePasswort.CommandText = "PRC_UPDATE_BENUTZER_PASSWORT"
        Me.dbcUpdatePasswort.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdatePasswort.HasResult = False
        Me.dbcUpdatePasswort.Name = "dbcUpdatePasswort"
        Me.dbcUpdatePasswort.Parameters.Add(Me.dbpUpdatePasswortBenKurz)
        Me.dbcUpdatePasswort.Parameters.Add(Me.dbpUpdatePasswortAnmZeit)
        Me.dbcUpdatePasswort.Parameters.Add(Me.dbpUpdatePasswortId)
        Me.dbcUpdatePasswort.Parameters.Add(Me.dbpUpdatePasswortPasswort)
        Me.dbcUpdatePasswort.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdatePasswortBenKurz
        '
        Me.dbpUpdatePasswortBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdatePasswortAnmZeit
        '
        Me.dbpUpdatePasswortAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpUpdatePasswortAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdatePasswortId
        '
        Me.dbpUpdatePasswortId.DbType = System.Data.DbType.Int32
        Me.dbpUpdatePasswortId.ParameterName = "@id"
        '
        'dbpUpdatePasswortPasswort
        '
        Me.dbpUpdatePasswortPasswort.ParameterName = "@passwort"
        '
        'dbcAutoLogin
        '
        Me.dbcAutoLogin.CommandText = "select top 1 * from ST_BENUTZER where  BEN_STATUS = 'A' and BEN_PASSWORT = 'Auto' " & _
    " order by BEN_RECHTE desc"
        Me.dbcAutoLogin.Name = "dbcAutoLogin"
        Me.dbcAutoLogin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcDeleteAutoLogin
        '
        Me.dbcDeleteAutoLogin.CommandText = "update ST_BENUTZER set BEN_PASSWORT = '' where BEN_PASSWORT = 'Auto'"
        Me.dbcDeleteAutoLogin.Name = "dbcDeleteAutoLogin"
        Me.dbcDeleteAutoLogin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'BenutzerDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(464, 423)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(480, 462)
        Me.Name = "BenutzerDialog"
        Me.Text = "Benutzer"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panRight.ResumeLayout(False)
        Me.panRight.PerformLayout()
        Me.tabData.ResumeLayout(False)
        Me.tabAllgemein.ResumeLayout(False)
        Me.panAllgemein.ResumeLayout(False)
        Me.panTop.ResumeLayout(False)
        Me.panLeft.ResumeLayout(False)
        Me.tabMandanten.ResumeLayout(False)
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panAllgemein As Priderex.Control.PanelBase
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents lblKurzname As System.Windows.Forms.Label
    Friend WithEvents txtKurzname As Priderex.Control.TextBoxBase
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateText As Priderex.Common.DbParameter
    Friend WithEvents dbcDelete As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteTableName As Priderex.Common.DbParameter
    Friend WithEvents dbpDeletePrefix As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsert As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertText As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtText As Priderex.Control.TextBoxBase
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents dbcCheck As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckId As Priderex.Common.DbParameter
    Friend WithEvents dtsBenutzer As Priderex.Common.DbDataSet
    Friend WithEvents dbpUpdateNachname As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertNachname As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertVorname As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateVorname As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateMitId As Priderex.Common.DbParameter
    Friend WithEvents lblNachname As System.Windows.Forms.Label
    Friend WithEvents lblVorname As System.Windows.Forms.Label
    Friend WithEvents txtVorname As Priderex.Control.TextBoxBase
    Friend WithEvents txtNachname As Priderex.Control.TextBoxBase
    Friend WithEvents lblPasswort As System.Windows.Forms.Label
    Friend WithEvents txtPasswort As Priderex.Control.TextBoxBase
    Friend WithEvents dbpInsertPasswort As Priderex.Common.DbParameter
    Friend WithEvents btnReset As System.Windows.Forms.Button
    Friend WithEvents dbcUpdatePasswort As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdatePasswortBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdatePasswortAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdatePasswortId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdatePasswortPasswort As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdatePasswort As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateRechte As Priderex.Common.DbParameter
    Friend WithEvents lblRechte As System.Windows.Forms.Label
    Friend WithEvents dbpInsertRechte As Priderex.Common.DbParameter
    Friend WithEvents chkEindeutig As Priderex.Control.CheckBoxBase
    Friend WithEvents chkProtokoll As Priderex.Control.CheckBoxBase
    Friend WithEvents dbpInsertEindeutig As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertProtokoll As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateEindeutig As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateProtokoll As Priderex.Common.DbParameter
    Friend WithEvents tabData As Priderex.Control.TabControlBase
    Friend WithEvents tabAllgemein As System.Windows.Forms.TabPage
    Friend WithEvents tabMandanten As System.Windows.Forms.TabPage
    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents lstMandant As Priderex.Control.LinkList
    Friend WithEvents chkAutomatisch As Priderex.Control.CheckBoxBase
    Friend WithEvents dbcAutoLogin As Priderex.Common.DbCommand
    Friend WithEvents dbcDeleteAutoLogin As Priderex.Common.DbCommand
    Friend WithEvents lblMitarbeiter As System.Windows.Forms.Label
    Friend WithEvents btnMitarbeiter As Priderex.Control.FormLink
    Friend WithEvents dbcMitarbeiter As Priderex.Common.DbCommand
    Friend WithEvents dbpMitarbeiterBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterBerId As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterQuaId As Priderex.Common.DbParameter
    Friend WithEvents cboMitarbeiter As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbpUpdateKalId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertKalId As Priderex.Common.DbParameter
    Friend WithEvents txtPasswortValidate As Priderex.Control.TextBoxBase
    Friend WithEvents lblPasswortValidate As System.Windows.Forms.Label
    Friend WithEvents chkRechte As System.Windows.Forms.CheckedListBox
End Class
