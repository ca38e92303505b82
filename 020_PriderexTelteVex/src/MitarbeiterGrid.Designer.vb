<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MitarbeiterGrid
    Inherits Priderex.Control.GridBase

    'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    Friend WithEvents grdMitarbeiter As Priderex.Control.GridExBase
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents dbpSelectBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectDeleted As Priderex.Common.DbParameter
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents dbpSelectBerId As Priderex.Common.DbParameter
    Friend WithEvents dbpSelectQuaId As Priderex.Common.DbParameter
    Friend WithEvents dbcBerufsgruppe As Priderex.Common.DbCommand
    Friend WithEvents dbcQualifikation As Priderex.Common.DbCommand
    Friend WithEvents dbpQualifikationId As Priderex.Common.DbParameter
    Friend WithEvents dbpBerufsgruppeId As Priderex.Common.DbParameter
    Friend WithEvents dtsBerufsgruppe As Priderex.Common.DbDataSet
    Friend WithEvents dtsQualifikation As Priderex.Common.DbDataSet

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(MitarbeiterGrid))
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.dbcSelect = New Priderex.Common.DbCommand()
        Me.dbpSelectBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSelectAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSelectDeleted = New Priderex.Common.DbParameter()
        Me.dbpSelectBerId = New Priderex.Common.DbParameter()
        Me.dbpSelectQuaId = New Priderex.Common.DbParameter()
        Me.grdMitarbeiter = New Priderex.Control.GridExBase()
        Me.panData = New System.Windows.Forms.Panel()
        Me.setShowDeleted = New Priderex.TelteVex.Database.DbSetting()
        Me.dbcBerufsgruppe = New Priderex.Common.DbCommand()
        Me.dbpBerufsgruppeId = New Priderex.Common.DbParameter()
        Me.dbcQualifikation = New Priderex.Common.DbCommand()
        Me.dbpQualifikationId = New Priderex.Common.DbParameter()
        Me.dtsBerufsgruppe = New Priderex.Common.DbDataSet()
        Me.dtsQualifikation = New Priderex.Common.DbDataSet()
        Me.panBar.SuspendLayout()
        CType(Me.grdMitarbeiter, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panData.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(532, 26)
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.Images.SetKeyName(0, "")
        Me.imlCommand.Images.SetKeyName(1, "")
        Me.imlCommand.Images.SetKeyName(2, "")
        Me.imlCommand.Images.SetKeyName(3, "")
        Me.imlCommand.Images.SetKeyName(4, "")
        Me.imlCommand.Images.SetKeyName(5, "")
        '
        'panBar
        '
        Me.panBar.Size = New System.Drawing.Size(532, 26)
        '
        'dbcSelect
        '
        Me.dbcSelect.CommandText = "PRC_FILL_MITARBEITER"
        Me.dbcSelect.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSelect.HasResult = False
        Me.dbcSelect.Name = "dbcSelect"
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBenKurz)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectAnmZeit)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectDeleted)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectBerId)
        Me.dbcSelect.Parameters.Add(Me.dbpSelectQuaId)
        Me.dbcSelect.PrimaryKey = "MIT_ID"
        Me.dbcSelect.TableName = "ST_MITARBEITER"
        Me.dbcSelect.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSelectBenKurz
        '
        Me.dbpSelectBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpSelectAnmZeit
        '
        Me.dbpSelectAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpSelectAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpSelectDeleted
        '
        Me.dbpSelectDeleted.DbType = System.Data.DbType.[Boolean]
        Me.dbpSelectDeleted.ParameterName = "@deleted"
        '
        'dbpSelectBerId
        '
        Me.dbpSelectBerId.DbType = System.Data.DbType.Int32
        Me.dbpSelectBerId.ParameterName = "@ber_id"
        '
        'dbpSelectQuaId
        '
        Me.dbpSelectQuaId.DbType = System.Data.DbType.Int32
        Me.dbpSelectQuaId.ParameterName = "@qua_id"
        '
        'grdMitarbeiter
        '
        Me.grdMitarbeiter.AcceptsEscape = False
        Me.grdMitarbeiter.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[False]
        Me.grdMitarbeiter.AutoSizeColumns = False
        Me.grdMitarbeiter.BuiltInTextsData = resources.GetString("grdMitarbeiter.BuiltInTextsData")
        Me.grdMitarbeiter.CollapseCheckEnabled = False
        Me.grdMitarbeiter.DataMember = "ST_MITARBEITER"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.grdMitarbeiter.DesignTimeLayout = GridEXLayout2
        Me.grdMitarbeiter.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdMitarbeiter.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdMitarbeiter.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdMitarbeiter.FilterMode = Janus.Windows.GridEX.FilterMode.Automatic
        Me.grdMitarbeiter.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdMitarbeiter.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdMitarbeiter.FocusStyle = Janus.Windows.GridEX.FocusStyle.Office2003
        Me.grdMitarbeiter.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!)
        Me.grdMitarbeiter.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdMitarbeiter.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdMitarbeiter.IncrementalSearchMode = Janus.Windows.GridEX.IncrementalSearchMode.AllCharacters
        Me.grdMitarbeiter.IndexMember = "MIT_ID"
        Me.grdMitarbeiter.Location = New System.Drawing.Point(0, 0)
        Me.grdMitarbeiter.Name = "grdMitarbeiter"
        Me.grdMitarbeiter.RecordNavigator = True
        Me.grdMitarbeiter.Size = New System.Drawing.Size(532, 344)
        Me.grdMitarbeiter.TabIndex = 0
        Me.grdMitarbeiter.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.[Default]
        Me.grdMitarbeiter.TextMember = "MIT_KURZ"
        '
        'panData
        '
        Me.panData.Controls.Add(Me.grdMitarbeiter)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(532, 344)
        Me.panData.TabIndex = 3
        '
        'setShowDeleted
        '
        Me.setShowDeleted.DefaultValue = ""
        Me.setShowDeleted.Group = "Global"
        Me.setShowDeleted.SettingName = "ShowDeleted"
        Me.setShowDeleted.Type = Priderex.TelteVex.Database.DbSettingType.[Boolean]
        '
        'dbcBerufsgruppe
        '
        Me.dbcBerufsgruppe.CommandText = "select * from ST_BERUFSGRUPPE where BER_ID = ?"
        Me.dbcBerufsgruppe.Name = "dbcBerufsgruppe"
        Me.dbcBerufsgruppe.Parameters.Add(Me.dbpBerufsgruppeId)
        Me.dbcBerufsgruppe.PrimaryKey = "BER_ID"
        Me.dbcBerufsgruppe.TableName = "ST_BERUFSGRUPPE"
        Me.dbcBerufsgruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpBerufsgruppeId
        '
        Me.dbpBerufsgruppeId.DbType = System.Data.DbType.Int32
        Me.dbpBerufsgruppeId.ParameterName = "@id"
        '
        'dbcQualifikation
        '
        Me.dbcQualifikation.CommandText = "select * from ST_QUALIFIKATION where QUA_ID = ?"
        Me.dbcQualifikation.Name = "dbcQualifikation"
        Me.dbcQualifikation.Parameters.Add(Me.dbpQualifikationId)
        Me.dbcQualifikation.PrimaryKey = "QUA_ID"
        Me.dbcQualifikation.TableName = "ST_QUALIFIKATION"
        Me.dbcQualifikation.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpQualifikationId
        '
        Me.dbpQualifikationId.DbType = System.Data.DbType.Int32
        Me.dbpQualifikationId.ParameterName = "@id"
        '
        'dtsBerufsgruppe
        '
        Me.dtsBerufsgruppe.IndexValue = Nothing
        Me.dtsBerufsgruppe.Name = "dtsBerufsgruppe"
        '
        'dtsQualifikation
        '
        Me.dtsQualifikation.IndexValue = Nothing
        Me.dtsQualifikation.Name = "dtsQualifikation"
        '
        'MitarbeiterGrid
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(532, 370)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "MitarbeiterGrid"
        Me.Text = "Mitarbeiter auswählen"
        Me.Controls.SetChildIndex(Me.panBar, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panBar.ResumeLayout(False)
        CType(Me.grdMitarbeiter, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panData.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
