Partial Class DbUrlaub
	Inherits System.ComponentModel.Component

	#Region " Component-Designer-Unterstützung - Nicht mit dem Codeeditor ändern "
	Public Sub New(Container As System.ComponentModel.IContainer)
		Me.New()

		'Erforderlich für die Unterstützung des Komponenten-Designers
		Container.Add(Me)
	End Sub

	Public Sub New()
		MyBase.New()

		'Diese Anweisung ist für den Komponenten-Designer erforderlich.
		InitializeComponent()

	End Sub

	'Die Komponente überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
	Protected Overrides Sub Dispose(disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Wird vom Komponenten-Designer benötigt.
	Private components As System.ComponentModel.IContainer

       'Hinweis: Die folgende Prozedur ist für den Komponenten-Designer erforderlich.
       'Das Bearbeiten ist mit dem Komponenten-Designer möglich.  
       'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
       <System.Diagnostics.DebuggerStepThrough()> _
       Private Sub InitializeComponent()
           Dim resources As New System.Resources.ResourceManager(GetType(DbUrlaub))
           Me.dbcUrlaub = New Common.DbCommand()
           Me.dbcArbeitszeit = New Common.DbCommand()
           Me.dbpArbeitszeitDatum = New Common.DbParameter()
           Me.dbpArbeitszeitMitId = New Common.DbParameter()
           Me.dbcInsertUrlaub = New Common.DbCommand()
           Me.dbcInsertUrlaubBenKurz = New Common.DbParameter()
           Me.dbcInsertUrlaubAnmZeit = New Common.DbParameter()
           Me.dbcInsertUrlaubMitId = New Common.DbParameter()
           Me.dbcInsertUrlaubVon = New Common.DbParameter()
           Me.dbcInsertUrlaubBis = New Common.DbParameter()
           Me.dbcInsertUrlaubText = New Common.DbParameter()
           Me.setInit = New Priderex.TelteVex.Database.DbSetting()
           Me.dbcCheckResturlaub = New Common.DbCommand()
           Me.dbpCheckResturlaub = New Common.DbParameter()
           Me.dbcUrlaubstermine = New Common.DbCommand()
           Me.dbpUrlaubstermineMitId = New Common.DbParameter()
           Me.dbpUrlaubstermineJahr = New Common.DbParameter()
           Me.dbpUrlaubstermineAlleTermine = New Common.DbParameter()
           Me.dbpUrlaubstermineAlsBuchungsjahr = New Common.DbParameter()
           Me.dbcUrlaubsUebersicht = New Common.DbCommand()
           Me.dpbUrlaubsUebersichtJahr = New Common.DbParameter()
           Me.dbcDeleteUrlaub = New Common.DbCommand()
           Me.dpbDeleteUrlaubBenKurz = New Common.DbParameter()
           Me.dpbDeleteUrlaubAnmZeit = New Common.DbParameter()
           Me.dpbDeleteUrlaubTerId = New Common.DbParameter()
           Me.dbpDeleteUrlaubVon = New Common.DbParameter()
           Me.dbpDeleteUrlaubBis = New Common.DbParameter()
           Me.dbcUpdateUrlaub = New Common.DbCommand()
           Me.dbpUpdateUrlaubBenKurz = New Common.DbParameter()
           Me.dbpUpdateUrlaubAnmZeit = New Common.DbParameter()
           Me.dbpUpdateUrlaubMitId = New Common.DbParameter()
           Me.dbpUpdateUrlaubOldTerId = New Common.DbParameter()
           Me.dbpUpdateUrlaubNewText = New Common.DbParameter()
           Me.dbpUpdateUrlaubNewBeginn = New Common.DbParameter()
           Me.dbpUpdateUrlaubNewEnde = New Common.DbParameter()
           Me.dbcCheckZeit = New Common.DbCommand()
           Me.dbpCheckZeitMitId = New Common.DbParameter()
           Me.dbpCheckZeitDatum = New Common.DbParameter()
           '
           'dbcUrlaub
           '
           Me.dbcUrlaub.CommandText = ""
           Me.dbcUrlaub.Name = "dbcUrlaub"
           Me.dbcUrlaub.ShowErrors = False
           Me.dbcUrlaub.UpdatedRowSource = System.Data.UpdateRowSource.None
           '
           'dbcArbeitszeit
           '
           Me.dbcArbeitszeit.CommandText = "set datefirst 1;select dbo.UDF_GET_RESSOURCE_ZEIT_URLAUB (?,?)"
           Me.dbcArbeitszeit.Name = "dbcArbeitszeit"
           Me.dbcArbeitszeit.Parameters.Add(Me.dbpArbeitszeitDatum)
           Me.dbcArbeitszeit.Parameters.Add(Me.dbpArbeitszeitMitId)
           Me.dbcArbeitszeit.UpdatedRowSource = System.Data.UpdateRowSource.None
           '
           'dbpArbeitszeitDatum
           '
           Me.dbpArbeitszeitDatum.DbType = System.Data.DbType.DateTime
           Me.dbpArbeitszeitDatum.ParameterName = "@datum"
           Me.dbpArbeitszeitDatum.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpArbeitszeitDatum.ValueObject = resources.GetObject("dbpArbeitszeitDatum.ValueObject")
           '
           'dbpArbeitszeitMitId
           '
           Me.dbpArbeitszeitMitId.DbType = System.Data.DbType.Int32
           Me.dbpArbeitszeitMitId.ParameterName = "@mit_id"
           Me.dbpArbeitszeitMitId.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpArbeitszeitMitId.ValueObject = resources.GetObject("dbpArbeitszeitMitId.ValueObject")
           '
           'dbcInsertUrlaub
           '
           Me.dbcInsertUrlaub.CommandText = "PRC_INSERT_URLAUB"
           Me.dbcInsertUrlaub.CommandType = System.Data.CommandType.StoredProcedure
           Me.dbcInsertUrlaub.HasResult = False
           Me.dbcInsertUrlaub.Name = "dbcInsertUrlaub"
           Me.dbcInsertUrlaub.Parameters.Add(Me.dbcInsertUrlaubBenKurz)
           Me.dbcInsertUrlaub.Parameters.Add(Me.dbcInsertUrlaubAnmZeit)
           Me.dbcInsertUrlaub.Parameters.Add(Me.dbcInsertUrlaubMitId)
           Me.dbcInsertUrlaub.Parameters.Add(Me.dbcInsertUrlaubVon)
           Me.dbcInsertUrlaub.Parameters.Add(Me.dbcInsertUrlaubBis)
           Me.dbcInsertUrlaub.Parameters.Add(Me.dbcInsertUrlaubText)
           Me.dbcInsertUrlaub.UpdatedRowSource = System.Data.UpdateRowSource.None
           '
           'dbcInsertUrlaubBenKurz
           '
           Me.dbcInsertUrlaubBenKurz.ParameterName = "@ben_kurz"
           Me.dbcInsertUrlaubBenKurz.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbcInsertUrlaubBenKurz.ValueObject = resources.GetObject("dbcInsertUrlaubBenKurz.ValueObject")
           '
           'dbcInsertUrlaubAnmZeit
           '
           Me.dbcInsertUrlaubAnmZeit.DbType = System.Data.DbType.DateTime
           Me.dbcInsertUrlaubAnmZeit.ParameterName = "@anm_zeit"
           Me.dbcInsertUrlaubAnmZeit.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbcInsertUrlaubAnmZeit.ValueObject = resources.GetObject("dbcInsertUrlaubAnmZeit.ValueObject")
           '
           'dbcInsertUrlaubMitId
           '
           Me.dbcInsertUrlaubMitId.DbType = System.Data.DbType.Int32
           Me.dbcInsertUrlaubMitId.ParameterName = "@mit_id"
           Me.dbcInsertUrlaubMitId.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbcInsertUrlaubMitId.ValueObject = resources.GetObject("dbcInsertUrlaubMitId.ValueObject")
           '
           'dbcInsertUrlaubVon
           '
           Me.dbcInsertUrlaubVon.DbType = System.Data.DbType.DateTime
           Me.dbcInsertUrlaubVon.ParameterName = "@von"
           Me.dbcInsertUrlaubVon.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbcInsertUrlaubVon.ValueObject = resources.GetObject("dbcInsertUrlaubVon.ValueObject")
           '
           'dbcInsertUrlaubBis
           '
           Me.dbcInsertUrlaubBis.DbType = System.Data.DbType.DateTime
           Me.dbcInsertUrlaubBis.ParameterName = "@bis"
           Me.dbcInsertUrlaubBis.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbcInsertUrlaubBis.ValueObject = resources.GetObject("dbcInsertUrlaubBis.ValueObject")
           '
           'dbcInsertUrlaubText
           '
           Me.dbcInsertUrlaubText.ParameterName = "@text"
           Me.dbcInsertUrlaubText.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbcInsertUrlaubText.ValueObject = resources.GetObject("dbcInsertUrlaubText.ValueObject")
           '
           'setInit
           '
           Me.setInit.DefaultValue = "True"
           Me.setInit.Group = "Global"
           Me.setInit.SettingName = "Init"
           '
           'dbcCheckResturlaub
           '
           Me.dbcCheckResturlaub.CommandText = "PRC_CHECK_RESTURLAUB"
           Me.dbcCheckResturlaub.CommandType = System.Data.CommandType.StoredProcedure
           Me.dbcCheckResturlaub.HasResult = False
           Me.dbcCheckResturlaub.Name = "dbcCheckResturlaub"
           Me.dbcCheckResturlaub.Parameters.Add(Me.dbpCheckResturlaub)
           Me.dbcCheckResturlaub.UpdatedRowSource = System.Data.UpdateRowSource.None
           '
           'dbpCheckResturlaub
           '
           Me.dbpCheckResturlaub.DbType = System.Data.DbType.Int32
           Me.dbpCheckResturlaub.ParameterName = "@mit_id"
           Me.dbpCheckResturlaub.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpCheckResturlaub.ValueObject = resources.GetObject("dbpCheckResturlaub.ValueObject")
           '
           'dbcUrlaubstermine
           '
           Me.dbcUrlaubstermine.CommandText = "set datefirst 1;select * from dbo.UDF_GET_URLAUBSTERMINE(?, ?, ?, ?)"
           Me.dbcUrlaubstermine.CommandTimeout = 0
           Me.dbcUrlaubstermine.Name = "dbcUrlaubstermine"
           Me.dbcUrlaubstermine.Parameters.Add(Me.dbpUrlaubstermineMitId)
           Me.dbcUrlaubstermine.Parameters.Add(Me.dbpUrlaubstermineJahr)
           Me.dbcUrlaubstermine.Parameters.Add(Me.dbpUrlaubstermineAlleTermine)
           Me.dbcUrlaubstermine.Parameters.Add(Me.dbpUrlaubstermineAlsBuchungsjahr)
           Me.dbcUrlaubstermine.ShowErrors = False
           Me.dbcUrlaubstermine.UpdatedRowSource = System.Data.UpdateRowSource.None
           '
           'dbpUrlaubstermineMitId
           '
           Me.dbpUrlaubstermineMitId.DbType = System.Data.DbType.Int32
           Me.dbpUrlaubstermineMitId.ParameterName = "@mit_id"
           Me.dbpUrlaubstermineMitId.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpUrlaubstermineMitId.ValueObject = resources.GetObject("dbpUrlaubstermineMitId.ValueObject")
           '
           'dbpUrlaubstermineJahr
           '
           Me.dbpUrlaubstermineJahr.DbType = System.Data.DbType.Int32
           Me.dbpUrlaubstermineJahr.ParameterName = "@jahr"
           Me.dbpUrlaubstermineJahr.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpUrlaubstermineJahr.ValueObject = resources.GetObject("dbpUrlaubstermineJahr.ValueObject")
           '
           'dbpUrlaubstermineAlleTermine
           '
           Me.dbpUrlaubstermineAlleTermine.DbType = System.Data.DbType.Boolean
           Me.dbpUrlaubstermineAlleTermine.ParameterName = "@alle_termine"
           Me.dbpUrlaubstermineAlleTermine.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpUrlaubstermineAlleTermine.ValueObject = resources.GetObject("dbpUrlaubstermineAlleTermine.ValueObject")
           '
           'dbpUrlaubstermineAlsBuchungsjahr
           '
           Me.dbpUrlaubstermineAlsBuchungsjahr.DbType = System.Data.DbType.Boolean
           Me.dbpUrlaubstermineAlsBuchungsjahr.ParameterName = "@als_Buchungsjahr"
           Me.dbpUrlaubstermineAlsBuchungsjahr.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpUrlaubstermineAlsBuchungsjahr.ValueObject = resources.GetObject("dbpUrlaubstermineAlsBuchungsjahr.ValueObject")
           '
           'dbcUrlaubsUebersicht
           '
           Me.dbcUrlaubsUebersicht.CommandText = "set datefirst 1;select * from dbo.UDF_GET_URLAUBSUEBERSICHT(?)"
           Me.dbcUrlaubsUebersicht.Name = "dbcUrlaubsUebersicht"
           Me.dbcUrlaubsUebersicht.Parameters.Add(Me.dpbUrlaubsUebersichtJahr)
           Me.dbcUrlaubsUebersicht.UpdatedRowSource = System.Data.UpdateRowSource.None
           '
           'dpbUrlaubsUebersichtJahr
           '
           Me.dpbUrlaubsUebersichtJahr.DbType = System.Data.DbType.Int32
           Me.dpbUrlaubsUebersichtJahr.ParameterName = "@jahr"
           Me.dpbUrlaubsUebersichtJahr.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dpbUrlaubsUebersichtJahr.ValueObject = resources.GetObject("dpbUrlaubsUebersichtJahr.ValueObject")
           '
           'dbcDeleteUrlaub
           '
           Me.dbcDeleteUrlaub.CommandText = "PRC_DELETE_URLAUB"
           Me.dbcDeleteUrlaub.CommandType = System.Data.CommandType.StoredProcedure
           Me.dbcDeleteUrlaub.HasResult = False
           Me.dbcDeleteUrlaub.Name = "dbcDeleteUrlaub"
           Me.dbcDeleteUrlaub.Parameters.Add(Me.dpbDeleteUrlaubBenKurz)
           Me.dbcDeleteUrlaub.Parameters.Add(Me.dpbDeleteUrlaubAnmZeit)
           Me.dbcDeleteUrlaub.Parameters.Add(Me.dpbDeleteUrlaubTerId)
           Me.dbcDeleteUrlaub.Parameters.Add(Me.dbpDeleteUrlaubVon)
           Me.dbcDeleteUrlaub.Parameters.Add(Me.dbpDeleteUrlaubBis)
           Me.dbcDeleteUrlaub.ShowErrors = False
           Me.dbcDeleteUrlaub.UpdatedRowSource = System.Data.UpdateRowSource.None
           '
           'dpbDeleteUrlaubBenKurz
           '
           Me.dpbDeleteUrlaubBenKurz.ParameterName = "@ben_kurz"
           Me.dpbDeleteUrlaubBenKurz.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dpbDeleteUrlaubBenKurz.ValueObject = resources.GetObject("dpbDeleteUrlaubBenKurz.ValueObject")
           '
           'dpbDeleteUrlaubAnmZeit
           '
           Me.dpbDeleteUrlaubAnmZeit.DbType = System.Data.DbType.DateTime
           Me.dpbDeleteUrlaubAnmZeit.ParameterName = "@anm_zeit"
           Me.dpbDeleteUrlaubAnmZeit.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dpbDeleteUrlaubAnmZeit.ValueObject = resources.GetObject("dpbDeleteUrlaubAnmZeit.ValueObject")
           '
           'dpbDeleteUrlaubTerId
           '
           Me.dpbDeleteUrlaubTerId.DbType = System.Data.DbType.Int32
           Me.dpbDeleteUrlaubTerId.ParameterName = "@ter_id"
           Me.dpbDeleteUrlaubTerId.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dpbDeleteUrlaubTerId.ValueObject = resources.GetObject("dpbDeleteUrlaubTerId.ValueObject")
           '
           'dbpDeleteUrlaubVon
           '
           Me.dbpDeleteUrlaubVon.DbType = System.Data.DbType.DateTime
           Me.dbpDeleteUrlaubVon.ParameterName = "@beginn"
           Me.dbpDeleteUrlaubVon.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpDeleteUrlaubVon.ValueObject = resources.GetObject("dbpDeleteUrlaubVon.ValueObject")
           '
           'dbpDeleteUrlaubBis
           '
           Me.dbpDeleteUrlaubBis.DbType = System.Data.DbType.DateTime
           Me.dbpDeleteUrlaubBis.ParameterName = "@ende"
           Me.dbpDeleteUrlaubBis.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpDeleteUrlaubBis.ValueObject = resources.GetObject("dbpDeleteUrlaubBis.ValueObject")
           '
           'dbcUpdateUrlaub
           '
           Me.dbcUpdateUrlaub.CommandText = "PRC_UPDATE_URLAUB"
           Me.dbcUpdateUrlaub.CommandType = System.Data.CommandType.StoredProcedure
           Me.dbcUpdateUrlaub.HasResult = False
           Me.dbcUpdateUrlaub.Name = "dbcUpdateUrlaub"
           Me.dbcUpdateUrlaub.Parameters.Add(Me.dbpUpdateUrlaubBenKurz)
           Me.dbcUpdateUrlaub.Parameters.Add(Me.dbpUpdateUrlaubAnmZeit)
           Me.dbcUpdateUrlaub.Parameters.Add(Me.dbpUpdateUrlaubMitId)
           Me.dbcUpdateUrlaub.Parameters.Add(Me.dbpUpdateUrlaubOldTerId)
           Me.dbcUpdateUrlaub.Parameters.Add(Me.dbpUpdateUrlaubNewText)
           Me.dbcUpdateUrlaub.Parameters.Add(Me.dbpUpdateUrlaubNewBeginn)
           Me.dbcUpdateUrlaub.Parameters.Add(Me.dbpUpdateUrlaubNewEnde)
           Me.dbcUpdateUrlaub.ShowErrors = False
           Me.dbcUpdateUrlaub.UpdatedRowSource = System.Data.UpdateRowSource.None
           '
           'dbpUpdateUrlaubBenKurz
           '
           Me.dbpUpdateUrlaubBenKurz.ParameterName = "@ben_kurz"
           Me.dbpUpdateUrlaubBenKurz.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpUpdateUrlaubBenKurz.ValueObject = resources.GetObject("dbpUpdateUrlaubBenKurz.ValueObject")
           '
           'dbpUpdateUrlaubAnmZeit
           '
           Me.dbpUpdateUrlaubAnmZeit.DbType = System.Data.DbType.DateTime
           Me.dbpUpdateUrlaubAnmZeit.ParameterName = "@anm_zeit"
           Me.dbpUpdateUrlaubAnmZeit.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpUpdateUrlaubAnmZeit.ValueObject = resources.GetObject("dbpUpdateUrlaubAnmZeit.ValueObject")
           '
           'dbpUpdateUrlaubMitId
           '
           Me.dbpUpdateUrlaubMitId.DbType = System.Data.DbType.Int32
           Me.dbpUpdateUrlaubMitId.ParameterName = "@mit_id"
           Me.dbpUpdateUrlaubMitId.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpUpdateUrlaubMitId.ValueObject = resources.GetObject("dbpUpdateUrlaubMitId.ValueObject")
           '
           'dbpUpdateUrlaubOldTerId
           '
           Me.dbpUpdateUrlaubOldTerId.DbType = System.Data.DbType.Int32
           Me.dbpUpdateUrlaubOldTerId.ParameterName = "@old_ter_id"
           Me.dbpUpdateUrlaubOldTerId.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpUpdateUrlaubOldTerId.ValueObject = resources.GetObject("dbpUpdateUrlaubOldTerId.ValueObject")
           '
           'dbpUpdateUrlaubNewText
           '
           Me.dbpUpdateUrlaubNewText.ParameterName = "@newText"
           Me.dbpUpdateUrlaubNewText.Size = 1000
           Me.dbpUpdateUrlaubNewText.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpUpdateUrlaubNewText.ValueObject = resources.GetObject("dbpUpdateUrlaubNewText.ValueObject")
           '
           'dbpUpdateUrlaubNewBeginn
           '
           Me.dbpUpdateUrlaubNewBeginn.DbType = System.Data.DbType.DateTime
           Me.dbpUpdateUrlaubNewBeginn.ParameterName = "@newBeginn"
           Me.dbpUpdateUrlaubNewBeginn.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpUpdateUrlaubNewBeginn.ValueObject = resources.GetObject("dbpUpdateUrlaubNewBeginn.ValueObject")
           '
           'dbpUpdateUrlaubNewEnde
           '
           Me.dbpUpdateUrlaubNewEnde.DbType = System.Data.DbType.DateTime
           Me.dbpUpdateUrlaubNewEnde.ParameterName = "@newEnde"
           Me.dbpUpdateUrlaubNewEnde.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpUpdateUrlaubNewEnde.ValueObject = resources.GetObject("dbpUpdateUrlaubNewEnde.ValueObject")
           '
           'dbcCheckZeit
           '
           Me.dbcCheckZeit.CommandText = "PRC_CHECK_MITARBEITER_ZEIT"
           Me.dbcCheckZeit.CommandType = System.Data.CommandType.StoredProcedure
           Me.dbcCheckZeit.HasResult = True
           Me.dbcCheckZeit.Name = "dbcCheckZeit"
           Me.dbcCheckZeit.Parameters.Add(Me.dbpCheckZeitMitId)
           Me.dbcCheckZeit.Parameters.Add(Me.dbpCheckZeitDatum)
           Me.dbcCheckZeit.ShowErrors = False
           Me.dbcCheckZeit.UpdatedRowSource = System.Data.UpdateRowSource.None
           '
           'dbpCheckZeitMitId
           '
           Me.dbpCheckZeitMitId.DbType = System.Data.DbType.Int32
           Me.dbpCheckZeitMitId.ParameterName = "@mit_id"
           Me.dbpCheckZeitMitId.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpCheckZeitMitId.ValueObject = resources.GetObject("dbpCheckZeitMitId.ValueObject")
           '
           'dbpCheckZeitDatum
           '
           Me.dbpCheckZeitDatum.DbType = System.Data.DbType.DateTime
           Me.dbpCheckZeitDatum.ParameterName = "@datum"
           Me.dbpCheckZeitDatum.SourceVersion = System.Data.DataRowVersion.[Default]
           Me.dbpCheckZeitDatum.ValueObject = resources.GetObject("dbpCheckZeitDatum.ValueObject")

       End Sub

#End Region
	
	Friend WithEvents dbcUrlaub As Common.DbCommand
	Friend WithEvents dbcArbeitszeit As Common.DbCommand
	Friend WithEvents dbcInsertUrlaub As Common.DbCommand
	Friend WithEvents setInit As DbSetting
	Friend WithEvents dbpArbeitszeitDatum As Common.DbParameter
	Friend WithEvents dbpArbeitszeitMitId As Common.DbParameter
	Friend WithEvents dbcCheckResturlaub As Common.DbCommand
	Friend WithEvents dbcInsertUrlaubBenKurz As Common.DbParameter
	Friend WithEvents dbcInsertUrlaubAnmZeit As Common.DbParameter
	Friend WithEvents dbcInsertUrlaubMitId As Common.DbParameter
	Friend WithEvents dbcInsertUrlaubVon As Common.DbParameter
	Friend WithEvents dbcInsertUrlaubBis As Common.DbParameter
	Friend WithEvents dbcInsertUrlaubText As Common.DbParameter
	Friend WithEvents dbcUrlaubstermine As Common.DbCommand
	Friend WithEvents dbpUrlaubstermineMitId As Common.DbParameter
	Friend WithEvents dbpUrlaubstermineJahr As Common.DbParameter
	Friend WithEvents dbpUrlaubstermineAlleTermine As Common.DbParameter
	Friend WithEvents dbpUrlaubstermineAlsBuchungsjahr As Common.DbParameter
	Friend WithEvents dbcUrlaubsUebersicht As Common.DbCommand
	Friend WithEvents dpbUrlaubsUebersichtJahr As Common.DbParameter
	Friend WithEvents dpbDeleteUrlaubBenKurz As Common.DbParameter
	Friend WithEvents dpbDeleteUrlaubAnmZeit As Common.DbParameter
	Friend WithEvents dbcDeleteUrlaub As Common.DbCommand
	Friend WithEvents dbcUpdateUrlaub As Common.DbCommand
	Friend WithEvents dbpUpdateUrlaubBenKurz As Common.DbParameter
	Friend WithEvents dbpUpdateUrlaubAnmZeit As Common.DbParameter
	Friend WithEvents dbpUpdateUrlaubMitId As Common.DbParameter
	Friend WithEvents dbpUpdateUrlaubNewBeginn As Common.DbParameter
	Friend WithEvents dbpUpdateUrlaubNewEnde As Common.DbParameter
	Friend WithEvents dbpUpdateUrlaubNewText As Common.DbParameter
	Friend WithEvents dpbDeleteUrlaubTerId As Common.DbParameter
	Friend WithEvents dbpUpdateUrlaubOldTerId As Common.DbParameter
	Friend WithEvents dbpDeleteUrlaubVon As Common.DbParameter
	Friend WithEvents dbpDeleteUrlaubBis As Common.DbParameter
	Friend WithEvents dbpCheckResturlaub As Common.DbParameter
       Friend WithEvents dbcCheckZeit As Common.DbCommand
       Friend WithEvents dbpCheckZeitMitId As Common.DbParameter
       Friend WithEvents dbpCheckZeitDatum As Common.DbParameter

   End Class
