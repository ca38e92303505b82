<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PatientTerminDialog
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

    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents grdTermin As Priderex.Control.GridExBase
    Friend WithEvents btnCopy As System.Windows.Forms.Button
    Friend WithEvents dbcTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpTerminBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpTerminAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpTerminAufId As Priderex.Common.DbParameter
    Friend WithEvents dtsTermin As Priderex.Common.DbDataSet
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAufId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdatePatId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateCheckAlleTerminieren As Priderex.Common.DbParameter
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblCount As System.Windows.Forms.Label
    Friend WithEvents CheckAlleTerminieren As System.Windows.Forms.CheckBox
    Friend WithEvents txtCount As Janus.Windows.GridEX.EditControls.EditBox
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PatientTerminDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panData = New System.Windows.Forms.Panel()
        Me.CheckAlleTerminieren = New System.Windows.Forms.CheckBox()
        Me.txtCount = New Janus.Windows.GridEX.EditControls.EditBox()
        Me.lblCount = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnCopy = New System.Windows.Forms.Button()
        Me.grdTermin = New Priderex.Control.GridExBase()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.dbcTermin = New Priderex.Common.DbCommand()
        Me.dbpTerminBenKurz = New Priderex.Common.DbParameter()
        Me.dbpTerminAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpTerminAufId = New Priderex.Common.DbParameter()
        Me.dtsTermin = New Priderex.Common.DbDataSet()
        Me.dbcUpdate = New Priderex.Common.DbCommand()
        Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateId = New Priderex.Common.DbParameter()
        Me.dbpUpdateAufId = New Priderex.Common.DbParameter()
        Me.dbpUpdatePatId = New Priderex.Common.DbParameter()
        Me.dbpUpdateCheckAlleTerminieren = New Priderex.Common.DbParameter()
        Me.panData.SuspendLayout()
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panData
        '
        Me.panData.Controls.Add(Me.CheckAlleTerminieren)
        Me.panData.Controls.Add(Me.txtCount)
        Me.panData.Controls.Add(Me.lblCount)
        Me.panData.Controls.Add(Me.btnOK)
        Me.panData.Controls.Add(Me.btnCancel)
        Me.panData.Controls.Add(Me.btnCopy)
        Me.panData.Controls.Add(Me.grdTermin)
        Me.panData.Controls.Add(Me.lblPrompt)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 0)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(562, 246)
        Me.panData.TabIndex = 0
        '
        'CheckAlleTerminieren
        '
        Me.CheckAlleTerminieren.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.CheckAlleTerminieren.AutoSize = True
        Me.CheckAlleTerminieren.Checked = True
        Me.CheckAlleTerminieren.CheckState = System.Windows.Forms.CheckState.Checked
        Me.CheckAlleTerminieren.Location = New System.Drawing.Point(12, 187)
        Me.CheckAlleTerminieren.Name = "CheckAlleTerminieren"
        Me.CheckAlleTerminieren.Size = New System.Drawing.Size(322, 17)
        Me.CheckAlleTerminieren.TabIndex = 7
        Me.CheckAlleTerminieren.Text = "Reservierte Termine beim übernehmen auf ""Terminiert"" setzen."
        Me.CheckAlleTerminieren.UseVisualStyleBackColor = True
        '
        'txtCount
        '
        Me.txtCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtCount.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.txtCount.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.txtCount.BackColor = System.Drawing.SystemColors.ControlLight
        Me.txtCount.Location = New System.Drawing.Point(214, 212)
        Me.txtCount.Name = "txtCount"
        Me.txtCount.ReadOnly = True
        Me.txtCount.Size = New System.Drawing.Size(50, 20)
        Me.txtCount.TabIndex = 4
        Me.txtCount.Text = "0"
        Me.txtCount.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
        '
        'lblCount
        '
        Me.lblCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblCount.Location = New System.Drawing.Point(102, 216)
        Me.lblCount.Name = "lblCount"
        Me.lblCount.Size = New System.Drawing.Size(114, 13)
        Me.lblCount.TabIndex = 3
        Me.lblCount.Text = "Bereits übernommen:"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(382, 210)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 5
        Me.btnOK.Text = "OK"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(470, 210)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 6
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnCopy
        '
        Me.btnCopy.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnCopy.Location = New System.Drawing.Point(12, 210)
        Me.btnCopy.Name = "btnCopy"
        Me.btnCopy.Size = New System.Drawing.Size(80, 24)
        Me.btnCopy.TabIndex = 2
        Me.btnCopy.Text = "Über&nehmen"
        '
        'grdTermin
        '
        Me.grdTermin.AcceptsEscape = False
        Me.grdTermin.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdTermin.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.grdTermin.AutoSizeColumns = False
        Me.grdTermin.BuiltInTextsData = resources.GetString("grdTermin.BuiltInTextsData")
        Me.grdTermin.CollapseCheckEnabled = False
        Me.grdTermin.DataMember = "ST_TERMIN"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdTermin.DesignTimeLayout = GridEXLayout1
        Me.grdTermin.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdTermin.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.TabToNextCell
        Me.grdTermin.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdTermin.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdTermin.FocusStyle = Janus.Windows.GridEX.FocusStyle.Cell
        Me.grdTermin.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdTermin.GroupByBoxVisible = False
        Me.grdTermin.HideSelection = Janus.Windows.GridEX.HideSelection.Highlight
        Me.grdTermin.IndexMember = "TER_ID"
        Me.grdTermin.Location = New System.Drawing.Point(10, 46)
        Me.grdTermin.Name = "grdTermin"
        Me.grdTermin.RecordNavigator = True
        Me.grdTermin.Size = New System.Drawing.Size(540, 135)
        Me.grdTermin.TabIndex = 1
        Me.grdTermin.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        '
        'lblPrompt
        '
        Me.lblPrompt.Location = New System.Drawing.Point(10, 10)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(420, 28)
        Me.lblPrompt.TabIndex = 0
        Me.lblPrompt.Text = "Es sind bereits Termine ohne Verordnung für diesen Patienten vorhanden. Klicken S" &
    "ie auf Übernehmen, um einen Termin in die Verordnung zu übernehmen."
        '
        'dbcTermin
        '
        Me.dbcTermin.CommandText = "PRC_FILL_TERMIN_PATIENT_LEISTUNG"
        Me.dbcTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcTermin.HasResult = False
        Me.dbcTermin.Name = "dbcTermin"
        Me.dbcTermin.Parameters.Add(Me.dbpTerminBenKurz)
        Me.dbcTermin.Parameters.Add(Me.dbpTerminAnmZeit)
        Me.dbcTermin.Parameters.Add(Me.dbpTerminAufId)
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
        Me.dbpTerminAnmZeit.DbType = System.Data.DbType.[DateTime]
        Me.dbpTerminAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpTerminAufId
        '
        Me.dbpTerminAufId.DbType = System.Data.DbType.[Int32]
        Me.dbpTerminAufId.ParameterName = "@auf_id"
        '
        'dtsTermin
        '
        Me.dtsTermin.IndexMember = "TER_ID"
        Me.dtsTermin.IndexValue = Nothing
        Me.dtsTermin.Name = "dtsTermin"
        '
        'dbcUpdate
        '
        Me.dbcUpdate.CommandText = "PRC_UPDATE_TERMIN_AUFTRAG"
        Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdate.HasResult = False
        Me.dbcUpdate.Name = "dbcUpdate"
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAufId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdatePatId)
        Me.dbcUpdate.Parameters.Add(Me.dbpUpdateCheckAlleTerminieren)
        Me.dbcUpdate.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpUpdateBenKurz
        '
        Me.dbpUpdateBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpUpdateAnmZeit
        '
        Me.dbpUpdateAnmZeit.DbType = System.Data.DbType.[DateTime]
        Me.dbpUpdateAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpUpdateId
        '
        Me.dbpUpdateId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateId.ParameterName = "@id"
        '
        'dbpUpdateAufId
        '
        Me.dbpUpdateAufId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdateAufId.ParameterName = "@auf_id"
        '
        'dbpUpdatePatId
        '
        Me.dbpUpdatePatId.DbType = System.Data.DbType.[Int32]
        Me.dbpUpdatePatId.ParameterName = "@pat_id"
        '
        'dbpUpdateCheckAlleTerminieren
        '
        Me.dbpUpdateCheckAlleTerminieren.DbType = System.Data.DbType.[Boolean]
        Me.dbpUpdateCheckAlleTerminieren.ParameterName = "@changeStatus"
        '
        'PatientTerminDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(562, 246)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(570, 262)
        Me.Name = "PatientTerminDialog"
        Me.Text = "Termine für neue Verordnung"
        Me.panData.ResumeLayout(False)
        Me.panData.PerformLayout()
        CType(Me.grdTermin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
