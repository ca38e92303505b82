' Handles the database side of checking and saving appointment rows in ST_TERMIN. After a row is
' inserted, callers run the CheckXAfterInsert functions and CheckTerminPodo. These query stored
' procedures or SQL and show message boxes, and when a check fails or the user declines, they
' remove the new row through PRC_DELETE_KONFLIKT if shouldDelete is set. Most commands sit in
' shared fields that read-only properties build on first use; each call writes its parameter
' values into that shared object and then executes it, so values stay in place between callers.
' Instance members use commands and settings created in InitializeComponent to test whether a MIT,
' RAU or GER resource fits a service (LEI) and to run the auto-adjust procedure. The remaining
' shared methods send ST_AUFTRAG data as XML to an inbox, write history and bit-flagged protocol
' rows, and update category and mailed state.
Imports System.Data
Imports System.Text
Imports System.Windows.Forms
Imports Priderex.Common
Imports Priderex.TelteVex.Config
Imports Priderex.TelteVex.Config.Config
Imports Priderex.Control

#Region " Class DbTermin "

''' <summary>
''' Inherits Component so it can own the designer-created commands, parameters and settings below.
''' Shared members work without an instance. The instance functions CheckMitarbeiterLeistung,
''' CheckRaumLeistung, CheckGeraetLeistung, ContainsRessourcen and AutoAdjustAppointment need an
''' object made through New, because they use fields that only InitializeComponent creates.
''' </summary>
Public Class DbTermin
    Inherits System.ComponentModel.Component

