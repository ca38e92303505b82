' Manages one recurring appointment series in the database. Setting Id loads the series data.
' After that, Complete books the missing dates of an interval series, HatFehler detects too many
' Termine, and CancelAppointments cancels the latest ones. Complete walks the dates the series
' pattern yields and inserts one Termin per series sharing the same SER_GUID. If any insert for a
' date fails, it rolls back all of that date's inserts; the successful ones are linked under one
' new GUID. The shared methods work on a single lock row in ST_AUSWAHL and need no instance.
Imports Priderex.Common
Imports System.ComponentModel

Public Class DbSerie
    Inherits System.ComponentModel.Component

#Region "Membervariables"

    ''' <summary>
    ''' Missing Termine count, read from ANZ_TERMINE in LoadData; Message uses it to choose singular
    ''' or plural wording.
    ''' </summary>
    Private m_AnzahlFehlendeTermine As Integer

    ''' <summary>
    ''' SER_DAUERSCHRITT of the pattern, loaded only for interval series; HatFehler compares the
    ''' number of distinct Termine against it.
    ''' </summary>
    Private m_AnzahlTermine As Integer

    Private m_DauerTyp As Integer

    Private m_Guid As Guid

    ''' <summary>
    ''' True only after the last LoadData found a row; Complete does nothing while it is False.
    ''' </summary>
    Private m_HasData As Boolean = False

    Private m_Id As Integer

    Private m_LetzterTermin As Date

    Private m_Muster As String

    ''' <summary>
    ''' Error id from the last failed CheckSerieZeit, reset to 0 on success; GetLastError turns it
    ''' into text, so it is only meaningful right after that failure.
    ''' </summary>
    Private m_RessourcenFehler As Integer = 0

#End Region

#Region "Construction"

    ''' <summary>
    ''' Registers the component with the container so it is disposed along with it.
    ''' </summary>
    Public Sub New(Container As IContainer)
        MyClass.New()
        Container.Add(Me)
    End Sub

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "Shared Member Variables"

    ''' <summary>
    ''' The lock commands are shared by all instances and built lazily on first access by the
    ''' properties below.
    ''' </summary>
    Private Shared m_CreateLockCommand As DbCommand = Nothing

    Private Shared m_GetLockCommand As DbCommand = Nothing

    Private Shared m_ResetLockCommand As DbCommand = Nothing

#End Region

