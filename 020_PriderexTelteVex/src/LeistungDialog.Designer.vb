Partial Class LeistungDialog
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
        Me.lblKurzname = New System.Windows.Forms.Label()
        Me.lblName = New System.Windows.Forms.Label()
        Me.lblDauer = New System.Windows.Forms.Label()
        Me.lblBerufsgruppe = New System.Windows.Forms.Label()
        Me.lblRaumgruppe = New System.Windows.Forms.Label()
        Me.lblGeraetegruppe = New System.Windows.Forms.Label()
        Me.txtKurzname = New Priderex.Control.TextBoxBase()
        Me.txtName = New Priderex.Control.TextBoxBase()
        Me.numDauer = New Priderex.Control.NumericUpDownBase()
        Me.chkVorbereitung = New System.Windows.Forms.CheckBox()
        Me.chkNachbereitung = New System.Windows.Forms.CheckBox()
        Me.chkHausbesuch = New System.Windows.Forms.CheckBox()
        Me.cboBerufsgruppe = New Priderex.Control.DbComboBox()
        Me.cboRaumgruppe = New Priderex.Control.DbComboBox()
        Me.cboGeraetegruppe = New Priderex.Control.DbComboBox()
        Me.dbcBerufsgruppe = New Priderex.Common.DbCommand()
        Me.dbcRaumgruppe = New Priderex.Common.DbCommand()
        Me.dbcGeraetegruppe = New Priderex.Common.DbCommand()
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadId = New Priderex.Common.DbParameter()
        Me.dbcInsert = New Priderex.Common.DbCommand()
        Me.dbpInsertBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertName = New Priderex.Common.DbParameter()
        Me.dbpInsertDauer = New Priderex.Common.DbParameter()
        Me.dbpInsertVorbereitung = New Priderex.Common.DbParameter()
        Me.dbpInsertNachbereitung = New Priderex.Common.DbParameter()
        Me.dbpInsertHausbesuch = New Priderex.Common.DbParameter()
        Me.dbpInsertBerId = New Priderex.Common.DbParameter()
        Me.dbpInsertRgrId = New Priderex.Common.DbParameter()
        Me.dbpInsertGgrId = New Priderex.Common.DbParameter()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbpUpdateKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateName = New Priderex.Common.DbParameter()
        Me.dbpUpdateDauer = New Priderex.Common.DbParameter()
        Me.dbpUpdateVorbereitung = New Priderex.Common.DbParameter()
        Me.dbpUpdateNachbereitung = New Priderex.Common.DbParameter()
        Me.dbpUpdateHausbesuch = New Priderex.Common.DbParameter()
        Me.dbpUpdateBerId = New Priderex.Common.DbParameter()
        Me.dbpUpdateRgrId = New Priderex.Common.DbParameter()
        Me.dbpUpdateGgrId = New Priderex.Common.DbParameter()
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
        Me.dtsLeistung = New Priderex.Common.DbDataSet()
        Me.panData = New Priderex.Control.PanelBase()
        Me.btnPrio = New System.Windows.Forms.Button()
        Me.lblTarif = New System.Windows.Forms.Label()
        Me.grdTarif = New Priderex.Control.GridExBase()
        Me.btnAddTarif = New System.Windows.Forms.Button()
        Me.dbcTarif = New Priderex.Common.DbCommand()
        Me.dbpTarifId = New Priderex.Common.DbParameter()
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        CType(Me.numDauer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdTarif, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        GridEXLayout1.LayoutString = "<GridEXLayoutData><RootTable><Columns Collection=""true""><Column0 ID=""TLE_TAR_KURZ""><Caption>Tarif</Caption><DataMember>TLE_TAR_KURZ</DataMember><EditType>NoEdit</EditType><Key>TLE_TAR_KURZ</Key><Position>0</Position><Width>100</Width></Column0><Column1 ID=""TLE_NUMMER""><Caption>Nummer</Caption><DataMember>TLE_NUMMER</DataMember><EditType>NoEdit</EditType><Key>TLE_NUMMER</Key><Position>1</Position><Width>80</Width></Column1><Column2 ID=""TLE_ID""><DataMember>TLE_ID</DataMember><Key>TLE_ID</Key><Position>2</Position><Visible>False</Visible></Column2></Columns><GroupCondition ID="""" /><RowHeight>20</RowHeight></RootTable></GridEXLayoutData>"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.lblKurzname)
        Me.panData.Controls.Add(Me.lblName)
        Me.panData.Controls.Add(Me.lblDauer)
        Me.panData.Controls.Add(Me.lblBerufsgruppe)
        Me.panData.Controls.Add(Me.lblRaumgruppe)
        Me.panData.Controls.Add(Me.lblGeraetegruppe)
        Me.panData.Controls.Add(Me.txtKurzname)
        Me.panData.Controls.Add(Me.txtName)
        Me.panData.Controls.Add(Me.numDauer)
        Me.panData.Controls.Add(Me.chkVorbereitung)
        Me.panData.Controls.Add(Me.chkNachbereitung)
        Me.panData.Controls.Add(Me.chkHausbesuch)
        Me.panData.Controls.Add(Me.cboBerufsgruppe)
        Me.panData.Controls.Add(Me.cboRaumgruppe)
        Me.panData.Controls.Add(Me.cboGeraetegruppe)
        Me.panData.Controls.Add(Me.btnPrio)
        Me.panData.Controls.Add(Me.lblTarif)
        Me.panData.Controls.Add(Me.grdTarif)
        Me.panData.Controls.Add(Me.btnAddTarif)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(464, 370)
        Me.panData.TabIndex = 0
        Me.panData.ValidateName = "Data"
        '
        'lblKurzname
        '
        Me.lblKurzname.Location = New System.Drawing.Point(10, 13)
        Me.lblKurzname.Size = New System.Drawing.Size(100, 13)
        Me.lblKurzname.TabIndex = 0
        Me.lblKurzname.Text = "Kurzname"
        Me.lblKurzname.Name = "lblKurzname"
        '
        'lblName
        '
        Me.lblName.Location = New System.Drawing.Point(10, 43)
        Me.lblName.Size = New System.Drawing.Size(100, 13)
        Me.lblName.TabIndex = 1
        Me.lblName.Text = "Name"
        Me.lblName.Name = "lblName"
        '
        'lblDauer
        '
        Me.lblDauer.Location = New System.Drawing.Point(10, 73)
        Me.lblDauer.Size = New System.Drawing.Size(100, 13)
        Me.lblDauer.TabIndex = 2
        Me.lblDauer.Text = "Dauer (Minuten)"
        Me.lblDauer.Name = "lblDauer"
        '
        'lblBerufsgruppe
        '
        Me.lblBerufsgruppe.Location = New System.Drawing.Point(10, 163)
        Me.lblBerufsgruppe.Size = New System.Drawing.Size(100, 13)
        Me.lblBerufsgruppe.TabIndex = 3
        Me.lblBerufsgruppe.Text = "Berufsgruppe"
        Me.lblBerufsgruppe.Name = "lblBerufsgruppe"
        '
        'lblRaumgruppe
        '
        Me.lblRaumgruppe.Location = New System.Drawing.Point(10, 193)
        Me.lblRaumgruppe.Size = New System.Drawing.Size(100, 13)
        Me.lblRaumgruppe.TabIndex = 4
        Me.lblRaumgruppe.Text = "Raumgruppe"
        Me.lblRaumgruppe.Name = "lblRaumgruppe"
        '
        'lblGeraetegruppe
        '
        Me.lblGeraetegruppe.Location = New System.Drawing.Point(10, 223)
        Me.lblGeraetegruppe.Size = New System.Drawing.Size(100, 13)
        Me.lblGeraetegruppe.TabIndex = 5
        Me.lblGeraetegruppe.Text = "Gerätegruppe"
        Me.lblGeraetegruppe.Name = "lblGeraetegruppe"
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
        'numDauer
        '
        Me.numDauer.Location = New System.Drawing.Point(120, 70)
        Me.numDauer.Maximum = New Decimal(New Integer() {1440, 0, 0, 0})
        Me.numDauer.Size = New System.Drawing.Size(60, 20)
        Me.numDauer.TabIndex = 12
        Me.numDauer.Name = "numDauer"
        '
        'chkVorbereitung
        '
        Me.chkVorbereitung.Location = New System.Drawing.Point(120, 100)
        Me.chkVorbereitung.Size = New System.Drawing.Size(110, 20)
        Me.chkVorbereitung.TabIndex = 13
        Me.chkVorbereitung.Text = "Vorbereitung"
        Me.chkVorbereitung.Name = "chkVorbereitung"
        '
        'chkNachbereitung
        '
        Me.chkNachbereitung.Location = New System.Drawing.Point(240, 100)
        Me.chkNachbereitung.Size = New System.Drawing.Size(110, 20)
        Me.chkNachbereitung.TabIndex = 14
        Me.chkNachbereitung.Text = "Nachbereitung"
        Me.chkNachbereitung.Name = "chkNachbereitung"
        '
        'chkHausbesuch
        '
        Me.chkHausbesuch.Location = New System.Drawing.Point(120, 125)
        Me.chkHausbesuch.Size = New System.Drawing.Size(110, 20)
        Me.chkHausbesuch.TabIndex = 15
        Me.chkHausbesuch.Text = "Hausbesuch"
        Me.chkHausbesuch.Name = "chkHausbesuch"
        '
        'cboBerufsgruppe
        '
        Me.cboBerufsgruppe.Command = Me.dbcBerufsgruppe
        Me.cboBerufsgruppe.DisableWhenNull = False
        Me.cboBerufsgruppe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBerufsgruppe.DisplayMember = "BER_NAME"
        Me.cboBerufsgruppe.Location = New System.Drawing.Point(120, 160)
        Me.cboBerufsgruppe.Nullable = True
        Me.cboBerufsgruppe.NullText = "Keine"
        Me.cboBerufsgruppe.NullValue = 0
        Me.cboBerufsgruppe.Size = New System.Drawing.Size(200, 21)
        Me.cboBerufsgruppe.TabIndex = 16
        Me.cboBerufsgruppe.ValueMember = "BER_ID"
        Me.cboBerufsgruppe.Name = "cboBerufsgruppe"
        '
        'cboRaumgruppe
        '
        Me.cboRaumgruppe.Command = Me.dbcRaumgruppe
        Me.cboRaumgruppe.DisableWhenNull = False
        Me.cboRaumgruppe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboRaumgruppe.DisplayMember = "RGR_NAME"
        Me.cboRaumgruppe.Location = New System.Drawing.Point(120, 190)
        Me.cboRaumgruppe.Nullable = True
        Me.cboRaumgruppe.NullText = "Keine"
        Me.cboRaumgruppe.NullValue = 0
        Me.cboRaumgruppe.Size = New System.Drawing.Size(200, 21)
        Me.cboRaumgruppe.TabIndex = 17
        Me.cboRaumgruppe.ValueMember = "RGR_ID"
        Me.cboRaumgruppe.Name = "cboRaumgruppe"
        '
        'cboGeraetegruppe
        '
        Me.cboGeraetegruppe.Command = Me.dbcGeraetegruppe
        Me.cboGeraetegruppe.DisableWhenNull = False
        Me.cboGeraetegruppe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboGeraetegruppe.DisplayMember = "GGR_NAME"
        Me.cboGeraetegruppe.Location = New System.Drawing.Point(120, 220)
        Me.cboGeraetegruppe.Nullable = True
        Me.cboGeraetegruppe.NullText = "Keine"
        Me.cboGeraetegruppe.NullValue = 0
        Me.cboGeraetegruppe.Size = New System.Drawing.Size(200, 21)
        Me.cboGeraetegruppe.TabIndex = 18
        Me.cboGeraetegruppe.ValueMember = "GGR_ID"
        Me.cboGeraetegruppe.Name = "cboGeraetegruppe"
        '
        'btnPrio
        '
        Me.btnPrio.Enabled = False
        Me.btnPrio.Location = New System.Drawing.Point(330, 158)
        Me.btnPrio.Size = New System.Drawing.Size(120, 24)
        Me.btnPrio.TabIndex = 19
        Me.btnPrio.Text = "&Reihenfolge..."
        Me.btnPrio.Name = "btnPrio"
        '
        'lblTarif
        '
        Me.lblTarif.Location = New System.Drawing.Point(10, 253)
        Me.lblTarif.Size = New System.Drawing.Size(100, 13)
        Me.lblTarif.TabIndex = 6
        Me.lblTarif.Text = "Tarifnummern"
        Me.lblTarif.Name = "lblTarif"
        '
        'grdTarif
        '
        Me.grdTarif.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) Or System.Windows.Forms.AnchorStyles.Left) Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdTarif.DataMember = "ST_TARIF_LEISTUNG"
        Me.grdTarif.DesignTimeLayout = GridEXLayout1
        Me.grdTarif.GroupByBoxVisible = False
        Me.grdTarif.IndexMember = "TLE_ID"
        Me.grdTarif.Location = New System.Drawing.Point(120, 250)
        Me.grdTarif.Size = New System.Drawing.Size(200, 105)
        Me.grdTarif.TabIndex = 20
        Me.grdTarif.TextMember = "TLE_NUMMER"
        Me.grdTarif.Name = "grdTarif"
        '
        'btnAddTarif
        '
        Me.btnAddTarif.Anchor = CType(System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.btnAddTarif.Enabled = False
        Me.btnAddTarif.Location = New System.Drawing.Point(330, 250)
        Me.btnAddTarif.Size = New System.Drawing.Size(120, 24)
        Me.btnAddTarif.TabIndex = 21
        Me.btnAddTarif.Text = "&Hinzufügen..."
        Me.btnAddTarif.Name = "btnAddTarif"
        '
        'dbcTarif
        '
        Me.dbcTarif.CommandText = "select * from ST_TARIF_LEISTUNG where TLE_LEI_ID = ? order by TLE_TAR_KURZ"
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
        'dbcBerufsgruppe
        '
        Me.dbcBerufsgruppe.CommandText = "select BER_ID, BER_NAME from ST_BERUFSGRUPPE where BER_STATUS is null or not BER_STATUS = 'D' order by BER_NAME"
        Me.dbcBerufsgruppe.Name = "dbcBerufsgruppe"
        Me.dbcBerufsgruppe.PrimaryKey = "BER_ID"
        Me.dbcBerufsgruppe.TableName = "ST_BERUFSGRUPPE"
        Me.dbcBerufsgruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcRaumgruppe
        '
        Me.dbcRaumgruppe.CommandText = "select RGR_ID, RGR_NAME from ST_RAUMGRUPPE where RGR_STATUS is null or not RGR_STATUS = 'D' order by RGR_NAME"
        Me.dbcRaumgruppe.Name = "dbcRaumgruppe"
        Me.dbcRaumgruppe.PrimaryKey = "RGR_ID"
        Me.dbcRaumgruppe.TableName = "ST_RAUMGRUPPE"
        Me.dbcRaumgruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcGeraetegruppe
        '
        Me.dbcGeraetegruppe.CommandText = "select GGR_ID, GGR_NAME from ST_GERAETEGRUPPE where GGR_STATUS is null or not GGR_STATUS = 'D' order by GGR_NAME"
        Me.dbcGeraetegruppe.Name = "dbcGeraetegruppe"
        Me.dbcGeraetegruppe.PrimaryKey = "GGR_ID"
        Me.dbcGeraetegruppe.TableName = "ST_GERAETEGRUPPE"
        Me.dbcGeraetegruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "select * from ST_LEISTUNG where LEI_ID = ?"
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
        Me.dbcLoad.PrimaryKey = "LEI_ID"
        Me.dbcLoad.TableName = "ST_LEISTUNG"
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadId
        '
        Me.dbpLoadId.DbType = System.Data.DbType.Int32
        Me.dbpLoadId.ParameterName = "@id"
        '
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_LEISTUNG"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertName)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertDauer)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertVorbereitung)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertNachbereitung)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertHausbesuch)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBerId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertRgrId)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGgrId)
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
        'dbpInsertDauer
        '
        Me.dbpInsertDauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertDauer.ParameterName = "@dauer"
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
        'dbpInsertBerId
        '
        Me.dbpInsertBerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertBerId.ParameterName = "@ber_id"
        '
        'dbpInsertRgrId
        '
        Me.dbpInsertRgrId.DbType = System.Data.DbType.Int32
        Me.dbpInsertRgrId.ParameterName = "@rgr_id"
        '
        'dbpInsertGgrId
        '
        Me.dbpInsertGgrId.DbType = System.Data.DbType.Int32
        Me.dbpInsertGgrId.ParameterName = "@ggr_id"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_LEISTUNG"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateName)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateDauer)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateVorbereitung)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateNachbereitung)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateHausbesuch)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBerId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateRgrId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateGgrId)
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
        'dbpUpdateDauer
        '
        Me.dbpUpdateDauer.DbType = System.Data.DbType.Int32
        Me.dbpUpdateDauer.ParameterName = "@dauer"
        '
        'dbpUpdateVorbereitung
        '
        Me.dbpUpdateVorbereitung.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateVorbereitung.ParameterName = "@vorbereitung"
        '
        'dbpUpdateNachbereitung
        '
        Me.dbpUpdateNachbereitung.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateNachbereitung.ParameterName = "@nachbereitung"
        '
        'dbpUpdateHausbesuch
        '
        Me.dbpUpdateHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpUpdateBerId
        '
        Me.dbpUpdateBerId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateBerId.ParameterName = "@ber_id"
        '
        'dbpUpdateRgrId
        '
        Me.dbpUpdateRgrId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateRgrId.ParameterName = "@rgr_id"
        '
        'dbpUpdateGgrId
        '
        Me.dbpUpdateGgrId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateGgrId.ParameterName = "@ggr_id"
        '
        'dbcCheck
        '
        Me.dbcCheck.CommandText = "PRC_CHECK_LEISTUNG"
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
        Me.dbpDeleteTableName.Value = "ST_LEISTUNG"
        '
        'dbpDeletePrefix
        '
        Me.dbpDeletePrefix.ParameterName = "@prefix"
        Me.dbpDeletePrefix.Value = "LEI"
        '
        'dbpDeleteId
        '
        Me.dbpDeleteId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteId.ParameterName = "@id"
        '
        'dtsLeistung
        '
        Me.dtsLeistung.DataMember = "ST_LEISTUNG"
        '
        'LeistungDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(464, 396)
        Me.Controls.Add(Me.panData)
        Me.MinimumSize = New System.Drawing.Size(472, 430)
        Me.Name = "LeistungDialog"
        Me.Text = "Leistung"
        Me.Controls.SetChildIndex(Me.panData, 0)
        CType(Me.numDauer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdTarif, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.panData.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents btnPrio As System.Windows.Forms.Button
    Friend WithEvents lblTarif As System.Windows.Forms.Label
    Friend WithEvents grdTarif As Priderex.Control.GridExBase
    Friend WithEvents btnAddTarif As System.Windows.Forms.Button
    Friend WithEvents dbcTarif As Priderex.Common.DbCommand
    Friend WithEvents dbpTarifId As Priderex.Common.DbParameter
    Friend WithEvents dtsLeistung As Priderex.Common.DbDataSet
    Friend WithEvents lblKurzname As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblDauer As System.Windows.Forms.Label
    Friend WithEvents lblBerufsgruppe As System.Windows.Forms.Label
    Friend WithEvents lblRaumgruppe As System.Windows.Forms.Label
    Friend WithEvents lblGeraetegruppe As System.Windows.Forms.Label
    Friend WithEvents txtKurzname As Priderex.Control.TextBoxBase
    Friend WithEvents txtName As Priderex.Control.TextBoxBase
    Friend WithEvents numDauer As Priderex.Control.NumericUpDownBase
    Friend WithEvents chkVorbereitung As System.Windows.Forms.CheckBox
    Friend WithEvents chkNachbereitung As System.Windows.Forms.CheckBox
    Friend WithEvents chkHausbesuch As System.Windows.Forms.CheckBox
    Friend WithEvents cboBerufsgruppe As Priderex.Control.DbComboBox
    Friend WithEvents cboRaumgruppe As Priderex.Control.DbComboBox
    Friend WithEvents cboGeraetegruppe As Priderex.Control.DbComboBox
    Friend WithEvents dbcBerufsgruppe As Priderex.Common.DbCommand
    Friend WithEvents dbcRaumgruppe As Priderex.Common.DbCommand
    Friend WithEvents dbcGeraetegruppe As Priderex.Common.DbCommand
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsert As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertName As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertDauer As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertVorbereitung As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertNachbereitung As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertHausbesuch As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertBerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertRgrId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGgrId As Priderex.Common.DbParameter
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateName As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateDauer As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateVorbereitung As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateNachbereitung As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateHausbesuch As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateBerId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateRgrId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateGgrId As Priderex.Common.DbParameter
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
End Class
