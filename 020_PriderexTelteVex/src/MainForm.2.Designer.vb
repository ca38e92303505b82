Partial Public Class MainForm
    Inherits Priderex.Control.FormBase

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MainForm))
        Me.menMain = New System.Windows.Forms.MainMenu(Me.components)
        Me.menDatei = New System.Windows.Forms.MenuItem()
        Me.menAbmelden = New System.Windows.Forms.MenuItem()
        Me.menDateiBreak1 = New System.Windows.Forms.MenuItem()
        Me.menDatenbank = New System.Windows.Forms.MenuItem()
        Me.menLizenz = New System.Windows.Forms.MenuItem()
        Me.menDateiBreak2 = New System.Windows.Forms.MenuItem()
        Me.menImport = New System.Windows.Forms.MenuItem()
        Me.menImportAuftrag = New System.Windows.Forms.MenuItem()
        Me.menImportAuftragAlle = New System.Windows.Forms.MenuItem()
        Me.menDateiImportBreak = New System.Windows.Forms.MenuItem()
        Me.menImportAuftragCheck = New System.Windows.Forms.MenuItem()
        Me.menConvert = New System.Windows.Forms.MenuItem()
        Me.menExport = New System.Windows.Forms.MenuItem()
        Me.menImportTheorg = New System.Windows.Forms.MenuItem()
        Me.menSichern = New System.Windows.Forms.MenuItem()
        Me.menDateiBreak3 = New System.Windows.Forms.MenuItem()
        Me.menBeenden = New System.Windows.Forms.MenuItem()
        Me.menBearbeiten = New System.Windows.Forms.MenuItem()
        Me.menAnsicht = New System.Windows.Forms.MenuItem()
        Me.menSymbolleiste = New System.Windows.Forms.MenuItem()
        Me.menNavigationsleiste = New System.Windows.Forms.MenuItem()
        Me.menSchnellzugriffsleiste = New System.Windows.Forms.MenuItem()
        Me.menOrdnerliste = New System.Windows.Forms.MenuItem()
        Me.menAnsichtBreak = New System.Windows.Forms.MenuItem()
        Me.menGeloeschte = New System.Windows.Forms.MenuItem()
        Me.menRefresh = New System.Windows.Forms.MenuItem()
        Me.menKalenderTop = New System.Windows.Forms.MenuItem()
        Me.menVerwaltung = New System.Windows.Forms.MenuItem()
        Me.menEinstellungen = New System.Windows.Forms.MenuItem()
        Me.menBenutzer = New System.Windows.Forms.MenuItem()
        Me.menKalender = New System.Windows.Forms.MenuItem()
        Me.menVerwaltungBreak1 = New System.Windows.Forms.MenuItem()
        Me.menAuftrag = New System.Windows.Forms.MenuItem()
        Me.menPatient = New System.Windows.Forms.MenuItem()
        Me.menGruppe = New System.Windows.Forms.MenuItem()
        Me.menKategorie = New System.Windows.Forms.MenuItem()
        Me.menVerwaltungBreak2 = New System.Windows.Forms.MenuItem()
        Me.menMitarbeiter = New System.Windows.Forms.MenuItem()
        Me.menRaum = New System.Windows.Forms.MenuItem()
        Me.menGeraet = New System.Windows.Forms.MenuItem()
        Me.menVerwaltungBreak3 = New System.Windows.Forms.MenuItem()
        Me.menBerufsgruppe = New System.Windows.Forms.MenuItem()
        Me.menQualifikation = New System.Windows.Forms.MenuItem()
        Me.menRaumgruppe = New System.Windows.Forms.MenuItem()
        Me.menGeraetegruppe = New System.Windows.Forms.MenuItem()
        Me.menVerwaltungBreak4 = New System.Windows.Forms.MenuItem()
        Me.menLeistung = New System.Windows.Forms.MenuItem()
        Me.menLeistungsgruppe = New System.Windows.Forms.MenuItem()
        Me.menTarif = New System.Windows.Forms.MenuItem()
        Me.menExtras = New System.Windows.Forms.MenuItem()
        Me.menAuslastung = New System.Windows.Forms.MenuItem()
        Me.menExtrasBreak1 = New System.Windows.Forms.MenuItem()
        Me.menTerminSuche = New System.Windows.Forms.MenuItem()
        Me.menGruppenTerminsuche = New System.Windows.Forms.MenuItem()
        Me.menInternet = New System.Windows.Forms.MenuItem()
        Me.menUrlaub = New System.Windows.Forms.MenuItem()
        Me.menHilfe = New System.Windows.Forms.MenuItem()
        Me.menHandbuch = New System.Windows.Forms.MenuItem()
        Me.menSupportWebsite = New System.Windows.Forms.MenuItem()
        Me.MenuItem1 = New System.Windows.Forms.MenuItem()
        Me.menFernwartung = New System.Windows.Forms.MenuItem()
        Me.menOnlineUpdate = New System.Windows.Forms.MenuItem()
        Me.menHilfeBreak = New System.Windows.Forms.MenuItem()
        Me.menInfo = New System.Windows.Forms.MenuItem()
        Me.panMain = New System.Windows.Forms.Panel()
        Me.panDesktop = New System.Windows.Forms.Panel()
        Me.panArbeitsbereich = New System.Windows.Forms.Panel()
        Me.panKalender = New System.Windows.Forms.Panel()
        Me.splArbeitsbereich = New System.Windows.Forms.Splitter()
        Me.panAufgaben = New System.Windows.Forms.Panel()
        Me.panAufgabenBottom = New System.Windows.Forms.Panel()
        Me.tabAufgaben = New System.Windows.Forms.TabControl()
        Me.tabAuftrag = New System.Windows.Forms.TabPage()
        Me.tabPatient = New System.Windows.Forms.TabPage()
        Me.tabGruppe = New System.Windows.Forms.TabPage()
        Me.tabTermin = New System.Windows.Forms.TabPage()
        Me.splAufgaben = New System.Windows.Forms.Splitter()
        Me.panAufgabenKalender = New System.Windows.Forms.Panel()
        Me.calNavigation = New Janus.Windows.Schedule.Calendar()
        Me.splDesktop = New System.Windows.Forms.Splitter()
        Me.panOrdnerliste = New System.Windows.Forms.Panel()
        Me.splMain = New System.Windows.Forms.Splitter()
        Me.panSchnellzugriffsleiste = New System.Windows.Forms.Panel()
        Me.panNavigation = New System.Windows.Forms.Panel()
        Me.btnHeute = New Janus.Windows.EditControls.UIButton()
        Me.picNavigation = New System.Windows.Forms.PictureBox()
        Me.btnNavigation = New System.Windows.Forms.Button()
        Me.lblNavigation = New System.Windows.Forms.Label()
        Me.panSymbolleiste = New System.Windows.Forms.Panel()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        Me.setTaskWidth = New Priderex.TelteVex.Database.DbSetting()
        Me.setToolBarVisible = New Priderex.TelteVex.Database.DbSetting()
        Me.setFolderVisible = New Priderex.TelteVex.Database.DbSetting()
        Me.setFolderWidth = New Priderex.TelteVex.Database.DbSetting()
        Me.setTaskTabPage = New Priderex.TelteVex.Database.DbSetting()
        Me.setButtonBarVisible = New Priderex.TelteVex.Database.DbSetting()
        Me.setButtonBarWidth = New Priderex.TelteVex.Database.DbSetting()
        Me.setMaximized = New Priderex.TelteVex.Database.DbSetting()
        Me.setLeft = New Priderex.TelteVex.Database.DbSetting()
        Me.setTop = New Priderex.TelteVex.Database.DbSetting()
        Me.setWidth = New Priderex.TelteVex.Database.DbSetting()
        Me.setHeight = New Priderex.TelteVex.Database.DbSetting()
        Me.setNavigationVisible = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcHeute = New Priderex.Common.DbCommand()
        Me.dbpHeuteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpHeuteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpHeuteId = New Priderex.Common.DbParameter()
        Me.dbpHeuteTyp = New Priderex.Common.DbParameter()
        Me.dbpHeuteName = New Priderex.Common.DbParameter()
        Me.dtsHeute = New Priderex.Common.DbDataSet()
        Me.dbcMandantPlan = New Priderex.Common.DbCommand()
        Me.dbpMandantPlanBenKurz = New Priderex.Common.DbParameter()
        Me.dbpMandantPlanAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpMandantPlanWert = New Priderex.Common.DbParameter()
        Me.dtsMandantPlan = New Priderex.Common.DbDataSet()
        Me.dtsKalender = New Priderex.Common.DbDataSet()
        Me.dbcKalender = New Priderex.Common.DbCommand()
        Me.dbpKalenderBenKurz = New Priderex.Common.DbParameter()
        Me.dbpKalenderAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpKalenderDeleted = New Priderex.Common.DbParameter()
        Me.dbpKalenderMitId = New Priderex.Common.DbParameter()
        Me.dbpKalenderRauId = New Priderex.Common.DbParameter()
        Me.dbpKalenderGerId = New Priderex.Common.DbParameter()
        Me.dbpKalenderName = New Priderex.Common.DbParameter()
        Me.setExpress = New Priderex.TelteVex.Database.DbSetting()
        Me.timLogout = New System.Windows.Forms.Timer(Me.components)
        Me.timLogin = New System.Windows.Forms.Timer(Me.components)
        Me.setRefresh = New Priderex.TelteVex.Database.DbSetting()
        Me.timRefresh = New System.Windows.Forms.Timer(Me.components)
        Me.setCellMode = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellFirstName = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellLastName = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellTime = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellActivity = New Priderex.TelteVex.Database.DbSetting()
        Me.setHeute = New Priderex.TelteVex.Database.DbSetting()
        Me.setCalendarCache = New Priderex.TelteVex.Database.DbSetting()
        Me.setFlushMemory = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminsuche = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminsucheModus = New Priderex.TelteVex.Database.DbSetting()
        Me.setCalendarRefresh = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellTerminText = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellTerminZahl = New Priderex.TelteVex.Database.DbSetting()
        Me.setHausbesuchColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setBackup = New Priderex.TelteVex.Database.DbSetting()
        Me.panMain.SuspendLayout()
        Me.panDesktop.SuspendLayout()
        Me.panArbeitsbereich.SuspendLayout()
        Me.panAufgaben.SuspendLayout()
        Me.panAufgabenBottom.SuspendLayout()
        Me.tabAufgaben.SuspendLayout()
        Me.panAufgabenKalender.SuspendLayout()
        CType(Me.calNavigation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panNavigation.SuspendLayout()
        CType(Me.picNavigation, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'menMain
        '
        Me.menMain.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menDatei, Me.menBearbeiten, Me.menAnsicht, Me.menKalenderTop, Me.menVerwaltung, Me.menExtras, Me.menHilfe})
        '
        'menDatei
        '
        Me.menDatei.Index = 0
        Me.menDatei.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menAbmelden, Me.menDateiBreak1, Me.menDatenbank, Me.menLizenz, Me.menDateiBreak2, Me.menImport, Me.menConvert, Me.menExport, Me.menImportTheorg, Me.menSichern, Me.menDateiBreak3, Me.menBeenden})
        Me.menDatei.Text = "&Datei"
        '
        'menAbmelden
        '
        Me.menAbmelden.Index = 0
        Me.menAbmelden.Text = "&Abmelden"
        '
        'menDateiBreak1
        '
        Me.menDateiBreak1.Index = 1
        Me.menDateiBreak1.Text = "-"
        '
        'menDatenbank
        '
        Me.menDatenbank.Index = 2
        Me.menDatenbank.Text = "&Datenbank"
        '
        'menLizenz
        '
        Me.menLizenz.Index = 3
        Me.menLizenz.Text = "&Lizenzierung"
        '
        'menDateiBreak2
        '
        Me.menDateiBreak2.Index = 4
        Me.menDateiBreak2.Text = "-"
        '
        'menImport
        '
        Me.menImport.Enabled = False
        Me.menImport.Index = 5
        Me.menImport.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menImportAuftrag, Me.menImportAuftragAlle, Me.menDateiImportBreak, Me.menImportAuftragCheck})
        Me.menImport.Text = "&Import"
        '
        'menImportAuftrag
        '
        Me.menImportAuftrag.Index = 0
        Me.menImportAuftrag.Text = "Offene Verordnungen"
        '
        'menImportAuftragAlle
        '
        Me.menImportAuftragAlle.Index = 1
        Me.menImportAuftragAlle.Text = "Alle Verordnungen"
        Me.menImportAuftragAlle.Visible = False
        '
        'menDateiImportBreak
        '
        Me.menDateiImportBreak.Index = 2
        Me.menDateiImportBreak.Text = "-"
        '
        'menImportAuftragCheck
        '
        Me.menImportAuftragCheck.Index = 3
        Me.menImportAuftragCheck.Text = "Verordnungen prüfen"
        '
        'menConvert
        '
        Me.menConvert.Index = 6
        Me.menConvert.Text = "Da&ten übernehmen"
        Me.menConvert.Visible = False
        '
        'menExport
        '
        Me.menExport.Index = 7
        Me.menExport.Text = "Daten e&xportieren"
        Me.menExport.Visible = False
        '
        'menImportTheorg
        '
        Me.menImportTheorg.Index = 8
        Me.menImportTheorg.Text = "&Theorg importieren"
        Me.menImportTheorg.Visible = False
        '
        'menSichern
        '
        Me.menSichern.Index = 9
        Me.menSichern.Text = "&Sichern..."
        '
        'menDateiBreak3
        '
        Me.menDateiBreak3.Index = 10
        Me.menDateiBreak3.Text = "-"
        '
        'menBeenden
        '
        Me.menBeenden.Index = 11
        Me.menBeenden.Shortcut = System.Windows.Forms.Shortcut.AltF4
        Me.menBeenden.Text = "&Beenden"
        '
        'menBearbeiten
        '
        Me.menBearbeiten.Index = 1
        Me.menBearbeiten.Text = "&Bearbeiten"
        Me.menBearbeiten.Visible = False
        '
        'menAnsicht
        '
        Me.menAnsicht.Index = 2
        Me.menAnsicht.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menSymbolleiste, Me.menNavigationsleiste, Me.menSchnellzugriffsleiste, Me.menOrdnerliste, Me.menAnsichtBreak, Me.menGeloeschte, Me.menRefresh})
        Me.menAnsicht.Text = "&Ansicht"
        '
        'menSymbolleiste
        '
        Me.menSymbolleiste.Checked = True
        Me.menSymbolleiste.Index = 0
        Me.menSymbolleiste.Text = "S&ymbolleiste"
        '
        'menNavigationsleiste
        '
        Me.menNavigationsleiste.Checked = True
        Me.menNavigationsleiste.Index = 1
        Me.menNavigationsleiste.Text = "&Navigationsleiste"
        '
        'menSchnellzugriffsleiste
        '
        Me.menSchnellzugriffsleiste.Checked = True
        Me.menSchnellzugriffsleiste.Index = 2
        Me.menSchnellzugriffsleiste.Text = "&Schnellzugriffsleiste"
        '
        'menOrdnerliste
        '
        Me.menOrdnerliste.Checked = True
        Me.menOrdnerliste.Index = 3
        Me.menOrdnerliste.Text = "&Ordnerliste"
        '
        'menAnsichtBreak
        '
        Me.menAnsichtBreak.Index = 4
        Me.menAnsichtBreak.Text = "-"
        '
        'menGeloeschte
        '
        Me.menGeloeschte.Index = 5
        Me.menGeloeschte.Text = "Gelöschte anzeigen"
        '
        'menRefresh
        '
        Me.menRefresh.Index = 6
        Me.menRefresh.Shortcut = System.Windows.Forms.Shortcut.F5
        Me.menRefresh.Text = "Aktualisieren"
        Me.menRefresh.Visible = False
        '
        'menKalenderTop
        '
        Me.menKalenderTop.Index = 3
        Me.menKalenderTop.Text = "&Kalender"
        '
        'menVerwaltung
        '
        Me.menVerwaltung.Index = 4
        Me.menVerwaltung.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menEinstellungen, Me.menBenutzer, Me.menKalender, Me.menVerwaltungBreak1, Me.menAuftrag, Me.menPatient, Me.menGruppe, Me.menKategorie, Me.menVerwaltungBreak2, Me.menMitarbeiter, Me.menRaum, Me.menGeraet, Me.menVerwaltungBreak3, Me.menBerufsgruppe, Me.menQualifikation, Me.menRaumgruppe, Me.menGeraetegruppe, Me.menVerwaltungBreak4, Me.menLeistung, Me.menLeistungsgruppe, Me.menTarif})
        Me.menVerwaltung.Text = "&Verwaltung"
        '
        'menEinstellungen
        '
        Me.menEinstellungen.Index = 0
        Me.menEinstellungen.Text = "&Einstellungen"
        '
        'menBenutzer
        '
        Me.menBenutzer.Index = 1
        Me.menBenutzer.Text = "Benut&zer"
        '
        'menKalender
        '
        Me.menKalender.Index = 2
        Me.menKalender.Text = "&Kalender"
        '
        'menVerwaltungBreak1
        '
        Me.menVerwaltungBreak1.Index = 3
        Me.menVerwaltungBreak1.Text = "-"
        '
        'menAuftrag
        '
        Me.menAuftrag.Index = 4
        Me.menAuftrag.Text = "&Verordnungen"
        '
        'menPatient
        '
        Me.menPatient.Index = 5
        Me.menPatient.Text = "&Patienten"
        '
        'menGruppe
        '
        Me.menGruppe.Index = 6
        Me.menGruppe.Text = "&Gruppen"
        '
        'menKategorie
        '
        Me.menKategorie.Index = 7
        Me.menKategorie.Text = "Kateg&orien"
        '
        'menVerwaltungBreak2
        '
        Me.menVerwaltungBreak2.Index = 8
        Me.menVerwaltungBreak2.Text = "-"
        '
        'menMitarbeiter
        '
        Me.menMitarbeiter.Index = 9
        Me.menMitarbeiter.Text = "&Mitarbeiter"
        '
        'menRaum
        '
        Me.menRaum.Index = 10
        Me.menRaum.Text = "&Räume"
        '
        'menGeraet
        '
        Me.menGeraet.Index = 11
        Me.menGeraet.Text = "&Geräte"
        '
        'menVerwaltungBreak3
        '
        Me.menVerwaltungBreak3.Index = 12
        Me.menVerwaltungBreak3.Text = "-"
        '
        'menBerufsgruppe
        '
        Me.menBerufsgruppe.Index = 13
        Me.menBerufsgruppe.Text = "&Berufsgruppen"
        '
        'menQualifikation
        '
        Me.menQualifikation.Index = 14
        Me.menQualifikation.Text = "&Qualifikationen"
        '
        'menRaumgruppe
        '
        Me.menRaumgruppe.Index = 15
        Me.menRaumgruppe.Text = "Ra&umgruppen"
        '
        'menGeraetegruppe
        '
        Me.menGeraetegruppe.Index = 16
        Me.menGeraetegruppe.Text = "Gerätegruppe&n"
        '
        'menVerwaltungBreak4
        '
        Me.menVerwaltungBreak4.Index = 17
        Me.menVerwaltungBreak4.Text = "-"
        '
        'menLeistung
        '
        Me.menLeistung.Index = 18
        Me.menLeistung.Text = "&Leistungen"
        '
        'menLeistungsgruppe
        '
        Me.menLeistungsgruppe.Index = 19
        Me.menLeistungsgruppe.Text = "Leis&tungsgruppen"
        '
        'menTarif
        '
        Me.menTarif.Index = 20
        Me.menTarif.Text = "Tari&fe"
        '
        'menExtras
        '
        Me.menExtras.Index = 5
        Me.menExtras.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menAuslastung, Me.menExtrasBreak1, Me.menTerminSuche, Me.menGruppenTerminsuche, Me.menInternet, Me.menUrlaub})
        Me.menExtras.Text = "E&xtras"
        '
        'menAuslastung
        '
        Me.menAuslastung.Index = 0
        Me.menAuslastung.Text = "&Auslastung"
        '
        'menExtrasBreak1
        '
        Me.menExtrasBreak1.Index = 1
        Me.menExtrasBreak1.Text = "-"
        Me.menExtrasBreak1.Visible = False
        '
        'menTerminSuche
        '
        Me.menTerminSuche.Index = 2
        Me.menTerminSuche.Text = "Termin suchen"
        '
        'menGruppenTerminsuche
        '
        Me.menGruppenTerminsuche.Index = 3
        Me.menGruppenTerminsuche.Text = "&Gruppentermin suchen"
        '
        'menInternet
        '
        Me.menInternet.Index = 4
        Me.menInternet.Text = "&Internetportal"
        Me.menInternet.Visible = False
        '
        'menUrlaub
        '
        Me.menUrlaub.Index = 5
        Me.menUrlaub.Text = "Urlaub"
        '
        'menHilfe
        '
        Me.menHilfe.Index = 6
        Me.menHilfe.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menHandbuch, Me.menSupportWebsite, Me.MenuItem1, Me.menFernwartung, Me.menOnlineUpdate, Me.menHilfeBreak, Me.menInfo})
        Me.menHilfe.Text = "&Hilfe"
        '
        'menHandbuch
        '
        Me.menHandbuch.Index = 0
        Me.menHandbuch.Text = "&Handbuch"
        '
        'menSupportWebsite
        '
        Me.menSupportWebsite.Index = 1
        Me.menSupportWebsite.Text = "Support-Webseite"
        '
        'MenuItem1
        '
        Me.MenuItem1.Index = 2
        Me.MenuItem1.Text = "-"
        '
        'menFernwartung
        '
        Me.menFernwartung.Index = 3
        Me.menFernwartung.Text = "Fernwartung &starten"
        '
        'menOnlineUpdate
        '
        Me.menOnlineUpdate.Index = 4
        Me.menOnlineUpdate.Text = "&Updates suchen"
        '
        'menHilfeBreak
        '
        Me.menHilfeBreak.Index = 5
        Me.menHilfeBreak.Text = "-"
        '
        'menInfo
        '
        Me.menInfo.Index = 6
        Me.menInfo.Text = "&Info"
        '
        'panMain
        '
        Me.panMain.Controls.Add(Me.panDesktop)
        Me.panMain.Controls.Add(Me.splMain)
        Me.panMain.Controls.Add(Me.panSchnellzugriffsleiste)
        Me.panMain.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panMain.Location = New System.Drawing.Point(0, 56)
        Me.panMain.Name = "panMain"
        Me.panMain.Size = New System.Drawing.Size(707, 489)
        Me.panMain.TabIndex = 0
        '
        'panDesktop
        '
        Me.panDesktop.Controls.Add(Me.panArbeitsbereich)
        Me.panDesktop.Controls.Add(Me.splDesktop)
        Me.panDesktop.Controls.Add(Me.panOrdnerliste)
        Me.panDesktop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panDesktop.Location = New System.Drawing.Point(123, 0)
        Me.panDesktop.Name = "panDesktop"
        Me.panDesktop.Size = New System.Drawing.Size(584, 489)
        Me.panDesktop.TabIndex = 2
        '
        'panArbeitsbereich
        '
        Me.panArbeitsbereich.Controls.Add(Me.panKalender)
        Me.panArbeitsbereich.Controls.Add(Me.splArbeitsbereich)
        Me.panArbeitsbereich.Controls.Add(Me.panAufgaben)
        Me.panArbeitsbereich.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panArbeitsbereich.Location = New System.Drawing.Point(183, 0)
        Me.panArbeitsbereich.Name = "panArbeitsbereich"
        Me.panArbeitsbereich.Size = New System.Drawing.Size(401, 489)
        Me.panArbeitsbereich.TabIndex = 1
        '
        'panKalender
        '
        Me.panKalender.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panKalender.Location = New System.Drawing.Point(0, 0)
        Me.panKalender.Name = "panKalender"
        Me.panKalender.Size = New System.Drawing.Size(100, 489)
        Me.panKalender.TabIndex = 2
        '
        'splArbeitsbereich
        '
        Me.splArbeitsbereich.Dock = System.Windows.Forms.DockStyle.Right
        Me.splArbeitsbereich.Location = New System.Drawing.Point(100, 0)
        Me.splArbeitsbereich.Name = "splArbeitsbereich"
        Me.splArbeitsbereich.Size = New System.Drawing.Size(3, 489)
        Me.splArbeitsbereich.TabIndex = 1
        Me.splArbeitsbereich.TabStop = False
        '
        'panAufgaben
        '
        Me.panAufgaben.Controls.Add(Me.panAufgabenBottom)
        Me.panAufgaben.Controls.Add(Me.splAufgaben)
        Me.panAufgaben.Controls.Add(Me.panAufgabenKalender)
        Me.panAufgaben.Dock = System.Windows.Forms.DockStyle.Right
        Me.panAufgaben.Location = New System.Drawing.Point(103, 0)
        Me.panAufgaben.Name = "panAufgaben"
        Me.panAufgaben.Size = New System.Drawing.Size(298, 489)
        Me.panAufgaben.TabIndex = 0
        '
        'panAufgabenBottom
        '
        Me.panAufgabenBottom.Controls.Add(Me.tabAufgaben)
        Me.panAufgabenBottom.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panAufgabenBottom.Location = New System.Drawing.Point(0, 139)
        Me.panAufgabenBottom.Name = "panAufgabenBottom"
        Me.panAufgabenBottom.Size = New System.Drawing.Size(298, 350)
        Me.panAufgabenBottom.TabIndex = 2
        '
        'tabAufgaben
        '
        Me.tabAufgaben.Controls.Add(Me.tabAuftrag)
        Me.tabAufgaben.Controls.Add(Me.tabPatient)
        Me.tabAufgaben.Controls.Add(Me.tabGruppe)
        Me.tabAufgaben.Controls.Add(Me.tabTermin)
        Me.tabAufgaben.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tabAufgaben.Location = New System.Drawing.Point(0, 0)
        Me.tabAufgaben.Name = "tabAufgaben"
        Me.tabAufgaben.SelectedIndex = 0
        Me.tabAufgaben.Size = New System.Drawing.Size(298, 350)
        Me.tabAufgaben.TabIndex = 0
        '
        'tabAuftrag
        '
        Me.tabAuftrag.Location = New System.Drawing.Point(4, 22)
        Me.tabAuftrag.Name = "tabAuftrag"
        Me.tabAuftrag.Size = New System.Drawing.Size(290, 324)
        Me.tabAuftrag.TabIndex = 0
        Me.tabAuftrag.Text = "Verordnungen"
        '
        'tabPatient
        '
        Me.tabPatient.Location = New System.Drawing.Point(4, 22)
        Me.tabPatient.Name = "tabPatient"
        Me.tabPatient.Size = New System.Drawing.Size(290, 324)
        Me.tabPatient.TabIndex = 1
        Me.tabPatient.Text = "Patienten"
        '
        'tabGruppe
        '
        Me.tabGruppe.Location = New System.Drawing.Point(4, 22)
        Me.tabGruppe.Name = "tabGruppe"
        Me.tabGruppe.Size = New System.Drawing.Size(290, 324)
        Me.tabGruppe.TabIndex = 1
        Me.tabGruppe.Text = "Gruppen"
        '
        'tabTermin
        '
        Me.tabTermin.Location = New System.Drawing.Point(4, 22)
        Me.tabTermin.Name = "tabTermin"
        Me.tabTermin.Size = New System.Drawing.Size(290, 324)
        Me.tabTermin.TabIndex = 2
        Me.tabTermin.Text = "Konflikte"
        '
        'splAufgaben
        '
        Me.splAufgaben.Dock = System.Windows.Forms.DockStyle.Top
        Me.splAufgaben.Location = New System.Drawing.Point(0, 136)
        Me.splAufgaben.Name = "splAufgaben"
        Me.splAufgaben.Size = New System.Drawing.Size(298, 3)
        Me.splAufgaben.TabIndex = 1
        Me.splAufgaben.TabStop = False
        '
        'panAufgabenKalender
        '
        Me.panAufgabenKalender.Controls.Add(Me.calNavigation)
        Me.panAufgabenKalender.Dock = System.Windows.Forms.DockStyle.Top
        Me.panAufgabenKalender.Location = New System.Drawing.Point(0, 0)
        Me.panAufgabenKalender.Name = "panAufgabenKalender"
        Me.panAufgabenKalender.Size = New System.Drawing.Size(298, 136)
        Me.panAufgabenKalender.TabIndex = 0
        '
        'calNavigation
        '
        Me.calNavigation.AllowDrop = True
        Me.calNavigation.CurrentDate = New Date(CType(0, Long))
        Me.calNavigation.Dock = System.Windows.Forms.DockStyle.Fill
        Me.calNavigation.FirstMonth = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calNavigation.HideSelection = Janus.Windows.Schedule.HideSelection.Empty
        Me.calNavigation.Location = New System.Drawing.Point(0, 0)
        Me.calNavigation.Name = "calNavigation"
        Me.calNavigation.Size = New System.Drawing.Size(300, 136)
        Me.calNavigation.TabIndex = 0
        Me.calNavigation.WeekNumbers = True
        Me.calNavigation.WeekRule = System.Globalization.CalendarWeekRule.FirstFourDayWeek
        '
        'splDesktop
        '
        Me.splDesktop.Location = New System.Drawing.Point(180, 0)
        Me.splDesktop.Name = "splDesktop"
        Me.splDesktop.Size = New System.Drawing.Size(3, 489)
        Me.splDesktop.TabIndex = 0
        Me.splDesktop.TabStop = False
        '
        'panOrdnerliste
        '
        Me.panOrdnerliste.Dock = System.Windows.Forms.DockStyle.Left
        Me.panOrdnerliste.Location = New System.Drawing.Point(0, 0)
        Me.panOrdnerliste.Name = "panOrdnerliste"
        Me.panOrdnerliste.Size = New System.Drawing.Size(180, 489)
        Me.panOrdnerliste.TabIndex = 0
        '
        'splMain
        '
        Me.splMain.Location = New System.Drawing.Point(120, 0)
        Me.splMain.Name = "splMain"
        Me.splMain.Size = New System.Drawing.Size(3, 489)
        Me.splMain.TabIndex = 0
        Me.splMain.TabStop = False
        '
        'panSchnellzugriffsleiste
        '
        Me.panSchnellzugriffsleiste.Dock = System.Windows.Forms.DockStyle.Left
        Me.panSchnellzugriffsleiste.Location = New System.Drawing.Point(0, 0)
        Me.panSchnellzugriffsleiste.Name = "panSchnellzugriffsleiste"
        Me.panSchnellzugriffsleiste.Size = New System.Drawing.Size(120, 489)
        Me.panSchnellzugriffsleiste.TabIndex = 0
        '
        'panNavigation
        '
        Me.panNavigation.BackColor = System.Drawing.Color.Gray
        Me.panNavigation.Controls.Add(Me.btnHeute)
        Me.panNavigation.Controls.Add(Me.picNavigation)
        Me.panNavigation.Controls.Add(Me.btnNavigation)
        Me.panNavigation.Controls.Add(Me.lblNavigation)
        Me.panNavigation.Dock = System.Windows.Forms.DockStyle.Top
        Me.panNavigation.Location = New System.Drawing.Point(0, 26)
        Me.panNavigation.Name = "panNavigation"
        Me.panNavigation.Size = New System.Drawing.Size(707, 30)
        Me.panNavigation.TabIndex = 0
        '
        'btnHeute
        '
        Me.btnHeute.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHeute.FlatBorderColor = System.Drawing.SystemColors.ControlDarkDark
        Me.btnHeute.Location = New System.Drawing.Point(622, 4)
        Me.btnHeute.Name = "btnHeute"
        Me.btnHeute.Size = New System.Drawing.Size(48, 22)
        Me.btnHeute.TabIndex = 2
        Me.btnHeute.Text = "Heute"
        '
        'picNavigation
        '
        Me.picNavigation.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.picNavigation.Location = New System.Drawing.Point(680, 4)
        Me.picNavigation.Name = "picNavigation"
        Me.picNavigation.Size = New System.Drawing.Size(22, 22)
        Me.picNavigation.SizeMode = System.Windows.Forms.PictureBoxSizeMode.CenterImage
        Me.picNavigation.TabIndex = 2
        Me.picNavigation.TabStop = False
        '
        'btnNavigation
        '
        Me.btnNavigation.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNavigation.ForeColor = System.Drawing.Color.White
        Me.btnNavigation.Image = CType(resources.GetObject("btnNavigation.Image"), System.Drawing.Image)
        Me.btnNavigation.ImageAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnNavigation.Location = New System.Drawing.Point(110, 2)
        Me.btnNavigation.Name = "btnNavigation"
        Me.btnNavigation.Size = New System.Drawing.Size(106, 26)
        Me.btnNavigation.TabIndex = 1
        Me.btnNavigation.Text = "Navigation"
        Me.btnNavigation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnNavigation.Visible = False
        '
        'lblNavigation
        '
        Me.lblNavigation.AutoSize = True
        Me.lblNavigation.BackColor = System.Drawing.Color.Gray
        Me.lblNavigation.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblNavigation.ForeColor = System.Drawing.Color.White
        Me.lblNavigation.Location = New System.Drawing.Point(6, 4)
        Me.lblNavigation.Name = "lblNavigation"
        Me.lblNavigation.Size = New System.Drawing.Size(90, 18)
        Me.lblNavigation.TabIndex = 0
        Me.lblNavigation.Text = "Navigation"
        Me.lblNavigation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'panSymbolleiste
        '
        Me.panSymbolleiste.Dock = System.Windows.Forms.DockStyle.Top
        Me.panSymbolleiste.Location = New System.Drawing.Point(0, 0)
        Me.panSymbolleiste.Name = "panSymbolleiste"
        Me.panSymbolleiste.Size = New System.Drawing.Size(707, 26)
        Me.panSymbolleiste.TabIndex = 0
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = "False"
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setTaskWidth
        '
        Me.setTaskWidth.DefaultValue = "298"
        Me.setTaskWidth.Group = "MainForm"
        Me.setTaskWidth.SettingName = "TaskWidth"
        Me.setTaskWidth.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setToolBarVisible
        '
        Me.setToolBarVisible.DefaultValue = "True"
        Me.setToolBarVisible.Group = "MainForm"
        Me.setToolBarVisible.SettingName = "ToolBarVisible"
        Me.setToolBarVisible.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setFolderVisible
        '
        Me.setFolderVisible.DefaultValue = "True"
        Me.setFolderVisible.Group = "MainForm"
        Me.setFolderVisible.SettingName = "FolderVisible"
        Me.setFolderVisible.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setFolderWidth
        '
        Me.setFolderWidth.DefaultValue = "180"
        Me.setFolderWidth.Group = "MainForm"
        Me.setFolderWidth.SettingName = "FolderWidth"
        '
        'setTaskTabPage
        '
        Me.setTaskTabPage.DefaultValue = "Verordnungen"
        Me.setTaskTabPage.Group = "MainForm"
        Me.setTaskTabPage.SettingName = "TaskTabPage"
        Me.setTaskTabPage.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setButtonBarVisible
        '
        Me.setButtonBarVisible.DefaultValue = "True"
        Me.setButtonBarVisible.Group = "MainForm"
        Me.setButtonBarVisible.SettingName = "ButtonBarVisible"
        Me.setButtonBarVisible.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setButtonBarWidth
        '
        Me.setButtonBarWidth.DefaultValue = "120"
        Me.setButtonBarWidth.Group = "MainForm"
        Me.setButtonBarWidth.SettingName = "ButtonBarWidth"
        Me.setButtonBarWidth.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setMaximized
        '
        Me.setMaximized.DefaultValue = "True"
        Me.setMaximized.Group = "MainForm"
        Me.setMaximized.SettingName = "Maximized"
        Me.setMaximized.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setLeft
        '
        Me.setLeft.DefaultValue = ""
        Me.setLeft.Group = "MainForm"
        Me.setLeft.SettingName = "Left"
        Me.setLeft.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setTop
        '
        Me.setTop.DefaultValue = ""
        Me.setTop.Group = "MainForm"
        Me.setTop.SettingName = "Top"
        Me.setTop.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setWidth
        '
        Me.setWidth.Group = "MainForm"
        Me.setWidth.SettingName = "Width"
        Me.setWidth.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setHeight
        '
        Me.setHeight.Group = "MainForm"
        Me.setHeight.SettingName = "Height"
        Me.setHeight.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setNavigationVisible
        '
        Me.setNavigationVisible.DefaultValue = "True"
        Me.setNavigationVisible.Group = "MainForm"
        Me.setNavigationVisible.SettingName = "NavigationVisible"
        Me.setNavigationVisible.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'dbcHeute
        '
        Me.dbcHeute.CommandText = "PRC_GET_KALENDER"
        Me.dbcHeute.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcHeute.HasResult = False
        Me.dbcHeute.Name = "dbcHeute"
        Me.dbcHeute.Parameters.Add(Me.dbpHeuteBenKurz)
        Me.dbcHeute.Parameters.Add(Me.dbpHeuteAnmZeit)
        Me.dbcHeute.Parameters.Add(Me.dbpHeuteId)
        Me.dbcHeute.Parameters.Add(Me.dbpHeuteTyp)
        Me.dbcHeute.Parameters.Add(Me.dbpHeuteName)
        Me.dbcHeute.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpHeuteBenKurz
        '
        Me.dbpHeuteBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpHeuteAnmZeit
        '
        Me.dbpHeuteAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpHeuteAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpHeuteId
        '
        Me.dbpHeuteId.DbType = System.Data.DbType.Int32
        Me.dbpHeuteId.ParameterName = "@id"
        '
        'dbpHeuteTyp
        '
        Me.dbpHeuteTyp.DbType = System.Data.DbType.Int32
        Me.dbpHeuteTyp.ParameterName = "@typ"
        Me.dbpHeuteTyp.Value = "1"
        '
        'dbpHeuteName
        '
        Me.dbpHeuteName.ParameterName = "@name"
        '
        'dtsHeute
        '
        Me.dtsHeute.IndexValue = Nothing
        Me.dtsHeute.Name = "dtsHeute"
        '
        'dbcMandantPlan
        '
        Me.dbcMandantPlan.CommandText = "PRC_FILL_PLAN"
        Me.dbcMandantPlan.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcMandantPlan.HasResult = False
        Me.dbcMandantPlan.Name = "dbcMandantPlan"
        Me.dbcMandantPlan.Parameters.Add(Me.dbpMandantPlanBenKurz)
        Me.dbcMandantPlan.Parameters.Add(Me.dbpMandantPlanAnmZeit)
        Me.dbcMandantPlan.Parameters.Add(Me.dbpMandantPlanWert)
        Me.dbcMandantPlan.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpMandantPlanBenKurz
        '
        Me.dbpMandantPlanBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpMandantPlanAnmZeit
        '
        Me.dbpMandantPlanAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpMandantPlanAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpMandantPlanWert
        '
        Me.dbpMandantPlanWert.DbType = System.Data.DbType.Int32
        Me.dbpMandantPlanWert.ParameterName = "@wert"
        '
        'dtsMandantPlan
        '
        Me.dtsMandantPlan.IndexValue = Nothing
        Me.dtsMandantPlan.Name = "dtsMandantPlan"
        '
        'dtsKalender
        '
        Me.dtsKalender.IndexValue = Nothing
        Me.dtsKalender.Name = "dtsKalender"
        '
        'dbcKalender
        '
        Me.dbcKalender.CommandText = "PRC_FILL_KALENDER"
        Me.dbcKalender.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcKalender.HasResult = False
        Me.dbcKalender.Name = "dbcKalender"
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderBenKurz)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderAnmZeit)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderDeleted)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderMitId)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderRauId)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderGerId)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderName)
        Me.dbcKalender.PrimaryKey = "KAL_ID"
        Me.dbcKalender.TableName = "ST_KALENDER"
        Me.dbcKalender.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpKalenderBenKurz
        '
        Me.dbpKalenderBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpKalenderAnmZeit
        '
        Me.dbpKalenderAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpKalenderAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpKalenderDeleted
        '
        Me.dbpKalenderDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpKalenderDeleted.ParameterName = "@deleted"
        Me.dbpKalenderDeleted.Value = "False"
        '
        'dbpKalenderMitId
        '
        Me.dbpKalenderMitId.DbType = System.Data.DbType.Int32
        Me.dbpKalenderMitId.ParameterName = "@mit_id"
        '
        'dbpKalenderRauId
        '
        Me.dbpKalenderRauId.DbType = System.Data.DbType.Int32
        Me.dbpKalenderRauId.ParameterName = "@rau_id"
        '
        'dbpKalenderGerId
        '
        Me.dbpKalenderGerId.DbType = System.Data.DbType.Int32
        Me.dbpKalenderGerId.ParameterName = "@ger_id"
        '
        'dbpKalenderName
        '
        Me.dbpKalenderName.ParameterName = "@name"
        '
        'setExpress
        '
        Me.setExpress.DefaultValue = "False"
        Me.setExpress.Group = "Global"
        Me.setExpress.SettingName = "Express"
        '
        'timLogout
        '
        Me.timLogout.Interval = 1000
        '
        'timLogin
        '
        Me.timLogin.Interval = 60000
        '
        'setRefresh
        '
        Me.setRefresh.DefaultValue = "0"
        Me.setRefresh.Group = "Login"
        Me.setRefresh.SettingName = "Refresh"
        '
        'setCellMode
        '
        Me.setCellMode.DefaultValue = "Standard"
        Me.setCellMode.Group = "CellDisplay"
        Me.setCellMode.SettingName = "Mode"
        Me.setCellMode.Type = Priderex.TelteVex.Database.DbSettingType.System
        '
        'setCellFirstName
        '
        Me.setCellFirstName.DefaultValue = "False"
        Me.setCellFirstName.Group = "CellDisplay"
        Me.setCellFirstName.SettingName = "FirstName"
        '
        'setCellLastName
        '
        Me.setCellLastName.DefaultValue = "True"
        Me.setCellLastName.Group = "CellDisplay"
        Me.setCellLastName.SettingName = "LastName"
        '
        'setCellTime
        '
        Me.setCellTime.DefaultValue = "False"
        Me.setCellTime.Group = "CellDisplay"
        Me.setCellTime.SettingName = "Time"
        '
        'setCellActivity
        '
        Me.setCellActivity.DefaultValue = "True"
        Me.setCellActivity.Group = "CellDisplay"
        Me.setCellActivity.SettingName = "Activity"
        '
        'setHeute
        '
        Me.setHeute.DefaultValue = "False"
        Me.setHeute.Group = "Calendar"
        Me.setHeute.SettingName = "Heute"
        '
        'setCalendarCache
        '
        Me.setCalendarCache.DefaultValue = "2"
        Me.setCalendarCache.Group = "Global"
        Me.setCalendarCache.SettingName = "CalendarCache"
        '
        'setFlushMemory
        '
        Me.setFlushMemory.DefaultValue = "True"
        Me.setFlushMemory.Group = "Global"
        Me.setFlushMemory.SettingName = "FlushMemory"
        '
        'setTerminsuche
        '
        Me.setTerminsuche.DefaultValue = "False"
        Me.setTerminsuche.Group = "Global"
        Me.setTerminsuche.SettingName = "Terminsuche"
        '
        'setTerminsucheModus
        '
        Me.setTerminsucheModus.DefaultValue = "Standard"
        Me.setTerminsucheModus.Group = "Terminsuche"
        Me.setTerminsucheModus.SettingName = "Modus"
        '
        'setCalendarRefresh
        '
        Me.setCalendarRefresh.DefaultValue = "Auto"
        Me.setCalendarRefresh.Group = "Calendar"
        Me.setCalendarRefresh.SettingName = "Refresh"
        '
        'setCellTerminText
        '
        Me.setCellTerminText.DefaultValue = "False"
        Me.setCellTerminText.Group = "CellDisplay"
        Me.setCellTerminText.SettingName = "TerminText"
        '
        'setCellTerminZahl
        '
        Me.setCellTerminZahl.DefaultValue = "True"
        Me.setCellTerminZahl.Group = "CellDisplay"
        Me.setCellTerminZahl.SettingName = "TerminZahl"
        '
        'setHausbesuchColor
        '
        Me.setHausbesuchColor.DefaultValue = "Orchid"
        Me.setHausbesuchColor.Group = "CellColor"
        Me.setHausbesuchColor.SettingName = "Hausbesuch"
        '
        'setBackup
        '
        Me.setBackup.DefaultValue = "True"
        Me.setBackup.Group = "Global"
        Me.setBackup.SettingName = "Backup"
        '
        'MainForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(707, 545)
        Me.Controls.Add(Me.panMain)
        Me.Controls.Add(Me.panNavigation)
        Me.Controls.Add(Me.panSymbolleiste)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Menu = Me.menMain
        Me.Name = "MainForm"
        Me.Text = "TelteVex"
        Me.panMain.ResumeLayout(False)
        Me.panDesktop.ResumeLayout(False)
        Me.panArbeitsbereich.ResumeLayout(False)
        Me.panAufgaben.ResumeLayout(False)
        Me.panAufgabenBottom.ResumeLayout(False)
        Me.tabAufgaben.ResumeLayout(False)
        Me.panAufgabenKalender.ResumeLayout(False)
        CType(Me.calNavigation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panNavigation.ResumeLayout(False)
        Me.panNavigation.PerformLayout()
        CType(Me.picNavigation, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