#Region "Shared Properties"

    ''' <summary>
    ''' Inserts the lock row with empty AUS_NAME and AUS_WERT; SetLock runs it only when no
    ''' 'SerieLock' row exists.
    ''' </summary>
    Private Shared ReadOnly Property CreateLockCommand() As DbCommand
        Get
            If m_CreateLockCommand Is Nothing Then
                m_CreateLockCommand = New DbCommand("INSERT ST_AUSWAHL (AUS_GRUPPE, AUS_TYP, AUS_FOLGE, AUS_NAME, AUS_WERT) SELECT 'SerieLock', 0, 0, '', ''")
                m_CreateLockCommand.ShowErrors = False
            End If
            Return m_CreateLockCommand
        End Get
    End Property

    ''' <summary>
    ''' Reads the lock row. AUS_NAME holds the owner GUID and AUS_WERT the time it was taken.
    ''' </summary>
    Private Shared ReadOnly Property GetLockCommand() As DbCommand
        Get
            If m_GetLockCommand Is Nothing Then
                m_GetLockCommand = New DbCommand("SELECT TOP 1 * FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'SerieLock'")
                m_GetLockCommand.ShowErrors = False
            End If
            Return m_GetLockCommand
        End Get
    End Property

    ''' <summary>
    ''' Empties the lock row without deleting it, so the next SetLock can claim it by a conditional
    ''' update.
    ''' </summary>
    Private Shared ReadOnly Property ResetLockCommand() As DbCommand
        Get
            If m_ResetLockCommand Is Nothing Then
                m_ResetLockCommand = New DbCommand("UPDATE ST_AUSWAHL SET AUS_NAME = '', AUS_WERT = '' WHERE AUS_GRUPPE = 'SerieLock'")
                m_ResetLockCommand.ShowErrors = False
            End If
            Return m_ResetLockCommand
        End Get
    End Property

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Frees the lock whoever holds it; the owner GUID is not checked.
    ''' </summary>
    Public Shared Sub ReleaseLock()
        ResetLockCommand.ExecuteNonQuery()
    End Sub

    ''' <summary>
    ''' Takes the database-wide series lock for the given GUID. The first block decides from the
    ''' current row: held by this GUID returns True, held by another and fresh returns False, and an
    ''' expired, unreadable or empty holder is cleared. A missing row is created. The second block
    ''' claims the now-empty row, then the method calls itself so the first block confirms ownership
    ''' and returns True.
    ''' </summary>
    Public Shared Function SetLock(guid As Guid) As Boolean
        Dim dbds As New DbDataSet
        GetLockCommand.Fill(dbds.DataSet)
        If Not GetLockCommand.HasErrors Then
            If dbds.Rows.Count > 0 Then
                Dim lockGuid As System.Guid = System.Guid.Empty
                Dim lockTime As Date = Date.MinValue
                Dim expired As Boolean = False

                Try
                    Dim lockValue As String = dbds.GetString("AUS_NAME")
                    If Not String.IsNullOrEmpty(lockValue) Then
                        lockGuid = System.Guid.Parse(lockValue)
                    End If

                    Dim timeValue As String = dbds.GetString("AUS_WERT")
                    If Not String.IsNullOrEmpty(timeValue) Then
                        lockTime = Date.ParseExact(timeValue, "dd.MM.yyyy HH:mm", System.Globalization.CultureInfo.InvariantCulture)
                    End If

                    ' A lock older than 1440 minutes (24 hours) counts as expired. For example,
                    ' one taken 25 hours ago is taken over.
                    If lockTime <> Date.MinValue Then
                        Dim span As TimeSpan = Now.Subtract(lockTime)
                        If span.TotalMinutes >= 1440 Then
                            expired = True
                        End If
                    End If
                Catch ex As Exception
                    ' An unparsable GUID or time clears the row and treats it as expired, so a
                    ' damaged lock cannot block forever.
                    ResetLockCommand.ExecuteNonQuery()
                    expired = True
                End Try

                ' Re-entry by the current holder succeeds without touching the stored time, so the
                ' 24-hour limit still counts from the first claim.
                If lockGuid <> System.Guid.Empty AndAlso Not expired Then
                    If lockGuid = guid Then
                        Return True
                    Else
                        Return False
                    End If
                Else
                    ResetLockCommand.ExecuteNonQuery()
                End If
            Else
                CreateLockCommand.ExecuteNonQuery()
            End If
        End If

        ' Re-reads the row, because the first block may just have created or cleared it.
        dbds = New DbDataSet
        GetLockCommand.Fill(dbds.DataSet)
        If Not GetLockCommand.HasErrors Then
            If dbds.Rows.Count > 0 Then
                ' Only an empty row may be claimed; if another process filled it between the reset
                ' and this read, the caller gets False.
                If dbds.GetString("AUS_NAME") = "" AndAlso dbds.GetString("AUS_WERT") = "" Then
                    ' The time is stored as dd.MM.yyyy HH:mm. Date.ParseExact in the block above must
                    ' read that form back, and a value it cannot read ends in the catch.
                    ' No row changed means another process claimed it first, or the update failed.
                    If DbCommand.ExecuteNonQuery("UPDATE ST_AUSWAHL SET AUS_NAME = " & DataConvert.WriteGuid(guid) & ", AUS_WERT = '" & Date.Now.ToString("dd.MM.yyyy HH:mm", System.Globalization.CultureInfo.InvariantCulture) & "' WHERE AUS_GRUPPE = 'SerieLock' AND AUS_NAME = '' AND AUS_WERT = ''", False) = 0 Then
                        Return False
                    End If
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If

        ' Having claimed the row, the recursive call runs the first block, finds this GUID and
        ' returns True.
        Return SetLock(guid)
    End Function

#End Region

#Region "Properties"

    Public ReadOnly Property AnzahlFehlendeTermine() As Integer
        Get
            Return m_AnzahlFehlendeTermine
        End Get
    End Property

    Public ReadOnly Property AnzahlTermine() As Integer
        Get
            Return m_AnzahlTermine
        End Get
    End Property

    Public ReadOnly Property DauerTyp() As Integer
        Get
            Return m_DauerTyp
        End Get
    End Property

    Public ReadOnly Property Guid() As System.Guid
        Get
            Return m_Guid
        End Get
    End Property

    Public ReadOnly Property HasData() As Boolean
        Get
            Return m_HasData
        End Get
    End Property

    ''' <summary>
    ''' Setting Id immediately reloads all series fields through LoadData, so this must be set
    ''' before any other member is used.
    ''' </summary>
    Public Property Id() As Integer
        Get
            Return m_Id
        End Get
        Set(ByVal Value As Integer)
            m_Id = Value
            LoadData(Value)
        End Set
    End Property

    Public ReadOnly Property LetzterTermin() As Date
        Get
            Return m_LetzterTermin
        End Get
    End Property

    ''' <summary>
    ''' Builds the German question about adding missing Termine. With 3 missing it reads "Sollen die
    ''' 3 fehlenden Termine ..."; with 1 it reads "Soll der fehlende Termin ...". The start date
    ''' comes from GetContinueDate, which queries the database.
    ''' </summary>
    Public ReadOnly Property Message() As String
        Get
            Dim l_Text As String
            l_Text = "Die Serie ist noch nicht vollständig terminiert. Soll"
            If AnzahlFehlendeTermine > 1 Then
                l_Text &= "en die " & AnzahlFehlendeTermine.ToString & " fehlenden Termine"
            Else
                l_Text &= " der fehlende Termin"
            End If
            l_Text &= " automatisch ab dem " & GetContinueDate().ToShortDateString & " eingefügt werden?"
            Return l_Text
        End Get
    End Property

    Public ReadOnly Property Muster() As String
        Get
            Return m_Muster
        End Get
    End Property

#End Region

#Region "Komponenten Code"

