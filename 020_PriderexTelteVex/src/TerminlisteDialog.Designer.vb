<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TerminlisteDialog
    Inherits Priderex.Control.FormBase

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TerminlisteDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panTop = New Priderex.Control.PanelBase()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.grdMitarbeiter = New Priderex.Control.GridExBase()
        Me.calDatum = New Priderex.Control.CalendarComboBase()
        Me.cboDatum = New Priderex.Control.DbMultiColumnCombo()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.lblMitarbeiter = New System.Windows.Forms.Label()
        Me.lblDatum = New System.Windows.Forms.Label()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.dtsDatum = New Priderex.Common.DbDataSet()
        Me.setTerminlisteTag = New Priderex.TelteVex.Database.DbSetting()
        Me.dtsMitarbeiter = New Priderex.Common.DbDataSet()
        Me.dbcMitarbeiter = New Priderex.Common.DbCommand()
        Me.dbpMitarbeiterBenKurz = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterDeleted = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterBerId = New Priderex.Common.DbParameter()
        Me.dbpMitarbeiterQuaId = New Priderex.Common.DbParameter()
        Me.setTerminlisteRessourcen = New Priderex.TelteVex.Database.DbSetting()
        Me.setTerminliste = New Priderex.TelteVex.Database.DbSetting()
        Me.panTop.SuspendLayout()
        Me.panRight.SuspendLayout()
        CType(Me.grdMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLeft.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.panRight)
        Me.panTop.Controls.Add(Me.panLeft)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Padding = New System.Windows.Forms.Padding(0, 0, 0, 36)
        Me.panTop.Size = New System.Drawing.Size(472, 270)
        Me.panTop.TabIndex = 0
        Me.panTop.ValidateName = "Top"
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.grdMitarbeiter)
        Me.panRight.Controls.Add(Me.calDatum)
        Me.panRight.Controls.Add(Me.cboDatum)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(120, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(352, 234)
        Me.panRight.TabIndex = 1
        Me.panRight.ValidateName = "Right"
        '
        'grdMitarbeiter
        '
        Me.grdMitarbeiter.AcceptsEscape = False
        Me.grdMitarbeiter.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.False
        Me.grdMitarbeiter.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.grdMitarbeiter.AutoSizeColumns = False
        Me.grdMitarbeiter.BuiltInTextsData = resources.GetString("grdMitarbeiter.BuiltInTextsData")
        Me.grdMitarbeiter.CollapseCheckEnabled = False
        Me.grdMitarbeiter.DataMember = "ST_MITARBEITER"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdMitarbeiter.DesignTimeLayout = GridEXLayout1
        Me.grdMitarbeiter.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdMitarbeiter.EnterKeyBehavior = CType(2, Janus.Windows.GridEX.EnterKeyBehavior)
        Me.grdMitarbeiter.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdMitarbeiter.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdMitarbeiter.FocusStyle = CType(1, Janus.Windows.GridEX.FocusStyle)
        Me.grdMitarbeiter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.grdMitarbeiter.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdMitarbeiter.GroupByBoxVisible = False
        Me.grdMitarbeiter.HideSelection = CType(2, Janus.Windows.GridEX.HideSelection)
        Me.grdMitarbeiter.IndexMember = "MIT_ID"
        Me.grdMitarbeiter.Location = New System.Drawing.Point(12, 44)
        Me.grdMitarbeiter.Name = "grdMitarbeiter"
        Me.grdMitarbeiter.RecordNavigator = True
        Me.grdMitarbeiter.Size = New System.Drawing.Size(320, 182)
        Me.grdMitarbeiter.TabIndex = 2
        Me.grdMitarbeiter.TabKeyBehavior = CType(1, Janus.Windows.GridEX.TabKeyBehavior)
        Me.grdMitarbeiter.TextMember = "MIT_KURZ"
        Me.grdMitarbeiter.UpdateMode = Janus.Windows.GridEX.UpdateMode.CellUpdate
        '
        'calDatum
        '
        Me.calDatum.BackColor = System.Drawing.SystemColors.Info
        '
        '
        '
        Me.calDatum.DropDownCalendar.FirstMonth = New Date(2008, 2, 1, 0, 0, 0, 0)
        Me.calDatum.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
        Me.calDatum.DropDownCalendar.Name = ""
        Me.calDatum.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
        Me.calDatum.DropDownCalendar.TabIndex = 0
        Me.calDatum.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
        Me.calDatum.EditStyle = CType(1, Janus.Windows.CalendarCombo.EditStyle)
        Me.calDatum.IsNullDate = True
        Me.calDatum.Location = New System.Drawing.Point(142, 10)
        Me.calDatum.MaxDate = New Date(9998, 12, 31, 0, 0, 0, 0)
        Me.calDatum.MaxValue = New Date(CType(0, Long))
        Me.calDatum.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
        Me.calDatum.MinValue = New Date(CType(0, Long))
        Me.calDatum.Name = "calDatum"
        Me.calDatum.Nullable = True
        Me.calDatum.NullButtonText = "Kein"
        Me.calDatum.Required = True
        Me.calDatum.Size = New System.Drawing.Size(100, 20)
        Me.calDatum.TabIndex = 1
        Me.calDatum.TodayButtonText = "Heute"
        Me.calDatum.ValidateName = "Datum"
        Me.calDatum.ValueFixed = False
        '
        'cboDatum
        '
        Me.cboDatum.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.cboDatum.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.cboDatum.BackColor = System.Drawing.SystemColors.Info
        Me.cboDatum.ComboStyle = Janus.Windows.GridEX.ComboStyle.DropDownList
        Me.cboDatum.ControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.cboDatum.DataMember = "DATUM"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.cboDatum.DesignTimeLayout = GridEXLayout2
        Me.cboDatum.DisplayMember = "NAME"
        Me.cboDatum.DisplayMember1 = "NAME"
        Me.cboDatum.Location = New System.Drawing.Point(12, 10)
        Me.cboDatum.Name = "cboDatum"
        Me.cboDatum.Required = True
        Me.cboDatum.SelectedItem = Nothing
        Me.cboDatum.Size = New System.Drawing.Size(120, 21)
        Me.cboDatum.TabIndex = 0
        Me.cboDatum.TextAlignment = CType(1, Janus.Windows.GridEX.TextAlignment)
        Me.cboDatum.ValidateName = "Wochentag"
        Me.cboDatum.ValueMember = "ID"
        Me.cboDatum.ValueMember1 = "ID"
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblMitarbeiter)
        Me.panLeft.Controls.Add(Me.lblDatum)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(120, 234)
        Me.panLeft.TabIndex = 0
        '
        'lblMitarbeiter
        '
        Me.lblMitarbeiter.Location = New System.Drawing.Point(10, 48)
        Me.lblMitarbeiter.Name = "lblMitarbeiter"
        Me.lblMitarbeiter.Size = New System.Drawing.Size(100, 13)
        Me.lblMitarbeiter.TabIndex = 1
        Me.lblMitarbeiter.Text = "Mitarbeiter"
        '
        'lblDatum
        '
        Me.lblDatum.Location = New System.Drawing.Point(10, 14)
        Me.lblDatum.Name = "lblDatum"
        Me.lblDatum.Size = New System.Drawing.Size(100, 13)
        Me.lblDatum.TabIndex = 0
        Me.lblDatum.Text = "Datum"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnOK)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 234)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(472, 36)
        Me.panBottom.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(239, 4)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = System.Windows.Forms.AnchorStyles.Top
        Me.btnOK.Location = New System.Drawing.Point(153, 4)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'dtsDatum
        '
        Me.dtsDatum.IndexValue = Nothing
        Me.dtsDatum.Name = "dtsDatum"
        '
        'setTerminlisteTag
        '
        Me.setTerminlisteTag.DefaultValue = "Heute"
        Me.setTerminlisteTag.Group = "Terminliste"
        Me.setTerminlisteTag.SettingName = "Tag"
        '
        'dtsMitarbeiter
        '
        Me.dtsMitarbeiter.IndexMember = "MIT_ID"
        Me.dtsMitarbeiter.IndexValue = Nothing
        Me.dtsMitarbeiter.Name = "dtsMitarbeiter"
        '
        'dbcMitarbeiter
        '
        Me.dbcMitarbeiter.CommandText = "PRC_FILL_MITARBEITER"
        Me.dbcMitarbeiter.CommandType = System.Data.CommandType.StoredProcedure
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
        'setTerminlisteRessourcen
        '
        Me.setTerminlisteRessourcen.DefaultValue = ""
        Me.setTerminlisteRessourcen.Group = "Terminliste"
        Me.setTerminlisteRessourcen.SettingName = "Ressourcen"
        '
        'setTerminliste
        '
        Me.setTerminliste.DefaultValue = "terminliste.rpx"
        Me.setTerminliste.Group = "Global"
        Me.setTerminliste.SettingName = "Terminliste"
        '
        'TerminlisteDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(472, 270)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.panTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(488, 308)
        Me.Name = "TerminlisteDialog"
        Me.Text = "Terminlisten drucken"
        Me.panTop.ResumeLayout(False)
        Me.panRight.ResumeLayout(False)
        CType(Me.grdMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLeft.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents cboDatum As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dtsDatum As Priderex.Common.DbDataSet
    Friend WithEvents calDatum As Priderex.Control.CalendarComboBase
    Friend WithEvents setTerminlisteTag As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents grdMitarbeiter As Priderex.Control.GridExBase
    Friend WithEvents lblMitarbeiter As System.Windows.Forms.Label
    Friend WithEvents dtsMitarbeiter As Priderex.Common.DbDataSet
    Friend WithEvents dbcMitarbeiter As Priderex.Common.DbCommand
    Friend WithEvents dbpMitarbeiterBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterBerId As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterQuaId As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterDeleted As Priderex.Common.DbParameter
    Friend WithEvents setTerminlisteRessourcen As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setTerminliste As Priderex.TelteVex.Database.DbSetting
End Class
