Partial Public Class PatientValnotiaDialog
    Inherits Priderex.Control.FormBase

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PatientValnotiaDialog))
        Me.panTop = New Priderex.Control.PanelBase()
        Me.txtText = New System.Windows.Forms.TextBox()
        Me.lblBogenschiessen2 = New System.Windows.Forms.Label()
        Me.lblFussball = New System.Windows.Forms.Label()
        Me.calFussball = New Priderex.Control.CalendarComboBase()
        Me.chkFussball = New Priderex.Control.CheckBoxBase()
        Me.calBogenschiessen = New Priderex.Control.CalendarComboBase()
        Me.lblBogenschiessen3 = New System.Windows.Forms.Label()
        Me.numEssen10 = New Priderex.Control.IntegerUpDownBase()
        Me.lblEssen10 = New System.Windows.Forms.Label()
        Me.numEssen5 = New Priderex.Control.IntegerUpDownBase()
        Me.lblEssen5 = New System.Windows.Forms.Label()
        Me.numEssen9 = New Priderex.Control.IntegerUpDownBase()
        Me.lblEssen9 = New System.Windows.Forms.Label()
        Me.numEssen4 = New Priderex.Control.IntegerUpDownBase()
        Me.lblEssen4 = New System.Windows.Forms.Label()
        Me.numEssen8 = New Priderex.Control.IntegerUpDownBase()
        Me.lblEssen8 = New System.Windows.Forms.Label()
        Me.numEssen3 = New Priderex.Control.IntegerUpDownBase()
        Me.lblEssen3 = New System.Windows.Forms.Label()
        Me.numEssen7 = New Priderex.Control.IntegerUpDownBase()
        Me.lblEssen7 = New System.Windows.Forms.Label()
        Me.numEssen2 = New Priderex.Control.IntegerUpDownBase()
        Me.lblEssen2 = New System.Windows.Forms.Label()
        Me.numEssen6 = New Priderex.Control.IntegerUpDownBase()
        Me.lblEssen6 = New System.Windows.Forms.Label()
        Me.numEssen1 = New Priderex.Control.IntegerUpDownBase()
        Me.lblEssen1 = New System.Windows.Forms.Label()
        Me.numBogenschiessen = New Priderex.Control.IntegerUpDownBase()
        Me.lblBogenschiessen = New System.Windows.Forms.Label()
        Me.chkBetreuer = New Priderex.Control.CheckBoxBase()
        Me.chkShuttle = New Priderex.Control.CheckBoxBase()
        Me.calEssen = New Priderex.Control.CalendarComboBase()
        Me.lblEssenZeit = New System.Windows.Forms.Label()
        Me.lblEssen = New System.Windows.Forms.Label()
        Me.calHochseilgarten = New Priderex.Control.CalendarComboBase()
        Me.lblHochseilgarten = New System.Windows.Forms.Label()
        Me.chkHochseilgarten = New Priderex.Control.CheckBoxBase()
        Me.calKlettern = New Priderex.Control.CalendarComboBase()
        Me.lblKlettern = New System.Windows.Forms.Label()
        Me.chkKlettern = New Priderex.Control.CheckBoxBase()
        Me.cboPaket = New Priderex.Control.DbComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cboZeitwunsch = New Priderex.Control.DbComboBox()
        Me.lblZeitwunsch = New System.Windows.Forms.Label()
        Me.lblErwachsene = New System.Windows.Forms.Label()
        Me.numErwachsene = New Priderex.Control.IntegerUpDownBase()
        Me.lblKinder2 = New System.Windows.Forms.Label()
        Me.numKinder = New Priderex.Control.IntegerUpDownBase()
        Me.lblKinder = New System.Windows.Forms.Label()
        Me.lblDatum2 = New System.Windows.Forms.Label()
        Me.calDatum = New Priderex.Control.CalendarComboBase()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.lblAlter = New System.Windows.Forms.Label()
        Me.numAlter = New Priderex.Control.IntegerUpDownBase()
        Me.calGeburtstag = New Priderex.Control.CalendarComboBase()
        Me.lblGeburtstag = New System.Windows.Forms.Label()
        Me.txtVorname = New Priderex.Control.TextBoxBase()
        Me.lblVorname = New System.Windows.Forms.Label()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.lblPreis2 = New System.Windows.Forms.Label()
        Me.txtPreis = New System.Windows.Forms.TextBox()
        Me.lblPreis = New System.Windows.Forms.Label()
        Me.btnPrint = New System.Windows.Forms.Button()
        Me.btnCalc = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectPatId = New Priderex.Common.DbParameter()
        Me.dbcInsert = New Priderex.Common.DbCommand()
        Me.dbpInsertBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertPatId = New Priderex.Common.DbParameter()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdatePatId = New Priderex.Common.DbParameter()
        Me.dbpUpdateVorname = New Priderex.Common.DbParameter()
        Me.dbpUpdateGeburtsdatum = New Priderex.Common.DbParameter()
        Me.dbpUpdateDatum = New Priderex.Common.DbParameter()
        Me.dbpUpdateKinder = New Priderex.Common.DbParameter()
        Me.dbpUpdateErwachsene = New Priderex.Common.DbParameter()
        Me.dbpUpdateZeitwunsch = New Priderex.Common.DbParameter()
        Me.dbpUpdatePaket = New Priderex.Common.DbParameter()
        Me.dbpUpdateOptionHs = New Priderex.Common.DbParameter()
        Me.dbpUpdateOptionKl = New Priderex.Common.DbParameter()
        Me.dbpUpdateOptionFu = New Priderex.Common.DbParameter()
        Me.dbpUpdateOptionBo = New Priderex.Common.DbParameter()
        Me.dbpUpdateOptionSh = New Priderex.Common.DbParameter()
        Me.dbpUpdateOptionJb = New Priderex.Common.DbParameter()
        Me.dbpUpdateZeitEs = New Priderex.Common.DbParameter()
        Me.dbpUpdateZeitHs = New Priderex.Common.DbParameter()
        Me.dbpUpdateZeitKl = New Priderex.Common.DbParameter()
        Me.dbpUpdateZeitFu = New Priderex.Common.DbParameter()
        Me.dbpUpdateZeitBo = New Priderex.Common.DbParameter()
        Me.dbpUpdateEssen1 = New Priderex.Common.DbParameter()
        Me.dbpUpdateEssen2 = New Priderex.Common.DbParameter()
        Me.dbpUpdateEssen3 = New Priderex.Common.DbParameter()
        Me.dbpUpdateEssen4 = New Priderex.Common.DbParameter()
        Me.dbpUpdateEssen5 = New Priderex.Common.DbParameter()
        Me.dbpUpdateEssen6 = New Priderex.Common.DbParameter()
        Me.dbpUpdateEssen7 = New Priderex.Common.DbParameter()
        Me.dbpUpdateEssen8 = New Priderex.Common.DbParameter()
        Me.dbpUpdateEssen9 = New Priderex.Common.DbParameter()
        Me.dbpUpdateEssen10 = New Priderex.Common.DbParameter()
        Me.dbpUpdatePreis = New Priderex.Common.DbParameter()
        Me.dbpUpdateText = New Priderex.Common.DbParameter()
        Me.dtsPatientValnotia = New Priderex.Common.DbDataSet()
        Me.setValnotiaPartybox = New Priderex.TelteVex.Database.DbSetting()
        Me.setValnotiaHochseilgarten = New Priderex.TelteVex.Database.DbSetting()
        Me.setValnotiaKlettern = New Priderex.TelteVex.Database.DbSetting()
        Me.setValnotiaFussball = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcInsertTermin = New Priderex.Common.DbCommand()
        Me.dbpInsertTerminBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminTyp = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminBeginn = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminEnde = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminDauer = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminGesamtdauer = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminAufId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminPatId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminGruId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminGruMinimum = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminGruMaximum = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminKatId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminLgrId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminLeiId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminNewMitId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminNewRauId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminNewGerId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminSerId = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminVorbereitung = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminNachbereitung = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminHausbesuch = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminWegegeld = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminText = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminStatus = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminInit = New Priderex.Common.DbParameter()
        Me.dbpInsertTerminCheckPast = New Priderex.Common.DbParameter()
        Me.panTop.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.txtText)
        Me.panTop.Controls.Add(Me.lblBogenschiessen2)
        Me.panTop.Controls.Add(Me.lblFussball)
        Me.panTop.Controls.Add(Me.calFussball)
        Me.panTop.Controls.Add(Me.chkFussball)
        Me.panTop.Controls.Add(Me.calBogenschiessen)
        Me.panTop.Controls.Add(Me.lblBogenschiessen3)
        Me.panTop.Controls.Add(Me.numEssen10)
        Me.panTop.Controls.Add(Me.lblEssen10)
        Me.panTop.Controls.Add(Me.numEssen5)
        Me.panTop.Controls.Add(Me.lblEssen5)
        Me.panTop.Controls.Add(Me.numEssen9)
        Me.panTop.Controls.Add(Me.lblEssen9)
        Me.panTop.Controls.Add(Me.numEssen4)
        Me.panTop.Controls.Add(Me.lblEssen4)
        Me.panTop.Controls.Add(Me.numEssen8)
        Me.panTop.Controls.Add(Me.lblEssen8)
        Me.panTop.Controls.Add(Me.numEssen3)
        Me.panTop.Controls.Add(Me.lblEssen3)
        Me.panTop.Controls.Add(Me.numEssen7)
        Me.panTop.Controls.Add(Me.lblEssen7)
        Me.panTop.Controls.Add(Me.numEssen2)
        Me.panTop.Controls.Add(Me.lblEssen2)
        Me.panTop.Controls.Add(Me.numEssen6)
        Me.panTop.Controls.Add(Me.lblEssen6)
        Me.panTop.Controls.Add(Me.numEssen1)
        Me.panTop.Controls.Add(Me.lblEssen1)
        Me.panTop.Controls.Add(Me.numBogenschiessen)
        Me.panTop.Controls.Add(Me.lblBogenschiessen)
        Me.panTop.Controls.Add(Me.chkBetreuer)
        Me.panTop.Controls.Add(Me.chkShuttle)
        Me.panTop.Controls.Add(Me.calEssen)
        Me.panTop.Controls.Add(Me.lblEssenZeit)
        Me.panTop.Controls.Add(Me.lblEssen)
        Me.panTop.Controls.Add(Me.calHochseilgarten)
        Me.panTop.Controls.Add(Me.lblHochseilgarten)
        Me.panTop.Controls.Add(Me.chkHochseilgarten)
        Me.panTop.Controls.Add(Me.calKlettern)
        Me.panTop.Controls.Add(Me.lblKlettern)
        Me.panTop.Controls.Add(Me.chkKlettern)
        Me.panTop.Controls.Add(Me.cboPaket)
        Me.panTop.Controls.Add(Me.Label1)
        Me.panTop.Controls.Add(Me.cboZeitwunsch)
        Me.panTop.Controls.Add(Me.lblZeitwunsch)
        Me.panTop.Controls.Add(Me.lblErwachsene)
        Me.panTop.Controls.Add(Me.numErwachsene)
        Me.panTop.Controls.Add(Me.lblKinder2)
        Me.panTop.Controls.Add(Me.numKinder)
        Me.panTop.Controls.Add(Me.lblKinder)
        Me.panTop.Controls.Add(Me.lblDatum2)
        Me.panTop.Controls.Add(Me.calDatum)
        Me.panTop.Controls.Add(Me.lblDatum)
        Me.panTop.Controls.Add(Me.lblAlter)
        Me.panTop.Controls.Add(Me.numAlter)
        Me.panTop.Controls.Add(Me.calGeburtstag)
        Me.panTop.Controls.Add(Me.lblGeburtstag)
        Me.panTop.Controls.Add(Me.txtVorname)
        Me.panTop.Controls.Add(Me.lblVorname)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(602, 496)
        Me.panTop.TabIndex = 0
        Me.panTop.ValidateName = "Top"
        '
        'txtText
        '
        Me.txtText.Location = New System.Drawing.Point(13, 373)
        Me.txtText.Multiline = True
        Me.txtText.Name = "txtText"
        Me.txtText.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.txtText.Size = New System.Drawing.Size(577, 77)
        Me.txtText.TabIndex = 57
        '
        'lblBogenschiessen2
        '
        Me.lblBogenschiessen2.Location = New System.Drawing.Point(246, 220)
        Me.lblBogenschiessen2.Name = "lblBogenschiessen2"
        Me.lblBogenschiessen2.Size = New System.Drawing.Size(80, 13)
        Me.lblBogenschiessen2.TabIndex = 34
        Me.lblBogenschiessen2.Text = "Personen um"
        '
        'lblFussball
        '
        Me.lblFussball.Location = New System.Drawing.Point(206, 190)
        Me.lblFussball.Name = "lblFussball"
        Me.lblFussball.Size = New System.Drawing.Size(26, 13)
        Me.lblFussball.TabIndex = 28
        Me.lblFussball.Text = "Uhr"
        '
        'calFussball
        '
        Me.calFussball.CustomFormat = "HH:mm"
        Me.calFussball.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        Me.calFussball.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.calFussball.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calFussball.DropDownCalendar.Name = ""
        Me.calFussball.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calFussball.DropDownCalendar.TabIndex = 0
        Me.calFussball.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        Me.calFussball.IsNullDate = True
        Me.calFussball.Location = New System.Drawing.Point(130, 186)
        Me.calFussball.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calFussball.MaxValue = New Date(CType(0, Long))
        Me.calFussball.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calFussball.MinValue = New Date(CType(0, Long))
        Me.calFussball.Name = "calFussball"
        Me.calFussball.Nullable = True
        Me.calFussball.NullButtonText = "Kein"
        Me.calFussball.ShowDropDown = False
        Me.calFussball.ShowUpDown = True
        Me.calFussball.Size = New System.Drawing.Size(70, 20)
        Me.calFussball.TabIndex = 27
        Me.calFussball.TodayButtonText = "Heute"
        Me.calFussball.ValidateName = "Beginn"
        Me.calFussball.ValueFixed = False
        '
        'chkFussball
        '
        Me.chkFussball.Location = New System.Drawing.Point(12, 188)
        Me.chkFussball.Name = "chkFussball"
        Me.chkFussball.Size = New System.Drawing.Size(112, 16)
        Me.chkFussball.TabIndex = 26
        Me.chkFussball.Text = "Fußball um"
        '
        'calBogenschiessen
        '
        Me.calBogenschiessen.CustomFormat = "HH:mm"
        Me.calBogenschiessen.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        Me.calBogenschiessen.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.calBogenschiessen.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calBogenschiessen.DropDownCalendar.Name = ""
        Me.calBogenschiessen.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calBogenschiessen.DropDownCalendar.TabIndex = 0
        Me.calBogenschiessen.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        Me.calBogenschiessen.IsNullDate = True
        Me.calBogenschiessen.Location = New System.Drawing.Point(381, 216)
        Me.calBogenschiessen.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calBogenschiessen.MaxValue = New Date(CType(0, Long))
        Me.calBogenschiessen.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calBogenschiessen.MinValue = New Date(CType(0, Long))
        Me.calBogenschiessen.Name = "calBogenschiessen"
        Me.calBogenschiessen.Nullable = True
        Me.calBogenschiessen.NullButtonText = "Kein"
        Me.calBogenschiessen.ShowDropDown = False
        Me.calBogenschiessen.ShowUpDown = True
        Me.calBogenschiessen.Size = New System.Drawing.Size(70, 20)
        Me.calBogenschiessen.TabIndex = 35
        Me.calBogenschiessen.TodayButtonText = "Heute"
        Me.calBogenschiessen.ValidateName = "Beginn"
        Me.calBogenschiessen.ValueFixed = False
        '
        'lblBogenschiessen3
        '
        Me.lblBogenschiessen3.Location = New System.Drawing.Point(457, 220)
        Me.lblBogenschiessen3.Name = "lblBogenschiessen3"
        Me.lblBogenschiessen3.Size = New System.Drawing.Size(26, 13)
        Me.lblBogenschiessen3.TabIndex = 36
        Me.lblBogenschiessen3.Text = "Uhr"
        '
        'numEssen10
        '
        Me.numEssen10.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numEssen10.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numEssen10.Location = New System.Drawing.Point(381, 342)
        Me.numEssen10.Maximum = 99
        Me.numEssen10.Name = "numEssen10"
        Me.numEssen10.Size = New System.Drawing.Size(60, 20)
        Me.numEssen10.TabIndex = 56
        Me.numEssen10.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numEssen10.ValidateName = "Bogenschießen"
        '
        'lblEssen10
        '
        Me.lblEssen10.Location = New System.Drawing.Point(246, 346)
        Me.lblEssen10.Name = "lblEssen10"
        Me.lblEssen10.Size = New System.Drawing.Size(126, 13)
        Me.lblEssen10.TabIndex = 55
        Me.lblEssen10.Text = "Knabber-Teller"
        '
        'numEssen5
        '
        Me.numEssen5.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numEssen5.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numEssen5.Location = New System.Drawing.Point(130, 342)
        Me.numEssen5.Maximum = 99
        Me.numEssen5.Name = "numEssen5"
        Me.numEssen5.Size = New System.Drawing.Size(60, 20)
        Me.numEssen5.TabIndex = 46
        Me.numEssen5.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numEssen5.ValidateName = "Bogenschießen"
        '
        'lblEssen5
        '
        Me.lblEssen5.Location = New System.Drawing.Point(10, 346)
        Me.lblEssen5.Name = "lblEssen5"
        Me.lblEssen5.Size = New System.Drawing.Size(115, 13)
        Me.lblEssen5.TabIndex = 45
        Me.lblEssen5.Text = "Köttbülla"
        '
        'numEssen9
        '
        Me.numEssen9.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numEssen9.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numEssen9.Location = New System.Drawing.Point(381, 318)
        Me.numEssen9.Maximum = 99
        Me.numEssen9.Name = "numEssen9"
        Me.numEssen9.Size = New System.Drawing.Size(60, 20)
        Me.numEssen9.TabIndex = 54
        Me.numEssen9.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numEssen9.ValidateName = "Bogenschießen"
        '
        'lblEssen9
        '
        Me.lblEssen9.Location = New System.Drawing.Point(246, 322)
        Me.lblEssen9.Name = "lblEssen9"
        Me.lblEssen9.Size = New System.Drawing.Size(126, 13)
        Me.lblEssen9.TabIndex = 53
        Me.lblEssen9.Text = "Nasch-Teller"
        '
        'numEssen4
        '
        Me.numEssen4.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numEssen4.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numEssen4.Location = New System.Drawing.Point(130, 318)
        Me.numEssen4.Maximum = 99
        Me.numEssen4.Name = "numEssen4"
        Me.numEssen4.Size = New System.Drawing.Size(60, 20)
        Me.numEssen4.TabIndex = 44
        Me.numEssen4.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numEssen4.ValidateName = "Bogenschießen"
        '
        'lblEssen4
        '
        Me.lblEssen4.Location = New System.Drawing.Point(10, 322)
        Me.lblEssen4.Name = "lblEssen4"
        Me.lblEssen4.Size = New System.Drawing.Size(115, 13)
        Me.lblEssen4.TabIndex = 43
        Me.lblEssen4.Text = "Fischstäbchen"
        '
        'numEssen8
        '
        Me.numEssen8.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numEssen8.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numEssen8.Location = New System.Drawing.Point(381, 294)
        Me.numEssen8.Maximum = 99
        Me.numEssen8.Name = "numEssen8"
        Me.numEssen8.Size = New System.Drawing.Size(60, 20)
        Me.numEssen8.TabIndex = 52
        Me.numEssen8.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numEssen8.ValidateName = "Bogenschießen"
        '
        'lblEssen8
        '
        Me.lblEssen8.Location = New System.Drawing.Point(245, 298)
        Me.lblEssen8.Name = "lblEssen8"
        Me.lblEssen8.Size = New System.Drawing.Size(126, 13)
        Me.lblEssen8.TabIndex = 51
        Me.lblEssen8.Text = "Obstteller"
        '
        'numEssen3
        '
        Me.numEssen3.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numEssen3.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numEssen3.Location = New System.Drawing.Point(130, 294)
        Me.numEssen3.Maximum = 99
        Me.numEssen3.Name = "numEssen3"
        Me.numEssen3.Size = New System.Drawing.Size(60, 20)
        Me.numEssen3.TabIndex = 42
        Me.numEssen3.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numEssen3.ValidateName = "Bogenschießen"
        '
        'lblEssen3
        '
        Me.lblEssen3.Location = New System.Drawing.Point(9, 298)
        Me.lblEssen3.Name = "lblEssen3"
        Me.lblEssen3.Size = New System.Drawing.Size(115, 13)
        Me.lblEssen3.TabIndex = 41
        Me.lblEssen3.Text = "Penne Tomaten"
        '
        'numEssen7
        '
        Me.numEssen7.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numEssen7.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numEssen7.Location = New System.Drawing.Point(381, 270)
        Me.numEssen7.Maximum = 99
        Me.numEssen7.Name = "numEssen7"
        Me.numEssen7.Size = New System.Drawing.Size(60, 20)
        Me.numEssen7.TabIndex = 50
        Me.numEssen7.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numEssen7.ValidateName = "Bogenschießen"
        '
        'lblEssen7
        '
        Me.lblEssen7.Location = New System.Drawing.Point(245, 274)
        Me.lblEssen7.Name = "lblEssen7"
        Me.lblEssen7.Size = New System.Drawing.Size(126, 13)
        Me.lblEssen7.TabIndex = 49
        Me.lblEssen7.Text = "Kuchenteller"
        '
        'numEssen2
        '
        Me.numEssen2.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numEssen2.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numEssen2.Location = New System.Drawing.Point(130, 270)
        Me.numEssen2.Maximum = 99
        Me.numEssen2.Name = "numEssen2"
        Me.numEssen2.Size = New System.Drawing.Size(60, 20)
        Me.numEssen2.TabIndex = 40
        Me.numEssen2.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numEssen2.ValidateName = "Bogenschießen"
        '
        'lblEssen2
        '
        Me.lblEssen2.Location = New System.Drawing.Point(9, 274)
        Me.lblEssen2.Name = "lblEssen2"
        Me.lblEssen2.Size = New System.Drawing.Size(115, 13)
        Me.lblEssen2.TabIndex = 39
        Me.lblEssen2.Text = "Penne Bio"
        '
        'numEssen6
        '
        Me.numEssen6.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numEssen6.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numEssen6.Location = New System.Drawing.Point(381, 246)
        Me.numEssen6.Maximum = 99
        Me.numEssen6.Name = "numEssen6"
        Me.numEssen6.Size = New System.Drawing.Size(60, 20)
        Me.numEssen6.TabIndex = 48
        Me.numEssen6.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numEssen6.ValidateName = "Bogenschießen"
        '
        'lblEssen6
        '
        Me.lblEssen6.Location = New System.Drawing.Point(246, 250)
        Me.lblEssen6.Name = "lblEssen6"
        Me.lblEssen6.Size = New System.Drawing.Size(126, 13)
        Me.lblEssen6.TabIndex = 47
        Me.lblEssen6.Text = "Gemüsesticks"
        '
        'numEssen1
        '
        Me.numEssen1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numEssen1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numEssen1.Location = New System.Drawing.Point(130, 246)
        Me.numEssen1.Maximum = 99
        Me.numEssen1.Name = "numEssen1"
        Me.numEssen1.Size = New System.Drawing.Size(60, 20)
        Me.numEssen1.TabIndex = 38
        Me.numEssen1.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numEssen1.ValidateName = "Bogenschießen"
        '
        'lblEssen1
        '
        Me.lblEssen1.Location = New System.Drawing.Point(10, 250)
        Me.lblEssen1.Name = "lblEssen1"
        Me.lblEssen1.Size = New System.Drawing.Size(115, 13)
        Me.lblEssen1.TabIndex = 37
        Me.lblEssen1.Text = "Chicken Nuggets"
        '
        'numBogenschiessen
        '
        Me.numBogenschiessen.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numBogenschiessen.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numBogenschiessen.Location = New System.Drawing.Point(130, 216)
        Me.numBogenschiessen.Maximum = 99
        Me.numBogenschiessen.Name = "numBogenschiessen"
        Me.numBogenschiessen.Size = New System.Drawing.Size(60, 20)
        Me.numBogenschiessen.TabIndex = 33
        Me.numBogenschiessen.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numBogenschiessen.ValidateName = "Bogenschießen"
        '
        'lblBogenschiessen
        '
        Me.lblBogenschiessen.Location = New System.Drawing.Point(10, 220)
        Me.lblBogenschiessen.Name = "lblBogenschiessen"
        Me.lblBogenschiessen.Size = New System.Drawing.Size(119, 13)
        Me.lblBogenschiessen.TabIndex = 32
        Me.lblBogenschiessen.Text = "Bogenschießen"
        '
        'chkBetreuer
        '
        Me.chkBetreuer.Location = New System.Drawing.Point(381, 128)
        Me.chkBetreuer.Name = "chkBetreuer"
        Me.chkBetreuer.Size = New System.Drawing.Size(116, 16)
        Me.chkBetreuer.TabIndex = 19
        Me.chkBetreuer.Text = "Valnotia-Betreuer"
        '
        'chkShuttle
        '
        Me.chkShuttle.Location = New System.Drawing.Point(249, 128)
        Me.chkShuttle.Name = "chkShuttle"
        Me.chkShuttle.Size = New System.Drawing.Size(116, 16)
        Me.chkShuttle.TabIndex = 18
        Me.chkShuttle.Text = "Shuttle-Service"
        '
        'calEssen
        '
        Me.calEssen.CustomFormat = "HH:mm"
        Me.calEssen.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        Me.calEssen.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.calEssen.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calEssen.DropDownCalendar.Name = ""
        Me.calEssen.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calEssen.DropDownCalendar.TabIndex = 0
        Me.calEssen.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        Me.calEssen.IsNullDate = True
        Me.calEssen.Location = New System.Drawing.Point(381, 186)
        Me.calEssen.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calEssen.MaxValue = New Date(CType(0, Long))
        Me.calEssen.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calEssen.MinValue = New Date(CType(0, Long))
        Me.calEssen.Name = "calEssen"
        Me.calEssen.Nullable = True
        Me.calEssen.NullButtonText = "Kein"
        Me.calEssen.ShowDropDown = False
        Me.calEssen.ShowUpDown = True
        Me.calEssen.Size = New System.Drawing.Size(70, 20)
        Me.calEssen.TabIndex = 30
        Me.calEssen.TodayButtonText = "Heute"
        Me.calEssen.ValidateName = "Beginn"
        Me.calEssen.ValueFixed = False
        '
        'lblEssenZeit
        '
        Me.lblEssenZeit.Location = New System.Drawing.Point(457, 190)
        Me.lblEssenZeit.Name = "lblEssenZeit"
        Me.lblEssenZeit.Size = New System.Drawing.Size(26, 13)
        Me.lblEssenZeit.TabIndex = 31
        Me.lblEssenZeit.Text = "Uhr"
        '
        'lblEssen
        '
        Me.lblEssen.Location = New System.Drawing.Point(246, 190)
        Me.lblEssen.Name = "lblEssen"
        Me.lblEssen.Size = New System.Drawing.Size(100, 13)
        Me.lblEssen.TabIndex = 29
        Me.lblEssen.Text = "Essen um"
        '
        'calHochseilgarten
        '
        Me.calHochseilgarten.CustomFormat = "HH:mm"
        Me.calHochseilgarten.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        Me.calHochseilgarten.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.calHochseilgarten.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calHochseilgarten.DropDownCalendar.Name = ""
        Me.calHochseilgarten.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calHochseilgarten.DropDownCalendar.TabIndex = 0
        Me.calHochseilgarten.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        Me.calHochseilgarten.IsNullDate = True
        Me.calHochseilgarten.Location = New System.Drawing.Point(381, 156)
        Me.calHochseilgarten.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calHochseilgarten.MaxValue = New Date(CType(0, Long))
        Me.calHochseilgarten.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calHochseilgarten.MinValue = New Date(CType(0, Long))
        Me.calHochseilgarten.Name = "calHochseilgarten"
        Me.calHochseilgarten.Nullable = True
        Me.calHochseilgarten.NullButtonText = "Kein"
        Me.calHochseilgarten.ShowDropDown = False
        Me.calHochseilgarten.ShowUpDown = True
        Me.calHochseilgarten.Size = New System.Drawing.Size(70, 20)
        Me.calHochseilgarten.TabIndex = 24
        Me.calHochseilgarten.TodayButtonText = "Heute"
        Me.calHochseilgarten.ValidateName = "Beginn"
        Me.calHochseilgarten.ValueFixed = False
        '
        'lblHochseilgarten
        '
        Me.lblHochseilgarten.Location = New System.Drawing.Point(457, 160)
        Me.lblHochseilgarten.Name = "lblHochseilgarten"
        Me.lblHochseilgarten.Size = New System.Drawing.Size(26, 13)
        Me.lblHochseilgarten.TabIndex = 25
        Me.lblHochseilgarten.Text = "Uhr"
        '
        'chkHochseilgarten
        '
        Me.chkHochseilgarten.Location = New System.Drawing.Point(249, 158)
        Me.chkHochseilgarten.Name = "chkHochseilgarten"
        Me.chkHochseilgarten.Size = New System.Drawing.Size(126, 16)
        Me.chkHochseilgarten.TabIndex = 23
        Me.chkHochseilgarten.Text = "Hochseilgarten um"
        '
        'calKlettern
        '
        Me.calKlettern.CustomFormat = "HH:mm"
        Me.calKlettern.DateFormat = Janus.Windows.CalendarCombo.DateFormat.Custom
        Me.calKlettern.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
        Me.calKlettern.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calKlettern.DropDownCalendar.Name = ""
        Me.calKlettern.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calKlettern.DropDownCalendar.TabIndex = 0
        Me.calKlettern.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        Me.calKlettern.IsNullDate = True
        Me.calKlettern.Location = New System.Drawing.Point(130, 156)
        Me.calKlettern.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calKlettern.MaxValue = New Date(CType(0, Long))
        Me.calKlettern.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calKlettern.MinValue = New Date(CType(0, Long))
        Me.calKlettern.Name = "calKlettern"
        Me.calKlettern.Nullable = True
        Me.calKlettern.NullButtonText = "Kein"
        Me.calKlettern.ShowDropDown = False
        Me.calKlettern.ShowUpDown = True
        Me.calKlettern.Size = New System.Drawing.Size(70, 20)
        Me.calKlettern.TabIndex = 21
        Me.calKlettern.TodayButtonText = "Heute"
        Me.calKlettern.ValidateName = "Beginn Klettern"
        Me.calKlettern.ValueFixed = False
        '
        'lblKlettern
        '
        Me.lblKlettern.Location = New System.Drawing.Point(206, 160)
        Me.lblKlettern.Name = "lblKlettern"
        Me.lblKlettern.Size = New System.Drawing.Size(26, 13)
        Me.lblKlettern.TabIndex = 22
        Me.lblKlettern.Text = "Uhr"
        '
        'chkKlettern
        '
        Me.chkKlettern.Location = New System.Drawing.Point(12, 158)
        Me.chkKlettern.Name = "chkKlettern"
        Me.chkKlettern.Size = New System.Drawing.Size(98, 16)
        Me.chkKlettern.TabIndex = 20
        Me.chkKlettern.Text = "Klettern um"
        '
        'cboPaket
        '
        Me.cboPaket.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboPaket.FormattingEnabled = True
        Me.cboPaket.Items.AddRange(New Object() {"Bronze", "Silber", "Gold", "Platin"})
        Me.cboPaket.Location = New System.Drawing.Point(130, 126)
        Me.cboPaket.Name = "cboPaket"
        Me.cboPaket.Size = New System.Drawing.Size(100, 21)
        Me.cboPaket.TabIndex = 17
        Me.cboPaket.ValidateName = "Zeitwunsch"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 130)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(83, 13)
        Me.Label1.TabIndex = 16
        Me.Label1.Text = "Party-Paket"
        '
        'cboZeitwunsch
        '
        Me.cboZeitwunsch.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboZeitwunsch.FormattingEnabled = True
        Me.cboZeitwunsch.Items.AddRange(New Object() {"Montag-Freitag 15.00 - 19.00 Uhr", "Samstag/Sonntag/Feiertag 10.00 - 14.00 Uhr", "Samstag/Sonntag/Feiertag 15.00 - 19.00 Uhr"})
        Me.cboZeitwunsch.Location = New System.Drawing.Point(203, 96)
        Me.cboZeitwunsch.Name = "cboZeitwunsch"
        Me.cboZeitwunsch.Size = New System.Drawing.Size(268, 21)
        Me.cboZeitwunsch.TabIndex = 15
        Me.cboZeitwunsch.ValidateName = "Zeitwunsch"
        '
        'lblZeitwunsch
        '
        Me.lblZeitwunsch.Location = New System.Drawing.Point(10, 100)
        Me.lblZeitwunsch.Name = "lblZeitwunsch"
        Me.lblZeitwunsch.Size = New System.Drawing.Size(178, 13)
        Me.lblZeitwunsch.TabIndex = 14
        Me.lblZeitwunsch.Text = "Ich möchte zu folgender Zeit feiern"
        '
        'lblErwachsene
        '
        Me.lblErwachsene.Location = New System.Drawing.Point(345, 70)
        Me.lblErwachsene.Name = "lblErwachsene"
        Me.lblErwachsene.Size = New System.Drawing.Size(71, 13)
        Me.lblErwachsene.TabIndex = 13
        Me.lblErwachsene.Text = "Erwachsene"
        '
        'numErwachsene
        '
        Me.numErwachsene.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numErwachsene.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numErwachsene.BackColor = System.Drawing.SystemColors.Info
        Me.numErwachsene.Location = New System.Drawing.Point(274, 66)
        Me.numErwachsene.Maximum = 99
        Me.numErwachsene.Minimum = 1
        Me.numErwachsene.Name = "numErwachsene"
        Me.numErwachsene.Required = True
        Me.numErwachsene.Size = New System.Drawing.Size(60, 20)
        Me.numErwachsene.TabIndex = 12
        Me.numErwachsene.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numErwachsene.ValidateName = "Erwachsene"
        Me.numErwachsene.Value = 1
        '
        'lblKinder2
        '
        Me.lblKinder2.Location = New System.Drawing.Point(200, 70)
        Me.lblKinder2.Name = "lblKinder2"
        Me.lblKinder2.Size = New System.Drawing.Size(66, 13)
        Me.lblKinder2.TabIndex = 11
        Me.lblKinder2.Text = "Kinder und"
        '
        'numKinder
        '
        Me.numKinder.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numKinder.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numKinder.BackColor = System.Drawing.SystemColors.Info
        Me.numKinder.Location = New System.Drawing.Point(130, 66)
        Me.numKinder.Maximum = 99
        Me.numKinder.Minimum = 1
        Me.numKinder.Name = "numKinder"
        Me.numKinder.Required = True
        Me.numKinder.Size = New System.Drawing.Size(60, 20)
        Me.numKinder.TabIndex = 10
        Me.numKinder.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numKinder.ValidateName = "Kinder"
        Me.numKinder.Value = 1
        '
        'lblKinder
        '
        Me.lblKinder.Location = New System.Drawing.Point(10, 70)
        Me.lblKinder.Name = "lblKinder"
        Me.lblKinder.Size = New System.Drawing.Size(114, 13)
        Me.lblKinder.TabIndex = 9
        Me.lblKinder.Text = "Wir sind zusammen"
        '
        'lblDatum2
        '
        Me.lblDatum2.Location = New System.Drawing.Point(236, 40)
        Me.lblDatum2.Name = "lblDatum2"
        Me.lblDatum2.Size = New System.Drawing.Size(92, 13)
        Me.lblDatum2.TabIndex = 8
        Me.lblDatum2.Text = "im Valnotia feiern."
        '
        'calDatum
        '
        Me.calDatum.DropDownCalendar.FirstMonth = New Date(2008, 2, 1, 0, 0, 0, 0)
        Me.calDatum.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calDatum.DropDownCalendar.Name = ""
        Me.calDatum.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calDatum.DropDownCalendar.TabIndex = 0
        Me.calDatum.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        Me.calDatum.EditStyle = Janus.Windows.CalendarCombo.EditStyle.TextBoxWithDropDown
        Me.calDatum.IsNullDate = True
        Me.calDatum.Location = New System.Drawing.Point(130, 36)
        Me.calDatum.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calDatum.MaxValue = New Date(CType(0, Long))
        Me.calDatum.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calDatum.MinValue = New Date(CType(0, Long))
        Me.calDatum.Name = "calDatum"
        Me.calDatum.Nullable = True
        Me.calDatum.NullButtonText = "Kein"
        Me.calDatum.Size = New System.Drawing.Size(100, 20)
        Me.calDatum.TabIndex = 7
        Me.calDatum.TodayButtonText = "Heute"
        Me.calDatum.ValidateName = "Geburtstag"
        Me.calDatum.ValueFixed = False
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 40)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(100, 13)
        Me.lblDatum.TabIndex = 6
        Me.lblDatum.Text = "Ich möchte am"
        '
        'lblAlter
        '
        Me.lblAlter.Location = New System.Drawing.Point(543, 10)
        Me.lblAlter.Name = "lblAlter"
        Me.lblAlter.Size = New System.Drawing.Size(56, 13)
        Me.lblAlter.TabIndex = 5
        Me.lblAlter.Text = "Jahre alt."
        '
        'numAlter
        '
        Me.numAlter.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numAlter.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numAlter.BackColor = System.Drawing.SystemColors.Info
        Me.numAlter.Location = New System.Drawing.Point(477, 6)
        Me.numAlter.Name = "numAlter"
        Me.numAlter.Required = True
        Me.numAlter.Size = New System.Drawing.Size(60, 20)
        Me.numAlter.TabIndex = 4
        Me.numAlter.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numAlter.ValidateName = "Alter"
        '
        'calGeburtstag
        '
        Me.calGeburtstag.BackColor = System.Drawing.SystemColors.Info
        Me.calGeburtstag.DropDownCalendar.FirstMonth = New Date(2008, 2, 1, 0, 0, 0, 0)
        Me.calGeburtstag.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calGeburtstag.DropDownCalendar.Name = ""
        Me.calGeburtstag.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calGeburtstag.DropDownCalendar.TabIndex = 0
        Me.calGeburtstag.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.VS2005
        Me.calGeburtstag.EditStyle = Janus.Windows.CalendarCombo.EditStyle.TextBoxWithDropDown
        Me.calGeburtstag.IsNullDate = True
        Me.calGeburtstag.Location = New System.Drawing.Point(371, 6)
        Me.calGeburtstag.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
        Me.calGeburtstag.MaxValue = New Date(CType(0, Long))
        Me.calGeburtstag.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calGeburtstag.MinValue = New Date(CType(0, Long))
        Me.calGeburtstag.Name = "calGeburtstag"
        Me.calGeburtstag.Nullable = True
        Me.calGeburtstag.NullButtonText = "Kein"
        Me.calGeburtstag.Required = True
        Me.calGeburtstag.Size = New System.Drawing.Size(100, 20)
        Me.calGeburtstag.TabIndex = 3
        Me.calGeburtstag.TodayButtonText = "Heute"
        Me.calGeburtstag.ValidateName = "Geburtstag"
        Me.calGeburtstag.ValueFixed = False
        '
        'lblGeburtstag
        '
        Me.lblGeburtstag.Location = New System.Drawing.Point(285, 10)
        Me.lblGeburtstag.Name = "lblGeburtstag"
        Me.lblGeburtstag.Size = New System.Drawing.Size(80, 13)
        Me.lblGeburtstag.TabIndex = 2
        Me.lblGeburtstag.Text = "und werde am"
        '
        'txtVorname
        '
        Me.txtVorname.BackColor = System.Drawing.SystemColors.Info
        Me.txtVorname.Location = New System.Drawing.Point(130, 6)
        Me.txtVorname.MaxLength = 20
        Me.txtVorname.Name = "txtVorname"
        Me.txtVorname.Required = True
        Me.txtVorname.Size = New System.Drawing.Size(150, 20)
        Me.txtVorname.TabIndex = 1
        Me.txtVorname.ValidateName = "Vorname"
        '
        'lblVorname
        '
        Me.lblVorname.Location = New System.Drawing.Point(10, 10)
        Me.lblVorname.Name = "lblVorname"
        Me.lblVorname.Size = New System.Drawing.Size(100, 13)
        Me.lblVorname.TabIndex = 0
        Me.lblVorname.Text = "Ich heiße (Kind)"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.lblPreis2)
        Me.panBottom.Controls.Add(Me.txtPreis)
        Me.panBottom.Controls.Add(Me.lblPreis)
        Me.panBottom.Controls.Add(Me.btnPrint)
        Me.panBottom.Controls.Add(Me.btnCalc)
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnOK)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 456)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(602, 40)
        Me.panBottom.TabIndex = 1
        '
        'lblPreis2
        '
        Me.lblPreis2.Location = New System.Drawing.Point(116, 11)
        Me.lblPreis2.Name = "lblPreis2"
        Me.lblPreis2.Size = New System.Drawing.Size(25, 13)
        Me.lblPreis2.TabIndex = 2
        Me.lblPreis2.Text = "€"
        '
        'txtPreis
        '
        Me.txtPreis.Location = New System.Drawing.Point(52, 8)
        Me.txtPreis.Name = "txtPreis"
        Me.txtPreis.Size = New System.Drawing.Size(58, 20)
        Me.txtPreis.TabIndex = 1
        '
        'lblPreis
        '
        Me.lblPreis.Location = New System.Drawing.Point(12, 12)
        Me.lblPreis.Name = "lblPreis"
        Me.lblPreis.Size = New System.Drawing.Size(34, 13)
        Me.lblPreis.TabIndex = 0
        Me.lblPreis.Text = "Preis"
        '
        'btnPrint
        '
        Me.btnPrint.Location = New System.Drawing.Point(342, 7)
        Me.btnPrint.Name = "btnPrint"
        Me.btnPrint.Size = New System.Drawing.Size(80, 24)
        Me.btnPrint.TabIndex = 4
        Me.btnPrint.Text = "Drucken"
        Me.btnPrint.UseVisualStyleBackColor = True
        '
        'btnCalc
        '
        Me.btnCalc.Location = New System.Drawing.Point(147, 6)
        Me.btnCalc.Name = "btnCalc"
        Me.btnCalc.Size = New System.Drawing.Size(75, 23)
        Me.btnCalc.TabIndex = 3
        Me.btnCalc.Text = "Berechnen"
        Me.btnCalc.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(514, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(428, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "SELECT * FROM ST_PATIENT_VALNOTIA WHERE PJI_PAT_ID = ?"
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectPatId)
        Me.dbcSelect.PrimaryKey = "PJI_ID"
        Me.dbcSelect.TableName = "ST_PATIENT_VALNOTIA"
        Me.dbcSelect.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSelectPatId
        '
        Me.dbpSelectPatId.DbType = System.Data.DbType.Int32
        Me.dbpSelectPatId.ParameterName = "@pat_id"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_PATIENT_VALNOTIA"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertPatId)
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
        'dbpInsertPatId
        '
        Me.dbpInsertPatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertPatId.ParameterName = "@pat_id"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_PATIENT_VALNOTIA"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdatePatId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateVorname)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateGeburtsdatum)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateDatum)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKinder)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateErwachsene)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateZeitwunsch)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdatePaket)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateOptionHs)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateOptionKl)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateOptionFu)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateOptionBo)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateOptionSh)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateOptionJb)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateZeitEs)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateZeitHs)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateZeitKl)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateZeitFu)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateZeitBo)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEssen1)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEssen2)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEssen3)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEssen4)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEssen5)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEssen6)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEssen7)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEssen8)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEssen9)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateEssen10)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdatePreis)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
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
        'dbpUpdatePatId
        '
        Me.dbpUpdatePatId.DbType = System.Data.DbType.Int32
        Me.dbpUpdatePatId.ParameterName = "@pat_id"
        '
        'dbpUpdateVorname
        '
        Me.dbpUpdateVorname.ParameterName = "@vorname"
        '
        'dbpUpdateGeburtsdatum
        '
        Me.dbpUpdateGeburtsdatum.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateGeburtsdatum.ParameterName = "@geburtsdatum"
        '
        'dbpUpdateDatum
        '
        Me.dbpUpdateDatum.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateDatum.ParameterName = "@datum"
        '
        'dbpUpdateKinder
        '
        Me.dbpUpdateKinder.DbType = System.Data.DbType.Int32
        Me.dbpUpdateKinder.ParameterName = "@kinder"
        '
        'dbpUpdateErwachsene
        '
        Me.dbpUpdateErwachsene.DbType = System.Data.DbType.Int32
        Me.dbpUpdateErwachsene.ParameterName = "@erwachsene"
        '
        'dbpUpdateZeitwunsch
        '
        Me.dbpUpdateZeitwunsch.DbType = System.Data.DbType.Int32
        Me.dbpUpdateZeitwunsch.ParameterName = "@zeitwunsch"
        '
        'dbpUpdatePaket
        '
        Me.dbpUpdatePaket.ParameterName = "@paket"
        '
        'dbpUpdateOptionHs
        '
        Me.dbpUpdateOptionHs.DbType = System.Data.DbType.Int32
        Me.dbpUpdateOptionHs.ParameterName = "@option_hs"
        '
        'dbpUpdateOptionKl
        '
        Me.dbpUpdateOptionKl.ParameterName = "@option_kl"
        '
        'dbpUpdateOptionFu
        '
        Me.dbpUpdateOptionFu.DbType = System.Data.DbType.Int32
        Me.dbpUpdateOptionFu.ParameterName = "@option_fu"
        '
        'dbpUpdateOptionBo
        '
        Me.dbpUpdateOptionBo.DbType = System.Data.DbType.Int32
        Me.dbpUpdateOptionBo.ParameterName = "@option_bo"
        '
        'dbpUpdateOptionSh
        '
        Me.dbpUpdateOptionSh.DbType = System.Data.DbType.Int32
        Me.dbpUpdateOptionSh.ParameterName = "@option_sh"
        '
        'dbpUpdateOptionJb
        '
        Me.dbpUpdateOptionJb.DbType = System.Data.DbType.Int32
        Me.dbpUpdateOptionJb.ParameterName = "@option_jb"
        '
        'dbpUpdateZeitEs
        '
        Me.dbpUpdateZeitEs.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateZeitEs.ParameterName = "@zeit_es"
        '
        'dbpUpdateZeitHs
        '
        Me.dbpUpdateZeitHs.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateZeitHs.ParameterName = "@zeit_hs"
        '
        'dbpUpdateZeitKl
        '
        Me.dbpUpdateZeitKl.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateZeitKl.ParameterName = "@zeit_kl"
        '
        'dbpUpdateZeitFu
        '
        Me.dbpUpdateZeitFu.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateZeitFu.ParameterName = "@zeit_fu"
        '
        'dbpUpdateZeitBo
        '
        Me.dbpUpdateZeitBo.DbType = System.Data.DbType.DateTime
        Me.dbpUpdateZeitBo.ParameterName = "@zeit_bo"
        '
        'dbpUpdateEssen1
        '
        Me.dbpUpdateEssen1.DbType = System.Data.DbType.Int32
        Me.dbpUpdateEssen1.ParameterName = "@essen_1"
        '
        'dbpUpdateEssen2
        '
        Me.dbpUpdateEssen2.DbType = System.Data.DbType.Int32
        Me.dbpUpdateEssen2.ParameterName = "@essen_2"
        '
        'dbpUpdateEssen3
        '
        Me.dbpUpdateEssen3.DbType = System.Data.DbType.Int32
        Me.dbpUpdateEssen3.ParameterName = "@essen_3"
        '
        'dbpUpdateEssen4
        '
        Me.dbpUpdateEssen4.DbType = System.Data.DbType.Int32
        Me.dbpUpdateEssen4.ParameterName = "@essen_4"
        '
        'dbpUpdateEssen5
        '
        Me.dbpUpdateEssen5.DbType = System.Data.DbType.Int32
        Me.dbpUpdateEssen5.ParameterName = "@essen_5"
        '
        'dbpUpdateEssen6
        '
        Me.dbpUpdateEssen6.DbType = System.Data.DbType.Int32
        Me.dbpUpdateEssen6.ParameterName = "@essen_6"
        '
        'dbpUpdateEssen7
        '
        Me.dbpUpdateEssen7.DbType = System.Data.DbType.Int32
        Me.dbpUpdateEssen7.ParameterName = "@essen_7"
        '
        'dbpUpdateEssen8
        '
        Me.dbpUpdateEssen8.DbType = System.Data.DbType.Int32
        Me.dbpUpdateEssen8.ParameterName = "@essen_8"
        '
        'dbpUpdateEssen9
        '
        Me.dbpUpdateEssen9.DbType = System.Data.DbType.Int32
        Me.dbpUpdateEssen9.ParameterName = "@essen_9"
        '
        'dbpUpdateEssen10
        '
        Me.dbpUpdateEssen10.DbType = System.Data.DbType.Int32
        Me.dbpUpdateEssen10.ParameterName = "@essen_10"
        '
        'dbpUpdatePreis
        '
        Me.dbpUpdatePreis.DbType = System.Data.DbType.Decimal
        Me.dbpUpdatePreis.ParameterName = "@preis"
        '
        'dbpUpdateText
        '
        Me.dbpUpdateText.ParameterName = "@text"
        '
        'dtsPatientValnotia
        '
        Me.dtsPatientValnotia.DataMember = "ST_PATIENT_VALNOTIA"
        Me.dtsPatientValnotia.IndexMember = ""
        Me.dtsPatientValnotia.IndexValue = Nothing
        Me.dtsPatientValnotia.Name = "dtsPatientValnotia"
        '
        'setValnotiaPartybox
        '
        Me.setValnotiaPartybox.DefaultValue = "P"
        Me.setValnotiaPartybox.Group = "Valnotia"
        Me.setValnotiaPartybox.SettingName = "Partybox"
        '
        'setValnotiaHochseilgarten
        '
        Me.setValnotiaHochseilgarten.DefaultValue = "H"
        Me.setValnotiaHochseilgarten.Group = "Valnotia"
        Me.setValnotiaHochseilgarten.SettingName = "Hochseilgarten"
        '
        'setValnotiaKlettern
        '
        Me.setValnotiaKlettern.DefaultValue = "K"
        Me.setValnotiaKlettern.Group = "Valnotia"
        Me.setValnotiaKlettern.SettingName = "Klettern"
        '
        'setValnotiaFussball
        '
        Me.setValnotiaFussball.DefaultValue = "F"
        Me.setValnotiaFussball.Group = "Valnotia"
        Me.setValnotiaFussball.SettingName = "Fussball"
        '
        'dbcInsertTermin
        '
        Me.dbcInsertTermin.CommandText = "PRC_INSERT_TERMIN"
        Me.dbcInsertTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertTermin.HasResult = False
        Me.dbcInsertTermin.Name = "dbcInsertTermin"
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminBenKurz)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminAnmZeit)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminTyp)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminBeginn)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminEnde)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminDauer)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminGesamtdauer)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminAufId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminPatId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminGruId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminGruMinimum)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminGruMaximum)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminKatId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminLgrId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminLeiId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminMitId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminRauId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminGerId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminNewMitId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminNewRauId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminNewGerId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminSerId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminVorbereitung)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminNachbereitung)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminHausbesuch)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminWegegeld)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminText)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminStatus)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminInit)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminCheckPast)
        Me.dbcInsertTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertTerminBenKurz
        '
        Me.dbpInsertTerminBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertTerminAnmZeit
        '
        Me.dbpInsertTerminAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertTerminAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertTerminTyp
        '
        Me.dbpInsertTerminTyp.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminTyp.ParameterName = "@typ"
        '
        'dbpInsertTerminBeginn
        '
        Me.dbpInsertTerminBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertTerminBeginn.ParameterName = "@beginn"
        '
        'dbpInsertTerminEnde
        '
        Me.dbpInsertTerminEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInsertTerminEnde.ParameterName = "@ende"
        '
        'dbpInsertTerminDauer
        '
        Me.dbpInsertTerminDauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminDauer.ParameterName = "@dauer"
        '
        'dbpInsertTerminGesamtdauer
        '
        Me.dbpInsertTerminGesamtdauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGesamtdauer.ParameterName = "@gesamtdauer"
        '
        'dbpInsertTerminAufId
        '
        Me.dbpInsertTerminAufId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminAufId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertTerminAufId.ParameterName = "@auf_id"
        '
        'dbpInsertTerminPatId
        '
        Me.dbpInsertTerminPatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminPatId.ParameterName = "@pat_id"
        '
        'dbpInsertTerminGruId
        '
        Me.dbpInsertTerminGruId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGruId.ParameterName = "@gru_id"
        '
        'dbpInsertTerminGruMinimum
        '
        Me.dbpInsertTerminGruMinimum.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGruMinimum.ParameterName = "@gru_minimum"
        '
        'dbpInsertTerminGruMaximum
        '
        Me.dbpInsertTerminGruMaximum.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGruMaximum.ParameterName = "@gru_maximum"
        '
        'dbpInsertTerminKatId
        '
        Me.dbpInsertTerminKatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminKatId.ParameterName = "@kat_id"
        '
        'dbpInsertTerminLgrId
        '
        Me.dbpInsertTerminLgrId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminLgrId.ParameterName = "@lgr_id"
        '
        'dbpInsertTerminLeiId
        '
        Me.dbpInsertTerminLeiId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminLeiId.ParameterName = "@lei_id"
        '
        'dbpInsertTerminMitId
        '
        Me.dbpInsertTerminMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminMitId.ParameterName = "@mit_id"
        '
        'dbpInsertTerminRauId
        '
        Me.dbpInsertTerminRauId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminRauId.ParameterName = "@rau_id"
        '
        'dbpInsertTerminGerId
        '
        Me.dbpInsertTerminGerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGerId.ParameterName = "@ger_id"
        '
        'dbpInsertTerminNewMitId
        '
        Me.dbpInsertTerminNewMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminNewMitId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertTerminNewMitId.ParameterName = "@new_mit_id"
        '
        'dbpInsertTerminNewRauId
        '
        Me.dbpInsertTerminNewRauId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminNewRauId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertTerminNewRauId.ParameterName = "@new_rau_id"
        '
        'dbpInsertTerminNewGerId
        '
        Me.dbpInsertTerminNewGerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminNewGerId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertTerminNewGerId.ParameterName = "@new_ger_id"
        '
        'dbpInsertTerminSerId
        '
        Me.dbpInsertTerminSerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminSerId.ParameterName = "@ser_id"
        '
        'dbpInsertTerminVorbereitung
        '
        Me.dbpInsertTerminVorbereitung.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminVorbereitung.ParameterName = "@vorbereitung"
        Me.dbpInsertTerminVorbereitung.Value = "False"
        '
        'dbpInsertTerminNachbereitung
        '
        Me.dbpInsertTerminNachbereitung.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminNachbereitung.ParameterName = "@nachbereitung"
        Me.dbpInsertTerminNachbereitung.Value = "False"
        '
        'dbpInsertTerminHausbesuch
        '
        Me.dbpInsertTerminHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminHausbesuch.ParameterName = "@hausbesuch"
        Me.dbpInsertTerminHausbesuch.Value = "False"
        '
        'dbpInsertTerminWegegeld
        '
        Me.dbpInsertTerminWegegeld.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminWegegeld.ParameterName = "@wegegeld"
        Me.dbpInsertTerminWegegeld.Value = "False"
        '
        'dbpInsertTerminText
        '
        Me.dbpInsertTerminText.ParameterName = "@test"
        '
        'dbpInsertTerminStatus
        '
        Me.dbpInsertTerminStatus.ParameterName = "@status"
        Me.dbpInsertTerminStatus.Value = "TERMINIERT"
        '
        'dbpInsertTerminInit
        '
        Me.dbpInsertTerminInit.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminInit.ParameterName = "@init"
        Me.dbpInsertTerminInit.Value = "True"
        '
        'dbpInsertTerminCheckPast
        '
        Me.dbpInsertTerminCheckPast.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminCheckPast.ParameterName = "@checkpast"
        Me.dbpInsertTerminCheckPast.Value = "False"
        '
        'PatientValnotiaDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(602, 496)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.panTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(618, 456)
        Me.Name = "PatientValnotiaDialog"
        Me.Text = "Geburtstagsbuchung"
        Me.panTop.ResumeLayout(False)
        Me.panTop.PerformLayout()
        Me.panBottom.ResumeLayout(False)
        Me.panBottom.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
