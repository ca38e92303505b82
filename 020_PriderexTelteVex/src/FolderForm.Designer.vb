<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FolderForm
    Inherits Control.FormBase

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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FolderForm))
        Me.panOrdnerliste = New System.Windows.Forms.Panel()
        Me.panHeader = New System.Windows.Forms.Panel()
        Me.btnTreeviewClose = New System.Windows.Forms.Button()
        Me.btnTreeviewPin = New System.Windows.Forms.Button()
        Me.lblOrdnerliste = New System.Windows.Forms.Label()
        Me.panTreeview = New System.Windows.Forms.Panel()
        Me.trvOrdnerliste = New System.Windows.Forms.TreeView()
        Me.menContext = New System.Windows.Forms.ContextMenu()
        Me.menTreeviewOpen = New System.Windows.Forms.MenuItem()
        Me.menTreeviewBreak = New System.Windows.Forms.MenuItem()
        Me.menTreeviewAdd = New System.Windows.Forms.MenuItem()
        Me.imlFolderForm = New System.Windows.Forms.ImageList(Me.components)
        Me.dbcKalender = New Priderex.Common.DbCommand()
        Me.dbpKalenderBenKurz = New Priderex.Common.DbParameter()
        Me.dbpKalenderAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpKalenderDeleted = New Priderex.Common.DbParameter()
        Me.dbpKalenderMitId = New Priderex.Common.DbParameter()
        Me.dbpKalenderRauId = New Priderex.Common.DbParameter()
        Me.dbpKalenderGerId = New Priderex.Common.DbParameter()
        Me.dbpKalenderName = New Priderex.Common.DbParameter()
        Me.dtsKalender = New Priderex.Common.DbDataSet()
        Me.dbpQualifikationBenKurz = New Priderex.Common.DbParameter()
        Me.dbpQualifikationAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpQualifikationDeleted = New Priderex.Common.DbParameter()
        Me.dbpQualifikationBerId = New Priderex.Common.DbParameter()
        Me.dbcBerufsgruppe = New Priderex.Common.DbCommand()
        Me.dbpBerufsgruppeBenKurz = New Priderex.Common.DbParameter()
        Me.dbpBerufsgruppeAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpBerufsgruppeDeleted = New Priderex.Common.DbParameter()
        Me.dtsBerufsgruppe = New Priderex.Common.DbDataSet()
        Me.dbcRaumgruppe = New Priderex.Common.DbCommand()
        Me.dbcRaumgruppeBenKurz = New Priderex.Common.DbParameter()
        Me.dbcRaumgruppeAnmZeit = New Priderex.Common.DbParameter()
        Me.dbcRaumgruppeDeleted = New Priderex.Common.DbParameter()
        Me.dtsRaumgruppe = New Priderex.Common.DbDataSet()
        Me.dbcGruppe = New Priderex.Common.DbCommand()
        Me.dbpGruppeBenKurz = New Priderex.Common.DbParameter()
        Me.dbpGruppeAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpGruppeDeleted = New Priderex.Common.DbParameter()
        Me.dbpGruppeClosed = New Priderex.Common.DbParameter()
        Me.dbpGruppeGruId = New Priderex.Common.DbParameter()
        Me.dtsGruppe = New Priderex.Common.DbDataSet()
        Me.dbcGeraetegruppe = New Priderex.Common.DbCommand()
        Me.dbcGeraetegruppeBenKurz = New Priderex.Common.DbParameter()
        Me.dbcGeraetegruppeAnmZeit = New Priderex.Common.DbParameter()
        Me.dbcGeraetegruppeDeleted = New Priderex.Common.DbParameter()
        Me.dtsGeraetegruppe = New Priderex.Common.DbDataSet()
        Me.dbcOrdner = New Priderex.Common.DbCommand()
        Me.dtsOrdner = New Priderex.Common.DbDataSet()
        Me.panOrdnerliste.SuspendLayout()
        Me.panHeader.SuspendLayout()
        Me.panTreeview.SuspendLayout()
        Me.SuspendLayout()
        '
        'panOrdnerliste
        '
        Me.panOrdnerliste.Controls.Add(Me.panHeader)
        Me.panOrdnerliste.Controls.Add(Me.panTreeview)
        Me.panOrdnerliste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panOrdnerliste.Location = New System.Drawing.Point(0, 0)
        Me.panOrdnerliste.Name = "panOrdnerliste"
        Me.panOrdnerliste.Size = New System.Drawing.Size(172, 392)
        Me.panOrdnerliste.TabIndex = 0
        '
        'panHeader
        '
        Me.panHeader.BackColor = System.Drawing.Color.WhiteSmoke
        Me.panHeader.Controls.Add(Me.btnTreeviewClose)
        Me.panHeader.Controls.Add(Me.btnTreeviewPin)
        Me.panHeader.Controls.Add(Me.lblOrdnerliste)
        Me.panHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.panHeader.Location = New System.Drawing.Point(0, 0)
        Me.panHeader.Name = "panHeader"
        Me.panHeader.Size = New System.Drawing.Size(172, 22)
        Me.panHeader.TabIndex = 0
        '
        'btnTreeviewClose
        '
        Me.btnTreeviewClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTreeviewClose.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTreeviewClose.ForeColor = System.Drawing.SystemColors.Control
        Me.btnTreeviewClose.Image = CType(resources.GetObject("btnTreeviewClose.Image"), System.Drawing.Image)
        Me.btnTreeviewClose.Location = New System.Drawing.Point(152, 2)
        Me.btnTreeviewClose.Name = "btnTreeviewClose"
        Me.btnTreeviewClose.Size = New System.Drawing.Size(16, 16)
        Me.btnTreeviewClose.TabIndex = 3
        '
        'btnTreeviewPin
        '
        Me.btnTreeviewPin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnTreeviewPin.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnTreeviewPin.ForeColor = System.Drawing.SystemColors.Control
        Me.btnTreeviewPin.Image = CType(resources.GetObject("btnTreeviewPin.Image"), System.Drawing.Image)
        Me.btnTreeviewPin.Location = New System.Drawing.Point(132, 2)
        Me.btnTreeviewPin.Name = "btnTreeviewPin"
        Me.btnTreeviewPin.Size = New System.Drawing.Size(16, 16)
        Me.btnTreeviewPin.TabIndex = 2
        Me.btnTreeviewPin.Visible = False
        '
        'lblOrdnerliste
        '
        Me.lblOrdnerliste.Location = New System.Drawing.Point(0, 4)
        Me.lblOrdnerliste.Name = "lblOrdnerliste"
        Me.lblOrdnerliste.Size = New System.Drawing.Size(100, 13)
        Me.lblOrdnerliste.TabIndex = 1
        Me.lblOrdnerliste.Text = "Ordnerliste"
        '
        'panTreeview
        '
        Me.panTreeview.Controls.Add(Me.trvOrdnerliste)
        Me.panTreeview.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panTreeview.Location = New System.Drawing.Point(0, 0)
        Me.panTreeview.Name = "panTreeview"
        Me.panTreeview.Padding = New System.Windows.Forms.Padding(0, 22, 0, 0)
        Me.panTreeview.Size = New System.Drawing.Size(172, 392)
        Me.panTreeview.TabIndex = 2
        '
        'trvOrdnerliste
        '
        Me.trvOrdnerliste.ContextMenu = Me.menContext
        Me.trvOrdnerliste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.trvOrdnerliste.HideSelection = False
        Me.trvOrdnerliste.ImageIndex = 0
        Me.trvOrdnerliste.ImageList = Me.imlFolderForm
        Me.trvOrdnerliste.Location = New System.Drawing.Point(0, 22)
        Me.trvOrdnerliste.Name = "trvOrdnerliste"
        Me.trvOrdnerliste.SelectedImageIndex = 0
        Me.trvOrdnerliste.Size = New System.Drawing.Size(172, 370)
        Me.trvOrdnerliste.TabIndex = 1
        '
        'menContext
        '
        Me.menContext.MenuItems.AddRange(New System.Windows.Forms.MenuItem() {Me.menTreeviewOpen, Me.menTreeviewBreak, Me.menTreeviewAdd})
        '
        'menTreeviewOpen
        '
        Me.menTreeviewOpen.Index = 0
        Me.menTreeviewOpen.Text = "Ö&ffnen"
        '
        'menTreeviewBreak
        '
        Me.menTreeviewBreak.Index = 1
        Me.menTreeviewBreak.Text = "-"
        '
        'menTreeviewAdd
        '
        Me.menTreeviewAdd.Index = 2
        Me.menTreeviewAdd.Text = "Zur Schnellzugriffsleiste &hinzufügen"
        '
        'imlFolderForm
        '
        Me.imlFolderForm.ImageStream = CType(resources.GetObject("imlFolderForm.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlFolderForm.TransparentColor = System.Drawing.Color.Transparent
        Me.imlFolderForm.Images.SetKeyName(0, "Tagesansicht.ico")
        Me.imlFolderForm.Images.SetKeyName(1, "Kalender.ico")
        Me.imlFolderForm.Images.SetKeyName(2, "Termine.ico")
        Me.imlFolderForm.Images.SetKeyName(3, "Verordnungen.ico")
        Me.imlFolderForm.Images.SetKeyName(4, "Patienten.ico")
        Me.imlFolderForm.Images.SetKeyName(5, "Mitarbeiter.ico")
        Me.imlFolderForm.Images.SetKeyName(6, "Raeume.ico")
        Me.imlFolderForm.Images.SetKeyName(7, "Geraete.ico")
        Me.imlFolderForm.Images.SetKeyName(8, "Berufsgruppen.ico")
        Me.imlFolderForm.Images.SetKeyName(9, "Qualifikation.ico")
        Me.imlFolderForm.Images.SetKeyName(10, "Leistungen.ico")
        Me.imlFolderForm.Images.SetKeyName(11, "Leistungsgruppen.ico")
        Me.imlFolderForm.Images.SetKeyName(12, "Tarife.ico")
        Me.imlFolderForm.Images.SetKeyName(13, "Gruppen.ico")
        Me.imlFolderForm.Images.SetKeyName(14, "Serien.ico")
        Me.imlFolderForm.Images.SetKeyName(15, "Kategorie.ico")
        Me.imlFolderForm.Images.SetKeyName(16, "Ordner.ico")
        Me.imlFolderForm.Images.SetKeyName(17, "Raumgruppen.ico")
        Me.imlFolderForm.Images.SetKeyName(18, "Geraetegruppen.ico")
        Me.imlFolderForm.Images.SetKeyName(19, "Mitarbeiterkalender.ico")
        '
        'dbcKalender
        '
        Me.dbcKalender.CommandText = "PRC_FILL_KALENDER"
        Me.dbcKalender.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcKalender.HasResult = False
        Me.dbcKalender.Name = "dbcKalender"
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderBenKurz)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderAnmZeit)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderDeleted)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderMitId)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderRauId)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderGerId)
        Me.dbcKalender.Parameters.Add(Me.dbpKalenderName)
        Me.dbcKalender.PrimaryKey = "KAL_ID"
        Me.dbcKalender.TableName = "ST_KALENDER"
        Me.dbcKalender.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpKalenderBenKurz
        '
        Me.dbpKalenderBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpKalenderAnmZeit
        '
        Me.dbpKalenderAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpKalenderAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpKalenderDeleted
        '
        Me.dbpKalenderDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpKalenderDeleted.ParameterName = "@deleted"
        Me.dbpKalenderDeleted.Value = "False"
        '
        'dbpKalenderMitId
        '
        Me.dbpKalenderMitId.DbType = System.Data.DbType.Int32
        Me.dbpKalenderMitId.ParameterName = "@mit_id"
        '
        'dbpKalenderRauId
        '
        Me.dbpKalenderRauId.DbType = System.Data.DbType.Int32
        Me.dbpKalenderRauId.ParameterName = "@rau_id"
        '
        'dbpKalenderGerId
        '
        Me.dbpKalenderGerId.DbType = System.Data.DbType.Int32
        Me.dbpKalenderGerId.ParameterName = "@ger_id"
        '
        'dbpKalenderName
        '
        Me.dbpKalenderName.ParameterName = "@name"
        '
        'dtsKalender
        '
        Me.dtsKalender.IndexValue = Nothing
        Me.dtsKalender.Name = "dtsKalender"
        '
        'dbpQualifikationBenKurz
        '
        Me.dbpQualifikationBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpQualifikationAnmZeit
        '
        Me.dbpQualifikationAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpQualifikationAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpQualifikationDeleted
        '
        Me.dbpQualifikationDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpQualifikationDeleted.ParameterName = "@deleted"
        Me.dbpQualifikationDeleted.Value = "False"
        '
        'dbpQualifikationBerId
        '
        Me.dbpQualifikationBerId.DbType = System.Data.DbType.Int32
        Me.dbpQualifikationBerId.ParameterName = "@ber_id"
        '
        'dbcBerufsgruppe
        '
        Me.dbcBerufsgruppe.CommandText = "PRC_FILL_BERUFSGRUPPE"
        Me.dbcBerufsgruppe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcBerufsgruppe.HasResult = False
        Me.dbcBerufsgruppe.Name = "dbcBerufsgruppe"
        Me.dbcBerufsgruppe.Parameters.Add(Me.dbpBerufsgruppeBenKurz)
        Me.dbcBerufsgruppe.Parameters.Add(Me.dbpBerufsgruppeAnmZeit)
        Me.dbcBerufsgruppe.Parameters.Add(Me.dbpBerufsgruppeDeleted)
        Me.dbcBerufsgruppe.PrimaryKey = "BER_ID"
        Me.dbcBerufsgruppe.TableName = "ST_BERUFSGRUPPE"
        Me.dbcBerufsgruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpBerufsgruppeBenKurz
        '
        Me.dbpBerufsgruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpBerufsgruppeAnmZeit
        '
        Me.dbpBerufsgruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpBerufsgruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpBerufsgruppeDeleted
        '
        Me.dbpBerufsgruppeDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpBerufsgruppeDeleted.ParameterName = "@deleted"
        Me.dbpBerufsgruppeDeleted.Value = "False"
        '
        'dtsBerufsgruppe
        '
        Me.dtsBerufsgruppe.IndexValue = Nothing
        Me.dtsBerufsgruppe.Name = "dtsBerufsgruppe"
        '
        'dbcRaumgruppe
        '
        Me.dbcRaumgruppe.CommandText = "PRC_FILL_RAUMGRUPPE"
        Me.dbcRaumgruppe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcRaumgruppe.HasResult = False
        Me.dbcRaumgruppe.Name = "dbcRaumgruppe"
        Me.dbcRaumgruppe.Parameters.Add(Me.dbcRaumgruppeBenKurz)
        Me.dbcRaumgruppe.Parameters.Add(Me.dbcRaumgruppeAnmZeit)
        Me.dbcRaumgruppe.Parameters.Add(Me.dbcRaumgruppeDeleted)
        Me.dbcRaumgruppe.PrimaryKey = "RGR_ID"
        Me.dbcRaumgruppe.TableName = "ST_RAUMGRUPPE"
        Me.dbcRaumgruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcRaumgruppeBenKurz
        '
        Me.dbcRaumgruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbcRaumgruppeAnmZeit
        '
        Me.dbcRaumgruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbcRaumgruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbcRaumgruppeDeleted
        '
        Me.dbcRaumgruppeDeleted.DbType = System.Data.DbType.Boolean
        Me.dbcRaumgruppeDeleted.ParameterName = "@deleted"
        Me.dbcRaumgruppeDeleted.Value = "False"
        '
        'dtsRaumgruppe
        '
        Me.dtsRaumgruppe.IndexValue = Nothing
        Me.dtsRaumgruppe.Name = "dtsRaumgruppe"
        '
        'dbcGruppe
        '
        Me.dbcGruppe.CommandText = "PRC_FILL_GRUPPE"
        Me.dbcGruppe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGruppe.HasResult = False
        Me.dbcGruppe.Name = "dbcGruppe"
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeBenKurz)
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeAnmZeit)
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeDeleted)
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeClosed)
        Me.dbcGruppe.Parameters.Add(Me.dbpGruppeGruId)
        Me.dbcGruppe.PrimaryKey = "GRU_ID"
        Me.dbcGruppe.TableName = "ST_GRUPPE"
        Me.dbcGruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGruppeBenKurz
        '
        Me.dbpGruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpGruppeAnmZeit
        '
        Me.dbpGruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpGruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpGruppeDeleted
        '
        Me.dbpGruppeDeleted.DbType = System.Data.DbType.Boolean
        Me.dbpGruppeDeleted.ParameterName = "@deleted"
        Me.dbpGruppeDeleted.Value = "False"
        '
        'dbpGruppeClosed
        '
        Me.dbpGruppeClosed.DbType = System.Data.DbType.Boolean
        Me.dbpGruppeClosed.ParameterName = "@closed"
        Me.dbpGruppeClosed.Value = "False"
        '
        'dbpGruppeGruId
        '
        Me.dbpGruppeGruId.DbType = System.Data.DbType.Int32
        Me.dbpGruppeGruId.ParameterName = "@gru_id"
        '
        'dtsGruppe
        '
        Me.dtsGruppe.IndexValue = Nothing
        Me.dtsGruppe.Name = "dtsGruppe"
        '
        'dbcGeraetegruppe
        '
        Me.dbcGeraetegruppe.CommandText = "PRC_FILL_GERAETEGRUPPE"
        Me.dbcGeraetegruppe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGeraetegruppe.HasResult = False
        Me.dbcGeraetegruppe.Name = "dbcGeraetegruppe"
        Me.dbcGeraetegruppe.Parameters.Add(Me.dbcGeraetegruppeBenKurz)
        Me.dbcGeraetegruppe.Parameters.Add(Me.dbcGeraetegruppeAnmZeit)
        Me.dbcGeraetegruppe.Parameters.Add(Me.dbcGeraetegruppeDeleted)
        Me.dbcGeraetegruppe.PrimaryKey = "GGR_ID"
        Me.dbcGeraetegruppe.TableName = "ST_GERAETEGRUPPE"
        Me.dbcGeraetegruppe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcGeraetegruppeBenKurz
        '
        Me.dbcGeraetegruppeBenKurz.ParameterName = "@ben_kurz"
        '
        'dbcGeraetegruppeAnmZeit
        '
        Me.dbcGeraetegruppeAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbcGeraetegruppeAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbcGeraetegruppeDeleted
        '
        Me.dbcGeraetegruppeDeleted.DbType = System.Data.DbType.Boolean
        Me.dbcGeraetegruppeDeleted.ParameterName = "@deleted"
        Me.dbcGeraetegruppeDeleted.Value = "False"
        '
        'dtsGeraetegruppe
        '
        Me.dtsGeraetegruppe.IndexValue = Nothing
        Me.dtsGeraetegruppe.Name = "dtsGeraetegruppe"
        '
        'dbcOrdner
        '
        Me.dbcOrdner.CommandText = "select distinct KAL_ORDNER from ST_KALENDER where KAL_STATUS = 'A' and KAL_ORDNER " & _
            "> ''"
        Me.dbcOrdner.HasResult = False
        Me.dbcOrdner.Name = "dbcOrdner"
        Me.dbcOrdner.PrimaryKey = ""
        Me.dbcOrdner.TableName = ""
        Me.dbcOrdner.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dtsOrdner
        '
        Me.dtsOrdner.IndexValue = Nothing
        Me.dtsOrdner.Name = "dtsOrdner"
        '
        'FolderForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(172, 392)
        Me.ControlBox = False
        Me.Controls.Add(Me.panOrdnerliste)
        Me.Name = "FolderForm"
        Me.Text = ""
        Me.panOrdnerliste.ResumeLayout(False)
        Me.panHeader.ResumeLayout(False)
        Me.panTreeview.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents panOrdnerliste As System.Windows.Forms.Panel
    Friend WithEvents panHeader As System.Windows.Forms.Panel
    Friend WithEvents lblOrdnerliste As System.Windows.Forms.Label
    Friend WithEvents btnTreeviewPin As System.Windows.Forms.Button
    Friend WithEvents btnTreeviewClose As System.Windows.Forms.Button
    Friend WithEvents trvOrdnerliste As System.Windows.Forms.TreeView
    Friend WithEvents menTreeviewOpen As System.Windows.Forms.MenuItem
    Friend WithEvents menTreeviewBreak As System.Windows.Forms.MenuItem
    Friend WithEvents menTreeviewAdd As System.Windows.Forms.MenuItem
    Friend WithEvents dbcKalender As Priderex.Common.DbCommand
    Friend WithEvents dtsKalender As Priderex.Common.DbDataSet
    Friend WithEvents dbpKalenderBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpKalenderAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents menContext As System.Windows.Forms.ContextMenu
    Friend WithEvents panTreeview As System.Windows.Forms.Panel
    Friend WithEvents dbpQualifikationBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpQualifikationAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpQualifikationDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpQualifikationBerId As Priderex.Common.DbParameter
    Friend WithEvents dbcBerufsgruppe As Priderex.Common.DbCommand
    Friend WithEvents dbpBerufsgruppeBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpBerufsgruppeAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpBerufsgruppeDeleted As Priderex.Common.DbParameter
    Friend WithEvents dtsBerufsgruppe As Priderex.Common.DbDataSet
    Friend WithEvents dbcRaumgruppe As Priderex.Common.DbCommand
    Friend WithEvents dbcRaumgruppeBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbcRaumgruppeAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbcRaumgruppeDeleted As Priderex.Common.DbParameter
    Friend WithEvents dtsRaumgruppe As Priderex.Common.DbDataSet
    Friend WithEvents dbcGruppe As Priderex.Common.DbCommand
    Friend WithEvents dtsGruppe As Priderex.Common.DbDataSet
    Friend WithEvents dbcGeraetegruppe As Priderex.Common.DbCommand
    Friend WithEvents dbcGeraetegruppeBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbcGeraetegruppeAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbcGeraetegruppeDeleted As Priderex.Common.DbParameter
    Friend WithEvents dtsGeraetegruppe As Priderex.Common.DbDataSet
    Friend WithEvents dbpKalenderDeleted As Priderex.Common.DbParameter
    Friend WithEvents imlFolderForm As System.Windows.Forms.ImageList
    Friend WithEvents dbpKalenderMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpKalenderRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpKalenderGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpKalenderName As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeClosed As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeGruId As Priderex.Common.DbParameter
    Friend WithEvents dbcOrdner As Priderex.Common.DbCommand
    Friend WithEvents dtsOrdner As Priderex.Common.DbDataSet
End Class