#Region " Components "

    ''' <summary>
    ''' The three Check...Leistung commands start with empty CommandText; each Check method assigns
    ''' the full SQL on every call before executing. Their SQL uses ? placeholders, and
    ''' InitializeComponent adds the parameters in the order those placeholders appear (hausbesuch,
    ''' mit_id, lei_id for MIT; rau_id, hausbesuch, lei_id for RAU and GER). Keep the order of
    ''' Parameters.Add matched to the placeholders when the SQL changes.
    ''' </summary>
    Friend WithEvents dbcCheckMitarbeiterLeistung As Common.DbCommand
    Friend WithEvents dbpCheckMitarbeiterLeistungMitId As Common.DbParameter
    Friend WithEvents dbpCheckMitarbeiterLeistungLeiId As Common.DbParameter
    Friend WithEvents dbcCheckRaumLeistung As Common.DbCommand
    Friend WithEvents dbpCheckRaumLeistungRauId As Common.DbParameter
    Friend WithEvents dbpCheckRaumLeistungLeiId As Common.DbParameter
    Friend WithEvents dbpCheckRaumLeistungHausbesuch As Common.DbParameter
    Friend WithEvents dbcCheckGeraetLeistung As Common.DbCommand
    Friend WithEvents dbpCheckGeraetLeistungGerId As Common.DbParameter
    Friend WithEvents dbpCheckGeraetLeistungLeiId As Common.DbParameter
    Friend WithEvents dbpCheckGeraetLeistungHausbesuch As Common.DbParameter
    ''' <summary>
    ''' Reads every ST_TERMIN row whose TER_ID or TER_GUID equals the given value, so
    ''' ContainsRessourcen can see all rows of a series; the data set is indexed on TER_ID.
    ''' </summary>
    Friend WithEvents dbcContainsRessourcen As Common.DbCommand
    Friend WithEvents dbpContainsRessourcenTerId As Common.DbParameter
    Friend WithEvents dbpContainsRessourcenTerGuid As Common.DbParameter
    Friend WithEvents dtsContainsRessourcen As Common.DbDataSet
    ''' <summary>
    ''' Both settings default to "False". AutoAdjust (group Global) decides whether
    ''' AutoAdjustAppointment does anything at all. ForceFail (group AutoAdjust) decides whether an
    ''' error from the auto-adjust procedure makes it return False.
    ''' </summary>
    Friend WithEvents setAutoAdjust As DbSetting
    Friend WithEvents setForceFail As DbSetting
    ''' <summary>
    ''' Stored procedure PRC_UPDATE_TERMIN_AUTOADJUST, run with HasResult False; it receives the
    ''' user name, login time and series GUID set in AutoAdjustAppointment.
    ''' </summary>
    Friend WithEvents dbcAutoAdjustAppointment As Common.DbCommand
    Friend WithEvents dbpAutoAdjustAppointmentBenKurz As Common.DbParameter
    Friend WithEvents dbpAutoAdjustAppointmentAnmZeit As Common.DbParameter
    Friend WithEvents dbpAutoAdjustAppointmentTerGuid As Common.DbParameter
    Friend WithEvents dbpCheckMitarbeiterLeistungHausbesuch As Common.DbParameter

    Private Sub InitializeComponent()

        Me.dbcCheckMitarbeiterLeistung = New Common.DbCommand
        Me.dbpCheckMitarbeiterLeistungHausbesuch = New Common.DbParameter
        Me.dbpCheckMitarbeiterLeistungMitId = New Common.DbParameter
        Me.dbpCheckMitarbeiterLeistungLeiId = New Common.DbParameter
        Me.dbcCheckRaumLeistung = New Common.DbCommand
        Me.dbpCheckRaumLeistungRauId = New Common.DbParameter
        Me.dbpCheckRaumLeistungHausbesuch = New Common.DbParameter
        Me.dbpCheckRaumLeistungLeiId = New Common.DbParameter
        Me.dbcCheckGeraetLeistung = New Common.DbCommand
        Me.dbpCheckGeraetLeistungGerId = New Common.DbParameter
        Me.dbpCheckGeraetLeistungHausbesuch = New Common.DbParameter
        Me.dbpCheckGeraetLeistungLeiId = New Common.DbParameter
        Me.dbcContainsRessourcen = New Common.DbCommand
        Me.dbpContainsRessourcenTerId = New Common.DbParameter
        Me.dbpContainsRessourcenTerGuid = New Common.DbParameter
        Me.dtsContainsRessourcen = New Common.DbDataSet
        Me.dbcAutoAdjustAppointment = New Common.DbCommand
        Me.dbpAutoAdjustAppointmentBenKurz = New Common.DbParameter
        Me.dbpAutoAdjustAppointmentAnmZeit = New Common.DbParameter
        Me.dbpAutoAdjustAppointmentTerGuid = New Common.DbParameter
        Me.setAutoAdjust = New DbSetting
        Me.setForceFail = New DbSetting
        '
        'dbcCheckMitarbeiterLeistung
        '
        Me.dbcCheckMitarbeiterLeistung.CommandText = ""
        Me.dbcCheckMitarbeiterLeistung.Name = "dbcCheckMitarbeiterLeistung"
        Me.dbcCheckMitarbeiterLeistung.Parameters.Add(Me.dbpCheckMitarbeiterLeistungHausbesuch)
        Me.dbcCheckMitarbeiterLeistung.Parameters.Add(Me.dbpCheckMitarbeiterLeistungMitId)
        Me.dbcCheckMitarbeiterLeistung.Parameters.Add(Me.dbpCheckMitarbeiterLeistungLeiId)
        Me.dbcCheckMitarbeiterLeistung.ShowErrors = False
        Me.dbcCheckMitarbeiterLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckMitarbeiterLeistungHausbesuch
        '
        Me.dbpCheckMitarbeiterLeistungHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpCheckMitarbeiterLeistungHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpCheckMitarbeiterLeistungMitId
        '
        Me.dbpCheckMitarbeiterLeistungMitId.DbType = System.Data.DbType.Int32
        Me.dbpCheckMitarbeiterLeistungMitId.ParameterName = "@mit_id"
        '
        'dbpCheckMitarbeiterLeistungLeiId
        '
        Me.dbpCheckMitarbeiterLeistungLeiId.DbType = System.Data.DbType.Int32
        Me.dbpCheckMitarbeiterLeistungLeiId.ParameterName = "@lei_id"
        '
        'dbcCheckRaumLeistung
        '
        Me.dbcCheckRaumLeistung.CommandText = ""
        Me.dbcCheckRaumLeistung.Name = "dbcCheckRaumLeistung"
        Me.dbcCheckRaumLeistung.Parameters.Add(Me.dbpCheckRaumLeistungRauId)
        Me.dbcCheckRaumLeistung.Parameters.Add(Me.dbpCheckRaumLeistungHausbesuch)
        Me.dbcCheckRaumLeistung.Parameters.Add(Me.dbpCheckRaumLeistungLeiId)
        Me.dbcCheckRaumLeistung.ShowErrors = False
        Me.dbcCheckRaumLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckRaumLeistungRauId
        '
        Me.dbpCheckRaumLeistungRauId.DbType = System.Data.DbType.Int32
        Me.dbpCheckRaumLeistungRauId.ParameterName = "@rau_id"
        '
        'dbpCheckRaumLeistungHausbesuch
        '
        Me.dbpCheckRaumLeistungHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpCheckRaumLeistungHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpCheckRaumLeistungLeiId
        '
        Me.dbpCheckRaumLeistungLeiId.DbType = System.Data.DbType.Int32
        Me.dbpCheckRaumLeistungLeiId.ParameterName = "@lei_id"
        '
        'dbcCheckGeraetLeistung
        '
        Me.dbcCheckGeraetLeistung.CommandText = ""
        Me.dbcCheckGeraetLeistung.Name = "dbcCheckGeraetLeistung"
        Me.dbcCheckGeraetLeistung.Parameters.Add(Me.dbpCheckGeraetLeistungGerId)
        Me.dbcCheckGeraetLeistung.Parameters.Add(Me.dbpCheckGeraetLeistungHausbesuch)
        Me.dbcCheckGeraetLeistung.Parameters.Add(Me.dbpCheckGeraetLeistungLeiId)
        Me.dbcCheckGeraetLeistung.ShowErrors = False
        Me.dbcCheckGeraetLeistung.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCheckGeraetLeistungGerId
        '
        Me.dbpCheckGeraetLeistungGerId.DbType = System.Data.DbType.Int32
        Me.dbpCheckGeraetLeistungGerId.ParameterName = "@ger_id"
        '
        'dbpCheckGeraetLeistungHausbesuch
        '
        Me.dbpCheckGeraetLeistungHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpCheckGeraetLeistungHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpCheckGeraetLeistungLeiId
        '
        Me.dbpCheckGeraetLeistungLeiId.DbType = System.Data.DbType.Int32
        Me.dbpCheckGeraetLeistungLeiId.ParameterName = "@lei_id"
        '
        'dbcContainsRessourcen
        '
        Me.dbcContainsRessourcen.CommandText = "select * from ST_TERMIN where TER_ID = ? or TER_GUID = ?"
        Me.dbcContainsRessourcen.Name = "dbcContainsRessourcen"
        Me.dbcContainsRessourcen.Parameters.Add(Me.dbpContainsRessourcenTerId)
        Me.dbcContainsRessourcen.Parameters.Add(Me.dbpContainsRessourcenTerGuid)
        Me.dbcContainsRessourcen.ShowErrors = False
        Me.dbcContainsRessourcen.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpContainsRessourcenTerId
        '
        Me.dbpContainsRessourcenTerId.DbType = System.Data.DbType.Int32
        Me.dbpContainsRessourcenTerId.ParameterName = "@ter_id"
        '
        'dbpContainsRessourcenTerGuid
        '
        Me.dbpContainsRessourcenTerGuid.DbType = System.Data.DbType.Guid
        Me.dbpContainsRessourcenTerGuid.ParameterName = "@ter_guid"
        '
        'dtsContainsRessourcen
        '
        Me.dtsContainsRessourcen.IndexMember = "TER_ID"
        Me.dtsContainsRessourcen.IndexValue = Nothing
        Me.dtsContainsRessourcen.Name = "dtsContainsRessourcen"
        '
        'dbcAutoAdjustAppointment
        '
        Me.dbcAutoAdjustAppointment.CommandText = "PRC_UPDATE_TERMIN_AUTOADJUST"
        Me.dbcAutoAdjustAppointment.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcAutoAdjustAppointment.HasResult = False
        Me.dbcAutoAdjustAppointment.Name = "dbcAutoAdjustAppointment"
        Me.dbcAutoAdjustAppointment.Parameters.Add(Me.dbpAutoAdjustAppointmentBenKurz)
        Me.dbcAutoAdjustAppointment.Parameters.Add(Me.dbpAutoAdjustAppointmentAnmZeit)
        Me.dbcAutoAdjustAppointment.Parameters.Add(Me.dbpAutoAdjustAppointmentTerGuid)
        Me.dbcAutoAdjustAppointment.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpAutoAdjustAppointmentBenKurz
        '
        Me.dbpAutoAdjustAppointmentBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpAutoAdjustAppointmentAnmZeit
        '
        Me.dbpAutoAdjustAppointmentAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpAutoAdjustAppointmentAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpAutoAdjustAppointmentTerGuid
        '
        Me.dbpAutoAdjustAppointmentTerGuid.DbType = System.Data.DbType.Guid
        Me.dbpAutoAdjustAppointmentTerGuid.ParameterName = "@ter_guid"
        '
        'setAutoAdjust
        '
        Me.setAutoAdjust.DefaultValue = "False"
        Me.setAutoAdjust.Group = "Global"
        Me.setAutoAdjust.SettingName = "AutoAdjust"
        '
        'setForceFail
        '
        Me.setForceFail.DefaultValue = "False"
        Me.setForceFail.Group = "AutoAdjust"
        Me.setForceFail.SettingName = "ForceFail"

    End Sub

#End Region

    ''' <summary>
    ''' InitializeComponent must run here; the instance methods rely on the command, parameter and
    ''' setting objects it creates and configures.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        'This call is required by the Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

#Region " Fields "

    ''' <summary>
    ''' Cache for the PodologieNKSAId lookup; it stays Nothing until a lookup runs while
    ''' XmlInterface is active.
    ''' </summary>
    Private Shared Property m_PodologieNKSAId As Integer?

    ''' <summary>
    ''' Queries the first TLE_LEI_ID in ST_TARIF_LEISTUNG whose TLE_NUMMER ends in 8210, only while
    ''' XmlInterface.Active() is true, and caches the result. While the interface is inactive it
    ''' returns Nothing without querying, and a later call can still run the lookup. Once any value
    ''' is stored, it is reused for the rest of the process; CheckTerminPodo treats Nothing or a
    ''' value &lt;= 0 as no match.
    ''' </summary>
    Private Shared ReadOnly Property PodologieNKSAId As Integer?
        Get
            If Not m_PodologieNKSAId.HasValue AndAlso XmlInterface.Active() Then
                m_PodologieNKSAId = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT TOP 1 TLE_LEI_ID FROM ST_TARIF_LEISTUNG WHERE TLE_NUMMER like '%8210'", True))
            End If
            Return m_PodologieNKSAId
        End Get
    End Property

#Region " CheckFrequenzCommand "

    ''' <summary>
    ''' The shared command properties that follow share one pattern: the field starts as Nothing,
    ''' the getter builds and configures the command on first access, and later accesses return the
    ''' same object. Parameter values set by one method stay in the object until the next caller
    ''' overwrites them. This command has HasResult False; CheckKonfliktAfterInsert reads a
    ''' frequency violation from HasErrors after Execute, not from returned rows.
    ''' </summary>
    Private Shared m_CheckFrequenzCommand As Common.DbCommand = Nothing

    Private Shared ReadOnly Property CheckFrequenzCommand() As Common.DbCommand
        Get
            If (m_CheckFrequenzCommand Is Nothing) Then
                m_CheckFrequenzCommand = New Common.DbCommand(CommandType.StoredProcedure, "PRC_CHECK_FREQUENZ")
                m_CheckFrequenzCommand.Parameters.Add(New Common.DbParameter("@anm_id", GetType(Int32)))
                m_CheckFrequenzCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
                m_CheckFrequenzCommand.HasResult = False
            End If
            Return m_CheckFrequenzCommand
        End Get
    End Property

#End Region

#Region " CheckTerminCommand "

    Private Shared m_CheckTerminCommand As Common.DbCommand = Nothing

    Private Shared ReadOnly Property CheckTerminCommand() As Common.DbCommand
        Get
            If (m_CheckTerminCommand Is Nothing) Then
                m_CheckTerminCommand = New Common.DbCommand(CommandType.StoredProcedure, "PRC_CHECK_TERMIN")
                m_CheckTerminCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
                m_CheckTerminCommand.Parameters.Add(New Common.DbParameter("@beginn", GetType(DateTime)))
                m_CheckTerminCommand.Parameters.Add(New Common.DbParameter("@ende", GetType(DateTime)))
                m_CheckTerminCommand.Parameters.Add(New Common.DbParameter("@mit_id", GetType(Int32)))
                m_CheckTerminCommand.Parameters.Add(New Common.DbParameter("@rau_id", GetType(Int32)))
                m_CheckTerminCommand.Parameters.Add(New Common.DbParameter("@ger_id", GetType(Int32)))
                m_CheckTerminCommand.Parameters.Add(New Common.DbParameter("@multi", GetType(Boolean)))
            End If
            Return m_CheckTerminCommand
        End Get
    End Property

#End Region

#Region " ConfirmTerminCommand "

    ''' <summary>
    ''' Used only by ConfirmTermin; it passes the login key, the appointment id and the series GUID
    ''' to PRC_CONFIRM_TERMIN.
    ''' </summary>
    Private Shared m_ConfirmTerminCommand As Common.DbCommand = Nothing

    Private Shared ReadOnly Property ConfirmTerminCommand() As Common.DbCommand
        Get
            If (m_ConfirmTerminCommand Is Nothing) Then
                m_ConfirmTerminCommand = New Common.DbCommand(CommandType.StoredProcedure, "PRC_CONFIRM_TERMIN")
                m_ConfirmTerminCommand.Parameters.Add(New Common.DbParameter("@anm_id", GetType(Int32)))
                m_ConfirmTerminCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
                m_ConfirmTerminCommand.Parameters.Add(New Common.DbParameter("@guid", GetType(Guid)))
            End If
            Return m_ConfirmTerminCommand
        End Get
    End Property

#End Region

#Region " DeleteKonfliktCommand "

    Private Shared m_DeleteKonfliktCommand As Common.DbCommand = Nothing

    Private Shared ReadOnly Property DeleteKonfliktCommand() As Common.DbCommand
        Get
            If (m_DeleteKonfliktCommand Is Nothing) Then
                m_DeleteKonfliktCommand = New Common.DbCommand(CommandType.StoredProcedure, "PRC_DELETE_KONFLIKT")
                m_DeleteKonfliktCommand.Parameters.Add(New Common.DbParameter("@anm_id", GetType(Int32)))
                m_DeleteKonfliktCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
            End If
            Return m_DeleteKonfliktCommand
        End Get
    End Property

#End Region

    ''' <summary>
    ''' PRC_RECALC_AUFTRAG, called by RecalcAuftrag after CheckTerminPodo has unlinked an
    ''' appointment from its ST_AUFTRAG row.
    ''' </summary>
    Private Shared m_RecalcAuftragCommand As Common.DbCommand = Nothing

    Private Shared ReadOnly Property RecalcAuftragCommand() As Common.DbCommand
        Get
            If (m_RecalcAuftragCommand Is Nothing) Then
                m_RecalcAuftragCommand = New Common.DbCommand(CommandType.StoredProcedure, "PRC_RECALC_AUFTRAG")
                m_RecalcAuftragCommand.Parameters.Add(New Common.DbParameter("@anm_id", GetType(Int32)))
                m_RecalcAuftragCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
            End If
            Return m_RecalcAuftragCommand
        End Get
    End Property

#Region " GetAuftragCommand "

    Private Shared m_GetAuftragCommand As Common.DbCommand = Nothing

    Private Shared ReadOnly Property GetAuftragCommand() As Common.DbCommand
        Get
            If (m_GetAuftragCommand Is Nothing) Then
                Select Case Common.DbConnection.Provider
                    Case DataProvider.MsAccess
                        m_GetAuftragCommand = New Common.DbCommand( _
                        "select * from ST_AUFTRAG inner join ST_MANDANT on MAN_ID = AUF_MAN_ID where AUF_ID = ? and AUF_STATUS <> 'D'")
                    Case DataProvider.MsSqlServer
                        m_GetAuftragCommand = New Common.DbCommand( _
                        "select * from ST_AUFTRAG inner join ST_MANDANT on MAN_ID = AUF_MAN_ID where AUF_ID = @id and AUF_STATUS <> 'D'")
                End Select
                m_GetAuftragCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
                m_GetAuftragCommand.TableName = "ST_AUFTRAG"
                m_GetAuftragCommand.PrimaryKey = "AUF_ID"
            End If
            Return m_GetAuftragCommand
        End Get
    End Property

#End Region

#Region " GetKonfliktCommand "

    Private Shared m_GetKonfliktCommand As Common.DbCommand = Nothing

    ''' <summary>
    ''' PRC_GET_KONFLIKT returns the conflict rows for an appointment (FEH_TEXT, FEH_ID,
    ''' TER_TIMESTAMP), keyed on TER_ID; an empty result means no conflicts.
    ''' </summary>
    Private Shared ReadOnly Property GetKonfliktCommand() As Common.DbCommand
        Get
            If (m_GetKonfliktCommand Is Nothing) Then
                m_GetKonfliktCommand = New Common.DbCommand(CommandType.StoredProcedure, "PRC_GET_KONFLIKT")
                m_GetKonfliktCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
                m_GetKonfliktCommand.PrimaryKey = "TER_ID"
                m_GetKonfliktCommand.TableName = "ST_TERMIN_KONFLIKT"
            End If
            Return m_GetKonfliktCommand
        End Get
    End Property

#End Region

#Region " GetTerminCommand "

    Private Shared m_GetTerminCommand As Common.DbCommand = Nothing

    Private Shared ReadOnly Property GetTerminCommand() As Common.DbCommand
        Get
            If (m_GetTerminCommand Is Nothing) Then
                Select Case Common.DbConnection.Provider
                    Case DataProvider.MsAccess
                        m_GetTerminCommand = New Common.DbCommand("select * from ST_TERMIN where TER_ID = ? and TER_DELETED <> 1")
                    Case DataProvider.MsSqlServer
                        m_GetTerminCommand = New Common.DbCommand("select * from ST_TERMIN where TER_ID = @id and TER_DELETED <> 1")
                End Select
                m_GetTerminCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
                m_GetTerminCommand.TableName = "ST_TERMIN"
                m_GetTerminCommand.PrimaryKey = "TER_ID"
            End If
            Return m_GetTerminCommand
        End Get
    End Property

#End Region

#Region " GetTerminGruppeCommand "

    Private Shared m_GetTerminGruppeCommand As Common.DbCommand = Nothing

    ''' <summary>
    ''' Returns one TER_AUF_ID per ST_TERMIN_GRUPPE row for the given TER_ID. Update uses it for
    ''' GRUPPE appointments, which can belong to several ST_AUFTRAG rows.
    ''' </summary>
    Private Shared ReadOnly Property GetTerminGruppeCommand() As Common.DbCommand
        Get
            If (m_GetTerminGruppeCommand Is Nothing) Then
                Select Case Common.DbConnection.Provider
                    Case DataProvider.MsAccess
                        m_GetTerminGruppeCommand = New Common.DbCommand("select TER_AUF_ID from ST_TERMIN_GRUPPE where TER_ID = ?")
                    Case DataProvider.MsSqlServer
                        m_GetTerminGruppeCommand = New Common.DbCommand("select TER_AUF_ID from ST_TERMIN_GRUPPE where TER_ID = @id")
                End Select
                m_GetTerminGruppeCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
                m_GetTerminGruppeCommand.TableName = "ST_GRUPPE_TERMIN"
            End If
            Return m_GetTerminGruppeCommand
        End Get
    End Property

#End Region

#Region " GetTerminMultiCommand "

    Private Shared m_GetTerminMultiCommand As Common.DbCommand = Nothing

    ''' <summary>
    ''' Counts the active rows in the same series: same TER_GUID as the given appointment, TER_FOLGE
    ''' null, not deleted, and at least one resource id above 0. For example, a series of three rows
    ''' with one deleted counts 2. If the appointment's TER_GUID is null, the subquery gives null,
    ''' the equality matches nothing and the count is 0.
    ''' </summary>
    Private Shared ReadOnly Property GetTerminMultiCommand() As Common.DbCommand
        Get
            If (m_GetTerminMultiCommand Is Nothing) Then
                Select Case Common.DbConnection.Provider
                    Case DataProvider.MsAccess
                        m_GetTerminMultiCommand = New Common.DbCommand( _
                        "select count(*) from ST_TERMIN where TER_GUID = (select TER_GUID from ST_TERMIN where TER_ID = ?) and " & _
                        "TER_FOLGE is null and TER_DELETED <> 1 and " & _
                        "(TER_MIT_ID > 0 or TER_RAU_ID > 0 or TER_GER_ID > 0)")
                    Case DataProvider.MsSqlServer
                        m_GetTerminMultiCommand = New Common.DbCommand( _
                        "select count(*) from ST_TERMIN where TER_GUID = (select TER_GUID from ST_TERMIN where TER_ID = @id) and " & _
                        "TER_FOLGE is null and TER_DELETED <> 1 and " & _
                        "(TER_MIT_ID > 0 or TER_RAU_ID > 0 or TER_GER_ID > 0)")
                End Select
                m_GetTerminMultiCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
            End If
            Return m_GetTerminMultiCommand
        End Get
    End Property

#End Region

#Region " InsertHistoryCommand "

    Private Shared m_InsertHistoryCommand As Common.DbCommand = Nothing

    ''' <summary>
    ''' PRC_INSERT_TERMIN_HISTORIE; InsertHistory fills in the current user name and login time
    ''' alongside the appointment id, category id and remark.
    ''' </summary>
    Private Shared ReadOnly Property InsertHistoryCommand() As Priderex.Common.DbCommand
        Get
            If (m_InsertHistoryCommand Is Nothing) Then
                m_InsertHistoryCommand = New Common.DbCommand(CommandType.StoredProcedure, "PRC_INSERT_TERMIN_HISTORIE")
                m_InsertHistoryCommand.Parameters.Add(New Common.DbParameter("@ben_kurz", GetType(String)))
                m_InsertHistoryCommand.Parameters.Add(New Common.DbParameter("@anm_zeit", GetType(DateTime)))
                m_InsertHistoryCommand.Parameters.Add(New Common.DbParameter("@ter_id", GetType(Int32)))
                m_InsertHistoryCommand.Parameters.Add(New Common.DbParameter("@kat_id", GetType(Int32)))
                m_InsertHistoryCommand.Parameters.Add(New Common.DbParameter("@bemerkung", GetType(String)))
            End If
            Return m_InsertHistoryCommand
        End Get
    End Property

#End Region

    Private Shared m_RemoveTerminKategorieCommand As Common.DbCommand = Nothing

    ''' <summary>
    ''' Clears the category and sets TER_NOTRIGGER = 1 on every non-deleted appointment of a patient
    ''' that starts after midnight today. DATEDIFF(day, 0, GETDATE()) converted back to datetime is
    ''' today's date at 00:00, so a row at exactly 00:00 today is not changed but one at 00:01 is.
    ''' If the provider matches neither case, sql stays empty.
    ''' </summary>
    Private Shared ReadOnly Property RemoveTerminKategorieCommand() As Common.DbCommand
        Get
            If (m_RemoveTerminKategorieCommand Is Nothing) Then
                Dim sql As String = ""
                Select Case Common.DbConnection.Provider
                    Case DataProvider.MsAccess
                        sql = "UPDATE ST_TERMIN SET TER_KAT_ID = null, TER_KAT_NAME = null, TER_NOTRIGGER = 1 " & _
                              "WHERE TER_PAT_ID = ? AND TER_DELETED <> 1 AND TER_BEGINN > CONVERT(datetime, DATEDIFF(day, 0, GETDATE()))"
                    Case DataProvider.MsSqlServer
                        sql = "UPDATE ST_TERMIN SET TER_KAT_ID = null, TER_KAT_NAME = null, TER_NOTRIGGER = 1 " & _
                              "WHERE TER_PAT_ID = @pat_id AND TER_DELETED <> 1 AND TER_BEGINN > CONVERT(datetime, DATEDIFF(day, 0, GETDATE()))"
                End Select
                m_RemoveTerminKategorieCommand = New Common.DbCommand(CommandType.Text, sql)
                m_RemoveTerminKategorieCommand.Parameters.Add(New Common.DbParameter("@pat_id", GetType(Int32)))
            End If
            Return m_RemoveTerminKategorieCommand
        End Get
    End Property

    Private Shared m_UpdateTerminKategorieCommand As Common.DbCommand = Nothing

    ''' <summary>
    ''' Same row selection as RemoveTerminKategorieCommand, but it sets TER_KAT_ID and TER_KAT_NAME
    ''' instead of clearing them. Parameters are added in the order kat_id, kat_name, pat_id,
    ''' matching the ? order in the MsAccess text.
    ''' </summary>
    Private Shared ReadOnly Property UpdateTerminKategorieCommand() As Common.DbCommand
        Get
            If (m_UpdateTerminKategorieCommand Is Nothing) Then
                Dim sql As String = ""
                Select Case Common.DbConnection.Provider
                    Case DataProvider.MsAccess
                        sql = "UPDATE ST_TERMIN SET TER_KAT_ID = ?, TER_KAT_NAME = ?, TER_NOTRIGGER = 1 " & _
                              "WHERE TER_PAT_ID = ? AND TER_DELETED <> 1 AND TER_BEGINN > CONVERT(datetime, DATEDIFF(day, 0, GETDATE()))"
                    Case DataProvider.MsSqlServer
                        sql = "UPDATE ST_TERMIN SET TER_KAT_ID = @kat_id, TER_KAT_NAME = @kat_name, TER_NOTRIGGER = 1 " & _
                              "WHERE TER_PAT_ID = @pat_id AND TER_DELETED <> 1 AND TER_BEGINN > CONVERT(datetime, DATEDIFF(day, 0, GETDATE()))"
                End Select
                m_UpdateTerminKategorieCommand = New Common.DbCommand(CommandType.Text, sql)
                m_UpdateTerminKategorieCommand.Parameters.Add(New Common.DbParameter("@kat_id", GetType(Int32)))
                m_UpdateTerminKategorieCommand.Parameters.Add(New Common.DbParameter("@kat_name", GetType(String)))
                m_UpdateTerminKategorieCommand.Parameters.Add(New Common.DbParameter("@pat_id", GetType(Int32)))
            End If
            Return m_UpdateTerminKategorieCommand
        End Get
    End Property

