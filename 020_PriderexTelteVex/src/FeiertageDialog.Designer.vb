Partial Class FeiertageDialog
#Region " Vom Windows Form-Designer generierter Code "

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FeiertageDialog))
        Me.panFeiertage = New Priderex.Control.PanelBase
        Me.panFeiertageRight = New Priderex.Control.PanelBase
        Me.panFeiertageDatenRight = New Priderex.Control.PanelBase
        Me.calDatum = New Priderex.Control.CalendarComboBase
        Me.txtBezeichnung = New System.Windows.Forms.TextBox
        Me.panFeiertageXMLRight = New Priderex.Control.PanelBase
        Me.btnImportdatei = New System.Windows.Forms.Button
        Me.txtImportdatei = New System.Windows.Forms.TextBox
        Me.panFeiertageRegionRight = New Priderex.Control.PanelBase
        Me.numJahr = New Priderex.Control.IntegerUpDownBase
        Me.cboBundesland = New Priderex.Control.ComboBoxBase
        Me.panFeiertageLeft = New Priderex.Control.PanelBase
        Me.panFeiertageDatenLeft = New Priderex.Control.PanelBase
        Me.lblBezeichnung = New System.Windows.Forms.Label
        Me.lblDatum = New System.Windows.Forms.Label
        Me.panFeiertageXMLLeft = New Priderex.Control.PanelBase
        Me.lblImportdatei = New System.Windows.Forms.Label
        Me.panFeiertageRegionLeft = New Priderex.Control.PanelBase
        Me.lblJahr = New System.Windows.Forms.Label
        Me.lblBundesland = New System.Windows.Forms.Label
        Me.dbcInsertFeiertag = New Priderex.Common.DbCommand
        Me.dbpInsertFeiertagBenKurz = New Priderex.Common.DbParameter
        Me.dbpInsertFeiertagAnmZeit = New Priderex.Common.DbParameter
        Me.dbpInsertFeiertagDatum = New Priderex.Common.DbParameter
        Me.dbpInsertFeiertagText = New Priderex.Common.DbParameter
        Me.dbcDeleteFeiertag = New Priderex.Common.DbCommand
        Me.dbpDeleteFeiertagBenKurz = New Priderex.Common.DbParameter
        Me.dbpDeleteFeiertagAnmZeit = New Priderex.Common.DbParameter
        Me.dbpDeleteFeiertagId = New Priderex.Common.DbParameter
        Me.dbcCheckUrlaubFeiertag = New Priderex.Common.DbCommand
        Me.dbpCheckUrlaubFeiertagBenKurz = New Priderex.Common.DbParameter
        Me.dbpCheckUrlaubFeiertagAnmZeit = New Priderex.Common.DbParameter
        Me.panFeiertage.SuspendLayout()
        Me.panFeiertageRight.SuspendLayout()
        Me.panFeiertageDatenRight.SuspendLayout()
        Me.panFeiertageXMLRight.SuspendLayout()
        Me.panFeiertageRegionRight.SuspendLayout()
        Me.panFeiertageLeft.SuspendLayout()
        Me.panFeiertageDatenLeft.SuspendLayout()
        Me.panFeiertageXMLLeft.SuspendLayout()
        Me.panFeiertageRegionLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(424, 26)
        Me.barCommand.TabIndex = 0
        '
        'btnDelete
        '
        Me.btnDelete.Enabled = False
        Me.btnDelete.Visible = False
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.Images.SetKeyName(0, "Speichern.ico")
        Me.imlCommand.Images.SetKeyName(1, "Loeschen.ico")
        Me.imlCommand.Images.SetKeyName(2, "Frage.ico")
        '
        'panFeiertage
        '
        Me.panFeiertage.Controls.Add(Me.panFeiertageRight)
        Me.panFeiertage.Controls.Add(Me.panFeiertageLeft)
        Me.panFeiertage.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panFeiertage.Location = New System.Drawing.Point(0, 26)
        Me.panFeiertage.Name = "panFeiertage"
        Me.panFeiertage.Size = New System.Drawing.Size(424, 64)
        Me.panFeiertage.TabIndex = 0
        Me.panFeiertage.ValidateName = "Feiertage"
        '
        'panFeiertageRight
        '
        Me.panFeiertageRight.Controls.Add(Me.panFeiertageDatenRight)
        Me.panFeiertageRight.Controls.Add(Me.panFeiertageXMLRight)
        Me.panFeiertageRight.Controls.Add(Me.panFeiertageRegionRight)
        Me.panFeiertageRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panFeiertageRight.Location = New System.Drawing.Point(120, 0)
        Me.panFeiertageRight.Name = "panFeiertageRight"
        Me.panFeiertageRight.Size = New System.Drawing.Size(304, 64)
        Me.panFeiertageRight.TabIndex = 1
        Me.panFeiertageRight.ValidateName = "UrlaubsdatenRight"
        '
        'panFeiertageDatenRight
        '
        Me.panFeiertageDatenRight.Controls.Add(Me.calDatum)
        Me.panFeiertageDatenRight.Controls.Add(Me.txtBezeichnung)
        Me.panFeiertageDatenRight.Dock = System.Windows.Forms.DockStyle.Top
        Me.panFeiertageDatenRight.Location = New System.Drawing.Point(0, 105)
        Me.panFeiertageDatenRight.Name = "panFeiertageDatenRight"
        Me.panFeiertageDatenRight.Size = New System.Drawing.Size(304, 70)
        Me.panFeiertageDatenRight.TabIndex = 2
        Me.panFeiertageDatenRight.ValidateName = "FeiertageDatenRight"
        '
        'calDatum
        '
        Me.calDatum.DropDownCalendar.FirstMonth = New Date(2008, 9, 1, 0, 0, 0, 0)
        Me.calDatum.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calDatum.DropDownCalendar.Name = ""
        Me.calDatum.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calDatum.DropDownCalendar.TabIndex = 0
        Me.calDatum.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calDatum.EditStyle = Janus.Windows.CalendarCombo.EditStyle.DropDown
        Me.calDatum.IsNullDate = True
        Me.calDatum.Location = New System.Drawing.Point(10, 36)
        Me.calDatum.MaxDate = New System.DateTime(9998, 12, 31, 0, 0, 0, 0)
        Me.calDatum.MaxValue = New Date(CType(0, Long))
        Me.calDatum.MinDate = New System.DateTime(1, 2, 1, 0, 0, 0, 0)
        Me.calDatum.MinValue = New Date(CType(0, Long))
        Me.calDatum.Name = "calDatum"
        Me.calDatum.Nullable = True
        Me.calDatum.NullButtonText = "Kein"
        Me.calDatum.Size = New System.Drawing.Size(100, 20)
        Me.calDatum.TabIndex = 1
        Me.calDatum.TodayButtonText = "Heute"
        Me.calDatum.ValidateName = "Datum"
        Me.calDatum.ValueFixed = False
        '
        'txtBezeichnung
        '
        Me.txtBezeichnung.Location = New System.Drawing.Point(10, 6)
        Me.txtBezeichnung.Name = "txtBezeichnung"
        Me.txtBezeichnung.Size = New System.Drawing.Size(200, 20)
        Me.txtBezeichnung.TabIndex = 0
        '
        'panFeiertageXMLRight
        '
        Me.panFeiertageXMLRight.Controls.Add(Me.btnImportdatei)
        Me.panFeiertageXMLRight.Controls.Add(Me.txtImportdatei)
        Me.panFeiertageXMLRight.Dock = System.Windows.Forms.DockStyle.Top
        Me.panFeiertageXMLRight.Location = New System.Drawing.Point(0, 70)
        Me.panFeiertageXMLRight.Name = "panFeiertageXMLRight"
        Me.panFeiertageXMLRight.Size = New System.Drawing.Size(304, 35)
        Me.panFeiertageXMLRight.TabIndex = 1
        Me.panFeiertageXMLRight.ValidateName = "FeiertageXMLRight"
        '
        'btnImportdatei
        '
        Me.btnImportdatei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnImportdatei.Location = New System.Drawing.Point(216, 6)
        Me.btnImportdatei.Name = "btnImportdatei"
        Me.btnImportdatei.Size = New System.Drawing.Size(80, 20)
        Me.btnImportdatei.TabIndex = 1
        Me.btnImportdatei.Text = "Durchsuchen"
        '
        'txtImportdatei
        '
        Me.txtImportdatei.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtImportdatei.Location = New System.Drawing.Point(10, 6)
        Me.txtImportdatei.Name = "txtImportdatei"
        Me.txtImportdatei.Size = New System.Drawing.Size(200, 20)
        Me.txtImportdatei.TabIndex = 0
        '
        'panFeiertageRegionRight
        '
        Me.panFeiertageRegionRight.Controls.Add(Me.numJahr)
        Me.panFeiertageRegionRight.Controls.Add(Me.cboBundesland)
        Me.panFeiertageRegionRight.Dock = System.Windows.Forms.DockStyle.Top
        Me.panFeiertageRegionRight.Location = New System.Drawing.Point(0, 0)
        Me.panFeiertageRegionRight.Name = "panFeiertageRegionRight"
        Me.panFeiertageRegionRight.Size = New System.Drawing.Size(304, 70)
        Me.panFeiertageRegionRight.TabIndex = 0
        Me.panFeiertageRegionRight.ValidateName = "FeiertageRegionRight"
        '
        'numJahr
        '
        Me.numJahr.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.numJahr.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.numJahr.Location = New System.Drawing.Point(10, 36)
        Me.numJahr.Maximum = 2099
        Me.numJahr.Minimum = 2000
        Me.numJahr.Name = "numJahr"
        Me.numJahr.Size = New System.Drawing.Size(60, 20)
        Me.numJahr.TabIndex = 1
        Me.numJahr.TextAlignment = Janus.Windows.GridEX.TextAlignment.Near
        Me.numJahr.ValidateName = "Jahr"
        Me.numJahr.Value = 2000
        '
        'cboBundesland
        '
        Me.cboBundesland.BackColor = System.Drawing.SystemColors.Info
        Me.cboBundesland.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBundesland.Location = New System.Drawing.Point(10, 6)
        Me.cboBundesland.Name = "cboBundesland"
        Me.cboBundesland.Required = True
        Me.cboBundesland.Size = New System.Drawing.Size(200, 21)
        Me.cboBundesland.TabIndex = 0
        Me.cboBundesland.ValidateName = "Bundesland"
        '
        'panFeiertageLeft
        '
        Me.panFeiertageLeft.Controls.Add(Me.panFeiertageDatenLeft)
        Me.panFeiertageLeft.Controls.Add(Me.panFeiertageXMLLeft)
        Me.panFeiertageLeft.Controls.Add(Me.panFeiertageRegionLeft)
        Me.panFeiertageLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panFeiertageLeft.Location = New System.Drawing.Point(0, 0)
        Me.panFeiertageLeft.Name = "panFeiertageLeft"
        Me.panFeiertageLeft.Size = New System.Drawing.Size(120, 64)
        Me.panFeiertageLeft.TabIndex = 0
        Me.panFeiertageLeft.ValidateName = "UrlaubsdatenLeft"
        '
        'panFeiertageDatenLeft
        '
        Me.panFeiertageDatenLeft.Controls.Add(Me.lblBezeichnung)
        Me.panFeiertageDatenLeft.Controls.Add(Me.lblDatum)
        Me.panFeiertageDatenLeft.Dock = System.Windows.Forms.DockStyle.Top
        Me.panFeiertageDatenLeft.Location = New System.Drawing.Point(0, 105)
        Me.panFeiertageDatenLeft.Name = "panFeiertageDatenLeft"
        Me.panFeiertageDatenLeft.Size = New System.Drawing.Size(120, 70)
        Me.panFeiertageDatenLeft.TabIndex = 2
        Me.panFeiertageDatenLeft.ValidateName = "FeiertageDatenLeft"
        '
        'lblBezeichnung
        '
        Me.lblBezeichnung.Location = New System.Drawing.Point(10, 10)
        Me.lblBezeichnung.Name = "lblBezeichnung"
        Me.lblBezeichnung.Size = New System.Drawing.Size(100, 13)
        Me.lblBezeichnung.TabIndex = 0
        Me.lblBezeichnung.Text = "Bezeichnung"
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 40)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(100, 13)
        Me.lblDatum.TabIndex = 1
        Me.lblDatum.Text = "Datum"
        '
        'panFeiertageXMLLeft
        '
        Me.panFeiertageXMLLeft.Controls.Add(Me.lblImportdatei)
        Me.panFeiertageXMLLeft.Dock = System.Windows.Forms.DockStyle.Top
        Me.panFeiertageXMLLeft.Location = New System.Drawing.Point(0, 70)
        Me.panFeiertageXMLLeft.Name = "panFeiertageXMLLeft"
        Me.panFeiertageXMLLeft.Size = New System.Drawing.Size(120, 35)
        Me.panFeiertageXMLLeft.TabIndex = 1
        Me.panFeiertageXMLLeft.ValidateName = "FeiertageXMLLeft"
        '
        'lblImportdatei
        '
        Me.lblImportdatei.Location = New System.Drawing.Point(10, 10)
        Me.lblImportdatei.Name = "lblImportdatei"
        Me.lblImportdatei.Size = New System.Drawing.Size(100, 13)
        Me.lblImportdatei.TabIndex = 0
        Me.lblImportdatei.Text = "Importdatei"
        '
        'panFeiertageRegionLeft
        '
        Me.panFeiertageRegionLeft.Controls.Add(Me.lblJahr)
        Me.panFeiertageRegionLeft.Controls.Add(Me.lblBundesland)
        Me.panFeiertageRegionLeft.Dock = System.Windows.Forms.DockStyle.Top
        Me.panFeiertageRegionLeft.Location = New System.Drawing.Point(0, 0)
        Me.panFeiertageRegionLeft.Name = "panFeiertageRegionLeft"
        Me.panFeiertageRegionLeft.Size = New System.Drawing.Size(120, 70)
        Me.panFeiertageRegionLeft.TabIndex = 0
        Me.panFeiertageRegionLeft.ValidateName = "FeiertageRegionLeft"
        '
        'lblJahr
        '
        Me.lblJahr.Location = New System.Drawing.Point(10, 40)
        Me.lblJahr.Name = "lblJahr"
        Me.lblJahr.Size = New System.Drawing.Size(100, 13)
        Me.lblJahr.TabIndex = 1
        Me.lblJahr.Text = "Jahr"
        '
        'lblBundesland
        '
        Me.lblBundesland.Location = New System.Drawing.Point(10, 10)
        Me.lblBundesland.Name = "lblBundesland"
        Me.lblBundesland.Size = New System.Drawing.Size(100, 13)
        Me.lblBundesland.TabIndex = 0
        Me.lblBundesland.Text = "Bundesland"
        '
        'dbcInsertFeiertag
        '
        Me.dbcInsertFeiertag.CommandText = "PRC_INSERT_TERMIN_FEIERTAG"
        Me.dbcInsertFeiertag.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertFeiertag.HasResult = False
        Me.dbcInsertFeiertag.Name = "dbcInsertFeiertag"
        Me.dbcInsertFeiertag.Parameters.Add(Me.dbpInsertFeiertagBenKurz)
        Me.dbcInsertFeiertag.Parameters.Add(Me.dbpInsertFeiertagAnmZeit)
        Me.dbcInsertFeiertag.Parameters.Add(Me.dbpInsertFeiertagDatum)
        Me.dbcInsertFeiertag.Parameters.Add(Me.dbpInsertFeiertagText)
        Me.dbcInsertFeiertag.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertFeiertagBenKurz
        '
        Me.dbpInsertFeiertagBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertFeiertagAnmZeit
        '
        Me.dbpInsertFeiertagAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertFeiertagAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertFeiertagDatum
        '
        Me.dbpInsertFeiertagDatum.DbType = System.Data.DbType.DateTime
        Me.dbpInsertFeiertagDatum.ParameterName = "@datum"
        '
        'dbpInsertFeiertagText
        '
        Me.dbpInsertFeiertagText.ParameterName = "@text"
        '
        'dbcDeleteFeiertag
        '
        Me.dbcDeleteFeiertag.CommandText = "PRC_DELETE_TERMIN_FEIERTAG"
        Me.dbcDeleteFeiertag.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcDeleteFeiertag.HasResult = False
        Me.dbcDeleteFeiertag.Name = "dbcDeleteFeiertag"
        Me.dbcDeleteFeiertag.Parameters.Add(Me.dbpDeleteFeiertagBenKurz)
        Me.dbcDeleteFeiertag.Parameters.Add(Me.dbpDeleteFeiertagAnmZeit)
        Me.dbcDeleteFeiertag.Parameters.Add(Me.dbpDeleteFeiertagId)
        Me.dbcDeleteFeiertag.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpDeleteFeiertagBenKurz
        '
        Me.dbpDeleteFeiertagBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpDeleteFeiertagAnmZeit
        '
        Me.dbpDeleteFeiertagAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpDeleteFeiertagAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpDeleteFeiertagId
        '
        Me.dbpDeleteFeiertagId.DbType = System.Data.DbType.Int32
        Me.dbpDeleteFeiertagId.ParameterName = "@id"
        '
        'dbcCheckUrlaubFeiertag
        '
        Me.dbcCheckUrlaubFeiertag.CommandText = "PRC_CHECK_URLAUB_FEIERTAG"
        Me.dbcCheckUrlaubFeiertag.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheckUrlaubFeiertag.HasResult = False
        Me.dbcCheckUrlaubFeiertag.Name = "dbcCheckUrlaubFeiertag"
        Me.dbcCheckUrlaubFeiertag.Parameters.Add(Me.dbpCheckUrlaubFeiertagBenKurz)
        Me.dbcCheckUrlaubFeiertag.Parameters.Add(Me.dbpCheckUrlaubFeiertagAnmZeit)
        Me.dbcCheckUrlaubFeiertag.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckUrlaubFeiertagBenKurz
        '
        Me.dbpCheckUrlaubFeiertagBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpCheckUrlaubFeiertagAnmZeit
        '
        Me.dbpCheckUrlaubFeiertagAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpCheckUrlaubFeiertagAnmZeit.ParameterName = "@anm_zeit"
        '
        'FeiertageDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 90)
        Me.Controls.Add(Me.panFeiertage)
        Me.Dirty = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(282, 126)
        Me.Name = "FeiertageDialog"
        Me.Text = "Neuer Feiertag"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panFeiertage, 0)
        Me.panFeiertage.ResumeLayout(False)
        Me.panFeiertageRight.ResumeLayout(False)
        Me.panFeiertageDatenRight.ResumeLayout(False)
        Me.panFeiertageDatenRight.PerformLayout()
        Me.panFeiertageXMLRight.ResumeLayout(False)
        Me.panFeiertageXMLRight.PerformLayout()
        Me.panFeiertageRegionRight.ResumeLayout(False)
        Me.panFeiertageLeft.ResumeLayout(False)
        Me.panFeiertageDatenLeft.ResumeLayout(False)
        Me.panFeiertageXMLLeft.ResumeLayout(False)
        Me.panFeiertageRegionLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

