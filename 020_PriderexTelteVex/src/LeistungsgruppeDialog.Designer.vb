Partial Class LeistungsgruppeDialog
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
        Me.lblKurzname = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblAnzahl = New System.Windows.Forms.Label()
        Me.lblPreis = New System.Windows.Forms.Label()
        Me.lblLeistungen = New System.Windows.Forms.Label()
        Me.txtKurzname = New Priderex.Control.TextBoxBase()
        Me.txtName = New Priderex.Control.TextBoxBase()
        Me.numAnzahl = New Priderex.Control.NumericUpDownBase()
        Me.numPreis = New Priderex.Control.NumericUpDownBase()
        Me.chkVariabel = New System.Windows.Forms.CheckBox()
        Me.chkUnzip = New System.Windows.Forms.CheckBox()
        Me.chkInternet = New System.Windows.Forms.CheckBox()
        Me.grdLeistung = New Priderex.Control.GridExBase()
        Me.btnAddLeistung = New System.Windows.Forms.Button()
        Me.btnRemoveLeistung = New System.Windows.Forms.Button()
        Me.lblTarif = New System.Windows.Forms.Label()
        Me.grdTarif = New Priderex.Control.GridExBase()
        Me.btnAddTarif = New System.Windows.Forms.Button()
        Me.dbcTarif = New Priderex.Common.DbCommand()
        Me.dbpTarifId = New Priderex.Common.DbParameter()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dbcLeistung = New Priderex.Common.DbCommand()
        Me.dbpLeistungBenKurz = New Priderex.Common.DbParameter()
        Me.dbpLeistungAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpLeistungLgrId = New Priderex.Common.DbParameter()
        Me.dbcLeistungNeu = New Priderex.Common.DbCommand()
        Me.dbpLeistungNeuId = New Priderex.Common.DbParameter()
        Me.dbcInsert = New Priderex.Common.DbCommand()
        Me.dbpInsertBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertName = New Priderex.Common.DbParameter()
        Me.dbpInsertAnzahl = New Priderex.Common.DbParameter()
        Me.dbpInsertPreis = New Priderex.Common.DbParameter()
        Me.dbpInsertVariabel = New Priderex.Common.DbParameter()
        Me.dbpInsertUnzip = New Priderex.Common.DbParameter()
        Me.dbpInsertInternet = New Priderex.Common.DbParameter()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbpUpdateKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateName = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnzahl = New Priderex.Common.DbParameter()
        Me.dbpUpdatePreis = New Priderex.Common.DbParameter()
        Me.dbpUpdateVariabel = New Priderex.Common.DbParameter()
        Me.dbpUpdateUnzip = New Priderex.Common.DbParameter()
        Me.dbpUpdateInternet = New Priderex.Common.DbParameter()
        Me.dbcClear = New Priderex.Common.DbCommand()
        Me.dbpClearBenKurz = New Priderex.Common.DbParameter()
        Me.dbpClearAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpClearId = New Priderex.Common.DbParameter()
        Me.dbcInsertLeistung = New Priderex.Common.DbCommand()
        Me.dbpInsertLeistungBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertLeistungAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertLeistungLgrId = New Priderex.Common.DbParameter()
        Me.dbpInsertLeistungLeiId = New Priderex.Common.DbParameter()
        Me.dbpInsertLeistungAnzahl = New Priderex.Common.DbParameter()
        Me.dbpInsertLeistungFolge = New Priderex.Common.DbParameter()
        Me.dbcCheck = New Priderex.Common.DbCommand()
        Me.dbpCheckBenKurz = New Priderex.Common.DbParameter()
        Me.dbpCheckAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpCheckId = New Priderex.Common.DbParameter()
        Me.dbcDelete = New Priderex.Common.DbCommand()
        Me.dbpDeleteBenKurz = New Priderex.Common.DbParameter()
        Me.dbpDeleteAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpDeleteTableName = New Priderex.Common.DbParameter()
        Me.dbpDeletePrefix = New Priderex.Common.DbParameter()
        Me.dbpDeleteId = New Priderex.Common.DbParameter()
        Me.dtsLeistungsgruppe = New Priderex.Common.DbDataSet()
        Me.dtsLeistung = New Priderex.Common.DbDataSet()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        CType(Me.numAnzahl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.numPreis, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdLeistung, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""LGL_LEI_KURZ""><Caption>Kurzname</Caption><DataMember>LGL_LEI_KURZ</DataMember><EditType>NoEdit</EditType><Key>LGL_LEI_KURZ</Key><Position>0</Position><Width>90</Width></Column0><Column1 ID=""LGL_LEI_NAME""><Caption>Name</Caption><DataMember>LGL_LEI_NAME</DataMember><EditType>NoEdit</EditType><Key>LGL_LEI_NAME</Key><Position>1</Position><Width>200</Width></Column1><Column2 ID=""LGL_LEI_DAUER""><Caption>Dauer</Caption><DataMember>LGL_LEI_DAUER</DataMember><EditType>NoEdit</EditType><Key>LGL_LEI_DAUER</Key><Position>2</Position><Width>50</Width></Column2><Column3 ID=""LGL_ANZAHL""><Caption>Anzahl</Caption><DataMember>LGL_ANZAHL</DataMember><Key>LGL_ANZAHL</Key><Position>3</Position><Width>50</Width></Column3><Column4 ID=""LGL_ID""><DataMember>LGL_ID</DataMember><Key>LGL_ID</Key><Position>4</Position><Visible>False</Visible></Column4></Columns><GroupCondition ID="""" /><RowHeight>20</RowHeight></RootTable></GridEXLayoutData>"
        GridEXLayout2.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""TLE_TAR_KURZ""><Caption>Tarif</Caption><DataMember>TLE_TAR_KURZ</DataMember><EditType>NoEdit</EditType><Key>TLE_TAR_KURZ</Key><Position>0</Position><Width>150</Width></Column0><Column1 ID=""TLE_NUMMER""><Caption>Nummer</Caption><DataMember>TLE_NUMMER</DataMember><EditType>NoEdit</EditType><Key>TLE_NUMMER</Key><Position>1</Position><Width>100</Width></Column1><Column2 ID=""TLE_ID""><DataMember>TLE_ID</DataMember><Key>TLE_ID</Key><Position>2</Position><Visible>False</Visible></Column2></Columns><GroupCondition ID="""" /><RowHeight>20</RowHeight></RootTable></GridEXLayoutData>"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.lblKurzname)
        Me.panData.Controls.Add(Me.lblName)
        Me.panData.Controls.Add(Me.lblAnzahl)
        Me.panData.Controls.Add(Me.lblPreis)
        Me.panData.Controls.Add(Me.lblLeistungen)
        Me.panData.Controls.Add(Me.txtKurzname)
        Me.panData.Controls.Add(Me.txtName)
        Me.panData.Controls.Add(Me.numAnzahl)
        Me.panData.Controls.Add(Me.numPreis)
        Me.panData.Controls.Add(Me.chkVariabel)
        Me.panData.Controls.Add(Me.chkUnzip)
        Me.panData.Controls.Add(Me.chkInternet)
        Me.panData.Controls.Add(Me.grdLeistung)
        Me.panData.Controls.Add(Me.btnAddLeistung)
        Me.panData.Controls.Add(Me.btnRemoveLeistung)
        Me.panData.Controls.Add(Me.lblTarif)
        Me.panData.Controls.Add(Me.grdTarif)
        Me.panData.Controls.Add(Me.btnAddTarif)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(464, 510)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'lblKurzname
        '
        Me.lblKurzname.Location = New System.Drawing.Point(10, 13)
        Me.lblKurzname.Size = New System.Drawing.Size(100, 13)
        Me.lblKurzname.Text = "Kurzname"
        Me.lblKurzname.Name = "lblKurzname"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(10, 43)
        Me.lblName.Size = New System.Drawing.Size(100, 13)
        Me.lblName.Text = "Name"
        Me.lblName.Name = "lblName"
        '
        'lblAnzahl
        '
        Me.lblAnzahl.Location = New System.Drawing.Point(10, 73)
        Me.lblAnzahl.Size = New System.Drawing.Size(100, 13)
        Me.lblAnzahl.Text = "Anzahl Termine"
        Me.lblAnzahl.Name = "lblAnzahl"
        '
        'lblPreis
        '
        Me.lblPreis.Location = New System.Drawing.Point(240, 73)
        Me.lblPreis.Size = New System.Drawing.Size(60, 13)
        Me.lblPreis.Text = "Preis"
        Me.lblPreis.Name = "lblPreis"
        '
        'lblLeistungen
        '
        Me.lblLeistungen.Location = New System.Drawing.Point(10, 158)
        Me.lblLeistungen.Size = New System.Drawing.Size(100, 13)
        Me.lblLeistungen.Text = "Leistungen"
        Me.lblLeistungen.Name = "lblLeistungen"
        '
        'txtKurzname
        '
        Me.txtKurzname.Location = New System.Drawing.Point(120, 10)
        Me.txtKurzname.Size = New System.Drawing.Size(120, 20)
        Me.txtKurzname.TabIndex = 10
        Me.txtKurzname.MaxLength = 255
        Me.txtKurzname.Required = True
        Me.txtKurzname.ValidateName = "Kurzname"
        Me.txtKurzname.Name = "txtKurzname"
        '
        'txtName
        '
        Me.txtName.Location = New System.Drawing.Point(120, 40)
        Me.txtName.Size = New System.Drawing.Size(320, 20)
        Me.txtName.TabIndex = 11
        Me.txtName.MaxLength = 255
        Me.txtName.Required = True
        Me.txtName.ValidateName = "Name"
        Me.txtName.Name = "txtName"
        '
        'numAnzahl
        '
        Me.numAnzahl.Location = New System.Drawing.Point(120, 70)
        Me.numAnzahl.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.numAnzahl.Size = New System.Drawing.Size(60, 20)
        Me.numAnzahl.TabIndex = 12
        Me.numAnzahl.Name = "numAnzahl"
        '
        'numPreis
        '
        Me.numPreis.DecimalPlaces = 2
        Me.numPreis.Location = New System.Drawing.Point(300, 70)
        Me.numPreis.Maximum = New Decimal(New Integer() {99999, 0, 0, 0})
        Me.numPreis.Size = New System.Drawing.Size(80, 20)
        Me.numPreis.TabIndex = 13
        Me.numPreis.Name = "numPreis"
        '
        'chkVariabel
        '
        Me.chkVariabel.Location = New System.Drawing.Point(120, 100)
        Me.chkVariabel.Size = New System.Drawing.Size(100, 20)
        Me.chkVariabel.TabIndex = 14
        Me.chkVariabel.Text = "Variabel"
        Me.chkVariabel.Name = "chkVariabel"
        '
        'chkUnzip
        '
        Me.chkUnzip.Location = New System.Drawing.Point(230, 100)
        Me.chkUnzip.Size = New System.Drawing.Size(100, 20)
        Me.chkUnzip.TabIndex = 15
        Me.chkUnzip.Text = "Auflösen"
        Me.chkUnzip.Name = "chkUnzip"
        '
        'chkInternet
        '
        Me.chkInternet.Location = New System.Drawing.Point(120, 125)
        Me.chkInternet.Size = New System.Drawing.Size(100, 20)
        Me.chkInternet.TabIndex = 16
        Me.chkInternet.Text = "Internet"
        Me.chkInternet.Name = "chkInternet"
        '
        'grdLeistung
        '
        Me.grdLeistung.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdLeistung.DataMember = "ST_LEISTUNGSGRUPPE_LEISTUNG"
        Me.grdLeistung.DesignTimeLayout = GridEXLayout1
        Me.grdLeistung.GroupByBoxVisible = False
        Me.grdLeistung.IndexMember = "LGL_ID"
        Me.grdLeistung.Location = New System.Drawing.Point(10, 175)
        Me.grdLeistung.Name = "grdLeistung"
        Me.grdLeistung.Size = New System.Drawing.Size(350, 210)
        Me.grdLeistung.TabIndex = 17
        Me.grdLeistung.TextMember = "LGL_LEI_KURZ"
        Me.grdLeistung.UpdateMode = Janus.Windows.GridEX.UpdateMode.CellUpdate
        '
        'btnAddLeistung
        '
        Me.btnAddLeistung.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnAddLeistung.Location = New System.Drawing.Point(370, 175)
        Me.btnAddLeistung.Size = New System.Drawing.Size(85, 23)
        Me.btnAddLeistung.TabIndex = 18
        Me.btnAddLeistung.Text = "Hinzufügen"
        Me.btnAddLeistung.Name = "btnAddLeistung"
        '
        'btnRemoveLeistung
        '
        Me.btnRemoveLeistung.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnRemoveLeistung.Location = New System.Drawing.Point(370, 205)
        Me.btnRemoveLeistung.Size = New System.Drawing.Size(85, 23)
        Me.btnRemoveLeistung.TabIndex = 19
        Me.btnRemoveLeistung.Text = "Entfernen"
        Me.btnRemoveLeistung.Name = "btnRemoveLeistung"
        '
        'lblTarif
        '
        Me.lblTarif.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left, System.Windows.Forms.AnchorStyles)
        Me.lblTarif.Location = New System.Drawing.Point(10, 398)
        Me.lblTarif.Size = New System.Drawing.Size(100, 13)
        Me.lblTarif.Text = "Tarifnummern"
        Me.lblTarif.Name = "lblTarif"
        '
        'grdTarif
        '
        Me.grdTarif.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdTarif.DataMember = "ST_TARIF_LEISTUNG"
        Me.grdTarif.DesignTimeLayout = GridEXLayout2
        Me.grdTarif.GroupByBoxVisible = False
        Me.grdTarif.IndexMember = "TLE_ID"
        Me.grdTarif.Location = New System.Drawing.Point(10, 415)
        Me.grdTarif.Name = "grdTarif"
        Me.grdTarif.Size = New System.Drawing.Size(350, 85)
        Me.grdTarif.TabIndex = 20
        Me.grdTarif.TextMember = "TLE_NUMMER"
        '
        'btnAddTarif
        '
        Me.btnAddTarif.Anchor = CType(System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnAddTarif.Enabled = False
        Me.btnAddTarif.Location = New System.Drawing.Point(370, 415)
        Me.btnAddTarif.Size = New System.Drawing.Size(85, 23)
        Me.btnAddTarif.TabIndex = 21
        Me.btnAddTarif.Text = "Hinzufügen..."
        Me.btnAddTarif.Name = "btnAddTarif"
        '
        'dbcTarif
        '
        Me.dbcTarif.CommandText = "select * from ST_TARIF_LEISTUNG where TLE_LGR_ID = ? order by TLE_TAR_KURZ"
        Me.dbcTarif.Name = "dbcTarif"
        Me.dbcTarif.Parameters.Add(Me.dbpTarifId)
        Me.dbcTarif.PrimaryKey = "TLE_ID"
        Me.dbcTarif.TableName = "ST_TARIF_LEISTUNG"
        Me.dbcTarif.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpTarifId
        '
        Me.dbpTarifId.DbType = System.Data.DbType.Int32
        Me.dbpTarifId.ParameterName = "@id"
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select * from ST_LEISTUNGSGRUPPE where LGR_ID = ?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.PrimaryKey = "LGR_ID"
        Me.dbcLoad.TableName = "ST_LEISTUNGSGRUPPE"
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.Int32
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dbcLeistung
        '
        Me.dbcLeistung.CommandText = "PRC_FILL_LEISTUNGSGRUPPE_LEISTUNG"
        Me.dbcLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcLeistung.Name = "dbcLeistung"
        Me.dbcLeistung.Parameters.Add(Me.dbpLeistungBenKurz)
        Me.dbcLeistung.Parameters.Add(Me.dbpLeistungAnmZeit)
        Me.dbcLeistung.Parameters.Add(Me.dbpLeistungLgrId)
        Me.dbcLeistung.PrimaryKey = "LGL_ID"
        Me.dbcLeistung.TableName = "ST_LEISTUNGSGRUPPE_LEISTUNG"
        Me.dbcLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLeistungBenKurz
        '
        Me.dbpLeistungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpLeistungAnmZeit
        '
        Me.dbpLeistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpLeistungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpLeistungLgrId
        '
        Me.dbpLeistungLgrId.DbType = System.Data.DbType.Int32
        Me.dbpLeistungLgrId.ParameterName = "@lgr_id"
        '
        'dbcLeistungNeu
        '
        Me.dbcLeistungNeu.CommandText = "select * from ST_LEISTUNG where LEI_ID = ?"
        Me.dbcLeistungNeu.Name = "dbcLeistungNeu"
        Me.dbcLeistungNeu.Parameters.Add(Me.dbpLeistungNeuId)
        Me.dbcLeistungNeu.PrimaryKey = "LEI_ID"
        Me.dbcLeistungNeu.TableName = "ST_LEISTUNG"
        Me.dbcLeistungNeu.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLeistungNeuId
        '
        Me.dbpLeistungNeuId.DbType = System.Data.DbType.Int32
        Me.dbpLeistungNeuId.ParameterName = "@id"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_LEISTUNGSGRUPPE"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertName)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnzahl)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertPreis)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertVariabel)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertUnzip)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertInternet)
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
        'dbpInsertKurz
        '
        Me.dbpInsertKurz.ParameterName = "@kurz"
        '
        'dbpInsertName
        '
        Me.dbpInsertName.ParameterName = "@name"
        '
        'dbpInsertAnzahl
        '
        Me.dbpInsertAnzahl.DbType = System.Data.DbType.Int32
        Me.dbpInsertAnzahl.ParameterName = "@anzahl"
        '
        'dbpInsertPreis
        '
        Me.dbpInsertPreis.DbType = System.Data.DbType.Decimal
        Me.dbpInsertPreis.ParameterName = "@preis"
        '
        'dbpInsertVariabel
        '
        Me.dbpInsertVariabel.DbType = System.Data.DbType.Boolean
        Me.dbpInsertVariabel.ParameterName = "@variabel"
        '
        'dbpInsertUnzip
        '
        Me.dbpInsertUnzip.DbType = System.Data.DbType.Boolean
        Me.dbpInsertUnzip.ParameterName = "@unzip"
        '
        'dbpInsertInternet
        '
        Me.dbpInsertInternet.DbType = System.Data.DbType.Boolean
        Me.dbpInsertInternet.ParameterName = "@internet"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_LEISTUNGSGRUPPE"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateName)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnzahl)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdatePreis)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateVariabel)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateUnzip)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateInternet)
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
        'dbpUpdateId
        '
        Me.dbpUpdateId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateId.ParameterName = "@id"
        '
        'dbpUpdateKurz
        '
        Me.dbpUpdateKurz.ParameterName = "@kurz"
        '
        'dbpUpdateName
        '
        Me.dbpUpdateName.ParameterName = "@name"
        '
        'dbpUpdateAnzahl
        '
        Me.dbpUpdateAnzahl.DbType = System.Data.DbType.Int32
        Me.dbpUpdateAnzahl.ParameterName = "@anzahl"
        '
        'dbpUpdatePreis
        '
        Me.dbpUpdatePreis.DbType = System.Data.DbType.Decimal
        Me.dbpUpdatePreis.ParameterName = "@preis"
        '
        'dbpUpdateVariabel
        '
        Me.dbpUpdateVariabel.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateVariabel.ParameterName = "@variabel"
        '
        'dbpUpdateUnzip
        '
        Me.dbpUpdateUnzip.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateUnzip.ParameterName = "@unzip"
        '
        'dbpUpdateInternet
        '
        Me.dbpUpdateInternet.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateInternet.ParameterName = "@internet"
        '
        'dbcClear
        '
        Me.dbcClear.CommandText = "PRC_CLEAR_LEISTUNGSGRUPPE"
        Me.dbcClear.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcClear.HasResult = False
        Me.dbcClear.Name = "dbcClear"
        Me.dbcClear.Parameters.Add(Me.dbpClearBenKurz)
        Me.dbcClear.Parameters.Add(Me.dbpClearAnmZeit)
        Me.dbcClear.Parameters.Add(Me.dbpClearId)
        Me.dbcClear.PrimaryKey = ""
        Me.dbcClear.TableName = ""
        Me.dbcClear.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpClearBenKurz
        '
        Me.dbpClearBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpClearAnmZeit
        '
        Me.dbpClearAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpClearAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpClearId
        '
        Me.dbpClearId.DbType = System.Data.DbType.Int32
        Me.dbpClearId.ParameterName = "@id"
        '
        'dbcInsertLeistung
        '
        Me.dbcInsertLeistung.CommandText = "PRC_INSERT_LEISTUNGSGRUPPE_LEISTUNG"
        Me.dbcInsertLeistung.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertLeistung.HasResult = False
        Me.dbcInsertLeistung.Name = "dbcInsertLeistung"
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungBenKurz)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungAnmZeit)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungLgrId)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungLeiId)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungAnzahl)
        Me.dbcInsertLeistung.Parameters.Add(Me.dbpInsertLeistungFolge)
        Me.dbcInsertLeistung.PrimaryKey = ""
        Me.dbcInsertLeistung.TableName = ""
        Me.dbcInsertLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertLeistungBenKurz
        '
        Me.dbpInsertLeistungBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertLeistungAnmZeit
        '
        Me.dbpInsertLeistungAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertLeistungAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertLeistungLgrId
        '
        Me.dbpInsertLeistungLgrId.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungLgrId.ParameterName = "@lgr_id"
        '
        'dbpInsertLeistungLeiId
        '
        Me.dbpInsertLeistungLeiId.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungLeiId.ParameterName = "@lei_id"
        '
        'dbpInsertLeistungAnzahl
        '
        Me.dbpInsertLeistungAnzahl.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungAnzahl.ParameterName = "@anzahl"
        '
        'dbpInsertLeistungFolge
        '
        Me.dbpInsertLeistungFolge.DbType = System.Data.DbType.Int32
        Me.dbpInsertLeistungFolge.ParameterName = "@folge"
        '
        'dbcCheck
        '
        Me.dbcCheck.CommandText = "PRC_CHECK_LEISTUNGSGRUPPE"
        Me.dbcCheck.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheck.HasResult = False
        Me.dbcCheck.ShowErrors = False
        Me.dbcCheck.Name = "dbcCheck"
        Me.dbcCheck.Parameters.Add(Me.dbpCheckBenKurz)
        Me.dbcCheck.Parameters.Add(Me.dbpCheckAnmZeit)
        Me.dbcCheck.Parameters.Add(Me.dbpCheckId)
        Me.dbcCheck.PrimaryKey = ""
        Me.dbcCheck.TableName = ""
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
        Me.dbcDelete.PrimaryKey = ""
        Me.dbcDelete.TableName = ""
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
        Me.dbpDeleteTableName.Value = "ST_LEISTUNGSGRUPPE"
        '
        'dbpDeletePrefix
        '
        Me.dbpDeletePrefix.ParameterName = "@prefix"
        Me.dbpDeletePrefix.Value = "LGR"
        '
        'dbpDeleteId
        '
        Me.dbpDeleteId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteId.ParameterName = "@id"
        '
        'dtsLeistungsgruppe
        '
        Me.dtsLeistungsgruppe.DataMember = "ST_LEISTUNGSGRUPPE"
        '
        'dtsLeistung
        '
        Me.dtsLeistung.DataMember = "ST_LEISTUNGSGRUPPE_LEISTUNG"
        Me.dtsLeistung.IndexMember = "LGL_ID"
        '
        'LeistungsgruppeDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 536)
        Me.Controls.Add(Me.panData)
        Me.MinimumSize = New System.Drawing.Size(472, 570)
        Me.Name = "LeistungsgruppeDialog"
        Me.Text = "Leistungsgruppe"
        Me.Controls.SetChildIndex(Me.panData, 0)
        CType(Me.numAnzahl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.numPreis, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdLeistung, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTarif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.panData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents lblKurzname As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblAnzahl As System.Windows.Forms.Label
    Friend WithEvents lblPreis As System.Windows.Forms.Label
    Friend WithEvents lblLeistungen As System.Windows.Forms.Label
    Friend WithEvents txtKurzname As Priderex.Control.TextBoxBase
    Friend WithEvents txtName As Priderex.Control.TextBoxBase
    Friend WithEvents numAnzahl As Priderex.Control.NumericUpDownBase
    Friend WithEvents numPreis As Priderex.Control.NumericUpDownBase
    Friend WithEvents chkVariabel As System.Windows.Forms.CheckBox
    Friend WithEvents chkUnzip As System.Windows.Forms.CheckBox
    Friend WithEvents chkInternet As System.Windows.Forms.CheckBox
    Friend WithEvents grdLeistung As Priderex.Control.GridExBase
    Friend WithEvents btnAddLeistung As System.Windows.Forms.Button
    Friend WithEvents btnRemoveLeistung As System.Windows.Forms.Button
    Friend WithEvents lblTarif As System.Windows.Forms.Label
    Friend WithEvents grdTarif As Priderex.Control.GridExBase
    Friend WithEvents btnAddTarif As System.Windows.Forms.Button
    Friend WithEvents dbcTarif As Priderex.Common.DbCommand
    Friend WithEvents dbpTarifId As Priderex.Common.DbParameter
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
    Friend WithEvents dbcLeistung As Priderex.Common.DbCommand
    Friend WithEvents dbpLeistungBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpLeistungAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpLeistungLgrId As Priderex.Common.DbParameter
    Friend WithEvents dbcLeistungNeu As Priderex.Common.DbCommand
    Friend WithEvents dbpLeistungNeuId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsert As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertName As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAnzahl As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPreis As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertVariabel As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertUnzip As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertInternet As Priderex.Common.DbParameter
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateName As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnzahl As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdatePreis As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateVariabel As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateUnzip As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateInternet As Priderex.Common.DbParameter
    Friend WithEvents dbcClear As Priderex.Common.DbCommand
    Friend WithEvents dbpClearBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpClearAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpClearId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsertLeistung As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertLeistungBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeistungAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeistungLgrId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeistungLeiId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeistungAnzahl As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeistungFolge As Priderex.Common.DbParameter
    Friend WithEvents dbcCheck As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckId As Priderex.Common.DbParameter
    Friend WithEvents dbcDelete As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteTableName As Priderex.Common.DbParameter
    Friend WithEvents dbpDeletePrefix As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteId As Priderex.Common.DbParameter
    Friend WithEvents dtsLeistungsgruppe As Priderex.Common.DbDataSet
    Friend WithEvents dtsLeistung As Priderex.Common.DbDataSet
End Class
