Partial Class ButtonBarForm
    Inherits Priderex.Control.FormBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not components Is Nothing Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ButtonBarForm))
        Me.panButtonBar = New System.Windows.Forms.Panel()
        Me.barSchnellzugriffsleiste = New Priderex.Control.ButtonBarBase()
        Me.imlLarge = New System.Windows.Forms.ImageList(Me.components)
        Me.imlSmall = New System.Windows.Forms.ImageList(Me.components)
        Me.dbcLoad = New Priderex.Common.DbCommand()
        Me.dbpLoadBenKurz = New Priderex.Common.DbParameter()
        Me.dbpLoadAnmZeit = New Priderex.Common.DbParameter()
        Me.dtsButtonBar = New Priderex.Common.DbDataSet()
        Me.dbcCreate = New Priderex.Common.DbCommand()
        Me.dbpCreateBenKurz = New Priderex.Common.DbParameter()
        Me.dbpCreateAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpCreateProdukt = New Priderex.Common.DbParameter()
        Me.dbcClear = New Priderex.Common.DbCommand()
        Me.dbpClearBenKurz = New Priderex.Common.DbParameter()
        Me.dbpClearAnmZeit = New Priderex.Common.DbParameter()
        Me.dbcInsert = New Priderex.Common.DbCommand()
        Me.dbpInsertBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertGroup = New Priderex.Common.DbParameter()
        Me.dbpInsertFolge = New Priderex.Common.DbParameter()
        Me.dbpInsertKey = New Priderex.Common.DbParameter()
        Me.dbpInsertTag = New Priderex.Common.DbParameter()
        Me.dbpInsertImage = New Priderex.Common.DbParameter()
        Me.dbpInsertText = New Priderex.Common.DbParameter()
        Me.panButtonBar.SuspendLayout()
        CType(Me.barSchnellzugriffsleiste, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'panButtonBar
        '
        Me.panButtonBar.Controls.Add(Me.barSchnellzugriffsleiste)
        Me.panButtonBar.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panButtonBar.Location = New System.Drawing.Point(0, 0)
        Me.panButtonBar.Name = "panButtonBar"
        Me.panButtonBar.Size = New System.Drawing.Size(120, 392)
        Me.panButtonBar.TabIndex = 0
        '
        'barSchnellzugriffsleiste
        '
        Me.barSchnellzugriffsleiste.BackColor = System.Drawing.Color.Gainsboro
        Me.barSchnellzugriffsleiste.Dock = System.Windows.Forms.DockStyle.Fill
        Me.barSchnellzugriffsleiste.DropLineColor = System.Drawing.Color.SlateBlue
        Me.barSchnellzugriffsleiste.ItemAppearance = Janus.Windows.ButtonBar.ItemAppearance.Flat
        Me.barSchnellzugriffsleiste.KeepSelection = False
        Me.barSchnellzugriffsleiste.LargeImageList = Me.imlLarge
        Me.barSchnellzugriffsleiste.Location = New System.Drawing.Point(0, 0)
        Me.barSchnellzugriffsleiste.Name = "barSchnellzugriffsleiste"
        Me.barSchnellzugriffsleiste.SelectionArea = Janus.Windows.ButtonBar.SelectionArea.Image
        Me.barSchnellzugriffsleiste.ShadowOnHover = True
        Me.barSchnellzugriffsleiste.Size = New System.Drawing.Size(120, 392)
        Me.barSchnellzugriffsleiste.SmallImageList = Me.imlSmall
        Me.barSchnellzugriffsleiste.TabIndex = 0
        '
        'imlLarge
        '
        Me.imlLarge.ImageStream = CType(resources.GetObject("imlLarge.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlLarge.TransparentColor = System.Drawing.Color.Transparent
        Me.imlLarge.Images.SetKeyName(0, "Tagesansicht.ico")
        Me.imlLarge.Images.SetKeyName(1, "Kalender.ico")
        Me.imlLarge.Images.SetKeyName(2, "Termine.ico")
        Me.imlLarge.Images.SetKeyName(3, "Verordnungen.ico")
        Me.imlLarge.Images.SetKeyName(4, "Patienten.ico")
        Me.imlLarge.Images.SetKeyName(5, "Mitarbeiter.ico")
        Me.imlLarge.Images.SetKeyName(6, "Raeume.ico")
        Me.imlLarge.Images.SetKeyName(7, "Geraete.ico")
        Me.imlLarge.Images.SetKeyName(8, "Berufsgruppen.ico")
        Me.imlLarge.Images.SetKeyName(9, "Qualifikation.ico")
        Me.imlLarge.Images.SetKeyName(10, "Leistungen.ico")
        Me.imlLarge.Images.SetKeyName(11, "Leistungsgruppen.ico")
        Me.imlLarge.Images.SetKeyName(12, "Tarife.ico")
        Me.imlLarge.Images.SetKeyName(13, "")
        Me.imlLarge.Images.SetKeyName(14, "Gruppen.ico")
        Me.imlLarge.Images.SetKeyName(15, "Serien.ico")
        Me.imlLarge.Images.SetKeyName(16, "Kategorie.ico")
        Me.imlLarge.Images.SetKeyName(17, "Raumgruppen.ico")
        Me.imlLarge.Images.SetKeyName(18, "Geraetegruppen.ico")
        Me.imlLarge.Images.SetKeyName(19, "Mitarbeiterkalender.ico")
        '
        'imlSmall
        '
        Me.imlSmall.ImageStream = CType(resources.GetObject("imlSmall.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imlSmall.TransparentColor = System.Drawing.Color.Transparent
        Me.imlSmall.Images.SetKeyName(0, "Tagesansicht.ico")
        Me.imlSmall.Images.SetKeyName(1, "Kalender.ico")
        Me.imlSmall.Images.SetKeyName(2, "Termine.ico")
        Me.imlSmall.Images.SetKeyName(3, "Verordnungen.ico")
        Me.imlSmall.Images.SetKeyName(4, "Patienten.ico")
        Me.imlSmall.Images.SetKeyName(5, "Mitarbeiter.ico")
        Me.imlSmall.Images.SetKeyName(6, "Raeume.ico")
        Me.imlSmall.Images.SetKeyName(7, "Geraete.ico")
        Me.imlSmall.Images.SetKeyName(8, "Berufsgruppen.ico")
        Me.imlSmall.Images.SetKeyName(9, "Qualifikation.ico")
        Me.imlSmall.Images.SetKeyName(10, "Leistungen.ico")
        Me.imlSmall.Images.SetKeyName(11, "Leistungsgruppen.ico")
        Me.imlSmall.Images.SetKeyName(12, "Tarife.ico")
        Me.imlSmall.Images.SetKeyName(13, "")
        Me.imlSmall.Images.SetKeyName(14, "Gruppen.ico")
        Me.imlSmall.Images.SetKeyName(15, "Serien.ico")
        Me.imlSmall.Images.SetKeyName(16, "Kategorie.ico")
        Me.imlSmall.Images.SetKeyName(17, "Raumgruppen.ico")
        Me.imlSmall.Images.SetKeyName(18, "Geraetegruppen.ico")
        Me.imlSmall.Images.SetKeyName(19, "Mitarbeiterkalender.ico")
        '
        'dbcLoad
        '
        Me.dbcLoad.CommandText = "PRC_FILL_BUTTONBAR"
        Me.dbcLoad.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcLoad.HasResult = False
        Me.dbcLoad.Name = "dbcLoad"
        Me.dbcLoad.Parameters.Add(Me.dbpLoadBenKurz)
        Me.dbcLoad.Parameters.Add(Me.dbpLoadAnmZeit)
        Me.dbcLoad.PrimaryKey = "BAR_ID"
        Me.dbcLoad.TableName = "ST_BUTTONBAR"
        Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoadBenKurz
        '
        Me.dbpLoadBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpLoadAnmZeit
        '
        Me.dbpLoadAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpLoadAnmZeit.ParameterName = "@anm_zeit"
        '
        'dtsButtonBar
        '
        Me.dtsButtonBar.IndexValue = Nothing
        Me.dtsButtonBar.Name = "dtsButtonBar"
        '
        'dbcCreate
        '
        Me.dbcCreate.CommandText = "PRC_CREATE_BUTTONBAR"
        Me.dbcCreate.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCreate.HasResult = False
        Me.dbcCreate.Name = "dbcCreate"
        Me.dbcCreate.Parameters.Add(Me.dbpCreateBenKurz)
        Me.dbcCreate.Parameters.Add(Me.dbpCreateAnmZeit)
        Me.dbcCreate.Parameters.Add(Me.dbpCreateProdukt)
        Me.dbcCreate.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCreateBenKurz
        '
        Me.dbpCreateBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpCreateAnmZeit
        '
        Me.dbpCreateAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpCreateAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpCreateProdukt
        '
        Me.dbpCreateProdukt.ParameterName = "@produkt"
        Me.dbpCreateProdukt.Value = "TelteVex"
        '
        'dbcClear
        '
        Me.dbcClear.CommandText = "PRC_CLEAR_BUTTONBAR"
        Me.dbcClear.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcClear.HasResult = False
        Me.dbcClear.Name = "dbcClear"
        Me.dbcClear.Parameters.Add(Me.dbpClearBenKurz)
        Me.dbcClear.Parameters.Add(Me.dbpClearAnmZeit)
        Me.dbcClear.ShowErrors = False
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
        'dbcInsert
        '
        Me.dbcInsert.CommandText = "PRC_INSERT_BUTTONBAR"
        Me.dbcInsert.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsert.HasResult = False
        Me.dbcInsert.Name = "dbcInsert"
        Me.dbcInsert.Parameters.Add(Me.dbpInsertBenKurz)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertAnmZeit)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertGroup)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertFolge)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertKey)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertTag)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertImage)
        Me.dbcInsert.Parameters.Add(Me.dbpInsertText)
        Me.dbcInsert.ShowErrors = False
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
        'dbpInsertGroup
        '
        Me.dbpInsertGroup.ParameterName = "@group"
        '
        'dbpInsertFolge
        '
        Me.dbpInsertFolge.DbType = System.Data.DbType.Int32
        Me.dbpInsertFolge.ParameterName = "@folge"
        '
        'dbpInsertKey
        '
        Me.dbpInsertKey.ParameterName = "@key"
        '
        'dbpInsertTag
        '
        Me.dbpInsertTag.DbType = System.Data.DbType.Int32
        Me.dbpInsertTag.ParameterName = "@tag"
        '
        'dbpInsertImage
        '
        Me.dbpInsertImage.DbType = System.Data.DbType.Int32
        Me.dbpInsertImage.ParameterName = "@image"
        '
        'dbpInsertText
        '
        Me.dbpInsertText.ParameterName = "@text"
        '
        'ButtonBarForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(120, 392)
        Me.ControlBox = False
        Me.Controls.Add(Me.panButtonBar)
        Me.Name = "ButtonBarForm"
        Me.Text = ""
        Me.panButtonBar.ResumeLayout(False)
        CType(Me.barSchnellzugriffsleiste, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents panButtonBar As System.Windows.Forms.Panel
    Friend WithEvents barSchnellzugriffsleiste As Priderex.Control.ButtonBarBase
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dtsButtonBar As Priderex.Common.DbDataSet
    Friend WithEvents dbcCreate As Priderex.Common.DbCommand
    Friend WithEvents dbpCreateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCreateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents imlSmall As System.Windows.Forms.ImageList
    Friend WithEvents imlLarge As System.Windows.Forms.ImageList
    Friend WithEvents dbcClear As Priderex.Common.DbCommand
    Friend WithEvents dbpClearBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpClearAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbcInsert As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGroup As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertFolge As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertKey As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTag As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertImage As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertText As Priderex.Common.DbParameter
    Friend WithEvents dbpCreateProdukt As Priderex.Common.DbParameter

End Class