#Region " UpdateTerminMailedCommand "

    Private Shared m_UpdateTerminMailedCommand As Common.DbCommand = Nothing

    ''' <summary>
    ''' PRC_UPDATE_TERMIN_MAILED; UpdateTerminMailed reports success as the absence of HasErrors
    ''' after Execute.
    ''' </summary>
    Private Shared ReadOnly Property UpdateTerminMailedCommand() As Common.DbCommand
        Get
            If (m_UpdateTerminMailedCommand Is Nothing) Then
                m_UpdateTerminMailedCommand = New Common.DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_TERMIN_MAILED")
                m_UpdateTerminMailedCommand.Parameters.Add(New Common.DbParameter("@ben_kurz", GetType(String)))
                m_UpdateTerminMailedCommand.Parameters.Add(New Common.DbParameter("@anm_zeit", GetType(DateTime)))
                m_UpdateTerminMailedCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
                m_UpdateTerminMailedCommand.Parameters.Add(New Common.DbParameter("@mailed", GetType(Boolean)))
            End If
            Return m_UpdateTerminMailedCommand
        End Get
    End Property

#End Region

    Private m_ShouldAdjust As Integer = -1
    Private m_AutoAdjustForceFail As Boolean = False

#End Region

#Region " Methods "

#Region " CheckMitarbeiterLeistung "

    ''' <summary>
    ''' Counts combinations of the MIT's Berufsgruppe and Qualifikation rows with the service. If
    ''' the service has a LEI_QUA_ID, both sides compare qualifications; otherwise both compare
    ''' Berufsgruppe ids. The first ? makes HAU 1 when hausbesuch is 0, otherwise HAU takes
    ''' MIT_HAUSBESUCH, and HAU must equal 1. Example: the service has LEI_QUA_ID null and
    ''' LEI_BER_ID 5, the MIT has Berufsgruppe 5, and hausbesuch is 0, so the count is at least 1
    ''' and the result is True. The inner joins mean a MIT without both kinds of rows yields False.
    ''' </summary>
    Public Function CheckMitarbeiterLeistung(ByVal mit_id As Object, ByVal lei_id As Object, ByVal hausbesuch As Object) As Boolean
        Dim res As Boolean
        Dim [set] As New Common.DbDataSet
        dbcCheckMitarbeiterLeistung.CommandText = "select count(*)" & _
            "from (select	" & _
            "M_DATA.M_ID as M_ID, " & _
            "				L_DATA.L_ID as L_ID, " & _
            "				M_DATA.HAU as M_HAU_MOEG, " & _
            "				case " & _
            "					when L_DATA.QUA_ID is null then L_DATA.BER_ID " & _
            "					else L_DATA.QUA_ID " & _
            "				end as L_CHECK, " & _
            "				case " & _
            "					when L_DATA.QUA_ID is null then M_DATA.BER_ID " & _
            "					else M_DATA.QUA_ID " & _
            "				end as M_CHECK " & _
            "	  from (select	m.MIT_ID as M_ID, " & _
            "					case ? " & _
            "						when 0 then 1 " & _
            "						else m.MIT_HAUSBESUCH " & _
            "					end as HAU, " & _
            "					mb.MBE_BER_ID as BER_ID, " & _
            "					mq.MQU_QUA_ID as QUA_ID " & _
            "			from	ST_MITARBEITER as m " & _
            "					inner join ST_MITARBEITER_BERUFSGRUPPE as mb on m.MIT_ID = mb.MBE_MIT_ID " & _
            "					inner join ST_MITARBEITER_QUALIFIKATION as mq on mb.MBE_MIT_ID = mq.MQU_MIT_ID " & _
            "			where	m.MIT_ID = ? " & _
            "		   ) as M_DATA, " & _
            "		   (select	l.LEI_ID as L_ID, " & _
            "					l.LEI_QUA_ID as QUA_ID, " & _
            "					l.LEI_BER_ID as BER_ID " & _
            "			from	ST_LEISTUNG as l " & _
            "			where	LEI_ID = ? " & _
            "		   ) as L_DATA ) as ALL_DATA " & _
            "where	((ALL_DATA.L_CHECK = ALL_DATA.M_CHECK) and " & _
            "		 ALL_DATA.M_HAU_MOEG = 1)"
        dbcCheckMitarbeiterLeistung.GetParameter("@hausbesuch").ValueObject = hausbesuch
        dbcCheckMitarbeiterLeistung.GetParameter("@mit_id").ValueObject = mit_id
        dbcCheckMitarbeiterLeistung.GetParameter("@lei_id").ValueObject = lei_id
        ' Execute returns the count(*) value; any count above zero means at least one matching
        ' combination, so the result is True.
        Dim result As Integer = DataConvert.ReadInteger(dbcCheckMitarbeiterLeistung.Execute)
        If (result > 0) Then
            res = True
        Else
            res = False
        End If
        Return res
    End Function