#Region " Component Designer generated code "

    'IMPORTANT: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.
    'Do not modify it using the code editor.
    <DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.dbcSerieData = New Priderex.Common.DbCommand()
        Me.dbpSerieDataSerId = New Priderex.Common.DbParameter()
        Me.dbcInsertSerieTermin = New Priderex.Common.DbCommand()
        Me.dbpInsertSerieTerminBenKurz = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieTerminAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieTerminSerId = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieTerminDatum = New Priderex.Common.DbParameter()
        Me.dbpInsertSerieTerminBetreff = New Priderex.Common.DbParameter()
        Me.dbcSerie = New Priderex.Common.DbCommand()
        Me.dbcCheckSerieInit = New Priderex.Common.DbCommand()
        Me.dbpCheckSerieInitBenKurz = New Priderex.Common.DbParameter()
        Me.dbpCheckSerieInitAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpCheckSerieInitSerId = New Priderex.Common.DbParameter()
        Me.dbpCheckSerieInitDatum = New Priderex.Common.DbParameter()
        Me.dbcCheckSerieZeit = New Priderex.Common.DbCommand()
        Me.dbpCheckSerieZeitBenKurz = New Priderex.Common.DbParameter()
        Me.dbpCheckSerieZeitAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpCheckSerieZeitDatum = New Priderex.Common.DbParameter()
        Me.dbpCheckSerieZeitSerId = New Priderex.Common.DbParameter()
        Me.dbcSerieDeleteTermin = New Priderex.Common.DbCommand()
        Me.dbpSerieDeleteTerminBenKurz = New Priderex.Common.DbParameter()
        Me.dbpSerieDeleteTerminAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpSerieDeleteTerminTablename = New Priderex.Common.DbParameter()
        Me.dbpSerieDeleteTerminPrefix = New Priderex.Common.DbParameter()
        Me.dbpSerieDeleteTerminId = New Priderex.Common.DbParameter()
        Me.dbcGetKonflikt = New Priderex.Common.DbCommand()
        Me.dbpGetKonfliktId = New Priderex.Common.DbParameter()
        Me.dbcSerieMuster = New Priderex.Common.DbCommand()
        Me.dbpSerieMusterSerId = New Priderex.Common.DbParameter()
        Me.dbcGetNextDate = New Priderex.Common.DbCommand()
        Me.dbpGetNextDateMuster = New Priderex.Common.DbParameter()
        Me.dbpGetNextDateId = New Priderex.Common.DbParameter()
        Me.dbpGetNextDateDatum = New Priderex.Common.DbParameter()
        Me.dbpGetSerieTerminAnzahlBisId = New Priderex.Common.DbParameter()
        Me.dbpGetSerieTerminAnzahlBisDatum = New Priderex.Common.DbParameter()
        Me.dbcUpdateTerminFarbe = New Priderex.Common.DbCommand()
        Me.dbcUpdateTerminFarbeId = New Priderex.Common.DbParameter()
        '
        'dbcSerieData
        '
        Me.dbcSerieData.CommandText = "set datefirst 1; select * from dbo.UDF_PARSE_SERIE_INFO(?)"
        Me.dbcSerieData.Name = "dbcSerieData"
        Me.dbcSerieData.Parameters.Add(Me.dbpSerieDataSerId)
        Me.dbcSerieData.PrimaryKey = ""
        Me.dbcSerieData.TableName = ""
        Me.dbcSerieData.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSerieDataSerId
        '
        Me.dbpSerieDataSerId.DbType = System.Data.DbType.Int32
        Me.dbpSerieDataSerId.ParameterName = "@ser_id"
        '
        'dbcInsertSerieTermin
        '
        Me.dbcInsertSerieTermin.CommandText = "PRC_INSERT_SERIE_TERMIN"
        Me.dbcInsertSerieTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertSerieTermin.HasResult = False
        Me.dbcInsertSerieTermin.Name = "dbcInsertSerieTermin"
        Me.dbcInsertSerieTermin.Parameters.Add(Me.dbpInsertSerieTerminBenKurz)
        Me.dbcInsertSerieTermin.Parameters.Add(Me.dbpInsertSerieTerminAnmZeit)
        Me.dbcInsertSerieTermin.Parameters.Add(Me.dbpInsertSerieTerminSerId)
        Me.dbcInsertSerieTermin.Parameters.Add(Me.dbpInsertSerieTerminDatum)
        Me.dbcInsertSerieTermin.Parameters.Add(Me.dbpInsertSerieTerminBetreff)
        Me.dbcInsertSerieTermin.PrimaryKey = ""
        Me.dbcInsertSerieTermin.TableName = ""
        Me.dbcInsertSerieTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertSerieTerminBenKurz
        '
        Me.dbpInsertSerieTerminBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertSerieTerminAnmZeit
        '
        Me.dbpInsertSerieTerminAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertSerieTerminAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertSerieTerminSerId
        '
        Me.dbpInsertSerieTerminSerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertSerieTerminSerId.ParameterName = "@ser_id"
        '
        'dbpInsertSerieTerminDatum
        '
        Me.dbpInsertSerieTerminDatum.DbType = System.Data.DbType.DateTime
        Me.dbpInsertSerieTerminDatum.ParameterName = "@datum"
        '
        'dbpInsertSerieTerminBetreff
        '
        Me.dbpInsertSerieTerminBetreff.ParameterName = "@betreff"
        '
        'dbcSerie
        '
        Me.dbcSerie.CommandText = ""
        Me.dbcSerie.Name = "dbcSerie"
        Me.dbcSerie.PrimaryKey = ""
        Me.dbcSerie.TableName = ""
        Me.dbcSerie.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcCheckSerieInit
        '
        Me.dbcCheckSerieInit.CommandText = "PRC_CHECK_SERIE_INIT"
        Me.dbcCheckSerieInit.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheckSerieInit.HasResult = False
        Me.dbcCheckSerieInit.Name = "dbcCheckSerieInit"
        Me.dbcCheckSerieInit.Parameters.Add(Me.dbpCheckSerieInitBenKurz)
        Me.dbcCheckSerieInit.Parameters.Add(Me.dbpCheckSerieInitAnmZeit)
        Me.dbcCheckSerieInit.Parameters.Add(Me.dbpCheckSerieInitSerId)
        Me.dbcCheckSerieInit.Parameters.Add(Me.dbpCheckSerieInitDatum)
        Me.dbcCheckSerieInit.PrimaryKey = ""
        Me.dbcCheckSerieInit.ShowErrors = False
        Me.dbcCheckSerieInit.TableName = ""
        Me.dbcCheckSerieInit.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckSerieInitBenKurz
        '
        Me.dbpCheckSerieInitBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpCheckSerieInitAnmZeit
        '
        Me.dbpCheckSerieInitAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpCheckSerieInitAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpCheckSerieInitSerId
        '
        Me.dbpCheckSerieInitSerId.DbType = System.Data.DbType.Int32
        Me.dbpCheckSerieInitSerId.ParameterName = "@ser_id"
        '
        'dbpCheckSerieInitDatum
        '
        Me.dbpCheckSerieInitDatum.DbType = System.Data.DbType.DateTime
        Me.dbpCheckSerieInitDatum.ParameterName = "@datum"
        '
        'dbcCheckSerieZeit
        '
        Me.dbcCheckSerieZeit.CommandText = "PRC_CHECK_SERIE_ZEIT"
        Me.dbcCheckSerieZeit.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcCheckSerieZeit.HasResult = False
        Me.dbcCheckSerieZeit.Name = "dbcCheckSerieZeit"
        Me.dbcCheckSerieZeit.Parameters.Add(Me.dbpCheckSerieZeitBenKurz)
        Me.dbcCheckSerieZeit.Parameters.Add(Me.dbpCheckSerieZeitAnmZeit)
        Me.dbcCheckSerieZeit.Parameters.Add(Me.dbpCheckSerieZeitDatum)
        Me.dbcCheckSerieZeit.Parameters.Add(Me.dbpCheckSerieZeitSerId)
        Me.dbcCheckSerieZeit.PrimaryKey = ""
        Me.dbcCheckSerieZeit.ShowErrors = False
        Me.dbcCheckSerieZeit.TableName = ""
        Me.dbcCheckSerieZeit.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckSerieZeitBenKurz
        '
        Me.dbpCheckSerieZeitBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpCheckSerieZeitAnmZeit
        '
        Me.dbpCheckSerieZeitAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpCheckSerieZeitAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpCheckSerieZeitDatum
        '
        Me.dbpCheckSerieZeitDatum.DbType = System.Data.DbType.DateTime
        Me.dbpCheckSerieZeitDatum.ParameterName = "@datum"
        '
        'dbpCheckSerieZeitSerId
        '
        Me.dbpCheckSerieZeitSerId.DbType = System.Data.DbType.Int32
        Me.dbpCheckSerieZeitSerId.ParameterName = "@ser_id"
        '
        'dbcSerieDeleteTermin
        '
        Me.dbcSerieDeleteTermin.CommandText = "PRC_DELETE"
        Me.dbcSerieDeleteTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcSerieDeleteTermin.HasResult = False
        Me.dbcSerieDeleteTermin.Name = "dbcSerieDeleteTermin"
        Me.dbcSerieDeleteTermin.Parameters.Add(Me.dbpSerieDeleteTerminBenKurz)
        Me.dbcSerieDeleteTermin.Parameters.Add(Me.dbpSerieDeleteTerminAnmZeit)
        Me.dbcSerieDeleteTermin.Parameters.Add(Me.dbpSerieDeleteTerminTablename)
        Me.dbcSerieDeleteTermin.Parameters.Add(Me.dbpSerieDeleteTerminPrefix)
        Me.dbcSerieDeleteTermin.Parameters.Add(Me.dbpSerieDeleteTerminId)
        Me.dbcSerieDeleteTermin.PrimaryKey = ""
        Me.dbcSerieDeleteTermin.TableName = ""
        Me.dbcSerieDeleteTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSerieDeleteTerminBenKurz
        '
        Me.dbpSerieDeleteTerminBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpSerieDeleteTerminAnmZeit
        '
        Me.dbpSerieDeleteTerminAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpSerieDeleteTerminAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpSerieDeleteTerminTablename
        '
        Me.dbpSerieDeleteTerminTablename.ParameterName = "@tablename"
        Me.dbpSerieDeleteTerminTablename.Value = "ST_TERMIN"
        '
        'dbpSerieDeleteTerminPrefix
        '
        Me.dbpSerieDeleteTerminPrefix.ParameterName = "@prefix"
        Me.dbpSerieDeleteTerminPrefix.Value = "TER"
        '
        'dbpSerieDeleteTerminId
        '
        Me.dbpSerieDeleteTerminId.DbType = System.Data.DbType.Int32
        Me.dbpSerieDeleteTerminId.ParameterName = "@id"
        '
        'dbcGetKonflikt
        '
        Me.dbcGetKonflikt.CommandText = "PRC_GET_KONFLIKT"
        Me.dbcGetKonflikt.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGetKonflikt.Name = "dbcGetKonflikt"
        Me.dbcGetKonflikt.Parameters.Add(Me.dbpGetKonfliktId)
        Me.dbcGetKonflikt.PrimaryKey = "TER_ID"
        Me.dbcGetKonflikt.TableName = "ST_TERMIN_KONFLIKT"
        Me.dbcGetKonflikt.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGetKonfliktId
        '
        Me.dbpGetKonfliktId.DbType = System.Data.DbType.Int32
        Me.dbpGetKonfliktId.ParameterName = "@id"
        '
        'dbcSerieMuster
        '
        Me.dbcSerieMuster.CommandText = "set datefirst 1; select * from dbo.UDF_PARSE_SERIE_MUSTER(?)"
        Me.dbcSerieMuster.Name = "dbcSerieMuster"
        Me.dbcSerieMuster.Parameters.Add(Me.dbpSerieMusterSerId)
        Me.dbcSerieMuster.PrimaryKey = ""
        Me.dbcSerieMuster.TableName = ""
        Me.dbcSerieMuster.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpSerieMusterSerId
        '
        Me.dbpSerieMusterSerId.DbType = System.Data.DbType.Int32
        Me.dbpSerieMusterSerId.ParameterName = "@ser_id"
        '
        'dbcGetNextDate
        '
        Me.dbcGetNextDate.CommandText = "set datefirst 1; select top 1 SEL_BEGINN from dbo.UDF_PARSE_SERIE(?, ?, ?) where " &
    "SEL_RESERVE > -1"
        Me.dbcGetNextDate.Name = "dbcGetNextDate"
        Me.dbcGetNextDate.Parameters.Add(Me.dbpGetNextDateMuster)
        Me.dbcGetNextDate.Parameters.Add(Me.dbpGetNextDateId)
        Me.dbcGetNextDate.Parameters.Add(Me.dbpGetNextDateDatum)
        Me.dbcGetNextDate.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGetNextDateMuster
        '
        Me.dbpGetNextDateMuster.ParameterName = "@muster"
        '
        'dbpGetNextDateId
        '
        Me.dbpGetNextDateId.DbType = System.Data.DbType.Int32
        Me.dbpGetNextDateId.ParameterName = "@id"
        '
        'dbpGetNextDateDatum
        '
        Me.dbpGetNextDateDatum.DbType = System.Data.DbType.DateTime
        Me.dbpGetNextDateDatum.ParameterName = "@datum"
        '
        'dbpGetSerieTerminAnzahlBisId
        '
        Me.dbpGetSerieTerminAnzahlBisId.DbType = System.Data.DbType.Int32
        Me.dbpGetSerieTerminAnzahlBisId.ParameterName = "@id"
        '
        'dbpGetSerieTerminAnzahlBisDatum
        '
        Me.dbpGetSerieTerminAnzahlBisDatum.DbType = System.Data.DbType.DateTime
        Me.dbpGetSerieTerminAnzahlBisDatum.ParameterName = "@datum"
        '
        'dbcUpdateTerminFarbe
        '
        Me.dbcUpdateTerminFarbe.CommandText = "PRC_UPDATE_TERMIN_FARBE"
        Me.dbcUpdateTerminFarbe.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdateTerminFarbe.Name = "dbcUpdateTerminFarbe"
        Me.dbcUpdateTerminFarbe.Parameters.Add(Me.dbcUpdateTerminFarbeId)
        Me.dbcUpdateTerminFarbe.ShowErrors = False
        Me.dbcUpdateTerminFarbe.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbcUpdateTerminFarbeId
        '
        Me.dbcUpdateTerminFarbeId.DbType = System.Data.DbType.Int32
        Me.dbcUpdateTerminFarbeId.ParameterName = "@id"

    End Sub

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Commands and parameters configured in InitializeComponent; the methods look up parameters by
    ''' name with GetParameter and assign ValueObject before each run.
    ''' </summary>
    Friend WithEvents dbcSerieData As Priderex.Common.DbCommand
    Friend WithEvents dbpSerieDataSerId As Priderex.Common.DbParameter
    ''' <summary>
    ''' Has no fixed text; GetIdList, GetContinueDate, GetLastError, GetStatus and UpdateTermineGuid
    ''' each overwrite CommandText before use.
    ''' </summary>
    Friend WithEvents dbcSerie As Priderex.Common.DbCommand
    Friend WithEvents dbcCheckSerieInit As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckSerieInitAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckSerieInitBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckSerieInitSerId As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckSerieInitDatum As Priderex.Common.DbParameter
    Friend WithEvents dbcCheckSerieZeit As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckSerieZeitBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckSerieZeitAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckSerieZeitDatum As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckSerieZeitSerId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsertSerieTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertSerieTerminSerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieTerminBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieTerminAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieTerminDatum As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieTerminBetreff As Priderex.Common.DbParameter
    Friend WithEvents dbcSerieDeleteTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpSerieDeleteTerminBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpSerieDeleteTerminAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpSerieDeleteTerminTablename As Priderex.Common.DbParameter
    Friend WithEvents dbpSerieDeleteTerminPrefix As Priderex.Common.DbParameter
    Friend WithEvents dbpSerieDeleteTerminId As Priderex.Common.DbParameter
    Friend WithEvents dbcGetKonflikt As Priderex.Common.DbCommand
    Friend WithEvents dbpGetKonfliktId As Priderex.Common.DbParameter
    Friend WithEvents dbcSerieMuster As Priderex.Common.DbCommand
    Friend WithEvents dbpSerieMusterSerId As Priderex.Common.DbParameter
    Friend WithEvents dbcGetNextDate As DbCommand
    Friend WithEvents dbpGetNextDateMuster As DbParameter
    Friend WithEvents dbpGetNextDateId As DbParameter
    Friend WithEvents dbpGetNextDateDatum As DbParameter
    Friend WithEvents dbpGetSerieTerminAnzahlBisId As DbParameter
    Friend WithEvents dbcUpdateTerminFarbe As DbCommand
    Friend WithEvents dbcUpdateTerminFarbeId As DbParameter
    Friend WithEvents dbpGetSerieTerminAnzahlBisDatum As DbParameter