#End Region

    Friend WithEvents panFeiertage As Priderex.Control.PanelBase
    Friend WithEvents dbcInsertFeiertag As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertFeiertagBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertFeiertagAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertFeiertagDatum As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertFeiertagText As Priderex.Common.DbParameter
    Friend WithEvents dbcDeleteFeiertag As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteFeiertagBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteFeiertagAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteFeiertagId As Priderex.Common.DbParameter
    Friend WithEvents panFeiertageRight As Priderex.Control.PanelBase
    Friend WithEvents panFeiertageLeft As Priderex.Control.PanelBase
    Friend WithEvents cboBundesland As Priderex.Control.ComboBoxBase
    Friend WithEvents panFeiertageRegionRight As Priderex.Control.PanelBase
    Friend WithEvents panFeiertageRegionLeft As Priderex.Control.PanelBase
    Friend WithEvents panFeiertageXMLLeft As Priderex.Control.PanelBase
    Friend WithEvents panFeiertageDatenLeft As Priderex.Control.PanelBase
    Friend WithEvents panFeiertageXMLRight As Priderex.Control.PanelBase
    Friend WithEvents panFeiertageDatenRight As Priderex.Control.PanelBase
    Friend WithEvents calDatum As Priderex.Control.CalendarComboBase
    Friend WithEvents numJahr As Priderex.Control.IntegerUpDownBase
    Friend WithEvents txtBezeichnung As System.Windows.Forms.TextBox
    Friend WithEvents btnImportdatei As System.Windows.Forms.Button
    Friend WithEvents txtImportdatei As System.Windows.Forms.TextBox
    Friend WithEvents lblBezeichnung As System.Windows.Forms.Label
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents lblImportdatei As System.Windows.Forms.Label
    Friend WithEvents lblJahr As System.Windows.Forms.Label
    Friend WithEvents lblBundesland As System.Windows.Forms.Label
    Friend WithEvents dbcCheckUrlaubFeiertag As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckUrlaubFeiertagBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckUrlaubFeiertagAnmZeit As Priderex.Common.DbParameter
End Class