#End Region

#Region " CheckRaumLeistung "

    ''' <summary>
    ''' True when the RAU belongs to a room group equal to the service's group. The hausbesuch flag
    ''' chooses LEI_H_RGR_ID when it is 1 and LEI_RGR_ID otherwise. A RAU with no ST_RAUM_RAUMGRUPPE
    ''' rows, or a service whose chosen group column is null, yields count 0 and therefore False,
    ''' since a null never compares equal.
    ''' </summary>
    Public Function CheckRaumLeistung(ByVal rau_id As Object, ByVal lei_id As Object, ByVal hausbesuch As Boolean) As Boolean
        Dim res As Boolean
        Dim [set] As New Common.DbDataSet
        dbcCheckRaumLeistung.CommandText = "select	count(*) as result" & _
            " from	(select	r.RAU_ID as RAU_ID, " & _
            "				rrg.RRG_RGR_ID as RGR_ID " & _
            "		 from	ST_RAUM as r " & _
            "				inner join ST_RAUM_RAUMGRUPPE as rrg on r.RAU_ID = rrg.RRG_RAU_ID " & _
            "		 where	r.RAU_ID = ? " & _
            "		) as	R_DATA, " & _
            "		(select l.LEI_ID as L_ID, " & _
            "				case ? " & _
            "					when 1 then l.LEI_H_RGR_ID " & _
            "					else l.LEI_RGR_ID " & _
            "				end as RGR_ID " & _
            "		 from	ST_LEISTUNG as l " & _
            "		 where	LEI_ID = ? " & _
            "		) as	L_DATA " & _
            "where	(R_DATA.RGR_ID = L_DATA.RGR_ID)"
        dbcCheckRaumLeistung.GetParameter("@rau_id").ValueObject = rau_id
        dbcCheckRaumLeistung.GetParameter("@lei_id").ValueObject = lei_id
        dbcCheckRaumLeistung.GetParameter("@hausbesuch").ValueObject = hausbesuch
        Dim result As Integer = DataConvert.ReadInteger(dbcCheckRaumLeistung.Execute)
        If (result > 0) Then
            res = True
        Else
            res = False
        End If
        Return res
    End Function

#End Region