#End Region

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' True when PRC_CHECK_SERIE_INIT runs without error; Complete then inserts directly without
    ''' the time check. The call is stamped with the current user and login time.
    ''' </summary>
    Private Function CheckInitialize(ByVal ser_id As Integer, ByVal datum As Date) As Boolean
        dbcCheckSerieInit.GetParameter("@ben_kurz").ValueObject = DbConnection.UserName
        dbcCheckSerieInit.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcCheckSerieInit.GetParameter("@ser_id").ValueObject = ser_id
        dbcCheckSerieInit.GetParameter("@datum").ValueObject = datum
        dbcCheckSerieInit.Execute()

        If dbcCheckSerieInit.HasErrors = False Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' True when PRC_GET_KONFLIKT returns at least one row for the inserted Termin, which Complete
    ''' treats as a conflict; a failed query counts as no conflict.
    ''' </summary>
    Private Function CheckKonflikt(ByVal ter_id As Integer, ByVal datum As Date) As Boolean
        Dim dbds As New DbDataSet
        dbcGetKonflikt.GetParameter("@id").ValueObject = ter_id
        dbcGetKonflikt.Fill(dbds.DataSet)

        If dbcGetKonflikt.HasErrors = False AndAlso dbds.Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Runs PRC_CHECK_SERIE_ZEIT for one series and date. On failure it stores the reported error
    ''' id in m_RessourcenFehler so Complete can show its text through GetLastError.
    ''' </summary>
    Private Function CheckSerieZeit(ByVal ser_id As Integer, ByVal datum As Date) As Boolean
        dbcCheckSerieZeit.GetParameter("@ben_kurz").ValueObject = DbConnection.UserName
        dbcCheckSerieZeit.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcCheckSerieZeit.GetParameter("@ser_id").ValueObject = ser_id
        dbcCheckSerieZeit.GetParameter("@datum").ValueObject = datum
        dbcCheckSerieZeit.Execute()

        If dbcCheckSerieZeit.HasErrors = False Then
            m_RessourcenFehler = 0
            Return True
        Else
            Dim l_Error As DbError = dbcCheckSerieZeit.GetLastError
            m_RessourcenFehler = l_Error.Error
            Return False
        End If

    End Function

    ''' <summary>
    ''' Books the missing dates of an interval series across every series in the GUID group. Each
    ''' pattern date gets one row in the result table, whether it was booked or not. Only fully
    ''' booked dates count against the remaining number.
    ''' </summary>
    Public Function Complete() As System.Data.DataTable

        Dim dt_Return As DataTable = CreateDataTable()

        ' Returns the empty table unless a series is loaded and it is an interval series.
        If Id > 0 AndAlso HasData AndAlso DauerTyp = CType(ETelteVexSerienDauerTyp.INTERVALL, Integer) Then

            ' Continues on the first pattern date after the later of the last Termin and a Termin
            ' deleted today.
            Dim datum As DateTime = GetNextDate(GetContinueDate.AddDays(1))
            ' Serien, die nach mehr als 1 Jahr enden, werden nur bis zum Ende des ersten Jahres ergänzt
            Dim datum_2 As DateTime = datum.AddYears(1)

            Dim idList As ArrayList = GetIdList()
            ' Smallest missing count across the group; -1 when no series could be read, which
            ' skips the loop.
            Dim anzahl As Integer = GetAnzahl(idList)

            Dim status_Message As String = ""
            Dim reverseList As New ArrayList
            Dim success As Boolean
            Dim terminId As Integer

            ' A date that fails does not lower anzahl, so the loop moves on to the next pattern
            ' date until enough succeed or the one-year limit is reached.
            While anzahl > 0
                success = True
                reverseList.Clear()
                terminId = 0

                ' All series of the group must book the same date; reverseList collects this
                ' date's inserts for rollback or GUID linking.
                For Each ser_id As Integer In idList
                    Dim betreff As String = ""
                    ' Birthday and Terminzusatz series copy the text of an existing non-deleted
                    ' Termin as subject; other types pass an empty subject.
                    Select Case ReadInteger(DbCommand.ExecuteScalar("SELECT SER_TYP FROM ST_SERIE WHERE SER_ID = " & ser_id.ToString, False))
                        Case ETelteVexSerienTyp.GEBURTSTAG, ETelteVexSerienTyp.TERMINZUSATZ
                            betreff = ReadString(DbCommand.ExecuteScalar("SELECT TOP 1 TER_TEXT FROM ST_TERMIN WHERE TER_SER_ID = " & ser_id.ToString & " AND TER_DELETED <> 1", False))
                    End Select

                    If CheckInitialize(ser_id, datum) Then
                        terminId = InsertTermin(ser_id, datum, betreff)
                        If terminId > 0 Then
                            reverseList.Add(terminId)
                            status_Message = GetStatus(terminId)
                        Else
                            ReverseAll(reverseList)
                            status_Message = "Buchung fehlgeschlagen"
                            success = False
                            Exit For
                        End If
                    ElseIf CheckSerieZeit(ser_id, datum) Then
                        terminId = InsertTermin(ser_id, datum, betreff)
                        If CheckKonflikt(terminId, datum) Then
                            reverseList.Add(terminId)
                            ReverseAll(reverseList)
                            status_Message = "Konflikt mit Termin"
                            success = False
                            Exit For
                        ElseIf terminId > 0 Then
                            reverseList.Add(terminId)
                            status_Message = GetStatus(terminId)
                        Else
                            ReverseAll(reverseList)
                            status_Message = "Buchung fehlgeschlagen"
                            success = False
                            Exit For
                        End If
                    Else
                        ReverseAll(reverseList)
                        ' Must follow the failed CheckSerieZeit, because GetLastError reads the
                        ' error id that call stored.
                        status_Message = GetLastError()
                        success = False
                        Exit For
                    End If
                Next

                If success Then
                    ' Links all of this date's Termine under one new GUID.
                    UpdateTermineGuid(reverseList)
                    anzahl -= 1
                End If

                Dim row As DataRow = dt_Return.NewRow
                row("Datum") = datum
                ' Holds the status of the last Termin handled for this date, or the failure text.
                row("Status") = status_Message
                dt_Return.Rows.Add(row)

                datum = GetNextDate(datum.AddDays(1))
                If datum >= datum_2 Then Exit While

            End While
        End If

        Return dt_Return
    End Function

    ''' <summary>
    ''' Only acts when HatFehler reports too many Termine. For each series in the group it marks the
    ''' latest non-deleted Termin by TER_BEGINN as ABGESAGT through PRC_UPDATE_TERMIN_STATUS, one
    ''' Termin per series per call.
    ''' </summary>
    Public Sub CancelAppointments()
        If HatFehler() = SerienFehlerEnum.ZuVieleTermine Then
            Dim ids As ArrayList = GetIdList()

            For Each serId As Integer In ids
                Dim letzterTerminId As Integer = CInt(DbCommand.ExecuteScalar("Select TOP 1 TER_ID FROM ST_TERMIN WHERE TER_SER_ID = " & serId.ToString & " AND TER_DELETED=0 ORDER BY TER_BEGINN DESC", True))

                Dim dbc As New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_TERMIN_STATUS")
                dbc.Parameters.Add(New DbParameter("@ben_kurz", DbConnection.UserName))
                dbc.Parameters.Add(New DbParameter("@anm_zeit", DbConnection.LoginTime))
                dbc.Parameters.Add(New DbParameter("@id", letzterTerminId))
                dbc.Parameters.Add(New DbParameter("@status", "ABGESAGT"))
                dbc.Parameters.Add(New DbParameter("@init", True))
                dbc.Parameters.Add(New DbParameter("@Multi", False))
                dbc.Execute()
            Next
        End If
    End Sub

