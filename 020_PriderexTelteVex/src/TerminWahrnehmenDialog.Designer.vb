Partial Class TerminWahrnehmenDialog
  Inherits Priderex.Control.FormBase

  'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents lblText As System.Windows.Forms.Label
  Friend WithEvents panData As System.Windows.Forms.Panel
  Friend WithEvents grdTermine As Priderex.Control.GridExBase
  Friend WithEvents dbcTermin As Priderex.Common.DbCommand
  Friend WithEvents dtsTermin As Priderex.Common.DbDataSet
  Friend WithEvents dbpKalenderBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbcKalender As Priderex.Common.DbCommand
  Friend WithEvents dbpKalenderAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents dbpKalenderKspId As Priderex.Common.DbParameter
  Friend WithEvents dbpKalenderDatum As Priderex.Common.DbParameter
  Friend WithEvents dbpKalenderStatus As Priderex.Common.DbParameter
  Friend WithEvents dbpTerminId As Priderex.Common.DbParameter
  Friend WithEvents btnChange As System.Windows.Forms.Button
  Friend WithEvents dbcStatus As Priderex.Common.DbCommand
  Friend WithEvents dbpStatusBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpStatusAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents dbpStatusId As Priderex.Common.DbParameter
  Friend WithEvents dbpStatusStatus As Priderex.Common.DbParameter
  Friend WithEvents dbpStatusInit As Priderex.Common.DbParameter
  Friend WithEvents setInit As Priderex.TelteVex.Database.DbSetting
  Friend WithEvents dbpStatusMulti As Priderex.Common.DbParameter

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TerminWahrnehmenDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcTermin = New Priderex.Common.DbCommand()
        Me.dbpTerminId = New Priderex.Common.DbParameter()
        Me.dbpKalenderBenKurz = New Priderex.Common.DbParameter()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lblText = New System.Windows.Forms.Label()
        Me.panData = New System.Windows.Forms.Panel()
        Me.btnChange = New System.Windows.Forms.Button()
        Me.grdTermine = New Priderex.Control.GridExBase()
        Me.dtsTermin = New Priderex.Common.DbDataSet()
        Me.dbcKalender = New Priderex.Common.DbCommand()
        Me.dbpKalenderAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpKalenderKspId = New Priderex.Common.DbParameter()
        Me.dbpKalenderDatum = New Priderex.Common.DbParameter()
        Me.dbpKalenderStatus = New Priderex.Common.DbParameter()
        Me.dbcStatus = New Priderex.Common.DbCommand()
        Me.dbpStatusBenKurz = New Priderex.Common.DbParameter()
        Me.dbpStatusAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpStatusId = New Priderex.Common.DbParameter()
        Me.dbpStatusStatus = New Priderex.Common.DbParameter()
        Me.dbpStatusInit = New Priderex.Common.DbParameter()
        Me.dbpStatusMulti = New Priderex.Common.DbParameter()
        Me.setInit = New Priderex.TelteVex.Database.DbSetting()
        Me.panData.SuspendLayout()
        CType(Me.grdTermine, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dbcTermin
        '
        Me.dbcTermin.CommandText = "select * from ST_TERMIN where TER_ID = ?"
        Me.dbcTermin.Name = "dbcTermin"
        Me.dbcTermin.Parameters.Add(Me.dbpTerminId)
        Me.dbcTermin.PrimaryKey = "TER_ID"
        Me.dbcTermin.TableName = "ST_TERMIN"
        Me.dbcTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpTerminId
        '
        Me.dbpTerminId.DbType = System.Data.DbType.[Int32]
        Me.dbpTerminId.ParameterName = "@id"
        '
        'dbpKalenderBenKurz
        '
        Me.dbpKalenderBenKurz.ParameterName = "@ben_kurz"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(600, 332)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(514, 332)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "OK"
        '
        'lblText
        '
        Me.lblText.Location = New System.Drawing.Point(10, 10)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(640, 13)
        Me.lblText.TabIndex = 0
        Me.lblText.Text = "Wollen Sie für alle Termine des ausgewählten Datums den Status von ""Terminiert"" " & _
    "auf ""Wahrgenommen"" ändern?"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.btnChange)
        Me.panData.Controls.Add(Me.grdTermine)
        Me.panData.Controls.Add(Me.btnCancel)
        Me.panData.Controls.Add(Me.btnOK)
        Me.panData.Controls.Add(Me.lblText)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(688, 366)
        Me.panData.TabIndex = 0
        '
        'btnChange
        '
        Me.btnChange.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnChange.Location = New System.Drawing.Point(8, 332)
        Me.btnChange.Name = "btnChange"
        Me.btnChange.Size = New System.Drawing.Size(80, 24)
        Me.btnChange.TabIndex = 2
        Me.btnChange.Text = "Bearbeiten"
        '
        'grdTermine
        '
        Me.grdTermine.AcceptsEscape = False
        Me.grdTermine.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdTermine.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTermine.AutoSizeColumns = False
        Me.grdTermine.BuiltInTextsData = resources.GetString("grdTermine.BuiltInTextsData")
        Me.grdTermine.CollapseCheckEnabled = False
        Me.grdTermine.DataMember = "ST_TERMIN"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdTermine.DesignTimeLayout = GridEXLayout1
        Me.grdTermine.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.None
        Me.grdTermine.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdTermine.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdTermine.FocusStyle = Janus.Windows.GridEX.FocusStyle.ItemFocus
        Me.grdTermine.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdTermine.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdTermine.IndexMember = "TER_ID"
        Me.grdTermine.Location = New System.Drawing.Point(8, 30)
        Me.grdTermine.Name = "grdTermine"
        Me.grdTermine.RecordNavigator = True
        Me.grdTermine.Size = New System.Drawing.Size(672, 294)
        Me.grdTermine.TabIndex = 1
        Me.grdTermine.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.[Next]
        Me.grdTermine.TextMember = ""
        '
        'dtsTermin
        '
        Me.dtsTermin.IndexValue = Nothing
        Me.dtsTermin.Name = "dtsTermin"
        '
        'dbcKalender
        '
        Me.dbcKalender.CommandText = "PRC_FILL_KALENDERSPALTE_TERMIN"
        Me.dbcKalender.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcKalender.HasResult = False
        Me.dbcKalender.Name = "dbcKalender"
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderBenKurz)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderAnmZeit)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderKspId)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderDatum)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderStatus)
        Me.dbcKalender.PrimaryKey = "TER_ID"
        Me.dbcKalender.TableName = "ST_TERMIN"
        Me.dbcKalender.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpKalenderAnmZeit
        '
        Me.dbpKalenderAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpKalenderAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpKalenderKspId
        '
        Me.dbpKalenderKspId.DbType = System.Data.DbType.[Int32]
        Me.dbpKalenderKspId.ParameterName = "@ksp_id"
        '
        'dbpKalenderDatum
        '
        Me.dbpKalenderDatum.DbType = System.Data.DbType.DateTime
        Me.dbpKalenderDatum.ParameterName = "@datum"
        '
        'dbpKalenderStatus
        '
        Me.dbpKalenderStatus.ParameterName = "@status"
        Me.dbpKalenderStatus.Value = "TERMINIERT"
        '
        'dbcStatus
        '
        Me.dbcStatus.CommandText = "PRC_UPDATE_TERMIN_STATUS"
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
        Me.dbpStatusStatus.Value = "WAHRGENOMMEN"
        '
        'dbpStatusInit
        '
        Me.dbpStatusInit.DbType = System.Data.DbType.[Boolean]
        Me.dbpStatusInit.ParameterName = "@init"
        Me.dbpStatusInit.Value = "True"
        '
        'dbpStatusMulti
        '
        Me.dbpStatusMulti.DbType = System.Data.DbType.[Boolean]
        Me.dbpStatusMulti.ParameterName = "@multi"
        Me.dbpStatusMulti.Value = "False"
        '
        'setInit
        '
        Me.setInit.DefaultValue = "True"
        Me.setInit.Group = "Global"
        Me.setInit.SettingName = "Init"
        '
        'TerminWahrnehmenDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(688, 366)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(704, 400)
        Me.Name = "TerminWahrnehmenDialog"
        Me.Text = "Termine wahrnehmen"
        Me.panData.ResumeLayout(False)
        CType(Me.grdTermine, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
