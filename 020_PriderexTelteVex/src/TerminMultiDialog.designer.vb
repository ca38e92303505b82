Partial Class TerminMultiDialog
    Inherits Priderex.Control.DialogBase

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'Windows Form Designer generiert
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TerminMultiDialog))
        Dim GridEXLayout1 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Dim GridEXLayout2 As Janus.Windows.GridEX.GridEXLayout = New Janus.Windows.GridEX.GridEXLayout()
        Me.panData = New System.Windows.Forms.Panel()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.grdZiel = New Priderex.Control.GridExBase()
        Me.grdUrsprung = New Priderex.Control.GridExBase()
        Me.panLeft = New Priderex.Control.PanelBase()
        Me.lblAlterTermin = New System.Windows.Forms.Label()
        Me.lblNeuerTermin = New System.Windows.Forms.Label()
        Me.dbcFillTermin = New Priderex.Common.DbCommand()
        Me.dbpFillTerminTerminId = New Priderex.Common.DbParameter()
        Me.dbpFillTerminTerminGuid = New Priderex.Common.DbParameter()
        Me.dbcGetMitarbeiter = New Priderex.Common.DbCommand()
        Me.dbcGetRaum = New Priderex.Common.DbCommand()
        Me.dbcGetGeraet = New Priderex.Common.DbCommand()
        Me.dbcCheckKonflikt = New Priderex.Common.DbCommand()
        Me.dbpCheckKonfliktAnmId = New Priderex.Common.DbParameter()
        Me.dbpCheckKonfliktId = New Priderex.Common.DbParameter()
        Me.dbpCheckKonfliktBeginn = New Priderex.Common.DbParameter()
        Me.dbpCheckKonfliktEnde = New Priderex.Common.DbParameter()
        Me.dbpCheckKonfliktMitId = New Priderex.Common.DbParameter()
        Me.dbpCheckKonfliktRauId = New Priderex.Common.DbParameter()
        Me.dbpCheckKonfliktGerId = New Priderex.Common.DbParameter()
        Me.dbpCheckKonfliktStatus = New Priderex.Common.DbParameter()
        Me.dbpCheckKonfliktMulti = New Priderex.Common.DbParameter()
        Me.dbpCheckKonfliktCheckPlan = New Priderex.Common.DbParameter()
        Me.dbcUpdateTermin = New Priderex.Common.DbCommand()
        Me.dbpUpdateTerminBenKurz = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminTerId = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminAufId = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminGruMin = New Priderex.Common.DbParameter()
        Me.dbpUpdateTerminGruMax = New Priderex.Common.DbParameter()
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
        Me.dbpUpdateTerminVideobehandlung = New Priderex.Common.DbParameter()
        Me.panData.SuspendLayout()
        Me.panRight.SuspendLayout()
        CType(Me.grdZiel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.grdUrsprung, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panLeft.SuspendLayout()
        Me.SuspendLayout()
        '
        'barCommand
        '
        Me.barCommand.Size = New System.Drawing.Size(686, 26)
        Me.btnDelete.Visible = False
        '
        'imlCommand
        '
        Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlCommand.Images.SetKeyName(0, "Speichern.ico")
        Me.imlCommand.Images.SetKeyName(1, "Loeschen.ico")
        Me.imlCommand.Images.SetKeyName(2, "Frage.ico")
        '
        'panData
        '
        Me.panData.Controls.Add(Me.panRight)
        Me.panData.Controls.Add(Me.panLeft)
        Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panData.Location = New System.Drawing.Point(0, 26)
        Me.panData.Name = "panData"
        Me.panData.Size = New System.Drawing.Size(686, 340)
        Me.panData.TabIndex = 0
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.grdZiel)
        Me.panRight.Controls.Add(Me.grdUrsprung)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(144, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(542, 340)
        Me.panRight.TabIndex = 5
        Me.panRight.ValidateName = "Right"
        '
        'grdZiel
        '
        Me.grdZiel.AcceptsEscape = False
        Me.grdZiel.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdZiel.AutoSizeColumns = False
        Me.grdZiel.BuiltInTextsData = resources.GetString("grdZiel.BuiltInTextsData")
        Me.grdZiel.CollapseCheckEnabled = False
        Me.grdZiel.DataMember = "ST_TERMIN"
        GridEXLayout1.LayoutString = resources.GetString("GridEXLayout1.LayoutString")
        Me.grdZiel.DesignTimeLayout = GridEXLayout1
        Me.grdZiel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grdZiel.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdZiel.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdZiel.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdZiel.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdZiel.FocusStyle = Janus.Windows.GridEX.FocusStyle.Cell
        Me.grdZiel.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdZiel.GroupByBoxVisible = False
        Me.grdZiel.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdZiel.Location = New System.Drawing.Point(0, 162)
        Me.grdZiel.Name = "grdZiel"
        Me.grdZiel.RecordNavigator = True
        Me.grdZiel.Size = New System.Drawing.Size(542, 178)
        Me.grdZiel.TabIndex = 1
        Me.grdZiel.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        '
        'grdUrsprung
        '
        Me.grdUrsprung.AcceptsEscape = False
        Me.grdUrsprung.AllowEdit = Janus.Windows.GridEX.InheritableBoolean.[True]
        Me.grdUrsprung.AutoSizeColumns = False
        Me.grdUrsprung.BuiltInTextsData = resources.GetString("grdUrsprung.BuiltInTextsData")
        Me.grdUrsprung.CollapseCheckEnabled = False
        Me.grdUrsprung.DataMember = "ST_TERMIN"
        GridEXLayout2.LayoutString = resources.GetString("GridEXLayout2.LayoutString")
        Me.grdUrsprung.DesignTimeLayout = GridEXLayout2
        Me.grdUrsprung.Dock = System.Windows.Forms.DockStyle.Top
        Me.grdUrsprung.EditorsControlStyle.ButtonAppearance = Janus.Windows.GridEX.ButtonAppearance.Regular
        Me.grdUrsprung.EnterKeyBehavior = Janus.Windows.GridEX.EnterKeyBehavior.NextCell
        Me.grdUrsprung.FocusCellFormatStyle.BackColor = System.Drawing.SystemColors.Highlight
        Me.grdUrsprung.FocusCellFormatStyle.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.grdUrsprung.FocusStyle = Janus.Windows.GridEX.FocusStyle.Cell
        Me.grdUrsprung.GroupByBoxFormatStyle.BackColor = System.Drawing.SystemColors.Desktop
        Me.grdUrsprung.GroupByBoxVisible = False
        Me.grdUrsprung.HideSelection = Janus.Windows.GridEX.HideSelection.HighlightInactive
        Me.grdUrsprung.Location = New System.Drawing.Point(0, 0)
        Me.grdUrsprung.Name = "grdUrsprung"
        Me.grdUrsprung.RecordNavigator = True
        Me.grdUrsprung.Size = New System.Drawing.Size(542, 162)
        Me.grdUrsprung.TabIndex = 0
        Me.grdUrsprung.TabKeyBehavior = Janus.Windows.GridEX.TabKeyBehavior.NextControl
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblAlterTermin)
        Me.panLeft.Controls.Add(Me.lblNeuerTermin)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(144, 340)
        Me.panLeft.TabIndex = 4
        Me.panLeft.ValidateName = "Left"
        '
        'lblAlterTermin
        '
        Me.lblAlterTermin.Location = New System.Drawing.Point(12, 7)
        Me.lblAlterTermin.Name = "lblAlterTermin"
        Me.lblAlterTermin.Size = New System.Drawing.Size(120, 15)
        Me.lblAlterTermin.TabIndex = 2
        Me.lblAlterTermin.Text = "Alter Termin"
        '
        'lblNeuerTermin
        '
        Me.lblNeuerTermin.Location = New System.Drawing.Point(12, 168)
        Me.lblNeuerTermin.Name = "lblNeuerTermin"
        Me.lblNeuerTermin.Size = New System.Drawing.Size(120, 15)
        Me.lblNeuerTermin.TabIndex = 3
        Me.lblNeuerTermin.Text = "Neuer Termin"
        '
        'dbcFillTermin
        '
        Me.dbcFillTermin.CommandText = "select * from ST_TERMIN where TER_ID = ? or TER_GUID = ?"
        Me.dbcFillTermin.Name = "dbcFillTermin"
        Me.dbcFillTermin.Parameters.Add(Me.dbpFillTerminTerminId)
        Me.dbcFillTermin.Parameters.Add(Me.dbpFillTerminTerminGuid)
        Me.dbcFillTermin.PrimaryKey = "TER_ID"
        Me.dbcFillTermin.TableName = "ST_TERMIN"
        Me.dbcFillTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpFillTerminTerminId
        '
        Me.dbpFillTerminTerminId.DbType = System.Data.DbType.Int32
        Me.dbpFillTerminTerminId.ParameterName = "@ter_id"
        '
        'dbpFillTerminTerminGuid
        '
        Me.dbpFillTerminTerminGuid.DbType = System.Data.DbType.[Guid]
        Me.dbpFillTerminTerminGuid.ParameterName = "@ter_guid"
        '
        'dbcGetMitarbeiter
        '
        Me.dbcGetMitarbeiter.CommandText = "select * from ST_MITARBEITER where MIT_STATUS = 'A'"
        Me.dbcGetMitarbeiter.Name = "dbcGetMitarbeiter"
        Me.dbcGetMitarbeiter.PrimaryKey = "MIT_ID"
        Me.dbcGetMitarbeiter.ShowErrors = False
        Me.dbcGetMitarbeiter.TableName = "ST_MITARBEITER"
        Me.dbcGetMitarbeiter.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcGetRaum
        '
        Me.dbcGetRaum.CommandText = "select * from ST_RAUM where RAU_STATUS = 'A'"
        Me.dbcGetRaum.Name = "dbcGetRaum"
        Me.dbcGetRaum.PrimaryKey = "RAU_ID"
        Me.dbcGetRaum.TableName = "ST_RAUM"
        Me.dbcGetRaum.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcGetGeraet
        '
        Me.dbcGetGeraet.CommandText = "select * from ST_GERAET where GER_STATUS = 'A'"
        Me.dbcGetGeraet.Name = "dbcGetGeraet"
        Me.dbcGetGeraet.PrimaryKey = "GER_ID"
        Me.dbcGetGeraet.TableName = "ST_GERAET"
        Me.dbcGetGeraet.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcCheckKonflikt
        '
        Me.dbcCheckKonflikt.CommandText = "PRC_CHECK_KONFLIKT"
        Me.dbcCheckKonflikt.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheckKonflikt.HasResult = False
        Me.dbcCheckKonflikt.Name = "dbcCheckKonflikt"
        Me.dbcCheckKonflikt.Parameters.Add(Me.dbpCheckKonfliktAnmId)
        Me.dbcCheckKonflikt.Parameters.Add(Me.dbpCheckKonfliktId)
        Me.dbcCheckKonflikt.Parameters.Add(Me.dbpCheckKonfliktBeginn)
        Me.dbcCheckKonflikt.Parameters.Add(Me.dbpCheckKonfliktEnde)
        Me.dbcCheckKonflikt.Parameters.Add(Me.dbpCheckKonfliktMitId)
        Me.dbcCheckKonflikt.Parameters.Add(Me.dbpCheckKonfliktRauId)
        Me.dbcCheckKonflikt.Parameters.Add(Me.dbpCheckKonfliktGerId)
        Me.dbcCheckKonflikt.Parameters.Add(Me.dbpCheckKonfliktStatus)
        Me.dbcCheckKonflikt.Parameters.Add(Me.dbpCheckKonfliktMulti)
        Me.dbcCheckKonflikt.Parameters.Add(Me.dbpCheckKonfliktCheckPlan)
        Me.dbcCheckKonflikt.ShowErrors = False
        Me.dbcCheckKonflikt.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckKonfliktAnmId
        '
        Me.dbpCheckKonfliktAnmId.DbType = System.Data.DbType.Int32
        Me.dbpCheckKonfliktAnmId.ParameterName = "@anm_id"
        '
        'dbpCheckKonfliktId
        '
        Me.dbpCheckKonfliktId.DbType = System.Data.DbType.Int32
        Me.dbpCheckKonfliktId.ParameterName = "@id"
        '
        'dbpCheckKonfliktBeginn
        '
        Me.dbpCheckKonfliktBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpCheckKonfliktBeginn.ParameterName = "@beginn"
        '
        'dbpCheckKonfliktEnde
        '
        Me.dbpCheckKonfliktEnde.DbType = System.Data.DbType.DateTime
        Me.dbpCheckKonfliktEnde.ParameterName = "@ende"
        '
        'dbpCheckKonfliktMitId
        '
        Me.dbpCheckKonfliktMitId.DbType = System.Data.DbType.Int32
        Me.dbpCheckKonfliktMitId.ParameterName = "@mit_id"
        '
        'dbpCheckKonfliktRauId
        '
        Me.dbpCheckKonfliktRauId.DbType = System.Data.DbType.Int32
        Me.dbpCheckKonfliktRauId.ParameterName = "@rau_id"
        '
        'dbpCheckKonfliktGerId
        '
        Me.dbpCheckKonfliktGerId.DbType = System.Data.DbType.Int32
        Me.dbpCheckKonfliktGerId.ParameterName = "@ger_id"
        '
        'dbpCheckKonfliktStatus
        '
        Me.dbpCheckKonfliktStatus.ParameterName = "@status"
        '
        'dbpCheckKonfliktMulti
        '
        Me.dbpCheckKonfliktMulti.DbType = System.Data.DbType.Boolean
        Me.dbpCheckKonfliktMulti.ParameterName = "@multi"
        Me.dbpCheckKonfliktMulti.Value = "True"
        '
        'dbpCheckKonfliktCheckPlan
        '
        Me.dbpCheckKonfliktCheckPlan.DbType = System.Data.DbType.Boolean
        Me.dbpCheckKonfliktCheckPlan.ParameterName = "@checkplan"
        Me.dbpCheckKonfliktCheckPlan.Value = "True"
        '
        'dbcUpdateTermin
        '
        Me.dbcUpdateTermin.CommandText = "PRC_UPDATE_TERMIN"
        Me.dbcUpdateTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdateTermin.HasResult = False
        Me.dbcUpdateTermin.Name = "dbcUpdateTermin"
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminBenKurz)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminAnmZeit)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminTerId)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminAufId)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminGruMin)
        Me.dbcUpdateTermin.Parameters.Add(Me.dbpUpdateTerminGruMax)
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
        'dbpUpdateTerminTerId
        '
        Me.dbpUpdateTerminTerId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminTerId.ParameterName = "@id"
        '
        'dbpUpdateTerminAufId
        '
        Me.dbpUpdateTerminAufId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminAufId.ParameterName = "@auf_id"
        '
        'dbpUpdateTerminGruMin
        '
        Me.dbpUpdateTerminGruMin.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminGruMin.ParameterName = "@gru_minimum"
        '
        'dbpUpdateTerminGruMax
        '
        Me.dbpUpdateTerminGruMax.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminGruMax.ParameterName = "@gru_maximum"
        '
        'dbpUpdateTerminKatId
        '
        Me.dbpUpdateTerminKatId.DbType = System.Data.DbType.Int32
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
        Me.dbpUpdateTerminDauer.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminDauer.ParameterName = "@dauer"
        '
        'dbpUpdateTerminMitId
        '
        Me.dbpUpdateTerminMitId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminMitId.ParameterName = "@mit_id"
        '
        'dbpUpdateTerminRauId
        '
        Me.dbpUpdateTerminRauId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminRauId.ParameterName = "@rau_id"
        '
        'dbpUpdateTerminGerId
        '
        Me.dbpUpdateTerminGerId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminGerId.ParameterName = "@ger_id"
        '
        'dbpUpdateTerminSerId
        '
        Me.dbpUpdateTerminSerId.DbType = System.Data.DbType.Int32
        Me.dbpUpdateTerminSerId.ParameterName = "@ser_id"
        '
        'dbpUpdateTerminHausbesuch
        '
        Me.dbpUpdateTerminHausbesuch.DbType = System.Data.DbType.[Boolean]
        Me.dbpUpdateTerminHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpUpdateTerminWegegeld
        '
        Me.dbpUpdateTerminWegegeld.DbType = System.Data.DbType.[Boolean]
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
        '
        'dbpUpdateTerminFull
        '
        Me.dbpUpdateTerminFull.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateTerminFull.ParameterName = "@full"
        '
        'dbpUpdateTerminMulti
        '
        Me.dbpUpdateTerminMulti.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateTerminMulti.ParameterName = "@multi"
        '
        'dbpUpdateTerminVideobehandlung
        '
        Me.dbpUpdateTerminVideobehandlung.DbType = System.Data.DbType.Boolean
        Me.dbpUpdateTerminVideobehandlung.ParameterName = "@videobehandlung"
        '
        'TerminMultiDialog
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(686, 366)
        Me.Controls.Add(Me.panData)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(580, 346)
        Me.Name = "TerminMultiDialog"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Termine verschieben"
        Me.Controls.SetChildIndex(Me.barCommand, 0)
        Me.Controls.SetChildIndex(Me.panData, 0)
        Me.panData.ResumeLayout(False)
        Me.panRight.ResumeLayout(False)
        CType(Me.grdZiel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.grdUrsprung, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panLeft.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panData As System.Windows.Forms.Panel
    Friend WithEvents grdUrsprung As Priderex.Control.GridExBase
    Friend WithEvents dbcFillTermin As Common.DbCommand
    Friend WithEvents dbpFillTerminTerminId As Common.DbParameter
    Friend WithEvents dbpFillTerminTerminGuid As Common.DbParameter
    Friend WithEvents grdZiel As Priderex.Control.GridExBase
    Friend WithEvents dbcGetMitarbeiter As Common.DbCommand
    Friend WithEvents dbcGetRaum As Common.DbCommand
    Friend WithEvents dbcGetGeraet As Common.DbCommand
    Friend WithEvents dbcUpdateTermin As Common.DbCommand
    Friend WithEvents dbpUpdateTerminBenKurz As Common.DbParameter
    Friend WithEvents dbpUpdateTerminAnmZeit As Common.DbParameter
    Friend WithEvents dbpUpdateTerminTerId As Common.DbParameter
    Friend WithEvents dbpUpdateTerminAufId As Common.DbParameter
    Friend WithEvents dbpUpdateTerminGruMin As Common.DbParameter
    Friend WithEvents dbpUpdateTerminGruMax As Common.DbParameter
    Friend WithEvents dbpUpdateTerminKatId As Common.DbParameter
    Friend WithEvents dbpUpdateTerminBeginn As Common.DbParameter
    Friend WithEvents dbpUpdateTerminEnde As Common.DbParameter
    Friend WithEvents dbpUpdateTerminDauer As Common.DbParameter
    Friend WithEvents dbpUpdateTerminMitId As Common.DbParameter
    Friend WithEvents dbpUpdateTerminRauId As Common.DbParameter
    Friend WithEvents dbpUpdateTerminGerId As Common.DbParameter
    Friend WithEvents dbpUpdateTerminSerId As Common.DbParameter
    Private WithEvents dbpUpdateTerminHausbesuch As Common.DbParameter
    Friend WithEvents dbpUpdateTerminWegegeld As Common.DbParameter
    Friend WithEvents dbpUpdateTerminText As Common.DbParameter
    Friend WithEvents dbpUpdateTerminStatus As Common.DbParameter
    Friend WithEvents dbpUpdateTerminInit As Common.DbParameter
    Friend WithEvents dbpUpdateTerminFull As Common.DbParameter
    Friend WithEvents dbpUpdateTerminMulti As Common.DbParameter
    Friend WithEvents lblAlterTermin As System.Windows.Forms.Label
    Friend WithEvents lblNeuerTermin As System.Windows.Forms.Label
    Friend WithEvents panLeft As Priderex.Control.PanelBase
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents dbcCheckKonflikt As Common.DbCommand
    Friend WithEvents dbpCheckKonfliktBeginn As Common.DbParameter
    Friend WithEvents dbpCheckKonfliktEnde As Common.DbParameter
    Friend WithEvents dbpCheckKonfliktMitId As Common.DbParameter
    Friend WithEvents dbpCheckKonfliktRauId As Common.DbParameter
    Friend WithEvents dbpCheckKonfliktGerId As Common.DbParameter
    Friend WithEvents dbpCheckKonfliktId As Common.DbParameter
    Friend WithEvents dbpCheckKonfliktAnmId As Common.DbParameter
    Friend WithEvents dbpCheckKonfliktStatus As Common.DbParameter
    Friend WithEvents dbpCheckKonfliktMulti As Common.DbParameter
    Friend WithEvents dbpUpdateTerminVideobehandlung As Common.DbParameter
    Friend WithEvents dbpCheckKonfliktCheckPlan As Common.DbParameter
End Class