#End Region

#Region "Private Methods"

    ''' <summary>
    ''' Result table for Complete with Index, Datum and Status columns; Complete fills only Datum
    ''' and Status.
    ''' </summary>
    Private Function CreateDataTable() As DataTable

        Dim dt_Return As New DataTable

        Dim dc As New DataColumn
        dc.ColumnName = "Index"
        dc.DataType = Type.GetType("System.Int32")
        dt_Return.Columns.Add(dc)

        dc = New DataColumn
        dc.ColumnName = "Datum"
        dc.DataType = Type.GetType("System.DateTime")
        dt_Return.Columns.Add(dc)

        dc = New DataColumn
        dc.ColumnName = "Status"
        dc.DataType = Type.GetType("System.String")
        dt_Return.Columns.Add(dc)

        dt_Return.TableName = "Seriendaten"

        Return dt_Return

    End Function

    ''' <summary>
    ''' Returns the ids of all series sharing this series' SER_GUID. It falls back to Id alone when
    ''' the GUID is empty or the query fails. A successful query with no rows gives an empty list.
    ''' </summary>
    Private Function GetIdList() As ArrayList

        Dim list As New ArrayList

        If Not (Guid.Equals(System.Guid.Empty)) Then

            dbcSerie.CommandText = "select SER_ID from ST_SERIE where SER_GUID = " & Write(Guid)
            Dim dbds As New DbDataSet
            dbcSerie.Fill(dbds.DataSet)
            If Not dbcSerie.HasErrors Then

                For Each row As DataRow In dbds.Rows
                    list.Add(ReadInteger(row.Item("SER_ID")))
                Next

            Else

                list.Add(Id)

            End If

        Else

            ' old style
            list.Add(Id)

        End If

        Return list

    End Function

    ''' <summary>
    ''' Returns the smallest ANZ_TERMINE over the given series; for values 5, 3 and 4 it returns 3.
    ''' Series whose query fails are skipped, and -1 means none was read.
    ''' </summary>
    Private Function GetAnzahl(ByVal list As ArrayList) As Integer

        Dim dbds As New DbDataSet
        Dim anzahl As Integer = 0
        Dim min As Integer = -1

        For Each ser_id As Integer In list

            ' The same DbDataSet is reused, so it is cleared to keep only this series' row.
            dbds.Clear()
            dbcSerieData.GetParameter("@ser_id").ValueObject = ser_id
            dbcSerieData.Fill(dbds.DataSet)
            If Not dbcSerieData.HasErrors Then
                anzahl = dbds.GetInteger("ANZ_TERMINE")
                If min = -1 OrElse anzahl < min Then
                    min = anzahl
                End If
            End If

        Next

        Return min

    End Function

    ''' <summary>
    ''' Picks the later of LetzterTermin and the latest start of this series' Termine set to
    ''' GELOESCHT with a timestamp after today's midnight. If that is still Date.MinValue, the next
    ''' pattern date from today is used.
    ''' </summary>
    Public Function GetContinueDate() As Date

        dbcSerie.CommandText = "select max(TER_BEGINN) from ST_TERMIN where TER_SER_ID = " & Id & " and TER_STATUS = 'GELOESCHT' and TER_TIMESTAMP > " & Write(Today)
        Dim d_DeleteDate As DateTime = ReadDateTime(dbcSerie.ExecuteScalar)
        Dim d_ReturnDate As Date
        If d_DeleteDate > LetzterTermin Then
            d_ReturnDate = d_DeleteDate
        Else
            d_ReturnDate = LetzterTermin
        End If
        If d_ReturnDate = Date.MinValue Then
            d_ReturnDate = GetNextDate(Today)
        End If
        Return d_ReturnDate

    End Function

    ''' <summary>
    ''' Looks up the text of m_RessourcenFehler in ST_FEHLER, with a fixed German fallback when no
    ''' row is found.
    ''' </summary>
    Public Function GetLastError() As String

        Dim dbds As New DbDataSet
        dbcSerie.CommandText = "select * from ST_FEHLER where FEH_ID = " & m_RessourcenFehler
        dbcSerie.Fill(dbds.DataSet)
        If Not dbcSerie.HasErrors Then
            If dbds.Rows IsNot Nothing AndAlso dbds.Rows.Count > 0 Then
                Return dbds.GetString("FEH_TEXT")
            End If
        End If

        Return "Fehler konnte nicht ermittelt werden."

    End Function

    ''' <summary>
    ''' First date from UDF_PARSE_SERIE at or after datum whose SEL_RESERVE is above -1. It depends
    ''' on Muster and Id, so LoadData must have run.
    ''' </summary>
    Private Function GetNextDate(datum As Date) As Date

        dbcGetNextDate.GetParameter("@muster").ValueObject = Muster
        dbcGetNextDate.GetParameter("@id").ValueObject = Id
        dbcGetNextDate.GetParameter("@datum").ValueObject = datum

        Return ReadDateTime(dbcGetNextDate.ExecuteScalar)

    End Function

    ''' <summary>
    ''' Reads TER_STATUS of the given Termin for Complete's status column, or a fixed fallback text.
    ''' </summary>
    Private Function GetStatus(ByVal terId As Integer) As String

        Dim dbds As New DbDataSet
        dbcSerie.CommandText = "select * from ST_TERMIN where TER_ID = " & Write(terId)
        dbcSerie.Fill(dbds.DataSet)
        If Not dbcSerie.HasErrors Then
            If dbds.Rows IsNot Nothing AndAlso dbds.Rows.Count > 0 Then
                Return dbds.GetString("TER_STATUS")
            End If
        End If

        Return "Status konnte nicht ermittelt werden."

    End Function

    ''' <summary>
    ''' Inserts one series Termin through PRC_INSERT_SERIE_TERMIN. It returns the ResultId column of
    ''' the result, or 0 when the procedure reports errors; Complete treats only values above 0 as
    ''' booked.
    ''' </summary>
    Private Function InsertTermin(ByVal ser_id As Integer, ByVal datum As DateTime, betreff As String) As Integer

        dbcInsertSerieTermin.GetParameter("@ben_kurz").ValueObject = DbConnection.UserName
        dbcInsertSerieTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcInsertSerieTermin.GetParameter("@ser_id").ValueObject = ser_id
        dbcInsertSerieTermin.GetParameter("@datum").ValueObject = datum
        dbcInsertSerieTermin.GetParameter("@betreff").ValueObject = betreff
        Dim dbds As New DbDataSet
        dbds.DataSet = dbcInsertSerieTermin.Execute

        Dim terId As Integer
        If dbcInsertSerieTermin.HasErrors Then
            terId = 0
        Else
            terId = dbds.GetInteger("ResultId")
        End If

        Return terId

    End Function

    ''' <summary>
    ''' Fills the series fields from UDF_PARSE_SERIE_INFO. When no row is found only m_HasData
    ''' changes, so the other fields keep their previous values.
    ''' </summary>
    Private Sub LoadData(ByVal ser_id As Integer)

        dbcSerieData.GetParameter("@ser_id").ValueObject = ser_id
        Dim dbds As New DbDataSet
        dbcSerieData.Fill(dbds.DataSet)

        If dbcSerieData.HasErrors = False AndAlso dbds.Rows IsNot Nothing AndAlso dbds.Rows.Count > 0 Then
            m_Guid = dbds.GetGuid("SER_GUID")
            m_Muster = dbds.GetString("MUSTER")
            m_DauerTyp = dbds.GetInteger("DAUER_TYP")
            m_LetzterTermin = dbds.GetDateTime("LAST_TERMIN")
            m_AnzahlFehlendeTermine = dbds.GetInteger("ANZ_TERMINE")

            ' Only interval series load the step count used by HatFehler; for other types
            ' m_AnzahlTermine keeps its old value.
            If DauerTyp = CType(ETelteVexSerienDauerTyp.INTERVALL, Integer) Then
                dbds.Clear()
                dbcSerieMuster.GetParameter("@ser_id").ValueObject = ser_id
                dbcSerieMuster.Fill(dbds.DataSet)
                If dbcSerieMuster.HasErrors = False AndAlso dbds.Rows IsNot Nothing AndAlso dbds.Rows.Count > 0 Then
                    m_AnzahlTermine = dbds.GetInteger("SER_DAUERSCHRITT")
                End If
            End If

            m_HasData = True
        Else
            m_HasData = False
        End If

    End Sub

    ''' <summary>
    ''' Deletes each Termin in the list through PRC_DELETE; the table name and prefix are preset in
    ''' InitializeComponent.
    ''' </summary>
    Private Sub ReverseAll(ByVal list As ArrayList)
        dbcSerieDeleteTermin.GetParameter("@ben_kurz").ValueObject = DbConnection.UserName
        dbcSerieDeleteTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        For Each terId As Integer In list
            dbcSerieDeleteTermin.GetParameter("@id").ValueObject = terId
            dbcSerieDeleteTermin.Execute()
        Next
    End Sub

    ''' <summary>
    ''' Gives every Termin in the list the same new GUID and resets the TER_TEMP, sync and Modified
    ''' columns. An empty list changes nothing.
    ''' </summary>
    Private Sub UpdateTermineGuid(ByVal list As ArrayList)

        If list.Count > 0 Then

            Dim terGuid As System.Guid = System.Guid.NewGuid

            For Each terId As Integer In list
                dbcSerie.CommandText = "UPDATE ST_TERMIN SET TER_GUID = " & Write(terGuid) & ", TER_TEMP = 0, TER_NOTRIGGER = 1, " &
                    " Modified = 2, TER_SYNC_STATUS = 0, TER_SYNC_SENT = null, TER_SYNC_RECEIVED = null WHERE TER_ID = " & Write(terId)
                dbcSerie.Execute()
            Next

            ' Only the first Termin of the list is passed to PRC_UPDATE_TERMIN_FARBE.
            For Each terId As Integer In list
                dbcUpdateTerminFarbe.GetParameter("@id").ValueObject = terId
                dbcUpdateTerminFarbe.Execute()
                Exit For
            Next

        End If

    End Sub

    ''' <summary>
    ''' Termine sharing a TER_GUID (or TER_ATGUID when null) count once. With AnzahlTermine 10 and
    ''' 12 distinct groups, it returns ZuVieleTermine. Series that are not interval series always
    ''' return Ok.
    ''' </summary>
    Public Function HatFehler() As SerienFehlerEnum
        ' Überprüft, ob in der Serie "doppelte" Termine gibt
        If DauerTyp = CType(ETelteVexSerienDauerTyp.INTERVALL, Integer) Then
            If ReadInteger(DbCommand.ExecuteScalar("SELECT COUNT(DISTINCT(ISNULL(TER_GUID, TER_ATGUID))) FROM ST_TERMIN WHERE TER_DELETED = 0 And TER_SER_ID = " & Id.ToString, True)) > AnzahlTermine Then
                Return SerienFehlerEnum.ZuVieleTermine
            End If
        End If
        Return SerienFehlerEnum.Ok
    End Function

    ''' <summary>
    ''' Shared helper returning the scalar from UDF_GET_SERIE_TERMINE_ANZAHL_BIS for the given
    ''' series id and date; set datefirst 1 makes Monday the first weekday for the SQL Server date
    ''' functions.
    ''' </summary>
    Public Shared Function GetPastAppointmentCount(id As Integer, datum As Date) As Integer
        Dim dbc As New DbCommand()
        dbc.CommandType = CommandType.Text
        dbc.CommandText = "set datefirst 1; "
        dbc.CommandText &= "select dbo.UDF_GET_SERIE_TERMINE_ANZAHL_BIS (" & id & ", " & DataConvert.WriteDateTime(datum) & ") "
        Return CInt(dbc.ExecuteScalar())
    End Function

#End Region

    ''' <summary>
    ''' Result of HatFehler; CancelAppointments acts only on ZuVieleTermine.
    ''' </summary>
    Public Enum SerienFehlerEnum
        Ok = 0
        ZuVieleTermine = 1
    End Enum

    ''' <summary>
    ''' DauerTyp values as CalendarForm compares them; Anzahl is the interval series.
    ''' </summary>
    Public Enum DauerTypEnum
        Anzahl = ETelteVexSerienDauerTyp.INTERVALL
    End Enum

End Class