#Region " CheckGeraetLeistung "

    ''' <summary>
    ''' Works the same way as CheckRaumLeistung, but for GER against device groups: hausbesuch 1
    ''' compares against LEI_H_GGR_ID, anything else against LEI_GGR_ID. A GER without group rows
    ''' gives False.
    ''' </summary>
    Public Function CheckGeraetLeistung(ByVal ger_id As Object, ByVal lei_id As Object, ByVal hausbesuch As Boolean) As Boolean
        Dim res As Boolean
        Dim [set] As New Common.DbDataSet
        dbcCheckGeraetLeistung.CommandText = "select	count (*) as result" & _
                            " from	(select g.GER_ID as GER_ID, " & _
                            "				ggg.GGG_GGR_ID as GGR_ID " & _
                            "		 from	ST_GERAET as g " & _
                            "				inner join ST_GERAET_GERAETEGRUPPE as ggg on g.GER_ID = ggg.GGG_GER_ID" & _
                            "		 where	g.GER_ID = ? " & _
                            "		) as G_DATA, " & _
                            "		(select l.LEI_ID as L_ID, " & _
                            "				case ? " & _
                            "					when 1 then l.LEI_H_GGR_ID " & _
                            "					else l.LEI_GGR_ID " & _
                            "				end as GGR_ID " & _
                            "		 from ST_LEISTUNG as l " & _
                            "		 where LEI_ID = ? " & _
                            "		) as L_DATA" & _
                            " where (G_DATA.GGR_ID = L_DATA.GGR_ID)"
        dbcCheckGeraetLeistung.GetParameter("@ger_id").ValueObject = ger_id
        dbcCheckGeraetLeistung.GetParameter("@lei_id").ValueObject = lei_id
        dbcCheckGeraetLeistung.GetParameter("@hausbesuch").ValueObject = hausbesuch
        Dim result As Integer = DataConvert.ReadInteger(dbcCheckGeraetLeistung.Execute)
        If (result > 0) Then
            res = True
        Else
            res = False
        End If
        Return res
    End Function

#End Region

#Region " CheckHausbesuchAfterInsert "

    ''' <summary>
    ''' Reloads the inserted appointment. When it has a MIT (id &gt; 0), is marked TER_HAUSBESUCH,
    ''' and that MIT's MIT_HAUSBESUCH reads false, the user is asked whether to save anyway, with No
    ''' as the default button. Any answer but Yes deletes the row (when newIndex is set and
    ''' shouldDelete is True) and returns False. A load error or any other combination returns True.
    ''' </summary>
    Public Shared Function CheckHausbesuchAfterInsert(ByVal newIndex As Object, _
                                                      ByVal shouldDelete As Boolean) As Boolean
        Dim [set] As New Common.DbDataSet

        GetTerminCommand.GetParameter("@id").ValueObject = newIndex
        GetTerminCommand.Fill([set].DataSet)
        If (GetTerminCommand.HasErrors = False) Then
            Dim Mitarbeiter As Integer = [set].GetInteger("TER_MIT_ID")
            If (Mitarbeiter > 0 AndAlso [set].GetBoolean("TER_HAUSBESUCH")) Then
                If (DataConvert.ReadBoolean(DbCommand.ExecuteScalar("select MIT_HAUSBESUCH from ST_MITARBEITER where MIT_ID = " & DataConvert.Write(Mitarbeiter), True)) = False) Then
                    If (MessageBox.Show("Der Mitarbeiter """ & [set].GetString("TER_MIT_KURZ") & """ kann keine Hausbesuche durchführen." & ControlChars.CrLf & _
                                        "Wollen Sie den Termin dennoch speichern?", "Hausbesuch prüfen", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes) Then
                        If (newIndex Is Nothing = False) Then
                            If (shouldDelete = True) Then
                                DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                                DeleteKonfliktCommand.GetParameter("@id").ValueObject = newIndex
                                DeleteKonfliktCommand.Execute()
                            End If
                        End If
                        Return False
                    End If
                End If
            End If
        End If
        Return True
    End Function

#End Region

#Region " CheckKonfliktAfterInsert "

    ''' <summary>
    ''' Runs in stages: a frequency check, then the stored conflict list, each either strict or
    ''' interactive. If the appointment or its conflicts cannot be loaded, or there are none, the
    ''' result is OK. A frequency violation the user does not accept returns Error; a rejected
    ''' conflict returns Warning. Rejected rows are deleted only when shouldDelete is True.
    ''' </summary>
    Public Shared Function CheckKonfliktAfterInsert(ByVal newIndex As Object, _
                                                    ByVal shouldDelete As Boolean) As DialogBaseResult
        Dim [set] As New Common.DbDataSet

        GetTerminCommand.GetParameter("@id").ValueObject = newIndex
        GetTerminCommand.Fill([set].DataSet)
        If GetTerminCommand.HasErrors Then : Return DialogBaseResult.OK : End If

        ' When the CheckStrict setting is true, the user gets no option to override; the message
        ' is only shown and the appointment is treated as rejected.
        Dim strict As New DbSetting("Global", "CheckStrict", "False")

        CheckFrequenzCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
        CheckFrequenzCommand.GetParameter("@id").ValueObject = [set].GetInteger("TER_ID")
        ' PRC_CHECK_FREQUENZ signals an exceeded maximum by reporting an error, so HasErrors here
        ' means "too many appointments", not a failed call.
        CheckFrequenzCommand.Execute()
        If CheckFrequenzCommand.HasErrors Then
            ' AUF_FREQUENZART defaults to 'W' when null. 'T' builds the message with "Tag"; every
            ' other value, including 'W', uses "Woche".
            Dim fa_type As String = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT ISNULL(AUF_FREQUENZART, 'W') FROM ST_AUFTRAG WHERE AUF_ID = " & [set].GetInteger("TER_AUF_ID").ToString, True))
            Dim text As String = "Die maximale Anzahl der Termine pro "
            If (fa_type = "T") Then : text &= "Tag" : Else : text &= "Woche" : End If
            text &= " ist für " & Config.Config.Auftrag.A4 & " " & Config.Config.Auftrag.S4 & " überschritten."
            If (strict.GetBoolean) Then
                MessageBox.Show(text, "Terminkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                If (shouldDelete = True) Then
                    ' In this function the delete is keyed on the row's own TER_ANM_ID, unlike the
                    ' other check functions, which pass DbConnection.LoginKey.
                    DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = [set].GetInteger("TER_ANM_ID")
                    DeleteKonfliktCommand.GetParameter("@id").ValueObject = [set].GetInteger("TER_ID")
                    DeleteKonfliktCommand.Execute()
                End If
                Return DialogBaseResult.Error
            Else
                If (MessageBox.Show(text & ControlChars.CrLf & _
                                    "Wollen Sie den Termin dennoch speichern?", "Terminkonflikt", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes) Then
                    If (shouldDelete = True) Then
                        DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = [set].GetInteger("TER_ANM_ID")
                        DeleteKonfliktCommand.GetParameter("@id").ValueObject = [set].GetInteger("TER_ID")
                        DeleteKonfliktCommand.Execute()
                    End If
                    Return DialogBaseResult.Error
                End If
            End If
        End If

        ' The conflict list is looked up by newIndex, the same key used for the appointment
        ' itself; no rows means nothing to confirm.
        Dim set2 As New DbDataSet
        GetKonfliktCommand.GetParameter("@id").ValueObject = newIndex
        GetKonfliktCommand.Fill(set2.DataSet)
        If GetKonfliktCommand.HasErrors Then : Return DialogBaseResult.OK : End If
        If (set2.Rows.Count <= 0) Then : Return DialogBaseResult.OK : End If

        Dim text2 As String = DataConvert.ReadString(set2.Rows(0)("FEH_TEXT"))
        ' Strict mode shows only the first conflict's FEH_TEXT and returns Warning without looking
        ' at further rows.
        If (strict.GetBoolean) Then
            MessageBox.Show(text2, "Terminkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Information)
            If (shouldDelete = True) Then
                DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = [set].GetInteger("TER_ANM_ID")
                DeleteKonfliktCommand.GetParameter("@id").ValueObject = [set].GetInteger("TER_ID")
                DeleteKonfliktCommand.Execute()
            End If
            Return DialogBaseResult.Warning
        End If

        ' Only conflict rows with TER_TIMESTAMP at or after the appointment's own timestamp are
        ' considered. Once the user answers Yes, confirmed stays True and later rows are skipped,
        ' so one confirmation covers the rest. Example: two newer rows, the first not a holiday
        ' warning, and the user answers Yes; the second row is skipped and the result is OK.
        Dim confirmed As Boolean = False
        Dim firstConfirm As Boolean = True
        Dim setHoliday As New DbSetting("Global", "CheckHoliday", "False")
        For Each test As DataRow In set2.Rows
            If (DataConvert.ReadDateTime(test("TER_TIMESTAMP")) >= [set].GetDateTime("TER_TIMESTAMP")) Then
                ' The holiday test reads FEH_ID from the first conflict row on every pass, not
                ' from the current row. With CheckHoliday on, it shows the message and clears
                ' firstConfirm, so the next test skips the question and goes straight to deletion
                ' and a Warning return.
                If (DataConvert.ReadInteger(set2.Rows(0)("FEH_ID")) = Fehler.ConflictHolidayWarning AndAlso _
                    setHoliday.GetBoolean) Then
                    MessageBox.Show(text2, "Terminkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    confirmed = False
                    firstConfirm = False ' we already had a valid user input
                End If
                If (confirmed = False) Then
                    text2 = DataConvert.ReadString(test("FEH_TEXT"))
                    If (firstConfirm = False OrElse _
                        MessageBox.Show(text2 & ControlChars.CrLf & _
                                        "Wollen Sie den Termin dennoch speichern?", "Terminkonflikt", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes) Then
                        If (shouldDelete = True) Then
                            DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = [set].GetInteger("TER_ANM_ID")
                            DeleteKonfliktCommand.GetParameter("@id").ValueObject = [set].GetInteger("TER_ID")
                            DeleteKonfliktCommand.Execute()
                        End If
                        Return DialogBaseResult.Warning
                    Else
                        confirmed = True
                    End If
                End If
            End If
        Next
        Return DialogBaseResult.OK
    End Function

#End Region

#Region " CheckZeitenAfterInsert "

    ''' <summary>
    ''' Passes the proposed times and resources to PRC_CHECK_TERMIN and acts on VALID. -1 (outside
    ''' opening hours) and 0 (resources unavailable) block without a choice. 1 and 11 accept. 2 and
    ''' 12 (MIT on standby or break), 9 (outside hours) and 10 (resources unavailable) ask the user.
    ''' An error, no row, or an unlisted code returns True. noPrompt is only ever set to True, after
    ''' a Yes, so the caller must initialise it.
    ''' </summary>
    Public Shared Function CheckZeitenAfterInsert(ByVal newIndex As Object, _
                      ByVal multi As Object, ByVal beginn As Object, ByVal ende As Object, _
                      ByVal mit_id As Object, ByVal rau_id As Object, ByVal ger_id As Object, _
                      ByVal shouldDelete As Boolean, ByRef noPrompt As Boolean) As Boolean
        Dim [set] As New Common.DbDataSet

        CheckTerminCommand.GetParameter("@id").ValueObject = newIndex
        CheckTerminCommand.GetParameter("@beginn").ValueObject = beginn
        CheckTerminCommand.GetParameter("@ende").ValueObject = ende
        CheckTerminCommand.GetParameter("@mit_id").ValueObject = mit_id
        CheckTerminCommand.GetParameter("@rau_id").ValueObject = rau_id
        CheckTerminCommand.GetParameter("@ger_id").ValueObject = ger_id
        CheckTerminCommand.GetParameter("@multi").ValueObject = multi
        CheckTerminCommand.Fill([set].DataSet)
        If (CheckTerminCommand.HasErrors = False AndAlso [set].Rows.Count > 0) Then
            Dim intValid As Integer = [set].GetInteger("VALID")
            Select Case intValid
                Case -1
                    MessageBox.Show("Der Termin liegt außerhalb der Öffnungszeiten und kann daher nicht gespeichert werden.", "Zeitkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If (newIndex Is Nothing = False) Then
                        If (shouldDelete = True) Then
                            DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                            DeleteKonfliktCommand.GetParameter("@id").ValueObject = newIndex
                            DeleteKonfliktCommand.Execute()
                        End If
                    End If
                    Return False
                Case 0
                    ' Lists only the resources whose *_VALID column is 0. Example: MIT_VALID 0,
                    ' RAU_VALID 1, GER_VALID 0 adds the "Mitarbeiter:" and "Gerät:" lines but not
                    ' "Raum:". Case 10 builds its list the same way.
                    Dim message As String = "Der Termin kann nicht gespeichert werden, da" & ControlChars.CrLf & _
                                                ControlChars.CrLf
                    If ([set].GetInteger("MIT_VALID") = 0) Then _
                        message &= "Mitarbeiter: " & [set].GetString("MIT_KURZ") & ControlChars.CrLf
                    If ([set].GetInteger("RAU_VALID") = 0) Then _
                        message &= "Raum: " & [set].GetString("RAU_KURZ") & ControlChars.CrLf
                    If ([set].GetInteger("GER_VALID") = 0) Then _
                        message &= "Gerät: " & [set].GetString("GER_KURZ") & ControlChars.CrLf
                    message &= ControlChars.CrLf & "zu diesem Zeitpunkt nicht verfügbar ist."
                    MessageBox.Show(message, "Ressourcenkonflikt", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    If (newIndex Is Nothing = False) Then
                        If (shouldDelete = True) Then
                            DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                            DeleteKonfliktCommand.GetParameter("@id").ValueObject = newIndex
                            DeleteKonfliktCommand.Execute()
                        End If
                    End If
                    Return False
                Case 1
                    Return True
                Case 2
                    If (MessageBox.Show( _
                     "Der Mitarbeiter " & [set].GetString("MIT_KURZ") & " hat zu dem Zeitpunkt des Termins Bereitschaft oder Pause. Wollen Sie den Termin dennoch speichern?", _
                     "Ressourcenkonflikt", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes) Then
                        If (newIndex Is Nothing = False) Then
                            If (shouldDelete = True) Then
                                DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                                DeleteKonfliktCommand.GetParameter("@id").ValueObject = newIndex
                                DeleteKonfliktCommand.Execute()
                            End If
                        End If
                        Return False
                    Else
                        ' After a Yes, the Select ends and the function reaches the final Return
                        ' True; noPrompt tells the caller the user has already confirmed this
                        ' appointment.
                        noPrompt = True
                    End If
                Case 9
                    If (MessageBox.Show( _
                     "Der Termin liegt außerhalb der Öffnungszeiten. Wollen Sie den Termin dennoch speichern?", _
                     "Zeitkonflikt", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes) Then
                        If (newIndex Is Nothing = False) Then
                            If (shouldDelete = True) Then
                                DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                                DeleteKonfliktCommand.GetParameter("@id").ValueObject = newIndex
                                DeleteKonfliktCommand.Execute()
                            End If
                        End If
                        Return False
                    Else
                        noPrompt = True
                    End If
                Case 10
                    Dim message As String = "Die Ressourcen" & ControlChars.CrLf & _
                                             ControlChars.CrLf
                    If ([set].GetInteger("MIT_VALID") = 0) Then _
                        message &= "Mitarbeiter: " & [set].GetString("MIT_KURZ") & ControlChars.CrLf
                    If ([set].GetInteger("RAU_VALID") = 0) Then _
                        message &= "Raum: " & [set].GetString("RAU_KURZ") & ControlChars.CrLf
                    If ([set].GetInteger("GER_VALID") = 0) Then _
                        message &= "Gerät: " & [set].GetString("GER_KURZ") & ControlChars.CrLf
                    message &= ControlChars.CrLf & "sind zu diesem Zeitpunkt nicht verfügbar."
                    message &= ControlChars.CrLf & "Wollen Sie den Termin dennoch speichern?"
                    If (MessageBox.Show( _
                     message, _
                     "Ressourcenkonflikt", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes) Then
                        If (newIndex Is Nothing = False) Then
                            If (shouldDelete = True) Then
                                DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                                DeleteKonfliktCommand.GetParameter("@id").ValueObject = newIndex
                                DeleteKonfliktCommand.Execute()
                            End If
                        End If
                        Return False
                    Else
                        noPrompt = True
                    End If
                Case 11
                    Return True
                Case 12
                    If (MessageBox.Show( _
                     "Der Mitarbeiter " & [set].GetString("MIT_KURZ") & " hat zu dem Zeitpunkt des Termins Bereitschaft oder Pause. Wollen Sie den Termin dennoch speichern?", _
                     "Ressourcenkonflikt", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes) Then
                        If (newIndex Is Nothing = False) Then
                            If (shouldDelete = True) Then
                                DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
                                DeleteKonfliktCommand.GetParameter("@id").ValueObject = newIndex
                                DeleteKonfliktCommand.Execute()
                            End If
                        End If
                        Return False
                    Else
                        noPrompt = True
                    End If
                Case Else
            End Select
        End If
        Return True
    End Function

#End Region

#Region " Podo "

    ''' <summary>
    ''' Does nothing (returns True) unless PodologieNKSAId gives a positive service id. It finds an
    ''' appointment for that service that is linked to an ST_AUFTRAG row, either the given one or
    ''' one in the same series. It then asks with Yes/No/Cancel: Cancel deletes the given
    ''' appointment and returns False; Yes unlinks the found appointment and recalculates the order
    ''' read from the given appointment; No changes nothing.
    ''' </summary>
    Public Shared Function CheckTerminPodo(ter_Id) As Boolean
        Dim nksaId As Integer? = PodologieNKSAId
        If (nksaId.HasValue = False OrElse nksaId <= 0) Then : Return True : End If
        Dim verGuid As Guid
        Dim text As String
        Dim text2 As String
        Dim text3 As String
        Dim verAufId As Integer
        Dim terminid As Integer
        Dim nummer As String
        Dim result As System.Windows.Forms.DialogResult

        Dim aufIdCmd As String = String.Format("SELECT TOP 1 TER_AUF_ID FROM ST_TERMIN WHERE TER_ID = {0}", DataConvert.ReadInteger(ter_Id))
        ' The series GUID decides the path: a GUID that reads as Guid.Empty checks the given
        ' appointment itself, while any other GUID searches the whole series for the first row
        ' with the service.
        verGuid = DataConvert.ReadGuid(DbCommand.ExecuteScalar(String.Format("SELECT TOP 1 TER_GUID FROM ST_TERMIN WHERE TER_ID = {0}", DataConvert.ReadInteger(ter_Id)), True))
        text = String.Format("SELECT TER_AUF_NUMMER FROM ST_TERMIN WHERE TER_AUF_ID > 0 AND TER_ID = {0} " & ControlChars.CrLf & _
                             "            AND TER_LEI_ID = {1}", DataConvert.ReadInteger(ter_Id), nksaId.Value)
        text2 = String.Format("SELECT TOP 1 TER_AUF_NUMMER FROM ST_TERMIN WHERE TER_AUF_ID > 0 " & ControlChars.CrLf & _
                              "            AND TER_GUID = '{0}' AND TER_LEI_ID = {1}", verGuid, nksaId.Value)
        text3 = String.Format("SELECT TOP 1 TER_ID FROM ST_TERMIN WHERE TER_GUID = '{0}' AND TER_LEI_ID = {1}", verGuid, nksaId.Value)
        verAufId = DataConvert.ReadInteger(DbCommand.ExecuteScalar(aufIdCmd, True))
        ' For a single appointment, the number is read only if this row has TER_AUF_ID > 0 and the
        ' service id; terminid is then the given id. For a series, text2 and text3 are run
        ' separately with TOP 1 and no ordering, so they are not tied to the same row.
        If (verGuid = Guid.Empty) Then
            nummer = DataConvert.ReadString(DbCommand.ExecuteScalar(text, True))
            terminid = CType(ter_Id, Int32)
        Else
            nummer = DataConvert.ReadString(DbCommand.ExecuteScalar(text2, True))
            terminid = DataConvert.ReadInteger(DbCommand.ExecuteScalar(text3, True))
        End If
        ' No linked number means the appointment is not linked to an order under that service, so
        ' there is nothing to ask.
        If (String.IsNullOrEmpty(nummer)) Then : Return True : End If


        result = MessageBox.Show("Die Leistung ""Anpassung einer Nagelkorrekturspange"" wird in zwei Terminen erbracht." & ControlChars.CrLf & _
                                 "Ist das der erste Termin für diese Leistung?", "Termin speichern", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2)
        If (result = System.Windows.Forms.DialogResult.Cancel) Then
            DeleteTermin(ter_Id)
            Return False

        ElseIf (result = System.Windows.Forms.DialogResult.Yes) Then
            RemoveTerminAuftrag(terminid, nummer)
            RecalcAuftrag(verAufId)
        End If

        Return True

    End Function

#End Region

#Region " ConfirmTermin, DeleteTermin, RemoveTerminAuftrag "

    ''' <summary>
    ''' The login key, appointment id and series GUID are passed to PRC_CONFIRM_TERMIN; the
    ''' parameters are untyped, so any value the command accepts can be given.
    ''' </summary>
    Public Shared Sub ConfirmTermin(ByVal id, ByVal guid)
        ConfirmTerminCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
        ConfirmTerminCommand.GetParameter("@id").ValueObject = id
        ConfirmTerminCommand.GetParameter("@guid").ValueObject = guid
        ConfirmTerminCommand.Execute()
    End Sub

    ''' <summary>
    ''' Does the same as DeleteKonflikt but takes an untyped id, as CheckTerminPodo passes its
    ''' ter_Id object through unchanged.
    ''' </summary>
    Private Shared Sub DeleteTermin(ByVal ter_Id)
        DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
        DeleteKonfliktCommand.GetParameter("@id").ValueObject = ter_Id
        DeleteKonfliktCommand.Execute()
    End Sub

    ''' <summary>
    ''' Detaches one appointment from its order: it clears the TER_AUF_ fields and TER_NUMMER, sets
    ''' TER_TYP 1, and gives it a fresh TER_GUID via NEWID(), which also takes it out of its series.
    ''' Only rows with TER_TEMP = 1 are changed, yet the information message is shown whether or not
    ''' a row matched.
    ''' </summary>
    Private Shared Sub RemoveTerminAuftrag(ByVal terid As Integer, ByVal terAufNummer As String)
        DbCommand.ExecuteNonQuery(String.Format("UPDATE ST_TERMIN SET TER_AUF_ID = NULL, TER_AUF_NUMMER = NULL, TER_AUF_ANZAHL = NULL," & ControlChars.CrLf & _
                                                "                        TER_AUF_COUNT = NULL, TER_NUMMER = NULL, TER_TYP = 1, TER_GUID = NEWID() WHERE TER_ID = {0} AND TER_TEMP = 1", terid), True)
        MessageBox.Show(String.Format("Die Verknüpfung zu der Verordnung {0} wurde entfernt, da der erste Termin weder vom Patienten auf der Verordnung unterschrieben wird noch in der Abrechnung aufgeführt wird.", terAufNummer), "Termin speichern", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Shared Sub RecalcAuftrag(ByVal aufid As Integer)
        RecalcAuftragCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
        RecalcAuftragCommand.GetParameter("@id").ValueObject = aufid
        RecalcAuftragCommand.Execute()
    End Sub

#End Region

#Region " ContainsRessourcen "

    ''' <summary>
    ''' Returns True only if each of the three resources is either passed as DBNull (meaning "not
    ''' required") or equals the matching id in at least one row of the appointment. Rows are found
    ''' by ter_id when it is present, otherwise by ter_guid. Example: mit 7, rau DBNull, ger 3, with
    ''' rows (7,2,0) and (7,0,3): mit is matched by both rows, rau by DBNull and ger by the second
    ''' row, so the result is True.
    ''' </summary>
    Public Function ContainsRessourcen(ByVal ter_id As Object, ByVal ter_guid As Object, _
                      ByVal mit_id As Object, ByVal rau_id As Object, ByVal ger_id As Object) As Boolean
        Dim mit As Boolean = False
        Dim rau As Boolean = False
        Dim ger As Boolean = False
        ' dtsContainsRessourcen is an instance field reused across calls; clearing it first keeps
        ' rows from an earlier call out of the comparison.
        dtsContainsRessourcen.Clear()
        If (mit_id Is DBNull.Value) Then : mit = True : End If
        If (rau_id Is DBNull.Value) Then : rau = True : End If
        If (ger_id Is DBNull.Value) Then : ger = True : End If

        ' The unused key is set to Nothing so that the "TER_ID = ? or TER_GUID = ?" query matches
        ' on one key only.
        If (ter_id Is Nothing = False AndAlso ter_id Is DBNull.Value = False) Then
            dbcContainsRessourcen.GetParameter("@ter_id").ValueObject = ter_id
            dbcContainsRessourcen.GetParameter("@ter_guid").ValueObject = Nothing
        Else
            dbcContainsRessourcen.GetParameter("@ter_guid").ValueObject = ter_guid
            dbcContainsRessourcen.GetParameter("@ter_id").ValueObject = Nothing
        End If
        dbcContainsRessourcen.Fill(dtsContainsRessourcen.DataSet)

        If (dbcContainsRessourcen.HasErrors = False) Then
            For Each row As DataRow In dtsContainsRessourcen.Rows
                If (DataConvert.ReadInteger(mit_id) = DataConvert.ReadInteger(row("TER_MIT_ID"))) Then _
                    mit = True
                If (DataConvert.ReadInteger(rau_id) = DataConvert.ReadInteger(row("TER_RAU_ID"))) Then _
                    rau = True
                If (DataConvert.ReadInteger(ger_id) = DataConvert.ReadInteger(row("TER_GER_ID"))) Then _
                    ger = True
            Next
        End If

        If (mit AndAlso rau AndAlso ger) Then : Return True : End If

        Return False
    End Function

    ''' <summary>
    ''' The login key and the appointment id are passed to PRC_DELETE_KONFLIKT, the same way the
    ''' check functions undo a rejected insert.
    ''' </summary>
    Public Shared Sub DeleteKonflikt(ByVal id As Integer)
        DeleteKonfliktCommand.GetParameter("@anm_id").ValueObject = DbConnection.LoginKey
        DeleteKonfliktCommand.GetParameter("@id").ValueObject = id
        DeleteKonfliktCommand.Execute()
    End Sub

#End Region

#Region " GetWarningMessage "

    ''' <summary>
    ''' Builds a confirm prompt from a DbError. AppointmentBeginTooLateWarning uses the original
    ''' text as it is. AppointmentUrgentBeginTooLateWarning prefixes it with "Dringlicher
    ''' Behandlungsbedarf: ". Any other code leaves msg empty, so the result starts with a line
    ''' break followed by the question.
    ''' </summary>
    Public Shared Function GetWarningMessage(ByVal err As DbError) As String
        Dim msg As String = ""
        Select Case CType(err.Error, Fehler)
            Case Fehler.AppointmentBeginTooLateWarning
                msg = err.OriginalText : Exit Select
            Case Fehler.AppointmentUrgentBeginTooLateWarning
                msg = "Dringlicher Behandlungsbedarf: " & err.OriginalText : Exit Select
        End Select
        msg &= ControlChars.CrLf & "Wollen Sie den Termin dennoch speichern?"
        Return msg
    End Function

#End Region

#Region " InsertHistory "

    ''' <summary>
    ''' The user name and login time come from the current DbConnection, so a history row records
    ''' who made the change in this session.
    ''' </summary>
    Public Shared Sub InsertHistory(ByVal ter_id As Integer, ByVal kat_id As Integer, ByVal bemerkung As String)
        InsertHistoryCommand.GetParameter("@ben_kurz").ValueObject = DbConnection.UserName
        InsertHistoryCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        InsertHistoryCommand.GetParameter("@ter_id").ValueObject = ter_id
        InsertHistoryCommand.GetParameter("@kat_id").ValueObject = kat_id
        InsertHistoryCommand.GetParameter("@bemerkung").ValueObject = bemerkung
        InsertHistoryCommand.Execute()
    End Sub

#End Region

#Region " IsMulti "

    ''' <summary>
    ''' True when more than one active row shares the appointment's series GUID (see
    ''' GetTerminMultiCommand); 0 or 1 gives False.
    ''' </summary>
    Public Shared Function IsMulti(ByVal ter_id As Object) As Boolean
        GetTerminMultiCommand.GetParameter("@id").ValueObject = ter_id
        Return (DataConvert.ReadInteger(GetTerminMultiCommand.ExecuteScalar) > 1)
    End Function

#End Region

#Region " Update, UpdateAuftrag "

    ''' <summary>
    ''' Only does work when the XML interface is active, syncs appointments for Database.Mandant,
    ''' and either Express is False or Schnittstelle is True; otherwise it returns True. If auf_id
    ''' is missing, it is taken from the appointment: AUFTRAG rows use TER_AUF_ID, GRUPPE rows
    ''' update every linked order, other types return True, and a failed load returns False.
    ''' </summary>
    Public Shared Function Update(ByVal ter_id, ByVal auf_id) As Boolean
        If (XmlInterface.Active AndAlso XmlInterface.SyncTermin(Database.Mandant)) Then
            If (Express = False OrElse Schnittstelle = True) Then

#Region " Bestimme Auftrag "

                ' Termin zu Verordnung hinzugefügt
                If (auf_id Is Nothing OrElse _
                    auf_id Is DBNull.Value) Then

                    Dim [set] As New Common.DbDataSet

                    GetTerminCommand.GetParameter("@id").ValueObject = ter_id
                    GetTerminCommand.Fill([set].DataSet)

                    If (GetTerminCommand.HasErrors = False AndAlso [set].Rows.Count > 0) Then
                        Dim kind As TerminTyp = [set].GetInteger("TER_TYP")
                        Select Case kind

                            Case TerminTyp.AUFTRAG
                                auf_id = [set].GetInteger("TER_AUF_ID")
                                Exit Select

                            Case TerminTyp.GRUPPE
                                Dim set2 As New Common.DbDataSet

                                GetTerminGruppeCommand.GetParameter("@id").ValueObject = ter_id
                                GetTerminGruppeCommand.Fill(set2.DataSet)

                                ' Every group row is processed even after one fails; the result is
                                ' False if any UpdateAuftrag with a non-null id returned False. If
                                ' the group query errors or is empty, the Select exits and
                                ' UpdateAuftrag is called with auf_id still missing.
                                If (GetTerminGruppeCommand.HasErrors = False AndAlso set2.Rows.Count > 0) Then
                                    Dim result As Boolean = True
                                    For Each row As DataRow In set2.Rows
                                        auf_id = row("TER_AUF_ID")
                                        If (auf_id IsNot DBNull.Value AndAlso UpdateAuftrag(auf_id) = False) Then
                                            result = False
                                        End If
                                    Next
                                    Return result
                                End If
                                Exit Select

                            Case Else : Return True
                        End Select
                    Else
                        Return False
                    End If
                End If

#End Region

                Return UpdateAuftrag(auf_id)

            End If
        End If
        Return True
    End Function

    ''' <summary>
    ''' Reads the order with its MAN_IK and sends an XML key and data document to
    ''' Database.UpdateInbox; a return value above 0 counts as success. AUF_TYP 4 returns True
    ''' without sending anything. AUF_TYP 2 sets auf_folge, and AUF_STATUS "V" sets feste_termine. A
    ''' missing row, a load error or a DllNotFoundException gives False.
    ''' </summary>
    Public Shared Function UpdateAuftrag(ByVal auf_id) As Boolean
        Dim [set] As New Common.DbDataSet

        GetAuftragCommand.GetParameter("@id").ValueObject = auf_id
        GetAuftragCommand.Fill([set].DataSet)
        If (GetAuftragCommand.HasErrors = False AndAlso [set].Rows.Count > 0) Then
            Try
                With [set].Rows(0)
                    Dim man_ik As String = DataConvert.ReadString(.Item("MAN_IK"))
                    Dim auf_nummer As String = DataConvert.ReadString(.Item("AUF_NUMMER"))
                    Dim auf_datum As DateTime = DataConvert.ReadDateTime(.Item("AUF_DATUM"))
                    Dim auf_beginn As DateTime = DataConvert.ReadDateTime(.Item("AUF_BEGINN"))
                    Dim auf_typ As Integer = DataConvert.ReadInteger(.Item("AUF_TYP"))
                    If (auf_typ = 4) Then : Return True : End If
                    Dim auf_folge As Boolean = (auf_typ = 2)
                    Dim man_dringlich As Boolean = DataConvert.ReadBoolean(.Item("AUF_DRINGLICH"))
                    Dim man_entlass As Boolean = DataConvert.ReadBoolean(.Item("AUF_ENTLASS"))
                    Dim vo_text As String = DataConvert.ReadString(.Item("AUF_TEXT"))
                    Dim tar_id As Object = .Item("AUF_TAR_ID")
                    Dim tar_kurz As String = DataConvert.ReadString(.Item("AUF_TAR_KURZ"))
                    Dim pat_id As Object = .Item("AUF_PAT_ID")
                    Dim anzTermin As Integer = DataConvert.ReadInteger(.Item("AUF_ANZAHL"))
                    Dim hausbesuch As Boolean = DataConvert.ReadBoolean(.Item("AUF_HAUSBESUCH"))
                    Dim feste_termine As Boolean = (DataConvert.ReadString(.Item("AUF_STATUS")) = "V")

                    ' Key and data both carry the same iso8859-1 XML declaration ahead of the
                    ' content that XmlAuftrag formats.
                    Dim key As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & _
                                        XmlAuftrag.FormatKey(man_ik, auf_nummer)

                    Dim data As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & _
                                         XmlAuftrag.FormatData(auf_id, man_ik, auf_nummer, auf_datum, auf_beginn, auf_typ, auf_folge, _
                                                               man_dringlich, man_entlass, vo_text, tar_id, tar_kurz, pat_id, _
                                                               anzTermin, hausbesuch, feste_termine)

                    ' The buffer starts with capacity 1000 and already holds the key. Capacity is
                    ' read after the Append, so a key longer than 1000 characters passes the grown
                    ' capacity to UpdateInbox.
                    Dim inboxText As New StringBuilder(1000)
                    inboxText.Append(key)
                    Return Database.UpdateInbox(key, data, inboxText, inboxText.Capacity) > 0
                End With
            Catch dllNotFound As DllNotFoundException
            End Try
        Else
            Return False
        End If
        Return False
    End Function

#End Region

#Region " UpdateTerminMailed "

    ''' <summary>
    ''' The current user name and login time are recorded with the mailed flag. The return value
    ''' reflects only whether the stored procedure reported an error.
    ''' </summary>
    Public Shared Function UpdateTerminMailed(ByVal id As Object, ByVal mailed As Boolean) As Boolean
        UpdateTerminMailedCommand.GetParameter("@ben_kurz").Value = DbConnection.UserName
        UpdateTerminMailedCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        UpdateTerminMailedCommand.GetParameter("@id").ValueObject = id
        UpdateTerminMailedCommand.GetParameter("@mailed").ValueObject = mailed
        UpdateTerminMailedCommand.Execute()
        Return (UpdateTerminMailedCommand.HasErrors = False)
    End Function

#End Region

#Region " GetTerminBeginn "

    ''' <summary>
    ''' For a single appointment (the GUID reads as Guid.Empty) it returns that row's TER_BEGINN.
    ''' For a series it returns the earliest TER_BEGINN among rows whose service is not
    ''' LEI_EINMALIG; ISNULL and the LEFT JOIN make rows with no matching service count as not
    ''' einmalig.
    ''' </summary>
    Public Shared Function GetTerminBeginn(ByVal ter_id As Integer) As DateTime
        Dim terGuid As Guid = DataConvert.ReadGuid(DbCommand.ExecuteScalar("SELECT TER_GUID FROM ST_TERMIN WHERE TER_ID = " & ter_id.ToString, True))
        If (terGuid = Guid.Empty) Then
            Return DataConvert.ReadDateTime(DbCommand.ExecuteScalar("SELECT TER_BEGINN FROM ST_TERMIN WHERE TER_ID = " & ter_id.ToString, True))
        Else
            Return DataConvert.ReadDateTime(DbCommand.ExecuteScalar("SELECT MIN(TER_BEGINN) FROM ST_TERMIN LEFT JOIN ST_LEISTUNG " & _
                                                                    "ON TER_LEI_ID = LEI_ID WHERE TER_GUID = " & _
                                                                    DataConvert.WriteGuid(terGuid) & " AND ISNULL(LEI_EINMALIG, 0) = 0", True))
        End If
    End Function

#End Region

#Region " AutoAdjustAppointment "

    ''' <summary>
    ''' Nothing happens, and the result is True, when the GUID is empty or the AutoAdjust setting is
    ''' false. Otherwise it runs the stored procedure with the current user and login time. The
    ''' result is False only when the procedure reports an error and ForceFail is true; an error
    ''' with ForceFail false still returns True.
    ''' </summary>
    Public Function AutoAdjustAppointment(ByVal terGuid As Guid) As Boolean
        If (terGuid.Equals(Guid.Empty) = False AndAlso _
            setAutoAdjust.GetBoolean) Then

            Dim dts As New Common.DbDataSet

            dbcAutoAdjustAppointment.GetParameter("@ben_kurz").ValueObject = DbConnection.UserName
            dbcAutoAdjustAppointment.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            ' The GUID is assigned as its string form through Value, although the parameter is
            ' typed DbType.Guid in InitializeComponent.
            dbcAutoAdjustAppointment.GetParameter("@ter_guid").Value = terGuid.ToString
            dts.DataSet = dbcAutoAdjustAppointment.Execute
            If (dbcAutoAdjustAppointment.HasErrors AndAlso setForceFail.GetBoolean) Then
                Return False
            End If
        End If
        Return True
    End Function

#End Region

    ''' <summary>
    ''' A positive kat_id writes the category and name to the patient's future appointments; zero or
    ''' a negative id clears both fields on the same set of rows instead.
    ''' </summary>
    Public Shared Sub UpdateTerminKategorie(ByVal kat_id As Integer, ByVal kat_name As String, ByVal pat_id As Integer)
        If (kat_id > 0) Then
            UpdateTerminKategorieCommand.GetParameter("@kat_id").ValueObject = kat_id
            UpdateTerminKategorieCommand.GetParameter("@kat_name").ValueObject = kat_name
            UpdateTerminKategorieCommand.GetParameter("@pat_id").ValueObject = pat_id
            UpdateTerminKategorieCommand.Execute()
        Else
            RemoveTerminKategorieCommand.GetParameter("@pat_id").ValueObject = pat_id
            RemoveTerminKategorieCommand.Execute()
        End If
    End Sub

#Region " InsertProtokoll "

    ''' <summary>
    ''' Compares the stored row in dts with the new values and builds a bit mask of changed fields:
    ''' 2 status, 8 date, 16 hour or minute, 32 duration, 64 MIT, 128 RAU, 256 GER, 512 hausbesuch,
    ''' 1024 AUF, 2048 LEI, 4096 PAT. A protocol row is written only if some bit is set. man_id,
    ''' typ, gru_id, lgr_id and ser_id are stored but not compared.
    ''' </summary>
    Public Shared Sub InsertProtokoll(ByVal dts As DbDataSet, ByVal id As Object, ByVal man_id As Object, ByVal status As String, _
                                      ByVal typ As Int32, ByVal beginn As Object, ByVal dauer As Object, ByVal auf_id As Object, ByVal pat_id As Object, _
                                      ByVal gru_id As Object, ByVal lgr_id As Object, ByVal lei_id As Object, ByVal mit_id As Object, ByVal rau_id As Object, _
                                      ByVal ger_id As Object, ByVal ser_id As Object, ByVal hausbesuch As Boolean)
        Dim flag As Integer = 0
        If dts.GetString("TER_STATUS") <> status Then _
            flag = flag Or 2
        Dim beginn1 As DateTime = dts.GetDateTime("TER_BEGINN")
        Dim beginn2 As DateTime = DataConvert.ReadDateTime(beginn)
        ' Reads as (beginn1.Date = beginn2.Date) = False, because both comparisons have equal
        ' precedence and evaluate left to right, so bit 8 means the calendar day changed.
        If beginn1.Date = beginn2.Date = False Then _
            flag = flag Or 8
        ' Seconds are ignored. Example: 10:00 moved to 10:30 on the same day with the MIT changed
        ' from 4 to 6 gives 16 Or 64 = 80.
        If (beginn1.Hour <> beginn2.Hour OrElse _
            beginn1.Minute <> beginn2.Minute) Then _
            flag = flag Or 16
        If dts.GetInteger("TER_DAUER") <> DataConvert.ReadInteger(dauer) Then _
            flag = flag Or 32
        If dts.GetInteger("TER_MIT_ID") <> DataConvert.ReadInteger(mit_id) Then _
            flag = flag Or 64
        If dts.GetInteger("TER_RAU_ID") <> DataConvert.ReadInteger(rau_id) Then _
            flag = flag Or 128
        If dts.GetInteger("TER_GER_ID") <> DataConvert.ReadInteger(ger_id) Then _
            flag = flag Or 256
        If dts.GetBoolean("TER_HAUSBESUCH") <> hausbesuch Then _
            flag = flag Or 512
        If dts.GetInteger("TER_AUF_ID") <> DataConvert.ReadInteger(auf_id) Then _
            flag = flag Or 1024
        If dts.GetInteger("TER_LEI_ID") <> DataConvert.ReadInteger(lei_id) Then _
            flag = flag Or 2048
        If dts.GetInteger("TER_PAT_ID") <> DataConvert.ReadInteger(pat_id) Then _
            flag = flag Or 4096

        If flag <> 0 Then
            InsertTerminProtokollCommand.GetParameter("@ben_kurz").Value = DbConnection.UserName
            InsertTerminProtokollCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            InsertTerminProtokollCommand.GetParameter("@id").ValueObject = id
            InsertTerminProtokollCommand.GetParameter("@flags").ValueObject = flag
            InsertTerminProtokollCommand.GetParameter("@man_id").ValueObject = man_id
            InsertTerminProtokollCommand.GetParameter("@status").Value = status
            InsertTerminProtokollCommand.GetParameter("@typ").ValueObject = typ
            InsertTerminProtokollCommand.GetParameter("@beginn").ValueObject = beginn
            InsertTerminProtokollCommand.GetParameter("@dauer").ValueObject = dauer
            InsertTerminProtokollCommand.GetParameter("@auf_id").ValueObject = auf_id
            InsertTerminProtokollCommand.GetParameter("@pat_id").ValueObject = pat_id
            InsertTerminProtokollCommand.GetParameter("@gru_id").ValueObject = gru_id
            InsertTerminProtokollCommand.GetParameter("@lgr_id").ValueObject = lgr_id
            InsertTerminProtokollCommand.GetParameter("@lei_id").ValueObject = lei_id
            InsertTerminProtokollCommand.GetParameter("@mit_id").ValueObject = mit_id
            InsertTerminProtokollCommand.GetParameter("@rau_id").ValueObject = rau_id
            InsertTerminProtokollCommand.GetParameter("@ger_id").ValueObject = ger_id
            InsertTerminProtokollCommand.GetParameter("@ser_id").ValueObject = ser_id
            InsertTerminProtokollCommand.GetParameter("@hausbesuch").ValueObject = hausbesuch
            InsertTerminProtokollCommand.ExecuteNonQuery()
        End If
    End Sub

#End Region

#Region " InsertProtokollMove "

    ''' <summary>
    ''' Protocol for drag-and-drop style moves. It checks only the date, time and the three
    ''' resources, and uses the same bit values as InsertProtokoll (8, 16, 64, 128, 256), so both
    ''' kinds of rows can be decoded alike. Nothing is written when the flag is 0.
    ''' </summary>
    Public Shared Sub InsertProtokollMove(ByVal dts As DbDataSet, ByVal id As Object, ByVal beginn As Object, _
                                          ByVal mit_id As Object, ByVal rau_id As Object, ByVal ger_id As Object)
        Dim flag As Integer = 0
        Dim beginn1 As DateTime = dts.GetDateTime("TER_BEGINN")
        Dim beginn2 As DateTime = DataConvert.ReadDateTime(beginn)
        If beginn1.Date = beginn2.Date = False Then _
            flag = flag Or 8
        If (beginn1.Hour <> beginn2.Hour OrElse _
            beginn1.Minute <> beginn2.Minute) Then _
            flag = flag Or 16
        If dts.GetInteger("TER_MIT_ID") <> DataConvert.ReadInteger(mit_id) Then _
            flag = flag Or 64
        If dts.GetInteger("TER_RAU_ID") <> DataConvert.ReadInteger(rau_id) Then _
            flag = flag Or 128
        If dts.GetInteger("TER_GER_ID") <> DataConvert.ReadInteger(ger_id) Then _
            flag = flag Or 256

        If flag <> 0 Then
            InsertTerminProtokollMoveCommand.GetParameter("@ben_kurz").Value = DbConnection.UserName
            InsertTerminProtokollMoveCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
            InsertTerminProtokollMoveCommand.GetParameter("@id").ValueObject = id
            InsertTerminProtokollMoveCommand.GetParameter("@flags").ValueObject = flag
            InsertTerminProtokollMoveCommand.GetParameter("@beginn").ValueObject = beginn
            InsertTerminProtokollMoveCommand.GetParameter("@mit_id").ValueObject = mit_id
            InsertTerminProtokollMoveCommand.GetParameter("@rau_id").ValueObject = rau_id
            InsertTerminProtokollMoveCommand.GetParameter("@ger_id").ValueObject = ger_id
            InsertTerminProtokollMoveCommand.ExecuteNonQuery()
        End If
    End Sub

#End Region

#Region " InsertProtokollStatus "

    ''' <summary>
    ''' Unlike the other protocol methods, this one writes without comparing anything, so every call
    ''' inserts a status protocol row.
    ''' </summary>
    Public Shared Sub InsertProtokollStatus(ByVal id As Object, ByVal status As String)
        InsertTerminProtokollStatusCommand.GetParameter("@ben_kurz").Value = DbConnection.UserName
        InsertTerminProtokollStatusCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        InsertTerminProtokollStatusCommand.GetParameter("@id").ValueObject = id
        InsertTerminProtokollStatusCommand.GetParameter("@status").Value = status
        InsertTerminProtokollStatusCommand.ExecuteNonQuery()
    End Sub

#End Region

#End Region

#Region " Properties "

#Region " InsertTerminProtokollCommand "

    Private Shared m_InsertTerminProtokollCommand As Common.DbCommand = Nothing

    ''' <summary>
    ''' The parameter names built here must match the names InsertProtokoll sets through
    ''' GetParameter; HasResult False because only ExecuteNonQuery is used.
    ''' </summary>
    Private Shared ReadOnly Property InsertTerminProtokollCommand() As Priderex.Common.DbCommand
        Get
            If (m_InsertTerminProtokollCommand Is Nothing) Then
                m_InsertTerminProtokollCommand = New Common.DbCommand(CommandType.StoredProcedure, "PRC_INSERT_TERMIN_PROTOKOLL")
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@ben_kurz", GetType(String)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@anm_zeit", GetType(DateTime)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@flags", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@man_id", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@status", GetType(String)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@typ", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@beginn", GetType(DateTime)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@dauer", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@auf_id", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@pat_id", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@gru_id", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@lgr_id", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@lei_id", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@mit_id", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@rau_id", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@ger_id", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@ser_id", GetType(Int32)))
                m_InsertTerminProtokollCommand.Parameters.Add(New Common.DbParameter("@hausbesuch", GetType(Boolean)))
                m_InsertTerminProtokollCommand.HasResult = False
            End If
            Return m_InsertTerminProtokollCommand
        End Get
    End Property

#End Region

#Region " InsertTerminProtokollMoveCommand "

    Private Shared m_InsertTerminProtokollMoveCommand As Common.DbCommand = Nothing

    ''' <summary>
    ''' Holds only the columns InsertProtokollMove compares and passes: the user, login time, id,
    ''' flags, begin time and the MIT/RAU/GER ids.
    ''' </summary>
    Private Shared ReadOnly Property InsertTerminProtokollMoveCommand() As Priderex.Common.DbCommand
        Get
            If (m_InsertTerminProtokollMoveCommand Is Nothing) Then
                m_InsertTerminProtokollMoveCommand = New Common.DbCommand(CommandType.StoredProcedure, "PRC_INSERT_TERMIN_PROTOKOLL_MOVE")
                m_InsertTerminProtokollMoveCommand.Parameters.Add(New Common.DbParameter("@ben_kurz", GetType(String)))
                m_InsertTerminProtokollMoveCommand.Parameters.Add(New Common.DbParameter("@anm_zeit", GetType(DateTime)))
                m_InsertTerminProtokollMoveCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
                m_InsertTerminProtokollMoveCommand.Parameters.Add(New Common.DbParameter("@flags", GetType(Int32)))
                m_InsertTerminProtokollMoveCommand.Parameters.Add(New Common.DbParameter("@beginn", GetType(DateTime)))
                m_InsertTerminProtokollMoveCommand.Parameters.Add(New Common.DbParameter("@mit_id", GetType(Int32)))
                m_InsertTerminProtokollMoveCommand.Parameters.Add(New Common.DbParameter("@rau_id", GetType(Int32)))
                m_InsertTerminProtokollMoveCommand.Parameters.Add(New Common.DbParameter("@ger_id", GetType(Int32)))
                m_InsertTerminProtokollMoveCommand.HasResult = False
            End If
            Return m_InsertTerminProtokollMoveCommand
        End Get
    End Property

#End Region

#Region " InsertTerminProtokollStatusCommand "

    Private Shared m_InsertTerminProtokollStatusCommand As Common.DbCommand = Nothing

    ''' <summary>
    ''' Holds the user, login time, appointment id and new status string used by
    ''' InsertProtokollStatus; HasResult False as with the other protocol commands.
    ''' </summary>
    Private Shared ReadOnly Property InsertTerminProtokollStatusCommand() As Priderex.Common.DbCommand
        Get
            If (m_InsertTerminProtokollStatusCommand Is Nothing) Then
                m_InsertTerminProtokollStatusCommand = New Common.DbCommand(CommandType.StoredProcedure, "PRC_INSERT_TERMIN_PROTOKOLL_STATUS")
                m_InsertTerminProtokollStatusCommand.Parameters.Add(New Common.DbParameter("@ben_kurz", GetType(String)))
                m_InsertTerminProtokollStatusCommand.Parameters.Add(New Common.DbParameter("@anm_zeit", GetType(DateTime)))
                m_InsertTerminProtokollStatusCommand.Parameters.Add(New Common.DbParameter("@id", GetType(Int32)))
                m_InsertTerminProtokollStatusCommand.Parameters.Add(New Common.DbParameter("@status", GetType(String)))
                m_InsertTerminProtokollStatusCommand.HasResult = False
            End If
            Return m_InsertTerminProtokollStatusCommand
        End Get
    End Property

#End Region

#End Region

End Class

#End Region
