Partial Class CalendarForm
    Inherits Priderex.Control.FormBase

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(CalendarForm))
        Me.CalendarGrid = New Priderex.Control.CalendarGrid()
        Me.staTerminInitialisiert = New Priderex.Control.AppointmentStatus()
        Me.staTerminReserviert = New Priderex.Control.AppointmentStatus()
        Me.staTerminTerminiert = New Priderex.Control.AppointmentStatus()
        Me.staTerminAbgesagt = New Priderex.Control.AppointmentStatus()
        Me.staTerminWahrgenommen = New Priderex.Control.AppointmentStatus()
        Me.staTerminAusgefallen = New Priderex.Control.AppointmentStatus()
        Me.staTerminGeloescht = New Priderex.Control.AppointmentStatus()
        Me.staTerminArchivierbar = New Priderex.Control.AppointmentStatus()
        Me.staTerminFrei = New Priderex.Control.AppointmentStatus()
        Me.menContextGrid = New System.Windows.Forms.ContextMenu()
        Me.menInsert = New System.Windows.Forms.MenuItem()
        Me.menSearch = New System.Windows.Forms.MenuItem()
        Me.menGridBreak1 = New System.Windows.Forms.MenuItem()
        Me.menSechzig = New System.Windows.Forms.MenuItem()
        Me.menDreissig = New System.Windows.Forms.MenuItem()
        Me.menZwanzig = New System.Windows.Forms.MenuItem()
        Me.menFuenfzehn = New System.Windows.Forms.MenuItem()
        Me.menZehn = New System.Windows.Forms.MenuItem()
        Me.menFuenf = New System.Windows.Forms.MenuItem()
        Me.menUserHeight = New System.Windows.Forms.MenuItem()
        Me.menGridBreak2 = New System.Windows.Forms.MenuItem()
        Me.menPlanBearbeiten = New System.Windows.Forms.MenuItem()
        Me.CalendarHeader = New Priderex.Control.CalendarHeader()
        Me.btnRight = New System.Windows.Forms.Button()
        Me.btnLeft = New System.Windows.Forms.Button()
        Me.icoVorbereitung = New Priderex.Control.CalendarIcon()
        Me.icoNachbereitung = New Priderex.Control.CalendarIcon()
        Me.icoVornachbereitung = New Priderex.Control.CalendarIcon()
        Me.icoMaennlich = New Priderex.Control.CalendarIcon()
        Me.icoWeiblich = New Priderex.Control.CalendarIcon()
        Me.icoSerie = New Priderex.Control.CalendarIcon()
        Me.icoAusnahme = New Priderex.Control.CalendarIcon()
        Me.icoGruppe = New Priderex.Control.CalendarIcon()
        Me.icoBesprechung = New Priderex.Control.CalendarIcon()
        Me.icoInfo = New Priderex.Control.CalendarIcon()
        Me.icoMail = New Priderex.Control.CalendarIcon()
        Me.icoGreen = New Priderex.Control.CalendarIcon()
        Me.icoRed = New Priderex.Control.CalendarIcon()
        Me.icoInfoGreen = New Priderex.Control.CalendarIcon()
        Me.icoInfoRed = New Priderex.Control.CalendarIcon()
        Me.icoGray = New Priderex.Control.CalendarIcon()
        Me.icoInfoGray = New Priderex.Control.CalendarIcon()
        Me.icoVideobehandlung = New Priderex.Control.CalendarIcon()
        Me.icoZuzahlung = New Priderex.Control.CalendarIcon()
        Me.staPraxisGeoeffnet = New Priderex.Control.TimeStatus()
        Me.staPraxisGeschlossen = New Priderex.Control.TimeStatus()
        Me.staPraxisReserve = New Priderex.Control.TimeStatus()
        Me.staMitarbeiterArbeitszeit = New Priderex.Control.TimeStatus()
        Me.staMitarbeiterPause = New Priderex.Control.TimeStatus()
        Me.staMitarbeiterBereitschaft = New Priderex.Control.TimeStatus()
        Me.staMitarbeiterAbwesend = New Priderex.Control.TimeStatus()
        Me.staRaumVerfuegbar = New Priderex.Control.TimeStatus()
        Me.staRaumNichtVerfuegbar = New Priderex.Control.TimeStatus()
        Me.staGeraetVerfuegbar = New Priderex.Control.TimeStatus()
        Me.staGeraetNichtVerfuegbar = New Priderex.Control.TimeStatus()
        Me.staPatientVerfuegbar = New Priderex.Control.TimeStatus()
        Me.menContextCell = New System.Windows.Forms.ContextMenu()
        Me.menChange = New System.Windows.Forms.MenuItem()
        Me.menCustom = New System.Windows.Forms.MenuItem()
        Me.menChangeSerie = New System.Windows.Forms.MenuItem()
        Me.menDocument = New System.Windows.Forms.MenuItem()
        Me.menDelete = New System.Windows.Forms.MenuItem()
        Me.menCellBreak1 = New System.Windows.Forms.MenuItem()
        Me.menPrint = New System.Windows.Forms.MenuItem()
        Me.menPrintReport = New System.Windows.Forms.MenuItem()
        Me.menZuzahlung = New System.Windows.Forms.MenuItem()
        Me.menEmail = New System.Windows.Forms.MenuItem()
        Me.menCellBreak2 = New System.Windows.Forms.MenuItem()
        Me.menAbgesagt = New System.Windows.Forms.MenuItem()
        Me.menAusgefallen = New System.Windows.Forms.MenuItem()
        Me.menFrei = New System.Windows.Forms.MenuItem()
        Me.menReserviert = New System.Windows.Forms.MenuItem()
        Me.menTerminiert = New System.Windows.Forms.MenuItem()
        Me.menWahrgenommen = New System.Windows.Forms.MenuItem()
        Me.menCellBreak3 = New System.Windows.Forms.MenuItem()
        Me.menAlleWahrnehmen = New System.Windows.Forms.MenuItem()
        Me.dbcTimer = New Priderex.Common.DbCommand()
        Me.dbpTimerAnmId = New Priderex.Common.DbParameter()
        Me.dbpTimerTableName = New Priderex.Common.DbParameter()
        Me.dbpTimerPrefix = New Priderex.Common.DbParameter()
        Me.dbpTimerTimestamp = New Priderex.Common.DbParameter()
        Me.panCalendar = New System.Windows.Forms.Panel()
        Me.panGrid = New System.Windows.Forms.Panel()
        Me.panHeader = New System.Windows.Forms.Panel()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadBenKurz = New Priderex.Common.DbParameter()
        Me.dbpLoadAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dbpLoadTyp = New Priderex.Common.DbParameter()
        Me.dbpLoadName = New Priderex.Common.DbParameter()
        Me.dtsKalender = New Priderex.Common.DbDataSet()
        Me.dbcTermin = New Priderex.Common.DbCommand()
        Me.dbpTerminBenKurz = New Priderex.Common.DbParameter()
        Me.dbpTerminAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpTerminKalId = New Priderex.Common.DbParameter()
        Me.dbpTerminPatId = New Priderex.Common.DbParameter()
        Me.dbpTerminDatum = New Priderex.Common.DbParameter()
        Me.dtsGrid = New Priderex.Common.DbDataSet()
        Me.dbcSpalte = New Priderex.Common.DbCommand()
        Me.dbpSpalteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSpalteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSpalteKalId = New Priderex.Common.DbParameter()
        Me.dbpSpaltePatId = New Priderex.Common.DbParameter()
        Me.dbpSpalteDatum = New Priderex.Common.DbParameter()
        Me.dbcLoadPlan = New Priderex.Common.DbCommand()
        Me.dbpPlanBenKurz = New Priderex.Common.DbParameter()
        Me.dbpPlanAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpPlanBeginn = New Priderex.Common.DbParameter()
        Me.dbpPlanEnde = New Priderex.Common.DbParameter()
        Me.dbpPlanMitId = New Priderex.Common.DbParameter()
        Me.dbpPlanRauId = New Priderex.Common.DbParameter()
        Me.dbpPlanGerId = New Priderex.Common.DbParameter()
        Me.dtsPlan = New Priderex.Common.DbDataSet()
        Me.setHourHeight = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcInsertAuftragTermin = New Priderex.Common.DbCommand()
        Me.dbpInsertAuftragTerminBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminAufId = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminBeginn = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminStatus = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminRecalc = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminTemp = New Priderex.Common.DbParameter()
        Me.dbcAddPassivleistung = New Priderex.Common.DbCommand()
        Me.dbpAddPassivleistungBenKurz = New Priderex.Common.DbParameter()
        Me.dbpAddPassivleistungAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpAddPassivleistungAleId = New Priderex.Common.DbParameter()
        Me.dbpAddPassivleistungTerId = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminLeistungBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminLeistungAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminLeistungAleId = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminLeistungBeginn = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminLeistungMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminLeistungRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminLeistungGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminLeistungStatus = New Priderex.Common.DbParameter()
        Me.dbcInsertAuftragTerminLeistung = New Priderex.Common.DbCommand()
        Me.dbpInsertAuftragTerminLeistungTemp = New Priderex.Common.DbParameter()
        Me.dbpInsertAuftragTerminLeistungRecalc = New Priderex.Common.DbParameter()
        Me.dbcInsertGruppeTermin = New Priderex.Common.DbCommand()
        Me.dbpInsertGruppeTerminBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertGruppeTerminAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertGruppeTerminGruId = New Priderex.Common.DbParameter()
        Me.dbpInsertGruppeTerminBeginn = New Priderex.Common.DbParameter()
        Me.dbpInsertGruppeTerminMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertGruppeTerminRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertGruppeTerminGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertGruppeTerminText = New Priderex.Common.DbParameter()
        Me.dbpInsertGruppeTerminStatus = New Priderex.Common.DbParameter()
        Me.dbpInsertGruppeTerminTemp = New Priderex.Common.DbParameter()
        Me.dbcStatus = New Priderex.Common.DbCommand()
        Me.dbpStatusBenKurz = New Priderex.Common.DbParameter()
        Me.dbpStatusAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpStatusId = New Priderex.Common.DbParameter()
        Me.dbpStatusStatus = New Priderex.Common.DbParameter()
        Me.dbpStatusInit = New Priderex.Common.DbParameter()
        Me.dbpStatusMulti = New Priderex.Common.DbParameter()
        Me.dbcInfo = New Priderex.Common.DbCommand()
        Me.dbpInfoAnmId = New Priderex.Common.DbParameter()
        Me.dbpInfoId = New Priderex.Common.DbParameter()
        Me.dbcUpdateTermin = New Priderex.Common.DbCommand()
        Me.dbpUpdateTerminBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminId = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminAufId = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminGruMinimum = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminGruMaximum = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminKatId = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminBeginn = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminEnde = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminDauer = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminMitId = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminRauId = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminGerId = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminSerId = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminHausbesuch = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminWegegeld = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminText = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminStatus = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminInit = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminFull = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminMulti = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminSms = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminTerminprotokoll = New Priderex.Common.DbParameter()
        Me.dbcInsertPatientTermin = New Priderex.Common.DbCommand()
        Me.dbpInsertPatientTerminBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertPatientTerminAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertPatientTerminPatId = New Priderex.Common.DbParameter()
        Me.dbpInsertPatientTerminBeginn = New Priderex.Common.DbParameter()
        Me.dbpInsertPatientTerminMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertPatientTerminRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertPatientTerminGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertPatientTerminLeiId = New Priderex.Common.DbParameter()
        Me.dbpInsertPatientTerminText = New Priderex.Common.DbParameter()
        Me.dbpInsertPatientTerminStatus = New Priderex.Common.DbParameter()
        Me.dbpInsertPatientTerminRecalc = New Priderex.Common.DbParameter()
        Me.dbpInsertPatientTerminTemp = New Priderex.Common.DbParameter()
        Me.setPraxisGeoeffnet = New Priderex.TelteVex.Database.DbSetting()
        Me.setPraxisGeschlossen = New Priderex.TelteVex.Database.DbSetting()
        Me.setPraxisReserve = New Priderex.TelteVex.Database.DbSetting()
        Me.setMitarbeiterArbeitszeit = New Priderex.TelteVex.Database.DbSetting()
        Me.setMitarbeiterPause = New Priderex.TelteVex.Database.DbSetting()
        Me.setMitarbeiterBereitschaft = New Priderex.TelteVex.Database.DbSetting()
        Me.setMitarbeiterAbwesend = New Priderex.TelteVex.Database.DbSetting()
        Me.setRaumVerfuegbar = New Priderex.TelteVex.Database.DbSetting()
        Me.setRaumNichtVerfuegbar = New Priderex.TelteVex.Database.DbSetting()
        Me.setGeraetVerfuegbar = New Priderex.TelteVex.Database.DbSetting()
        Me.setGeraetNichtVerfuegbar = New Priderex.TelteVex.Database.DbSetting()
        Me.setPatientVerfuegbar = New Priderex.TelteVex.Database.DbSetting()
        Me.setInit = New Priderex.TelteVex.Database.DbSetting()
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
        Me.dbcGetTermin = New Priderex.Common.DbCommand()
        Me.dbpGetTerminId = New Priderex.Common.DbParameter()
        Me.dbcCheckRessourceTermin = New Priderex.Common.DbCommand()
        Me.dbpCheckRessourceTerminBenKurz = New Priderex.Common.DbParameter()
        Me.dbpCheckRessourceTerminAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpCheckRessourceTerminId = New Priderex.Common.DbParameter()
        Me.dbpCheckRessourceTerminMitId = New Priderex.Common.DbParameter()
        Me.dbpCheckRessourceTerminRauId = New Priderex.Common.DbParameter()
        Me.dbpCheckRessourceTerminGerId = New Priderex.Common.DbParameter()
        Me.dbcPatient = New Priderex.Common.DbCommand()
        Me.dbpPatientId = New Priderex.Common.DbParameter()
        Me.dtsPatient = New Priderex.Common.DbDataSet()
        Me.dbcInsertTerminGruppe = New Priderex.Common.DbCommand()
        Me.dbpInsertTerminGruppeBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminGruppeAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminGruppeTerId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminGruppeGruId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminGruppePatId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminGruppeAufId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminGruppeManId = New Priderex.Common.DbParameter()
        Me.dbcAuftrag = New Priderex.Common.DbCommand()
        Me.dbpAuftragId = New Priderex.Common.DbParameter()
        Me.dtsAuftrag = New Priderex.Common.DbDataSet()
        Me.setAutoFillPatient = New Priderex.TelteVex.Database.DbSetting()
        Me.setCalendarPrinter = New Priderex.TelteVex.Database.DbSetting()
        Me.setConfirmDrag = New Priderex.TelteVex.Database.DbSetting()
        Me.setCalendarPrinterDevice = New Priderex.TelteVex.Database.DbSetting()
        Me.setCalendarPrinterPage = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcKonfliktBesprechung = New Priderex.Common.DbCommand()
        Me.dbpKonfliktBesprechungAnmId = New Priderex.Common.DbParameter()
        Me.dbpKonfliktBesprechungId = New Priderex.Common.DbParameter()
        Me.dbpKonfliktBesprechungBeginn = New Priderex.Common.DbParameter()
        Me.dbpKonfliktBesprechungEnde = New Priderex.Common.DbParameter()
        Me.dbpKonfliktBesprechungStatus = New Priderex.Common.DbParameter()
        Me.setZeitspalten = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconMaennlich = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconWeiblich = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconVorbereitung = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconNachbereitung = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconVornachbereitung = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconSerie = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconAusnahme = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconInfo = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconGruppe = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconBesprechung = New Priderex.TelteVex.Database.DbSetting()
        Me.setIconZuzahlung = New Priderex.TelteVex.Database.DbSetting()
        Me.setUserHeight = New Priderex.TelteVex.Database.DbSetting()
        Me.setModal = New Priderex.TelteVex.Database.DbSetting()
        Me.setShowAbgesagt = New Priderex.TelteVex.Database.DbSetting()
        Me.setShowAusgefallen = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcKategorie = New Priderex.Common.DbCommand()
        Me.dbpKategorieBenKurz = New Priderex.Common.DbParameter()
        Me.dbpKategorieAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpKategorieDeleted = New Priderex.Common.DbParameter()
        Me.dbpKategorieIK = New Priderex.Common.DbParameter()
        Me.setHolidayColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setVacationColor = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminsucheModus = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminReserviert = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminTerminiert = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminAbgesagt = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminWahrgenommen = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminAusgefallen = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminFrei = New Priderex.TelteVex.Database.DbSetting()
        Me.setTimeToolTip = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcCheckGruppeAuftragPatient = New Priderex.Common.DbCommand()
        Me.dbpCheckGruppeAuftragPatientGruppe = New Priderex.Common.DbParameter()
        Me.dbpCheckGruppeAuftragPatientAuftrag = New Priderex.Common.DbParameter()
        Me.dbpCheckGruppeAuftragPatientDatum = New Priderex.Common.DbParameter()
        Me.dbcFillGruppeTerminPatient = New Priderex.Common.DbCommand()
        Me.dbpFillGruppeTerminPatientPatient = New Priderex.Common.DbParameter()
        Me.dbpFillGruppeTerminPatientGruppe = New Priderex.Common.DbParameter()
        Me.dbpFillGruppeTerminPatientDatum = New Priderex.Common.DbParameter()
        Me.dbcRecalcAuftrag = New Priderex.Common.DbCommand()
        Me.dbpRecalcAuftragAnmId = New Priderex.Common.DbParameter()
        Me.dbpRecalcAuftragAufId = New Priderex.Common.DbParameter()
        Me.setConfirmUpdate = New Priderex.TelteVex.Database.DbSetting()
        Me.setCalendarRefresh = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcUpdateTerminMailed = New Priderex.Common.DbCommand()
        Me.dbpUpdateTerminMailedBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminMailedAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminMailedTerId = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminMailed = New Priderex.Common.DbParameter()
        Me.dbcSelectTerminMailed = New Priderex.Common.DbCommand()
        Me.dbpSelectTerminMailedTerId = New Priderex.Common.DbParameter()
        Me.setIconMail = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerId = New Priderex.Common.DbParameter()
        Me.dbpUpdateKatId = New Priderex.Common.DbParameter()
        Me.dbpUpdateBemerkung = New Priderex.Common.DbParameter()
        Me.setCheckStrict = New Priderex.TelteVex.Database.DbSetting()
        Me.setCheckHoliday = New Priderex.TelteVex.Database.DbSetting()
        Me.setBeginn = New Priderex.TelteVex.Database.DbSetting()
        Me.setCellRightBorder = New Priderex.TelteVex.Database.DbSetting()
        Me.setAutomoveRoom = New Priderex.TelteVex.Database.DbSetting()
        Me.setAutomoveDevice = New Priderex.TelteVex.Database.DbSetting()
        Me.setPatientValnotia = New Priderex.TelteVex.Database.DbSetting()
        Me.dbpUpdateTerminVideobehandlung = New Priderex.Common.DbParameter()
        Me.CalendarHeader.SuspendLayout()
        Me.panCalendar.SuspendLayout()
        Me.panGrid.SuspendLayout()
        Me.panHeader.SuspendLayout()
        Me.SuspendLayout()
        '
        'CalendarGrid
        '
        Me.CalendarGrid.AllowDrop = True
        Me.CalendarGrid.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CalendarGrid.AppointmentStati.Add(Me.staTerminInitialisiert)
        Me.CalendarGrid.AppointmentStati.Add(Me.staTerminReserviert)
        Me.CalendarGrid.AppointmentStati.Add(Me.staTerminTerminiert)
        Me.CalendarGrid.AppointmentStati.Add(Me.staTerminAbgesagt)
        Me.CalendarGrid.AppointmentStati.Add(Me.staTerminWahrgenommen)
        Me.CalendarGrid.AppointmentStati.Add(Me.staTerminAusgefallen)
        Me.CalendarGrid.AppointmentStati.Add(Me.staTerminGeloescht)
        Me.CalendarGrid.AppointmentStati.Add(Me.staTerminArchivierbar)
        Me.CalendarGrid.AppointmentStati.Add(Me.staTerminFrei)
        Me.CalendarGrid.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CalendarGrid.Column5In2Member = "KSP_5IN2"
        Me.CalendarGrid.ColumnDataMember = "ST_KALENDERSPALTE"
        Me.CalendarGrid.ColumnDateMember = "KSP_DATUM"
        Me.CalendarGrid.ColumnDeviceMember = "KSP_GER_ID"
        Me.CalendarGrid.ColumnEmployeeMember = "KSP_MIT_ID"
        Me.CalendarGrid.ColumnNameMember = "KSP_NAME"
        Me.CalendarGrid.ColumnRoomMember = "KSP_RAU_ID"
        Me.CalendarGrid.ColumnShortMember = "KSP_KURZ"
        Me.CalendarGrid.ColumnStartTimeMember = "KSP_BEGINN"
        Me.CalendarGrid.ColumnTaskMember = "KSP_LEI_ID"
        Me.CalendarGrid.ColumnTaskNameMember = "KSP_LEI_KURZ"
        Me.CalendarGrid.ColumnTimeScaleMember = "KSP_TAKT"
        Me.CalendarGrid.ColumnWeekDayMember = "KSP_WOCHENTAG"
        Me.CalendarGrid.ColumnWidth = 424
        Me.CalendarGrid.ContextMenu = Me.menContextGrid
        Me.CalendarGrid.CursorColor = System.Drawing.Color.CornflowerBlue
        Me.CalendarGrid.DataMember = "ST_TERMIN"
        Me.CalendarGrid.Datum = New Date(2006, 9, 22, 0, 0, 0, 0)
        Me.CalendarGrid.DefaultAutoScrollPosition = 672
        Me.CalendarGrid.DefaultTimeStatus = 102
        Me.CalendarGrid.DeviceMember = "TER_GER_ID"
        Me.CalendarGrid.DurationMember = "TER_DAUER"
        Me.CalendarGrid.EmployeeMember = "TER_MIT_ID"
        Me.CalendarGrid.EndTimeMember = "TER_ENDE"
        Me.CalendarGrid.FollowUpMember = "TER_NACHBEREITUNG"
        Me.CalendarGrid.Font = New System.Drawing.Font("Verdana", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CalendarGrid.ForeColor = System.Drawing.Color.Black
        Me.CalendarGrid.Header = Me.CalendarHeader
        Me.CalendarGrid.HomeMember = "TER_HAUSBESUCH"
        Me.CalendarGrid.Icons.Add(Me.icoVorbereitung)
        Me.CalendarGrid.Icons.Add(Me.icoNachbereitung)
        Me.CalendarGrid.Icons.Add(Me.icoVornachbereitung)
        Me.CalendarGrid.Icons.Add(Me.icoMaennlich)
        Me.CalendarGrid.Icons.Add(Me.icoWeiblich)
        Me.CalendarGrid.Icons.Add(Me.icoSerie)
        Me.CalendarGrid.Icons.Add(Me.icoAusnahme)
        Me.CalendarGrid.Icons.Add(Me.icoGruppe)
        Me.CalendarGrid.Icons.Add(Me.icoBesprechung)
        Me.CalendarGrid.Icons.Add(Me.icoInfo)
        Me.CalendarGrid.Icons.Add(Me.icoMail)
        Me.CalendarGrid.Icons.Add(Me.icoGreen)
        Me.CalendarGrid.Icons.Add(Me.icoRed)
        Me.CalendarGrid.Icons.Add(Me.icoInfoGreen)
        Me.CalendarGrid.Icons.Add(Me.icoInfoRed)
        Me.CalendarGrid.Icons.Add(Me.icoGray)
        Me.CalendarGrid.Icons.Add(Me.icoInfoGray)
        Me.CalendarGrid.Icons.Add(Me.icoVideobehandlung)
        Me.CalendarGrid.Icons.Add(Me.icoZuzahlung)
        Me.CalendarGrid.IndexMember = "TER_ID"
        Me.CalendarGrid.Location = New System.Drawing.Point(0, 0)
        Me.CalendarGrid.Name = "CalendarGrid"
        Me.CalendarGrid.OrderLabel = "Verordnung"
        Me.CalendarGrid.Padding = New System.Windows.Forms.Padding(0, 23, 0, 0)
        Me.CalendarGrid.Patient = 0
        Me.CalendarGrid.PatientMember = "TER_PAT_ID"
        Me.CalendarGrid.PlanDataMember = "ST_PLAN"
        Me.CalendarGrid.PlanDeviceMember = "PLA_GER_ID"
        Me.CalendarGrid.PlanEmployeeMember = "PLA_MIT_ID"
        Me.CalendarGrid.PlanEndTimeMember = "PLA_ENDE"
        Me.CalendarGrid.PlanRoomMember = "PLA_RAU_ID"
        Me.CalendarGrid.PlanStartTimeMember = "PLA_BEGINN"
        Me.CalendarGrid.PlanTimeStatusMember = "PLA_WERT"
        Me.CalendarGrid.PlanWeekDayMember = "PLA_WOCHENTAG"
        Me.CalendarGrid.PreparationMember = "TER_VORBEREITUNG"
        Me.CalendarGrid.RoomMember = "TER_RAU_ID"
        Me.CalendarGrid.Size = New System.Drawing.Size(492, 316)
        Me.CalendarGrid.StartTimeMember = "TER_BEGINN"
        Me.CalendarGrid.StatusAbgesagtValue = "ABGESAGT"
        Me.CalendarGrid.StatusAusgefallenValue = "AUSGEFALLEN"
        Me.CalendarGrid.StatusDeletedValue = "GELOESCHT"
        Me.CalendarGrid.StatusMember = "TER_STATUS"
        Me.CalendarGrid.SyncSentMember = "TER_SYNC_SENT"
        Me.CalendarGrid.SyncStatusMember = "TER_SYNC_STATUS"
        Me.CalendarGrid.TabIndex = 1
        Me.CalendarGrid.TimestampMember = "TER_TIMESTAMP"
        Me.CalendarGrid.TimeStati.Add(Me.staPraxisGeoeffnet)
        Me.CalendarGrid.TimeStati.Add(Me.staPraxisGeschlossen)
        Me.CalendarGrid.TimeStati.Add(Me.staPraxisReserve)
        Me.CalendarGrid.TimeStati.Add(Me.staMitarbeiterArbeitszeit)
        Me.CalendarGrid.TimeStati.Add(Me.staMitarbeiterPause)
        Me.CalendarGrid.TimeStati.Add(Me.staMitarbeiterBereitschaft)
        Me.CalendarGrid.TimeStati.Add(Me.staMitarbeiterAbwesend)
        Me.CalendarGrid.TimeStati.Add(Me.staRaumVerfuegbar)
        Me.CalendarGrid.TimeStati.Add(Me.staRaumNichtVerfuegbar)
        Me.CalendarGrid.TimeStati.Add(Me.staGeraetVerfuegbar)
        Me.CalendarGrid.TimeStati.Add(Me.staGeraetNichtVerfuegbar)
        Me.CalendarGrid.TimeStati.Add(Me.staPatientVerfuegbar)
        '
        'staTerminInitialisiert
        '
        Me.staTerminInitialisiert.Color = System.Drawing.Color.Gainsboro
        Me.staTerminInitialisiert.Text = "INITIALISIERT"
        Me.staTerminInitialisiert.Value = 701
        '
        'staTerminReserviert
        '
        Me.staTerminReserviert.Color = System.Drawing.Color.DeepSkyBlue
        Me.staTerminReserviert.Text = "RESERVIERT"
        Me.staTerminReserviert.Value = 702
        '
        'staTerminTerminiert
        '
        Me.staTerminTerminiert.Color = System.Drawing.Color.Navy
        Me.staTerminTerminiert.Text = "TERMINIERT"
        Me.staTerminTerminiert.Value = 703
        '
        'staTerminAbgesagt
        '
        Me.staTerminAbgesagt.Color = System.Drawing.Color.DarkOrange
        Me.staTerminAbgesagt.Text = "ABGESAGT"
        Me.staTerminAbgesagt.Value = 704
        '
        'staTerminWahrgenommen
        '
        Me.staTerminWahrgenommen.Color = System.Drawing.Color.Green
        Me.staTerminWahrgenommen.Text = "WAHRGENOMMEN"
        Me.staTerminWahrgenommen.Value = 705
        '
        'staTerminAusgefallen
        '
        Me.staTerminAusgefallen.Color = System.Drawing.Color.OrangeRed
        Me.staTerminAusgefallen.Text = "AUSGEFALLEN"
        Me.staTerminAusgefallen.Value = 706
        '
        'staTerminGeloescht
        '
        Me.staTerminGeloescht.Color = System.Drawing.Color.DarkOrchid
        Me.staTerminGeloescht.Text = "GELOESCHT"
        Me.staTerminGeloescht.Value = 707
        '
        'staTerminArchivierbar
        '
        Me.staTerminArchivierbar.Color = System.Drawing.Color.DarkGray
        Me.staTerminArchivierbar.Text = "ARCHIVIERBAR"
        Me.staTerminArchivierbar.Value = 708
        '
        'staTerminFrei
        '
        Me.staTerminFrei.Color = System.Drawing.Color.White
        Me.staTerminFrei.Text = "FREI"
        Me.staTerminFrei.Value = 709
        '
        'menContextGrid
        '
        Me.menContextGrid.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menInsert, Me.menSearch, Me.menGridBreak1, Me.menSechzig, Me.menDreissig, Me.menZwanzig, Me.menFuenfzehn, Me.menZehn, Me.menFuenf, Me.menUserHeight, Me.menGridBreak2, Me.menPlanBearbeiten})
        '
        'menInsert
        '
        Me.menInsert.DefaultItem = True
        Me.menInsert.Index = 0
        Me.menInsert.Text = "&Neu"
        '
        'menSearch
        '
        Me.menSearch.Index = 1
        Me.menSearch.Text = "&Suchen"
        '
        'menGridBreak1
        '
        Me.menGridBreak1.Index = 2
        Me.menGridBreak1.Text = "-"
        '
        'menSechzig
        '
        Me.menSechzig.Index = 3
        Me.menSechzig.Text = "6&0 Minuten"
        '
        'menDreissig
        '
        Me.menDreissig.Index = 4
        Me.menDreissig.Text = "&30 Minuten"
        '
        'menZwanzig
        '
        Me.menZwanzig.Index = 5
        Me.menZwanzig.Text = "&20 Minuten"
        '
        'menFuenfzehn
        '
        Me.menFuenfzehn.Checked = True
        Me.menFuenfzehn.Index = 6
        Me.menFuenfzehn.Text = "15 M&inuten"
        '
        'menZehn
        '
        Me.menZehn.Index = 7
        Me.menZehn.Text = "&10 Minuten"
        '
        'menFuenf
        '
        Me.menFuenf.Index = 8
        Me.menFuenf.Text = "&5 Minuten"
        '
        'menUserHeight
        '
        Me.menUserHeight.Index = 9
        Me.menUserHeight.Text = "&Benutzerdefiniert"
        Me.menUserHeight.Visible = False
        '
        'menGridBreak2
        '
        Me.menGridBreak2.Index = 10
        Me.menGridBreak2.Text = "-"
        '
        'menPlanBearbeiten
        '
        Me.menPlanBearbeiten.Index = 11
        Me.menPlanBearbeiten.Text = "&Plan bearbeiten"
        '
        'CalendarHeader
        '
        Me.CalendarHeader.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.CalendarHeader.BackColor = System.Drawing.Color.WhiteSmoke
        Me.CalendarHeader.Column5In2Member = "KSP_5IN2"
        Me.CalendarHeader.ColumnDataMember = "ST_KALENDERSPALTE"
        Me.CalendarHeader.ColumnDateMember = "KSP_DATUM"
        Me.CalendarHeader.ColumnDeviceMember = "KSP_GER_ID"
        Me.CalendarHeader.ColumnEmployeeMember = "KSP_MIT_ID"
        Me.CalendarHeader.ColumnNameMember = "KSP_NAME"
        Me.CalendarHeader.ColumnRoomMember = "KSP_RAU_ID"
        Me.CalendarHeader.ColumnShortMember = "KSP_KURZ"
        Me.CalendarHeader.ColumnStartTimeMember = "KSP_BEGINN"
        Me.CalendarHeader.ColumnTaskMember = "KSP_LEI_ID"
        Me.CalendarHeader.ColumnTaskNameMember = "KSP_LEI_KURZ"
        Me.CalendarHeader.ColumnTimeScaleMember = "KSP_TAKT"
        Me.CalendarHeader.ColumnWeekDayMember = "KSP_WOCHENTAG"
        Me.CalendarHeader.ColumnWidth = 424
        Me.CalendarHeader.Controls.Add(Me.btnRight)
        Me.CalendarHeader.Controls.Add(Me.btnLeft)
        Me.CalendarHeader.CursorColor = System.Drawing.Color.CornflowerBlue
        Me.CalendarHeader.DataMember = "ST_TERMIN"
        Me.CalendarHeader.Datum = New Date(2006, 9, 22, 0, 0, 0, 0)
        Me.CalendarHeader.DefaultTimeStatus = 102
        Me.CalendarHeader.DeviceMember = "TER_GER_ID"
        Me.CalendarHeader.DurationMember = "TER_DAUER"
        Me.CalendarHeader.EmployeeMember = "TER_MIT_ID"
        Me.CalendarHeader.EndTimeMember = "TER_ENDE"
        Me.CalendarHeader.FollowUpMember = "TER_NACHBEREITUNG"
        Me.CalendarHeader.HomeMember = "TER_HAUSBESUCH"
        Me.CalendarHeader.IndexMember = "TER_ID"
        Me.CalendarHeader.Location = New System.Drawing.Point(0, 0)
        Me.CalendarHeader.Name = "CalendarHeader"
        Me.CalendarHeader.OrderLabel = "Verordnung"
        Me.CalendarHeader.Patient = 0
        Me.CalendarHeader.PatientMember = "TER_PAT_ID"
        Me.CalendarHeader.PreparationMember = "TER_VORBEREITUNG"
        Me.CalendarHeader.RoomMember = "TER_RAU_ID"
        Me.CalendarHeader.Size = New System.Drawing.Size(492, 55)
        Me.CalendarHeader.StartTimeMember = "TER_BEGINN"
        Me.CalendarHeader.StatusAbgesagtValue = "ABGESAGT"
        Me.CalendarHeader.StatusAusgefallenValue = "AUSGEFALLEN"
        Me.CalendarHeader.StatusDeletedValue = "GELOESCHT"
        Me.CalendarHeader.StatusMember = "TER_STATUS"
        Me.CalendarHeader.SyncSentMember = "TER_SYNC_SENT"
        Me.CalendarHeader.SyncStatusMember = "TER_SYNC_STATUS"
        Me.CalendarHeader.TabIndex = 0
        Me.CalendarHeader.TimestampMember = "TER_TIMESTAMP"
        '
        'btnRight
        '
        Me.btnRight.BackColor = System.Drawing.Color.Transparent
        Me.btnRight.FlatAppearance.BorderSize = 0
        Me.btnRight.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnRight.Image = CType(resources.GetObject("btnRight.Image"), System.Drawing.Image)
        Me.btnRight.Location = New System.Drawing.Point(24, 32)
        Me.btnRight.Name = "btnRight"
        Me.btnRight.Size = New System.Drawing.Size(20, 20)
        Me.btnRight.TabIndex = 1
        Me.btnRight.UseVisualStyleBackColor = False
        '
        'btnLeft
        '
        Me.btnLeft.FlatAppearance.BorderSize = 0
        Me.btnLeft.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLeft.Image = CType(resources.GetObject("btnLeft.Image"), System.Drawing.Image)
        Me.btnLeft.Location = New System.Drawing.Point(5, 32)
        Me.btnLeft.Name = "btnLeft"
        Me.btnLeft.Size = New System.Drawing.Size(20, 20)
        Me.btnLeft.TabIndex = 0
        Me.btnLeft.UseVisualStyleBackColor = True
        '
        'icoVorbereitung
        '
        Me.icoVorbereitung.Icon = CType(resources.GetObject("icoVorbereitung.Icon"), System.Drawing.Image)
        Me.icoVorbereitung.Text = "VORBEREITUNG"
        Me.icoVorbereitung.Value = 1
        Me.icoVorbereitung.Visible = False
        '
        'icoNachbereitung
        '
        Me.icoNachbereitung.Icon = CType(resources.GetObject("icoNachbereitung.Icon"), System.Drawing.Image)
        Me.icoNachbereitung.Text = "NACHBEREITUNG"
        Me.icoNachbereitung.Value = 2
        Me.icoNachbereitung.Visible = False
        '
        'icoVornachbereitung
        '
        Me.icoVornachbereitung.Icon = CType(resources.GetObject("icoVornachbereitung.Icon"), System.Drawing.Image)
        Me.icoVornachbereitung.Text = "VORNACHBEREITUNG"
        Me.icoVornachbereitung.Value = 3
        Me.icoVornachbereitung.Visible = False
        '
        'icoMaennlich
        '
        Me.icoMaennlich.Icon = CType(resources.GetObject("icoMaennlich.Icon"), System.Drawing.Image)
        Me.icoMaennlich.Text = "MAENNLICH"
        Me.icoMaennlich.Value = 4
        Me.icoMaennlich.Visible = False
        '
        'icoWeiblich
        '
        Me.icoWeiblich.Icon = CType(resources.GetObject("icoWeiblich.Icon"), System.Drawing.Image)
        Me.icoWeiblich.Text = "WEIBLICH"
        Me.icoWeiblich.Value = 5
        Me.icoWeiblich.Visible = False
        '
        'icoSerie
        '
        Me.icoSerie.Icon = CType(resources.GetObject("icoSerie.Icon"), System.Drawing.Image)
        Me.icoSerie.Text = "SERIE"
        Me.icoSerie.Value = 6
        Me.icoSerie.Visible = False
        '
        'icoAusnahme
        '
        Me.icoAusnahme.Icon = CType(resources.GetObject("icoAusnahme.Icon"), System.Drawing.Image)
        Me.icoAusnahme.Text = "AUSNAHME"
        Me.icoAusnahme.Value = 7
        Me.icoAusnahme.Visible = False
        '
        'icoGruppe
        '
        Me.icoGruppe.Icon = CType(resources.GetObject("icoGruppe.Icon"), System.Drawing.Image)
        Me.icoGruppe.Text = "GRUPPE"
        Me.icoGruppe.Value = 8
        Me.icoGruppe.Visible = False
        '
        'icoBesprechung
        '
        Me.icoBesprechung.Icon = CType(resources.GetObject("icoBesprechung.Icon"), System.Drawing.Image)
        Me.icoBesprechung.Text = "BESPRECHUNG"
        Me.icoBesprechung.Value = 9
        Me.icoBesprechung.Visible = False
        '
        'icoInfo
        '
        Me.icoInfo.Icon = CType(resources.GetObject("icoInfo.Icon"), System.Drawing.Image)
        Me.icoInfo.Text = "INFO"
        Me.icoInfo.Value = 10
        Me.icoInfo.Visible = False
        '
        'icoMail
        '
        Me.icoMail.Icon = CType(resources.GetObject("icoMail.Icon"), System.Drawing.Image)
        Me.icoMail.Text = "Mail"
        Me.icoMail.Value = 11
        Me.icoMail.Visible = False
        '
        'icoGreen
        '
        Me.icoGreen.Icon = CType(resources.GetObject("icoGreen.Icon"), System.Drawing.Image)
        Me.icoGreen.Text = "GREEN"
        Me.icoGreen.Value = 0
        Me.icoGreen.Visible = True
        '
        'icoRed
        '
        Me.icoRed.Icon = CType(resources.GetObject("icoRed.Icon"), System.Drawing.Image)
        Me.icoRed.Text = "RED"
        Me.icoRed.Value = 0
        Me.icoRed.Visible = True
        '
        'icoInfoGreen
        '
        Me.icoInfoGreen.Icon = CType(resources.GetObject("icoInfoGreen.Icon"), System.Drawing.Image)
        Me.icoInfoGreen.Text = "INFOGREEN"
        Me.icoInfoGreen.Value = 0
        Me.icoInfoGreen.Visible = True
        '
        'icoInfoRed
        '
        Me.icoInfoRed.Icon = CType(resources.GetObject("icoInfoRed.Icon"), System.Drawing.Image)
        Me.icoInfoRed.Text = "INFORED"
        Me.icoInfoRed.Value = 0
        Me.icoInfoRed.Visible = True
        '
        'icoGray
        '
        Me.icoGray.Icon = CType(resources.GetObject("icoGray.Icon"), System.Drawing.Image)
        Me.icoGray.Text = "GRAY"
        Me.icoGray.Value = 0
        Me.icoGray.Visible = True
        '
        'icoInfoGray
        '
        Me.icoInfoGray.Icon = CType(resources.GetObject("icoInfoGray.Icon"), System.Drawing.Image)
        Me.icoInfoGray.Text = "INFOGRAY"
        Me.icoInfoGray.Value = 0
        Me.icoInfoGray.Visible = True
        '
        'icoVideobehandlung
        '
        Me.icoVideobehandlung.Icon = CType(resources.GetObject("icoVideobehandlung.Icon"), System.Drawing.Image)
        Me.icoVideobehandlung.Text = "VIDEOBEHANDLUNG"
        Me.icoVideobehandlung.Value = 0
        Me.icoVideobehandlung.Visible = True
        '
        'icoZuzahlung
        '
        Me.icoZuzahlung.Icon = Nothing
        Me.icoZuzahlung.Text = "ZUZAHLUNG"
        Me.icoZuzahlung.Value = 0
        Me.icoZuzahlung.Visible = True
        '
        'staPraxisGeoeffnet
        '
        Me.staPraxisGeoeffnet.Color = System.Drawing.Color.White
        Me.staPraxisGeoeffnet.Text = "GEOEFFNET"
        Me.staPraxisGeoeffnet.Value = 101
        '
        'staPraxisGeschlossen
        '
        Me.staPraxisGeschlossen.Color = System.Drawing.Color.Gray
        Me.staPraxisGeschlossen.Text = "GESCHLOSSEN"
        Me.staPraxisGeschlossen.Value = 102
        '
        'staPraxisReserve
        '
        Me.staPraxisReserve.Color = System.Drawing.Color.DarkGray
        Me.staPraxisReserve.Text = "RESERVE"
        Me.staPraxisReserve.Value = 103
        '
        'staMitarbeiterArbeitszeit
        '
        Me.staMitarbeiterArbeitszeit.Color = System.Drawing.Color.Beige
        Me.staMitarbeiterArbeitszeit.Text = "ARBEITSZEIT"
        Me.staMitarbeiterArbeitszeit.Value = 201
        '
        'staMitarbeiterPause
        '
        Me.staMitarbeiterPause.Color = System.Drawing.Color.Gold
        Me.staMitarbeiterPause.Text = "PAUSE"
        Me.staMitarbeiterPause.Value = 202
        '
        'staMitarbeiterBereitschaft
        '
        Me.staMitarbeiterBereitschaft.Color = System.Drawing.Color.Khaki
        Me.staMitarbeiterBereitschaft.Text = "BEREITSCHAFT"
        Me.staMitarbeiterBereitschaft.Value = 203
        '
        'staMitarbeiterAbwesend
        '
        Me.staMitarbeiterAbwesend.Color = System.Drawing.Color.DarkKhaki
        Me.staMitarbeiterAbwesend.Text = "ABWESEND"
        Me.staMitarbeiterAbwesend.Value = 204
        '
        'staRaumVerfuegbar
        '
        Me.staRaumVerfuegbar.Color = System.Drawing.Color.LightBlue
        Me.staRaumVerfuegbar.Text = "VERFUEGBAR"
        Me.staRaumVerfuegbar.Value = 301
        '
        'staRaumNichtVerfuegbar
        '
        Me.staRaumNichtVerfuegbar.Color = System.Drawing.Color.SteelBlue
        Me.staRaumNichtVerfuegbar.Text = "NICHTVERFUEGBAR"
        Me.staRaumNichtVerfuegbar.Value = 302
        '
        'staGeraetVerfuegbar
        '
        Me.staGeraetVerfuegbar.Color = System.Drawing.Color.LightGreen
        Me.staGeraetVerfuegbar.Text = "VERFUEGBAR"
        Me.staGeraetVerfuegbar.Value = 401
        '
        'staGeraetNichtVerfuegbar
        '
        Me.staGeraetNichtVerfuegbar.Color = System.Drawing.Color.ForestGreen
        Me.staGeraetNichtVerfuegbar.Text = "NICHTVERFUEGBAR"
        Me.staGeraetNichtVerfuegbar.Value = 402
        '
        'staPatientVerfuegbar
        '
        Me.staPatientVerfuegbar.Color = System.Drawing.Color.LightPink
        Me.staPatientVerfuegbar.Text = "VERFUEGBAR"
        Me.staPatientVerfuegbar.Value = 501
        '
        'menContextCell
        '
        Me.menContextCell.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menChange, Me.menCustom, Me.menChangeSerie, Me.menDocument, Me.menDelete, Me.menCellBreak1, Me.menPrint, Me.menPrintReport, Me.menZuzahlung, Me.menEmail, Me.menCellBreak2, Me.menAbgesagt, Me.menAusgefallen, Me.menFrei, Me.menReserviert, Me.menTerminiert, Me.menWahrgenommen, Me.menCellBreak3, Me.menAlleWahrnehmen})
        '
        'menChange
        '
        Me.menChange.DefaultItem = True
        Me.menChange.Index = 0
        Me.menChange.Text = "&Bearbeiten"
        '
        'menCustom
        '
        Me.menCustom.Index = 1
        Me.menCustom.Text = ""
        '
        'menChangeSerie
        '
        Me.menChangeSerie.Index = 2
        Me.menChangeSerie.Text = "&Serie bearbeiten"
        '
        'menDocument
        '
        Me.menDocument.Index = 3
        Me.menDocument.Text = "&Dokumentation"
        Me.menDocument.Visible = False
        '
        'menDelete
        '
        Me.menDelete.Index = 4
        Me.menDelete.Text = "&Löschen"
        '
        'menCellBreak1
        '
        Me.menCellBreak1.Index = 5
        Me.menCellBreak1.Text = "-"
        '
        'menPrint
        '
        Me.menPrint.Index = 6
        Me.menPrint.Text = "&Drucken"
        '
        'menPrintReport
        '
        Me.menPrintReport.Index = 7
        Me.menPrintReport.Text = "&Vorlage drucken..."
        '
        'menZuzahlung
        '
        Me.menZuzahlung.Index = 8
        Me.menZuzahlung.Text = "&Zuzahlungsaufforderung..."
        '
        'menEmail
        '
        Me.menEmail.Index = 9
        Me.menEmail.Text = "E-Mail senden"
        '
        'menCellBreak2
        '
        Me.menCellBreak2.Index = 10
        Me.menCellBreak2.Text = "-"
        '
        'menAbgesagt
        '
        Me.menAbgesagt.Index = 11
        Me.menAbgesagt.Text = "Ab&gesagt"
        '
        'menAusgefallen
        '
        Me.menAusgefallen.Index = 12
        Me.menAusgefallen.Text = "&Ausgefallen"
        '
        'menFrei
        '
        Me.menFrei.Index = 13
        Me.menFrei.Text = "&Frei"
        '
        'menReserviert
        '
        Me.menReserviert.Index = 14
        Me.menReserviert.Text = "&Reserviert"
        '
        'menTerminiert
        '
        Me.menTerminiert.Index = 15
        Me.menTerminiert.Text = "&Terminiert"
        '
        'menWahrgenommen
        '
        Me.menWahrgenommen.Index = 16
        Me.menWahrgenommen.Text = "&Wahrgenommen"
        '
        'menCellBreak3
        '
        Me.menCellBreak3.Index = 17
        Me.menCellBreak3.Text = "-"
        '
        'menAlleWahrnehmen
        '
        Me.menAlleWahrnehmen.Index = 18
        Me.menAlleWahrnehmen.Text = "Alle wa&hrnehmen"
        '
        'dbcTimer
        '
        Me.dbcTimer.CommandText = "PRC_TIMER"
        Me.dbcTimer.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcTimer.HasResult = False
        Me.dbcTimer.Name = "dbcTimer"
        Me.dbcTimer.Parameters.Add(Me.dbpTimerAnmId)
        Me.dbcTimer.Parameters.Add(Me.dbpTimerTableName)
        Me.dbcTimer.Parameters.Add(Me.dbpTimerPrefix)
        Me.dbcTimer.Parameters.Add(Me.dbpTimerTimestamp)
        Me.dbcTimer.ShowErrors = False
        Me.dbcTimer.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpTimerAnmId
        '
        Me.dbpTimerAnmId.DbType = System.Data.DbType.[Int32]
        Me.dbpTimerAnmId.ParameterName = "@anm_id"
        '
        'dbpTimerTableName
        '
        Me.dbpTimerTableName.ParameterName = "@tablename"
        '
        'dbpTimerPrefix
        '
        Me.dbpTimerPrefix.ParameterName = "@prefix"
        '
        'dbpTimerTimestamp
        '
        Me.dbpTimerTimestamp.DbType = System.Data.DbType.DateTime
        Me.dbpTimerTimestamp.ParameterName = "@timestamp"
        '
        'panCalendar
        '
        Me.panCalendar.Controls.Add(Me.panGrid)
        Me.panCalendar.Controls.Add(Me.panHeader)
        Me.panCalendar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panCalendar.Location = New System.Drawing.Point(0, 0)
        Me.panCalendar.Name = "panCalendar"
        Me.panCalendar.Size = New System.Drawing.Size(492, 366)
        Me.panCalendar.TabIndex = 0
        '
        'panGrid
        '
        Me.panGrid.AutoScroll = True
        Me.panGrid.Controls.Add(Me.CalendarGrid)
        Me.panGrid.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panGrid.Location = New System.Drawing.Point(0, 55)
        Me.panGrid.Name = "panGrid"
        Me.panGrid.Size = New System.Drawing.Size(492, 311)
        Me.panGrid.TabIndex = 1
        '
        'panHeader
        '
        Me.panHeader.Controls.Add(Me.CalendarHeader)
        Me.panHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.panHeader.Location = New System.Drawing.Point(0, 0)
        Me.panHeader.Name = "panHeader"
        Me.panHeader.Size = New System.Drawing.Size(492, 55)
        Me.panHeader.TabIndex = 0
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "PRC_GET_KALENDER"
        Me.dbcLoad.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcLoad.HasResult = False
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadBenKurz)
        Me.dbcLoad.Parameters.Add(Me.dbpLoadAnmZeit)
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.Parameters.Add(Me.dbpLoadTyp)
        Me.dbcLoad.Parameters.Add(Me.dbpLoadName)
        Me.dbcLoad.PrimaryKey = "KAL_ID"
        Me.dbcLoad.TableName = "ST_KALENDER"
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadBenKurz
        '
        Me.dbpLoadBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpLoadAnmZeit
        '
        Me.dbpLoadAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpLoadAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.[Int32]
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dbpLoadTyp
        '
        Me.dbpLoadTyp.DbType = System.Data.DbType.[Int32]
        Me.dbpLoadTyp.ParameterName = "@typ"
        '
        'dbpLoadName
        '
        Me.dbpLoadName.ParameterName = "@name"
        '
        'dtsKalender
        '
        Me.dtsKalender.IndexValue = Nothing
        Me.dtsKalender.Name = "dtsKalender"
        '
        'dbcTermin
        '
        Me.dbcTermin.CommandText = "PRC_FILL_KALENDER_TERMIN"
        Me.dbcTermin.CommandTimeout = 0
        Me.dbcTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcTermin.HasResult = False
        Me.dbcTermin.Name = "dbcTermin"
        Me.dbcTermin.Parameters.Add(Me.dbpTerminBenKurz)
        Me.dbcTermin.Parameters.Add(Me.dbpTerminAnmZeit)
        Me.dbcTermin.Parameters.Add(Me.dbpTerminKalId)
        Me.dbcTermin.Parameters.Add(Me.dbpTerminPatId)
        Me.dbcTermin.Parameters.Add(Me.dbpTerminDatum)
        Me.dbcTermin.PrimaryKey = "TER_ID"
        Me.dbcTermin.TableName = "ST_TERMIN"
        Me.dbcTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpTerminBenKurz
        '
        Me.dbpTerminBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpTerminAnmZeit
        '
        Me.dbpTerminAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpTerminAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpTerminKalId
        '
        Me.dbpTerminKalId.DbType = System.Data.DbType.[Int32]
        Me.dbpTerminKalId.ParameterName = "@kal_id"
        '
        'dbpTerminPatId
        '
        Me.dbpTerminPatId.DbType = System.Data.DbType.[Int32]
        Me.dbpTerminPatId.ParameterName = "@pat_id"
        '
        'dbpTerminDatum
        '
        Me.dbpTerminDatum.DbType = System.Data.DbType.DateTime
        Me.dbpTerminDatum.ParameterName = "@datum"
        '
        'dtsGrid
        '
        Me.dtsGrid.IndexMember = ""
        Me.dtsGrid.IndexValue = Nothing
        Me.dtsGrid.Name = "dtsGrid"
        '
        'dbcSpalte
        '
        Me.dbcSpalte.CommandText = "PRC_FILL_KALENDER_KALENDERSPALTE"
        Me.dbcSpalte.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSpalte.HasResult = False
        Me.dbcSpalte.Name = "dbcSpalte"
        Me.dbcSpalte.Parameters.Add(Me.dbpSpalteBenKurz)
        Me.dbcSpalte.Parameters.Add(Me.dbpSpalteAnmZeit)
        Me.dbcSpalte.Parameters.Add(Me.dbpSpalteKalId)
        Me.dbcSpalte.Parameters.Add(Me.dbpSpaltePatId)
        Me.dbcSpalte.Parameters.Add(Me.dbpSpalteDatum)
        Me.dbcSpalte.PrimaryKey = "KSP_ID"
        Me.dbcSpalte.TableName = "ST_KALENDERSPALTE"
        Me.dbcSpalte.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSpalteBenKurz
        '
        Me.dbpSpalteBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpSpalteAnmZeit
        '
        Me.dbpSpalteAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpSpalteAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpSpalteKalId
        '
        Me.dbpSpalteKalId.DbType = System.Data.DbType.[Int32]
        Me.dbpSpalteKalId.ParameterName = "@kal_id"
        '
        'dbpSpaltePatId
        '
        Me.dbpSpaltePatId.DbType = System.Data.DbType.[Int32]
        Me.dbpSpaltePatId.ParameterName = "@pat_id"
        '
        'dbpSpalteDatum
        '
        Me.dbpSpalteDatum.DbType = System.Data.DbType.DateTime
        Me.dbpSpalteDatum.ParameterName = "@datum"
        '
        'dbcLoadPlan
        '
        Me.dbcLoadPlan.CommandText = "PRC_FILL_PLAN_RESSOURCE"
        Me.dbcLoadPlan.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcLoadPlan.HasResult = False
        Me.dbcLoadPlan.Name = "dbcLoadPlan"
        Me.dbcLoadPlan.Parameters.Add(Me.dbpPlanBenKurz)
        Me.dbcLoadPlan.Parameters.Add(Me.dbpPlanAnmZeit)
        Me.dbcLoadPlan.Parameters.Add(Me.dbpPlanBeginn)
        Me.dbcLoadPlan.Parameters.Add(Me.dbpPlanEnde)
        Me.dbcLoadPlan.Parameters.Add(Me.dbpPlanMitId)
        Me.dbcLoadPlan.Parameters.Add(Me.dbpPlanRauId)
        Me.dbcLoadPlan.Parameters.Add(Me.dbpPlanGerId)
        Me.dbcLoadPlan.PrimaryKey = "PLA_ID"
        Me.dbcLoadPlan.TableName = "ST_PLAN"
        Me.dbcLoadPlan.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpPlanBenKurz
        '
        Me.dbpPlanBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpPlanAnmZeit
        '
        Me.dbpPlanAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpPlanAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpPlanBeginn
        '
        Me.dbpPlanBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpPlanBeginn.ParameterName = "@beginn"
        '
        'dbpPlanEnde
        '
        Me.dbpPlanEnde.DbType = System.Data.DbType.DateTime
        Me.dbpPlanEnde.ParameterName = "@ende"
        '
        'dbpPlanMitId
        '
        Me.dbpPlanMitId.DbType = System.Data.DbType.[Int32]
        Me.dbpPlanMitId.ParameterName = "@mit_id"
        '
        'dbpPlanRauId
        '
        Me.dbpPlanRauId.DbType = System.Data.DbType.[Int32]
        Me.dbpPlanRauId.ParameterName = "@rau_id"
        '
        'dbpPlanGerId
        '
        Me.dbpPlanGerId.DbType = System.Data.DbType.[Int32]
        Me.dbpPlanGerId.ParameterName = "@ger_id"
        '
        'dtsPlan
        '
        Me.dtsPlan.IndexValue = Nothing
        Me.dtsPlan.Name = "dtsPlan"
        '
        'setHourHeight
        '
        Me.setHourHeight.DefaultValue = "96"
        Me.setHourHeight.Group = "CalendarHourHeight"
        Me.setHourHeight.SettingName = ""
        '
        'dbcInsertAuftragTermin
        '
        Me.dbcInsertAuftragTermin.CommandText = "PRC_INSERT_AUFTRAG_TERMIN"
        Me.dbcInsertAuftragTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertAuftragTermin.HasResult = False
        Me.dbcInsertAuftragTermin.Name = "dbcInsertAuftragTermin"
        Me.dbcInsertAuftragTermin.Parameters.Add(Me.dbpInsertAuftragTerminBenKurz)
        Me.dbcInsertAuftragTermin.Parameters.Add(Me.dbpInsertAuftragTerminAnmZeit)
        Me.dbcInsertAuftragTermin.Parameters.Add(Me.dbpInsertAuftragTerminAufId)
        Me.dbcInsertAuftragTermin.Parameters.Add(Me.dbpInsertAuftragTerminBeginn)
        Me.dbcInsertAuftragTermin.Parameters.Add(Me.dbpInsertAuftragTerminMitId)
        Me.dbcInsertAuftragTermin.Parameters.Add(Me.dbpInsertAuftragTerminRauId)
        Me.dbcInsertAuftragTermin.Parameters.Add(Me.dbpInsertAuftragTerminGerId)
        Me.dbcInsertAuftragTermin.Parameters.Add(Me.dbpInsertAuftragTerminStatus)
        Me.dbcInsertAuftragTermin.Parameters.Add(Me.dbpInsertAuftragTerminRecalc)
        Me.dbcInsertAuftragTermin.Parameters.Add(Me.dbpInsertAuftragTerminTemp)
        Me.dbcInsertAuftragTermin.ShowErrors = False
        Me.dbcInsertAuftragTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertAuftragTerminBenKurz
        '
        Me.dbpInsertAuftragTerminBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertAuftragTerminAnmZeit
        '
        Me.dbpInsertAuftragTerminAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertAuftragTerminAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertAuftragTerminAufId
        '
        Me.dbpInsertAuftragTerminAufId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertAuftragTerminAufId.ParameterName = "@auf_id"
        '
        'dbpInsertAuftragTerminBeginn
        '
        Me.dbpInsertAuftragTerminBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertAuftragTerminBeginn.ParameterName = "@beginn"
        '
        'dbpInsertAuftragTerminMitId
        '
        Me.dbpInsertAuftragTerminMitId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertAuftragTerminMitId.ParameterName = "@mit_id"
        '
        'dbpInsertAuftragTerminRauId
        '
        Me.dbpInsertAuftragTerminRauId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertAuftragTerminRauId.ParameterName = "@rau_id"
        '
        'dbpInsertAuftragTerminGerId
        '
        Me.dbpInsertAuftragTerminGerId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertAuftragTerminGerId.ParameterName = "@ger_id"
        '
        'dbpInsertAuftragTerminStatus
        '
        Me.dbpInsertAuftragTerminStatus.ParameterName = "@status"
        Me.dbpInsertAuftragTerminStatus.Value = "TERMINIERT"
        '
        'dbpInsertAuftragTerminRecalc
        '
        Me.dbpInsertAuftragTerminRecalc.DbType = System.Data.DbType.Boolean
        Me.dbpInsertAuftragTerminRecalc.ParameterName = "@recalc"
        '
        'dbpInsertAuftragTerminTemp
        '
        Me.dbpInsertAuftragTerminTemp.DbType = System.Data.DbType.Boolean
        Me.dbpInsertAuftragTerminTemp.ParameterName = "@temp"
        Me.dbpInsertAuftragTerminTemp.Value = "True"
        '
        'dbcAddPassivleistung
        '
        Me.dbcAddPassivleistung.CommandText = "PRC_INSERT_PASSIVLEISTUNG"
        Me.dbcAddPassivleistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcAddPassivleistung.HasResult = False
        Me.dbcAddPassivleistung.Name = "dbcAddPassivleistung"
        Me.dbcAddPassivleistung.Parameters.Add(Me.dbpAddPassivleistungBenKurz)
        Me.dbcAddPassivleistung.Parameters.Add(Me.dbpAddPassivleistungAnmZeit)
        Me.dbcAddPassivleistung.Parameters.Add(Me.dbpAddPassivleistungAleId)
        Me.dbcAddPassivleistung.Parameters.Add(Me.dbpAddPassivleistungTerId)
        Me.dbcAddPassivleistung.ShowErrors = False
        Me.dbcAddPassivleistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpAddPassivleistungBenKurz
        '
        Me.dbpAddPassivleistungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpAddPassivleistungAnmZeit
        '
        Me.dbpAddPassivleistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpAddPassivleistungAnmZeit.ParameterName = "@anm_Zeit"
        '
        'dbpAddPassivleistungAleId
        '
        Me.dbpAddPassivleistungAleId.DbType = System.Data.DbType.[Int32]
        Me.dbpAddPassivleistungAleId.ParameterName = "@ale_id"
        '
        'dbpAddPassivleistungTerId
        '
        Me.dbpAddPassivleistungTerId.DbType = System.Data.DbType.[Int32]
        Me.dbpAddPassivleistungTerId.ParameterName = "@ter_id"
        '
        'dbpInsertAuftragTerminLeistungBenKurz
        '
        Me.dbpInsertAuftragTerminLeistungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertAuftragTerminLeistungAnmZeit
        '
        Me.dbpInsertAuftragTerminLeistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertAuftragTerminLeistungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertAuftragTerminLeistungAleId
        '
        Me.dbpInsertAuftragTerminLeistungAleId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertAuftragTerminLeistungAleId.ParameterName = "@ale_id"
        '
        'dbpInsertAuftragTerminLeistungBeginn
        '
        Me.dbpInsertAuftragTerminLeistungBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertAuftragTerminLeistungBeginn.ParameterName = "@beginn"
        '
        'dbpInsertAuftragTerminLeistungMitId
        '
        Me.dbpInsertAuftragTerminLeistungMitId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertAuftragTerminLeistungMitId.ParameterName = "@mit_id"
        '
        'dbpInsertAuftragTerminLeistungRauId
        '
        Me.dbpInsertAuftragTerminLeistungRauId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertAuftragTerminLeistungRauId.ParameterName = "@rau_id"
        '
        'dbpInsertAuftragTerminLeistungGerId
        '
        Me.dbpInsertAuftragTerminLeistungGerId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertAuftragTerminLeistungGerId.ParameterName = "@ger_id"
        '
        'dbpInsertAuftragTerminLeistungStatus
        '
        Me.dbpInsertAuftragTerminLeistungStatus.ParameterName = "@status"
        Me.dbpInsertAuftragTerminLeistungStatus.Value = "TERMINIERT"
        '
        'dbcInsertAuftragTerminLeistung
        '
        Me.dbcInsertAuftragTerminLeistung.CommandText = "PRC_INSERT_AUFTRAG_TERMIN_LEISTUNG"
        Me.dbcInsertAuftragTerminLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertAuftragTerminLeistung.HasResult = False
        Me.dbcInsertAuftragTerminLeistung.Name = "dbcInsertAuftragTerminLeistung"
        Me.dbcInsertAuftragTerminLeistung.Parameters.Add(Me.dbpInsertAuftragTerminLeistungBenKurz)
        Me.dbcInsertAuftragTerminLeistung.Parameters.Add(Me.dbpInsertAuftragTerminLeistungAnmZeit)
        Me.dbcInsertAuftragTerminLeistung.Parameters.Add(Me.dbpInsertAuftragTerminLeistungAleId)
        Me.dbcInsertAuftragTerminLeistung.Parameters.Add(Me.dbpInsertAuftragTerminLeistungBeginn)
        Me.dbcInsertAuftragTerminLeistung.Parameters.Add(Me.dbpInsertAuftragTerminLeistungMitId)
        Me.dbcInsertAuftragTerminLeistung.Parameters.Add(Me.dbpInsertAuftragTerminLeistungRauId)
        Me.dbcInsertAuftragTerminLeistung.Parameters.Add(Me.dbpInsertAuftragTerminLeistungGerId)
        Me.dbcInsertAuftragTerminLeistung.Parameters.Add(Me.dbpInsertAuftragTerminLeistungStatus)
        Me.dbcInsertAuftragTerminLeistung.Parameters.Add(Me.dbpInsertAuftragTerminLeistungTemp)
        Me.dbcInsertAuftragTerminLeistung.Parameters.Add(Me.dbpInsertAuftragTerminLeistungRecalc)
        Me.dbcInsertAuftragTerminLeistung.ShowErrors = False
        Me.dbcInsertAuftragTerminLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertAuftragTerminLeistungTemp
        '
        Me.dbpInsertAuftragTerminLeistungTemp.DbType = System.Data.DbType.Boolean
        Me.dbpInsertAuftragTerminLeistungTemp.ParameterName = "@temp"
        Me.dbpInsertAuftragTerminLeistungTemp.Value = "True"
        '
        'dbpInsertAuftragTerminLeistungRecalc
        '
        Me.dbpInsertAuftragTerminLeistungRecalc.DbType = System.Data.DbType.Boolean
        Me.dbpInsertAuftragTerminLeistungRecalc.ParameterName = "@recalc"
        Me.dbpInsertAuftragTerminLeistungRecalc.Value = "True"
        '
        'dbcInsertGruppeTermin
        '
        Me.dbcInsertGruppeTermin.CommandText = "PRC_INSERT_GRUPPE_TERMIN"
        Me.dbcInsertGruppeTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertGruppeTermin.HasResult = False
        Me.dbcInsertGruppeTermin.Name = "dbcInsertGruppeTermin"
        Me.dbcInsertGruppeTermin.Parameters.Add(Me.dbpInsertGruppeTerminBenKurz)
        Me.dbcInsertGruppeTermin.Parameters.Add(Me.dbpInsertGruppeTerminAnmZeit)
        Me.dbcInsertGruppeTermin.Parameters.Add(Me.dbpInsertGruppeTerminGruId)
        Me.dbcInsertGruppeTermin.Parameters.Add(Me.dbpInsertGruppeTerminBeginn)
        Me.dbcInsertGruppeTermin.Parameters.Add(Me.dbpInsertGruppeTerminMitId)
        Me.dbcInsertGruppeTermin.Parameters.Add(Me.dbpInsertGruppeTerminRauId)
        Me.dbcInsertGruppeTermin.Parameters.Add(Me.dbpInsertGruppeTerminGerId)
        Me.dbcInsertGruppeTermin.Parameters.Add(Me.dbpInsertGruppeTerminText)
        Me.dbcInsertGruppeTermin.Parameters.Add(Me.dbpInsertGruppeTerminStatus)
        Me.dbcInsertGruppeTermin.Parameters.Add(Me.dbpInsertGruppeTerminTemp)
        Me.dbcInsertGruppeTermin.ShowErrors = False
        Me.dbcInsertGruppeTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertGruppeTerminBenKurz
        '
        Me.dbpInsertGruppeTerminBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertGruppeTerminAnmZeit
        '
        Me.dbpInsertGruppeTerminAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertGruppeTerminAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertGruppeTerminGruId
        '
        Me.dbpInsertGruppeTerminGruId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertGruppeTerminGruId.ParameterName = "@gru_id"
        '
        'dbpInsertGruppeTerminBeginn
        '
        Me.dbpInsertGruppeTerminBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertGruppeTerminBeginn.ParameterName = "@beginn"
        '
        'dbpInsertGruppeTerminMitId
        '
        Me.dbpInsertGruppeTerminMitId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertGruppeTerminMitId.ParameterName = "@mit_id"
        '
        'dbpInsertGruppeTerminRauId
        '
        Me.dbpInsertGruppeTerminRauId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertGruppeTerminRauId.ParameterName = "@rau_id"
        '
        'dbpInsertGruppeTerminGerId
        '
        Me.dbpInsertGruppeTerminGerId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertGruppeTerminGerId.ParameterName = "@ger_id"
        '
        'dbpInsertGruppeTerminText
        '
        Me.dbpInsertGruppeTerminText.ParameterName = "@text"
        '
        'dbpInsertGruppeTerminStatus
        '
        Me.dbpInsertGruppeTerminStatus.ParameterName = "@status"
        Me.dbpInsertGruppeTerminStatus.Value = "TERMINIERT"
        '
        'dbpInsertGruppeTerminTemp
        '
        Me.dbpInsertGruppeTerminTemp.DbType = System.Data.DbType.Boolean
        Me.dbpInsertGruppeTerminTemp.ParameterName = "@temp"
        Me.dbpInsertGruppeTerminTemp.Value = "True"
        '
        'dbcStatus
        '
        Me.dbcStatus.CommandText = "PRC_UPDATE_TERMIN_STATUS"
        Me.dbcStatus.CommandTimeout = 0
        Me.dbcStatus.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcStatus.HasResult = False
        Me.dbcStatus.Name = "dbcStatus"
        Me.dbcStatus.Parameters.Add(Me.dbpStatusBenKurz)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusAnmZeit)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusId)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusStatus)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusInit)
        Me.dbcStatus.Parameters.Add(Me.dbpStatusMulti)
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
        Me.dbpStatusId.DbType = System.Data.DbType.[Int32]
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
        Me.dbpStatusInit.Value = "True"
        '
        'dbpStatusMulti
        '
        Me.dbpStatusMulti.DbType = System.Data.DbType.Boolean
        Me.dbpStatusMulti.ParameterName = "@multi"
        Me.dbpStatusMulti.Value = "False"
        '
        'dbcInfo
        '
        Me.dbcInfo.CommandText = "PRC_GET_TERMIN"
        Me.dbcInfo.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInfo.HasResult = False
        Me.dbcInfo.Name = "dbcInfo"
        Me.dbcInfo.Parameters.Add(Me.dbpInfoAnmId)
        Me.dbcInfo.Parameters.Add(Me.dbpInfoId)
        Me.dbcInfo.PrimaryKey = "TER_ID"
        Me.dbcInfo.ShowErrors = False
        Me.dbcInfo.TableName = "ST_TERMIN"
        Me.dbcInfo.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInfoAnmId
        '
        Me.dbpInfoAnmId.DbType = System.Data.DbType.[Int32]
        Me.dbpInfoAnmId.ParameterName = "@anm_id"
        '
        'dbpInfoId
        '
        Me.dbpInfoId.DbType = System.Data.DbType.[Int32]
        Me.dbpInfoId.ParameterName = "@id"
        '
        'dbcUpdateTermin
        '
        Me.dbcUpdateTermin.CommandText = "PRC_UPDATE_TERMIN"
        Me.dbcUpdateTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdateTermin.HasResult = False
        Me.dbcUpdateTermin.Name = "dbcUpdateTermin"
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminBenKurz)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminAnmZeit)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminId)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminAufId)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminGruMinimum)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminGruMaximum)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminKatId)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminBeginn)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminEnde)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminDauer)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminMitId)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminRauId)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminGerId)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminSerId)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminHausbesuch)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminWegegeld)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminVideobehandlung)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminText)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminStatus)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminInit)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminFull)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminMulti)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminSms)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminTerminprotokoll)
        Me.dbcUpdateTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateTerminBenKurz
        '
        Me.dbpUpdateTerminBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateTerminAnmZeit
        '
        Me.dbpUpdateTerminAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateTerminAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdateTerminId
        '
        Me.dbpUpdateTerminId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerminId.ParameterName = "@id"
        '
        'dbpUpdateTerminAufId
        '
        Me.dbpUpdateTerminAufId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerminAufId.ParameterName = "@auf_id"
        Me.dbpUpdateTerminAufId.Value = "0"
        '
        'dbpUpdateTerminGruMinimum
        '
        Me.dbpUpdateTerminGruMinimum.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerminGruMinimum.ParameterName = "@gru_minimum"
        '
        'dbpUpdateTerminGruMaximum
        '
        Me.dbpUpdateTerminGruMaximum.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerminGruMaximum.ParameterName = "@gru_maximum"
        '
        'dbpUpdateTerminKatId
        '
        Me.dbpUpdateTerminKatId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerminKatId.ParameterName = "@kat_id"
        '
        'dbpUpdateTerminBeginn
        '
        Me.dbpUpdateTerminBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateTerminBeginn.ParameterName = "@beginn"
        '
        'dbpUpdateTerminEnde
        '
        Me.dbpUpdateTerminEnde.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateTerminEnde.ParameterName = "@ende"
        '
        'dbpUpdateTerminDauer
        '
        Me.dbpUpdateTerminDauer.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerminDauer.ParameterName = "@dauer"
        '
        'dbpUpdateTerminMitId
        '
        Me.dbpUpdateTerminMitId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerminMitId.ParameterName = "@mit_id"
        '
        'dbpUpdateTerminRauId
        '
        Me.dbpUpdateTerminRauId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerminRauId.ParameterName = "@rau_id"
        '
        'dbpUpdateTerminGerId
        '
        Me.dbpUpdateTerminGerId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerminGerId.ParameterName = "@ger_id"
        '
        'dbpUpdateTerminSerId
        '
        Me.dbpUpdateTerminSerId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerminSerId.ParameterName = "@ser_id"
        '
        'dbpUpdateTerminHausbesuch
        '
        Me.dbpUpdateTerminHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateTerminHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpUpdateTerminWegegeld
        '
        Me.dbpUpdateTerminWegegeld.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateTerminWegegeld.ParameterName = "@wegegeld"
        '
        'dbpUpdateTerminText
        '
        Me.dbpUpdateTerminText.ParameterName = "@text"
        '
        'dbpUpdateTerminStatus
        '
        Me.dbpUpdateTerminStatus.ParameterName = "@status"
        '
        'dbpUpdateTerminInit
        '
        Me.dbpUpdateTerminInit.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateTerminInit.ParameterName = "@init"
        Me.dbpUpdateTerminInit.Value = "True"
        '
        'dbpUpdateTerminFull
        '
        Me.dbpUpdateTerminFull.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateTerminFull.ParameterName = "@full"
        Me.dbpUpdateTerminFull.Value = "False"
        '
        'dbpUpdateTerminMulti
        '
        Me.dbpUpdateTerminMulti.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateTerminMulti.ParameterName = "@multi"
        Me.dbpUpdateTerminMulti.Value = "False"
        '
        'dbpUpdateTerminSms
        '
        Me.dbpUpdateTerminSms.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerminSms.ParameterName = "@sms"
        '
        'dbpUpdateTerminTerminprotokoll
        '
        Me.dbpUpdateTerminTerminprotokoll.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateTerminTerminprotokoll.ParameterName = "@terminprotokoll"
        '
        'dbcInsertPatientTermin
        '
        Me.dbcInsertPatientTermin.CommandText = "PRC_INSERT_PATIENT_TERMIN"
        Me.dbcInsertPatientTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertPatientTermin.HasResult = False
        Me.dbcInsertPatientTermin.Name = "dbcInsertPatientTermin"
        Me.dbcInsertPatientTermin.Parameters.Add(Me.dbpInsertPatientTerminBenKurz)
        Me.dbcInsertPatientTermin.Parameters.Add(Me.dbpInsertPatientTerminAnmZeit)
        Me.dbcInsertPatientTermin.Parameters.Add(Me.dbpInsertPatientTerminPatId)
        Me.dbcInsertPatientTermin.Parameters.Add(Me.dbpInsertPatientTerminBeginn)
        Me.dbcInsertPatientTermin.Parameters.Add(Me.dbpInsertPatientTerminMitId)
        Me.dbcInsertPatientTermin.Parameters.Add(Me.dbpInsertPatientTerminRauId)
        Me.dbcInsertPatientTermin.Parameters.Add(Me.dbpInsertPatientTerminGerId)
        Me.dbcInsertPatientTermin.Parameters.Add(Me.dbpInsertPatientTerminLeiId)
        Me.dbcInsertPatientTermin.Parameters.Add(Me.dbpInsertPatientTerminText)
        Me.dbcInsertPatientTermin.Parameters.Add(Me.dbpInsertPatientTerminStatus)
        Me.dbcInsertPatientTermin.Parameters.Add(Me.dbpInsertPatientTerminRecalc)
        Me.dbcInsertPatientTermin.Parameters.Add(Me.dbpInsertPatientTerminTemp)
        Me.dbcInsertPatientTermin.ShowErrors = False
        Me.dbcInsertPatientTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertPatientTerminBenKurz
        '
        Me.dbpInsertPatientTerminBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertPatientTerminAnmZeit
        '
        Me.dbpInsertPatientTerminAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertPatientTerminAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertPatientTerminPatId
        '
        Me.dbpInsertPatientTerminPatId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertPatientTerminPatId.ParameterName = "@pat_id"
        '
        'dbpInsertPatientTerminBeginn
        '
        Me.dbpInsertPatientTerminBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertPatientTerminBeginn.ParameterName = "@beginn"
        '
        'dbpInsertPatientTerminMitId
        '
        Me.dbpInsertPatientTerminMitId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertPatientTerminMitId.ParameterName = "@mit_id"
        '
        'dbpInsertPatientTerminRauId
        '
        Me.dbpInsertPatientTerminRauId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertPatientTerminRauId.ParameterName = "@rau_id"
        '
        'dbpInsertPatientTerminGerId
        '
        Me.dbpInsertPatientTerminGerId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertPatientTerminGerId.ParameterName = "@ger_id"
        '
        'dbpInsertPatientTerminLeiId
        '
        Me.dbpInsertPatientTerminLeiId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertPatientTerminLeiId.ParameterName = "@lei_id"
        '
        'dbpInsertPatientTerminText
        '
        Me.dbpInsertPatientTerminText.ParameterName = "@text"
        '
        'dbpInsertPatientTerminStatus
        '
        Me.dbpInsertPatientTerminStatus.ParameterName = "@status"
        Me.dbpInsertPatientTerminStatus.Value = "TERMINIERT"
        '
        'dbpInsertPatientTerminRecalc
        '
        Me.dbpInsertPatientTerminRecalc.DbType = System.Data.DbType.Boolean
        Me.dbpInsertPatientTerminRecalc.ParameterName = "@recalc"
        Me.dbpInsertPatientTerminRecalc.Value = "False"
        '
        'dbpInsertPatientTerminTemp
        '
        Me.dbpInsertPatientTerminTemp.DbType = System.Data.DbType.Boolean
        Me.dbpInsertPatientTerminTemp.ParameterName = "@temp"
        Me.dbpInsertPatientTerminTemp.Value = "True"
        '
        'setPraxisGeoeffnet
        '
        Me.setPraxisGeoeffnet.DefaultValue = "White"
        Me.setPraxisGeoeffnet.Group = "MandantPlanStatusColor"
        Me.setPraxisGeoeffnet.SettingName = "GEOEFFNET"
        '
        'setPraxisGeschlossen
        '
        Me.setPraxisGeschlossen.DefaultValue = "Gray"
        Me.setPraxisGeschlossen.Group = "MandantPlanStatusColor"
        Me.setPraxisGeschlossen.SettingName = "GESCHLOSSEN"
        '
        'setPraxisReserve
        '
        Me.setPraxisReserve.DefaultValue = "DarkGray"
        Me.setPraxisReserve.Group = "MandantPlanStatusColor"
        Me.setPraxisReserve.SettingName = "RESERVE"
        '
        'setMitarbeiterArbeitszeit
        '
        Me.setMitarbeiterArbeitszeit.DefaultValue = "Beige"
        Me.setMitarbeiterArbeitszeit.Group = "MitarbeiterPlanStatusColor"
        Me.setMitarbeiterArbeitszeit.SettingName = "ARBEITSZEIT"
        '
        'setMitarbeiterPause
        '
        Me.setMitarbeiterPause.DefaultValue = "Gold"
        Me.setMitarbeiterPause.Group = "MitarbeiterPlanStatusColor"
        Me.setMitarbeiterPause.SettingName = "PAUSE"
        '
        'setMitarbeiterBereitschaft
        '
        Me.setMitarbeiterBereitschaft.DefaultValue = "Khaki"
        Me.setMitarbeiterBereitschaft.Group = "MitarbeiterPlanStatusColor"
        Me.setMitarbeiterBereitschaft.SettingName = "BEREITSCHAFT"
        '
        'setMitarbeiterAbwesend
        '
        Me.setMitarbeiterAbwesend.DefaultValue = "DarkKhaki"
        Me.setMitarbeiterAbwesend.Group = "MitarbeiterPlanStatusColor"
        Me.setMitarbeiterAbwesend.SettingName = "ABWESEND"
        '
        'setRaumVerfuegbar
        '
        Me.setRaumVerfuegbar.DefaultValue = "LightBlue"
        Me.setRaumVerfuegbar.Group = "RaumPlanStatusColor"
        Me.setRaumVerfuegbar.SettingName = "VERFUEGBAR"
        '
        'setRaumNichtVerfuegbar
        '
        Me.setRaumNichtVerfuegbar.DefaultValue = "SteelBlue"
        Me.setRaumNichtVerfuegbar.Group = "RaumPlanStatusColor"
        Me.setRaumNichtVerfuegbar.SettingName = "NICHTVERFUEGBAR"
        '
        'setGeraetVerfuegbar
        '
        Me.setGeraetVerfuegbar.DefaultValue = "LightGreen"
        Me.setGeraetVerfuegbar.Group = "GeraetPlanStatusColor"
        Me.setGeraetVerfuegbar.SettingName = "VERFUEGBAR"
        '
        'setGeraetNichtVerfuegbar
        '
        Me.setGeraetNichtVerfuegbar.DefaultValue = "ForestGreen"
        Me.setGeraetNichtVerfuegbar.Group = "GeraetPlanStatusColor"
        Me.setGeraetNichtVerfuegbar.SettingName = "NICHTVERFUEGBAR"
        '
        'setPatientVerfuegbar
        '
        Me.setPatientVerfuegbar.DefaultValue = "LightPink"
        Me.setPatientVerfuegbar.Group = "PatientPlanStatusColor"
        Me.setPatientVerfuegbar.SettingName = "VERFUEGBAR"
        '
        'setInit
        '
        Me.setInit.DefaultValue = "True"
        Me.setInit.Group = "Global"
        Me.setInit.SettingName = "Init"
        '
        'dbcKonflikt
        '
        Me.dbcKonflikt.CommandText = "PRC_CHECK_KONFLIKT"
        Me.dbcKonflikt.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcKonflikt.HasResult = False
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
        Me.dbcKonflikt.ShowErrors = False
        Me.dbcKonflikt.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpKonfliktAnmId
        '
        Me.dbpKonfliktAnmId.DbType = System.Data.DbType.[Int32]
        Me.dbpKonfliktAnmId.ParameterName = "@anm_id"
        '
        'dbpKonfliktId
        '
        Me.dbpKonfliktId.DbType = System.Data.DbType.[Int32]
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
        Me.dbpKonfliktMitId.DbType = System.Data.DbType.[Int32]
        Me.dbpKonfliktMitId.ParameterName = "@mit_id"
        '
        'dbpKonfliktRauId
        '
        Me.dbpKonfliktRauId.DbType = System.Data.DbType.[Int32]
        Me.dbpKonfliktRauId.ParameterName = "@rau_id"
        '
        'dbpKonfliktGerId
        '
        Me.dbpKonfliktGerId.DbType = System.Data.DbType.[Int32]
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
        Me.dbpKonfliktMulti.Value = "False"
        '
        'dbcGetTermin
        '
        Me.dbcGetTermin.CommandText = "select * from ST_TERMIN where TER_ID = ?"
        Me.dbcGetTermin.Name = "dbcGetTermin"
        Me.dbcGetTermin.Parameters.Add(Me.dbpGetTerminId)
        Me.dbcGetTermin.PrimaryKey = "TER_ID"
        Me.dbcGetTermin.TableName = "ST_TERMIN"
        Me.dbcGetTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGetTerminId
        '
        Me.dbpGetTerminId.DbType = System.Data.DbType.[Int32]
        Me.dbpGetTerminId.ParameterName = "@id"
        '
        'dbcCheckRessourceTermin
        '
        Me.dbcCheckRessourceTermin.CommandText = "PRC_CHECK_RESSOURCE_TERMIN"
        Me.dbcCheckRessourceTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheckRessourceTermin.HasResult = False
        Me.dbcCheckRessourceTermin.Name = "dbcCheckRessourceTermin"
        Me.dbcCheckRessourceTermin.Parameters.Add(Me.dbpCheckRessourceTerminBenKurz)
        Me.dbcCheckRessourceTermin.Parameters.Add(Me.dbpCheckRessourceTerminAnmZeit)
        Me.dbcCheckRessourceTermin.Parameters.Add(Me.dbpCheckRessourceTerminId)
        Me.dbcCheckRessourceTermin.Parameters.Add(Me.dbpCheckRessourceTerminMitId)
        Me.dbcCheckRessourceTermin.Parameters.Add(Me.dbpCheckRessourceTerminRauId)
        Me.dbcCheckRessourceTermin.Parameters.Add(Me.dbpCheckRessourceTerminGerId)
        Me.dbcCheckRessourceTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckRessourceTerminBenKurz
        '
        Me.dbpCheckRessourceTerminBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpCheckRessourceTerminAnmZeit
        '
        Me.dbpCheckRessourceTerminAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpCheckRessourceTerminAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpCheckRessourceTerminId
        '
        Me.dbpCheckRessourceTerminId.DbType = System.Data.DbType.[Int32]
        Me.dbpCheckRessourceTerminId.ParameterName = "@id"
        '
        'dbpCheckRessourceTerminMitId
        '
        Me.dbpCheckRessourceTerminMitId.DbType = System.Data.DbType.[Int32]
        Me.dbpCheckRessourceTerminMitId.ParameterName = "@mit_id"
        '
        'dbpCheckRessourceTerminRauId
        '
        Me.dbpCheckRessourceTerminRauId.DbType = System.Data.DbType.[Int32]
        Me.dbpCheckRessourceTerminRauId.ParameterName = "@rau_id"
        '
        'dbpCheckRessourceTerminGerId
        '
        Me.dbpCheckRessourceTerminGerId.DbType = System.Data.DbType.[Int32]
        Me.dbpCheckRessourceTerminGerId.ParameterName = "@ger_id"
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
        '
        'dtsPatient
        '
        Me.dtsPatient.IndexValue = Nothing
        Me.dtsPatient.Name = "dtsPatient"
        '
        'dbcInsertTerminGruppe
        '
        Me.dbcInsertTerminGruppe.CommandText = "PRC_INSERT_TERMIN_GRUPPE"
        Me.dbcInsertTerminGruppe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertTerminGruppe.HasResult = False
        Me.dbcInsertTerminGruppe.Name = "dbcInsertTerminGruppe"
        Me.dbcInsertTerminGruppe.Parameters.Add(Me.dbpInsertTerminGruppeBenKurz)
        Me.dbcInsertTerminGruppe.Parameters.Add(Me.dbpInsertTerminGruppeAnmZeit)
        Me.dbcInsertTerminGruppe.Parameters.Add(Me.dbpInsertTerminGruppeTerId)
        Me.dbcInsertTerminGruppe.Parameters.Add(Me.dbpInsertTerminGruppeGruId)
        Me.dbcInsertTerminGruppe.Parameters.Add(Me.dbpInsertTerminGruppePatId)
        Me.dbcInsertTerminGruppe.Parameters.Add(Me.dbpInsertTerminGruppeAufId)
        Me.dbcInsertTerminGruppe.Parameters.Add(Me.dbpInsertTerminGruppeManId)
        Me.dbcInsertTerminGruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertTerminGruppeBenKurz
        '
        Me.dbpInsertTerminGruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertTerminGruppeAnmZeit
        '
        Me.dbpInsertTerminGruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertTerminGruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertTerminGruppeTerId
        '
        Me.dbpInsertTerminGruppeTerId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertTerminGruppeTerId.ParameterName = "@ter_id"
        '
        'dbpInsertTerminGruppeGruId
        '
        Me.dbpInsertTerminGruppeGruId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertTerminGruppeGruId.ParameterName = "@gru_id"
        '
        'dbpInsertTerminGruppePatId
        '
        Me.dbpInsertTerminGruppePatId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertTerminGruppePatId.ParameterName = "@pat_id"
        '
        'dbpInsertTerminGruppeAufId
        '
        Me.dbpInsertTerminGruppeAufId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertTerminGruppeAufId.ParameterName = "@auf_id"
        '
        'dbpInsertTerminGruppeManId
        '
        Me.dbpInsertTerminGruppeManId.DbType = System.Data.DbType.[Int32]
        Me.dbpInsertTerminGruppeManId.ParameterName = "@man_id"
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
        '
        'dtsAuftrag
        '
        Me.dtsAuftrag.IndexValue = Nothing
        Me.dtsAuftrag.Name = "dtsAuftrag"
        '
        'setAutoFillPatient
        '
        Me.setAutoFillPatient.DefaultValue = "True"
        Me.setAutoFillPatient.Group = "Global"
        Me.setAutoFillPatient.SettingName = "AutoFillPatient"
        '
        'setCalendarPrinter
        '
        Me.setCalendarPrinter.Group = "Global"
        Me.setCalendarPrinter.SettingName = "CalendarPrinter"
        '
        'setConfirmDrag
        '
        Me.setConfirmDrag.DefaultValue = "True"
        Me.setConfirmDrag.Group = "Global"
        Me.setConfirmDrag.SettingName = "ConfirmDrag"
        '
        'setCalendarPrinterDevice
        '
        Me.setCalendarPrinterDevice.Group = "Printer"
        Me.setCalendarPrinterDevice.SettingName = "Calendar"
        '
        'setCalendarPrinterPage
        '
        Me.setCalendarPrinterPage.Group = "PageSettings"
        Me.setCalendarPrinterPage.SettingName = "Calendar"
        '
        'dbcKonfliktBesprechung
        '
        Me.dbcKonfliktBesprechung.CommandText = "PRC_CHECK_KONFLIKT_BESPRECHUNG"
        Me.dbcKonfliktBesprechung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcKonfliktBesprechung.HasResult = False
        Me.dbcKonfliktBesprechung.Name = "dbcKonfliktBesprechung"
        Me.dbcKonfliktBesprechung.Parameters.Add(Me.dbpKonfliktBesprechungAnmId)
        Me.dbcKonfliktBesprechung.Parameters.Add(Me.dbpKonfliktBesprechungId)
        Me.dbcKonfliktBesprechung.Parameters.Add(Me.dbpKonfliktBesprechungBeginn)
        Me.dbcKonfliktBesprechung.Parameters.Add(Me.dbpKonfliktBesprechungEnde)
        Me.dbcKonfliktBesprechung.Parameters.Add(Me.dbpKonfliktBesprechungStatus)
        Me.dbcKonfliktBesprechung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpKonfliktBesprechungAnmId
        '
        Me.dbpKonfliktBesprechungAnmId.DbType = System.Data.DbType.[Int32]
        Me.dbpKonfliktBesprechungAnmId.ParameterName = "@anm_id"
        '
        'dbpKonfliktBesprechungId
        '
        Me.dbpKonfliktBesprechungId.DbType = System.Data.DbType.[Int32]
        Me.dbpKonfliktBesprechungId.ParameterName = "@id"
        '
        'dbpKonfliktBesprechungBeginn
        '
        Me.dbpKonfliktBesprechungBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpKonfliktBesprechungBeginn.ParameterName = "@beginn"
        '
        'dbpKonfliktBesprechungEnde
        '
        Me.dbpKonfliktBesprechungEnde.DbType = System.Data.DbType.DateTime
        Me.dbpKonfliktBesprechungEnde.ParameterName = "@ende"
        '
        'dbpKonfliktBesprechungStatus
        '
        Me.dbpKonfliktBesprechungStatus.ParameterName = "@status"
        '
        'setZeitspalten
        '
        Me.setZeitspalten.DefaultValue = "1"
        Me.setZeitspalten.Group = "Calendar"
        Me.setZeitspalten.SettingName = "TimeColumns"
        '
        'setIconMaennlich
        '
        Me.setIconMaennlich.DefaultValue = "True"
        Me.setIconMaennlich.Group = "TerminIcon"
        Me.setIconMaennlich.SettingName = "Männlich"
        '
        'setIconWeiblich
        '
        Me.setIconWeiblich.DefaultValue = "True"
        Me.setIconWeiblich.Group = "TerminIcon"
        Me.setIconWeiblich.SettingName = "Weiblich"
        '
        'setIconVorbereitung
        '
        Me.setIconVorbereitung.DefaultValue = "True"
        Me.setIconVorbereitung.Group = "TerminIcon"
        Me.setIconVorbereitung.SettingName = "Vorbereitung"
        '
        'setIconNachbereitung
        '
        Me.setIconNachbereitung.DefaultValue = "True"
        Me.setIconNachbereitung.Group = "TerminIcon"
        Me.setIconNachbereitung.SettingName = "Nachbereitung"
        '
        'setIconVornachbereitung
        '
        Me.setIconVornachbereitung.DefaultValue = "True"
        Me.setIconVornachbereitung.Group = "TerminIcon"
        Me.setIconVornachbereitung.SettingName = "Vornachbereitung"
        '
        'setIconSerie
        '
        Me.setIconSerie.DefaultValue = "True"
        Me.setIconSerie.Group = "TerminIcon"
        Me.setIconSerie.SettingName = "Serie"
        '
        'setIconAusnahme
        '
        Me.setIconAusnahme.DefaultValue = "True"
        Me.setIconAusnahme.Group = "TerminIcon"
        Me.setIconAusnahme.SettingName = "Ausnahme"
        '
        'setIconInfo
        '
        Me.setIconInfo.DefaultValue = "True"
        Me.setIconInfo.Group = "TerminIcon"
        Me.setIconInfo.SettingName = "Info"
        '
        'setIconGruppe
        '
        Me.setIconGruppe.DefaultValue = "True"
        Me.setIconGruppe.Group = "TerminIcon"
        Me.setIconGruppe.SettingName = "Gruppe"
        '
        'setIconBesprechung
        '
        Me.setIconBesprechung.DefaultValue = "True"
        Me.setIconBesprechung.Group = "TerminIcon"
        Me.setIconBesprechung.SettingName = "Besprechung"
        '
        'setIconZuzahlung
        '
        Me.setIconZuzahlung.DefaultValue = "True"
        Me.setIconZuzahlung.Group = "TerminIcon"
        Me.setIconZuzahlung.SettingName = "Zuzahlung"
        '
        'setUserHeight
        '
        Me.setUserHeight.DefaultValue = "0"
        Me.setUserHeight.Group = "Calendar"
        Me.setUserHeight.SettingName = "UserHeight"
        '
        'setModal
        '
        Me.setModal.DefaultValue = "True"
        Me.setModal.Group = "Termin"
        Me.setModal.SettingName = "Modal"
        '
        'setShowAbgesagt
        '
        Me.setShowAbgesagt.DefaultValue = "True"
        Me.setShowAbgesagt.Group = "ShowTerminstatus"
        Me.setShowAbgesagt.SettingName = "ABGESAGT"
        '
        'setShowAusgefallen
        '
        Me.setShowAusgefallen.DefaultValue = "True"
        Me.setShowAusgefallen.Group = "ShowTerminstatus"
        Me.setShowAusgefallen.SettingName = "AUSGEFALLEN"
        '
        'dbcKategorie
        '
        Me.dbcKategorie.CommandText = "PRC_FILL_KATEGORIE"
        Me.dbcKategorie.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcKategorie.HasResult = False
        Me.dbcKategorie.Name = "dbcKategorie"
        Me.dbcKategorie.Parameters.Add(Me.dbpKategorieBenKurz)
        Me.dbcKategorie.Parameters.Add(Me.dbpKategorieAnmZeit)
        Me.dbcKategorie.Parameters.Add(Me.dbpKategorieDeleted)
        Me.dbcKategorie.Parameters.Add(Me.dbpKategorieIK)
        Me.dbcKategorie.PrimaryKey = "KAT_ID"
        Me.dbcKategorie.TableName = "ST_KATEGORIE"
        Me.dbcKategorie.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpKategorieBenKurz
        '
        Me.dbpKategorieBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpKategorieAnmZeit
        '
        Me.dbpKategorieAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpKategorieAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpKategorieDeleted
        '
        Me.dbpKategorieDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpKategorieDeleted.ParameterName = "@deleted"
        '
        'dbpKategorieIK
        '
        Me.dbpKategorieIK.ParameterName = "@ik"
        '
        'setHolidayColor
        '
        Me.setHolidayColor.DefaultValue = "SteelBlue"
        Me.setHolidayColor.Group = "Global"
        Me.setHolidayColor.SettingName = "FarbeFeiertag"
        '
        'setVacationColor
        '
        Me.setVacationColor.DefaultValue = "SteelBlue"
        Me.setVacationColor.Group = "Global"
        Me.setVacationColor.SettingName = "FarbeUrlaub"
        '
        'setTerminsucheModus
        '
        Me.setTerminsucheModus.DefaultValue = "Standard"
        Me.setTerminsucheModus.Group = "Terminsuche"
        Me.setTerminsucheModus.SettingName = "Modus"
        '
        'setTerminReserviert
        '
        Me.setTerminReserviert.DefaultValue = "DeepSkyBlue"
        Me.setTerminReserviert.Group = "TerminstatusColor"
        Me.setTerminReserviert.SettingName = "RESERVIERT"
        '
        'setTerminTerminiert
        '
        Me.setTerminTerminiert.DefaultValue = "Navy"
        Me.setTerminTerminiert.Group = "TerminstatusColor"
        Me.setTerminTerminiert.SettingName = "TERMINIERT"
        '
        'setTerminAbgesagt
        '
        Me.setTerminAbgesagt.DefaultValue = "DarkOrange"
        Me.setTerminAbgesagt.Group = "TerminstatusColor"
        Me.setTerminAbgesagt.SettingName = "ABGESAGT"
        '
        'setTerminWahrgenommen
        '
        Me.setTerminWahrgenommen.DefaultValue = "Green"
        Me.setTerminWahrgenommen.Group = "TerminstatusColor"
        Me.setTerminWahrgenommen.SettingName = "WAHRGENOMMEN"
        '
        'setTerminAusgefallen
        '
        Me.setTerminAusgefallen.DefaultValue = "OrangeRed"
        Me.setTerminAusgefallen.Group = "TerminstatusColor"
        Me.setTerminAusgefallen.SettingName = "AUSGEFALLEN"
        '
        'setTerminFrei
        '
        Me.setTerminFrei.DefaultValue = "White"
        Me.setTerminFrei.Group = "TerminstatusColor"
        Me.setTerminFrei.SettingName = "FREI"
        '
        'setTimeToolTip
        '
        Me.setTimeToolTip.DefaultValue = "True"
        Me.setTimeToolTip.Group = "Calendar"
        Me.setTimeToolTip.SettingName = "TimeToolTip"
        '
        'dbcCheckGruppeAuftragPatient
        '
        Me.dbcCheckGruppeAuftragPatient.CommandText = "set datefirst 1; select dbo.UDF_CHECK_GRUPPE_AUFTRAG_PATIENT(?,?,?)"
        Me.dbcCheckGruppeAuftragPatient.Name = "dbcCheckGruppeAuftragPatient"
        Me.dbcCheckGruppeAuftragPatient.Parameters.Add(Me.dbpCheckGruppeAuftragPatientGruppe)
        Me.dbcCheckGruppeAuftragPatient.Parameters.Add(Me.dbpCheckGruppeAuftragPatientAuftrag)
        Me.dbcCheckGruppeAuftragPatient.Parameters.Add(Me.dbpCheckGruppeAuftragPatientDatum)
        Me.dbcCheckGruppeAuftragPatient.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckGruppeAuftragPatientGruppe
        '
        Me.dbpCheckGruppeAuftragPatientGruppe.DbType = System.Data.DbType.[Int32]
        Me.dbpCheckGruppeAuftragPatientGruppe.ParameterName = "@gru_id"
        '
        'dbpCheckGruppeAuftragPatientAuftrag
        '
        Me.dbpCheckGruppeAuftragPatientAuftrag.DbType = System.Data.DbType.[Int32]
        Me.dbpCheckGruppeAuftragPatientAuftrag.ParameterName = "@auf_id"
        '
        'dbpCheckGruppeAuftragPatientDatum
        '
        Me.dbpCheckGruppeAuftragPatientDatum.DbType = System.Data.DbType.DateTime
        Me.dbpCheckGruppeAuftragPatientDatum.ParameterName = "@datum"
        '
        'dbcFillGruppeTerminPatient
        '
        Me.dbcFillGruppeTerminPatient.CommandText = "set datefirst 1; select * from dbo.UDF_FILL_GRUPPE_TERMIN_PATIENT(?,?,?)"
        Me.dbcFillGruppeTerminPatient.Name = "dbcFillGruppeTerminPatient"
        Me.dbcFillGruppeTerminPatient.Parameters.Add(Me.dbpFillGruppeTerminPatientPatient)
        Me.dbcFillGruppeTerminPatient.Parameters.Add(Me.dbpFillGruppeTerminPatientGruppe)
        Me.dbcFillGruppeTerminPatient.Parameters.Add(Me.dbpFillGruppeTerminPatientDatum)
        Me.dbcFillGruppeTerminPatient.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpFillGruppeTerminPatientPatient
        '
        Me.dbpFillGruppeTerminPatientPatient.DbType = System.Data.DbType.[Int32]
        Me.dbpFillGruppeTerminPatientPatient.ParameterName = "@pat_id"
        '
        'dbpFillGruppeTerminPatientGruppe
        '
        Me.dbpFillGruppeTerminPatientGruppe.DbType = System.Data.DbType.[Int32]
        Me.dbpFillGruppeTerminPatientGruppe.ParameterName = "@gru_id"
        '
        'dbpFillGruppeTerminPatientDatum
        '
        Me.dbpFillGruppeTerminPatientDatum.DbType = System.Data.DbType.DateTime
        Me.dbpFillGruppeTerminPatientDatum.ParameterName = "@datum"
        '
        'dbcRecalcAuftrag
        '
        Me.dbcRecalcAuftrag.CommandText = "PRC_RECALC_AUFTRAG"
        Me.dbcRecalcAuftrag.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcRecalcAuftrag.HasResult = False
        Me.dbcRecalcAuftrag.Name = "dbcRecalcAuftrag"
        Me.dbcRecalcAuftrag.Parameters.Add(Me.dbpRecalcAuftragAnmId)
        Me.dbcRecalcAuftrag.Parameters.Add(Me.dbpRecalcAuftragAufId)
        Me.dbcRecalcAuftrag.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpRecalcAuftragAnmId
        '
        Me.dbpRecalcAuftragAnmId.DbType = System.Data.DbType.[Int32]
        Me.dbpRecalcAuftragAnmId.ParameterName = "@anm_id"
        '
        'dbpRecalcAuftragAufId
        '
        Me.dbpRecalcAuftragAufId.DbType = System.Data.DbType.[Int32]
        Me.dbpRecalcAuftragAufId.ParameterName = "@id"
        '
        'setConfirmUpdate
        '
        Me.setConfirmUpdate.DefaultValue = "False"
        Me.setConfirmUpdate.Group = "Termin"
        Me.setConfirmUpdate.SettingName = "ConfirmUpdate"
        '
        'setCalendarRefresh
        '
        Me.setCalendarRefresh.DefaultValue = "Auto"
        Me.setCalendarRefresh.Group = "Calendar"
        Me.setCalendarRefresh.SettingName = "Refresh"
        '
        'dbcUpdateTerminMailed
        '
        Me.dbcUpdateTerminMailed.CommandText = "PRC_UPDATE_TERMIN_MAILED"
        Me.dbcUpdateTerminMailed.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdateTerminMailed.Name = "dbcUpdateTerminMailed"
        Me.dbcUpdateTerminMailed.Parameters.Add(Me.dbpUpdateTerminMailedBenKurz)
        Me.dbcUpdateTerminMailed.Parameters.Add(Me.dbpUpdateTerminMailedAnmZeit)
        Me.dbcUpdateTerminMailed.Parameters.Add(Me.dbpUpdateTerminMailedTerId)
        Me.dbcUpdateTerminMailed.Parameters.Add(Me.dbpUpdateTerminMailed)
        Me.dbcUpdateTerminMailed.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateTerminMailedBenKurz
        '
        Me.dbpUpdateTerminMailedBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateTerminMailedAnmZeit
        '
        Me.dbpUpdateTerminMailedAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateTerminMailedAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdateTerminMailedTerId
        '
        Me.dbpUpdateTerminMailedTerId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerminMailedTerId.ParameterName = "@id"
        '
        'dbpUpdateTerminMailed
        '
        Me.dbpUpdateTerminMailed.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateTerminMailed.ParameterName = "@mailed"
        '
        'dbcSelectTerminMailed
        '
        Me.dbcSelectTerminMailed.CommandText = "select TER_MAILED from ST_TERMIN where TER_ID = ?"
        Me.dbcSelectTerminMailed.Name = "dbcSelectTerminMailed"
        Me.dbcSelectTerminMailed.Parameters.Add(Me.dbpSelectTerminMailedTerId)
        Me.dbcSelectTerminMailed.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSelectTerminMailedTerId
        '
        Me.dbpSelectTerminMailedTerId.DbType = System.Data.DbType.[Int32]
        Me.dbpSelectTerminMailedTerId.ParameterName = "@ter_id"
        '
        'setIconMail
        '
        Me.setIconMail.DefaultValue = "True"
        Me.setIconMail.Group = "TerminIcon"
        Me.setIconMail.SettingName = "Mail"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_INSERT_TERMIN_HISTORIE"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateTerId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKatId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBemerkung)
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
        Me.dbpUpdateTerId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateTerId.ParameterName = "@ter_id"
        '
        'dbpUpdateKatId
        '
        Me.dbpUpdateKatId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateKatId.ParameterName = "@kat_id"
        '
        'dbpUpdateBemerkung
        '
        Me.dbpUpdateBemerkung.ParameterName = "@bemerkung"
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
        'setBeginn
        '
        Me.setBeginn.DefaultValue = "01.01.1900 07:00:00"
        Me.setBeginn.Group = "Global"
        Me.setBeginn.SettingName = "Beginn"
        '
        'setCellRightBorder
        '
        Me.setCellRightBorder.DefaultValue = "5"
        Me.setCellRightBorder.Group = "Calendar"
        Me.setCellRightBorder.SettingName = "CellRightBorder"
        '
        'setAutomoveRoom
        '
        Me.setAutomoveRoom.DefaultValue = "True"
        Me.setAutomoveRoom.Group = "Global"
        Me.setAutomoveRoom.SettingName = "AutomoveRoom"
        '
        'setAutomoveDevice
        '
        Me.setAutomoveDevice.DefaultValue = "True"
        Me.setAutomoveDevice.Group = "Global"
        Me.setAutomoveDevice.SettingName = "AutomoveDevice"
        '
        'setPatientValnotia
        '
        Me.setPatientValnotia.DefaultValue = "False"
        Me.setPatientValnotia.Group = "Extension"
        Me.setPatientValnotia.SettingName = "PatientValnotia"
        '
        'dbpUpdateTerminVideobehandlung
        '
        Me.dbpUpdateTerminVideobehandlung.DbType = System.Data.DbType.[Boolean]
        Me.dbpUpdateTerminVideobehandlung.ParameterName = "@videobehandlung"
        '
        'CalendarForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(492, 366)
        Me.Controls.Add(Me.panCalendar)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "CalendarForm"
        Me.Text = "Kalender"
        Me.CalendarHeader.ResumeLayout(False)
        Me.panCalendar.ResumeLayout(False)
        Me.panGrid.ResumeLayout(False)
        Me.panHeader.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
