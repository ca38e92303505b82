' Exchanges Auftrag records between the database and XML text. ReadXml and FillXml turn rows into
' <auftrag> elements and key lists. WriteXml parses incoming XML into an insert or an update.
' CheckXml and DeleteXml decide whether a record may be removed, and SyncLeistung and
' UpdateAuftrag link appointments and send the refreshed record back out through UpdateInbox. All
' database work goes through Shared DbCommand objects built on first use and then reused, so
' parameter values set by one call stay on a command until a later call overwrites them. ParseData
' also fills the XmlPatient and XmlTarif select commands, and WriteXml and SyncLeistung later read
' the patient name back from those parameters, so ParseData must run before them.
Imports System.Runtime.InteropServices
Imports System.Globalization
Imports Priderex.Common
Imports StarkePraxis

''' <summary>
''' All members are Shared, so callers use the class without creating an instance. ComVisible(False)
''' keeps the type out of COM exposure even when the assembly itself is COM-visible.
''' </summary>
<ComVisible(False)> _
Public Class XmlAuftrag
  Private Enum AuftragTyp
    KASSE = 1
    PRIVAT = 2
    BARVERKAUF = 3
    KARTE = 4
    BG = 5
  End Enum


  ''' <summary>
  ''' Backing field for a lazily built command, a pattern every m_ field below repeats. The field
  ''' stays Nothing until its property getter first runs. After that, one instance serves every
  ''' caller in the process, and SwapConnection rebinds that same instance.
  ''' </summary>
  Private Shared m_CheckCommand As DbCommand = Nothing
  Private Shared ReadOnly Property CheckCommand() As DbCommand
    Get
      If m_CheckCommand Is Nothing Then
        ' Runs PRC_CHECK_AUFTRAG for one AUF_ID. CheckXml and DeleteXml read HasErrors after Fill
        ' as a refusal to delete. CheckXml also shows the ResultText column of the first returned
        ' row in its question to the user.
        m_CheckCommand = New DbCommand(CommandType.StoredProcedure, "PRC_CHECK_AUFTRAG")
        m_CheckCommand.HasResult = False
        m_CheckCommand.ShowErrors = False
        m_CheckCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_CheckCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
        m_CheckCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
      End If
      Return m_CheckCommand
    End Get
  End Property

  Private Shared m_ClearAuftragCommand As DbCommand = Nothing
  Private Shared ReadOnly Property ClearAuftragCommand() As DbCommand
    Get
      If m_ClearAuftragCommand Is Nothing Then
        ' The statement text depends on the provider. ODBC binds '?' placeholders by position,
        ' while SqlClient binds @names, so both texts share one parameter list whose order must
        ' match the placeholder order. The same rule holds for every provider-dependent command
        ' below. UpdateLeistung runs this delete just before it reinserts all lines of the
        ' Auftrag.
        Select Case DbConnection.Provider
          Case DataProvider.Odbc
            m_ClearAuftragCommand = New DbCommand("delete from ST_AUFTRAG_LEISTUNG where ALE_AUF_ID = ?")
          Case DataProvider.SqlClient
            m_ClearAuftragCommand = New DbCommand("delete from ST_AUFTRAG_LEISTUNG where ALE_AUF_ID = @auf_id")
        End Select
        m_ClearAuftragCommand.ShowErrors = False
        m_ClearAuftragCommand.Parameters.Add(New DbParameter("@auf_id", GetType(Integer)))
      End If
      Return m_ClearAuftragCommand
    End Get
  End Property

  Private Shared m_DeleteCommand As DbCommand = Nothing
  Private Shared ReadOnly Property DeleteCommand() As DbCommand
    Get
      If m_DeleteCommand Is Nothing Then
        ' @tablename and @prefix are fixed when the command is built, so this shared PRC_DELETE
        ' call targets ST_AUFTRAG with prefix AUF. DeleteXml sets only the user, the login time
        ' and @id.
        m_DeleteCommand = New DbCommand(CommandType.StoredProcedure, "PRC_DELETE")
        m_DeleteCommand.HasResult = False
        m_DeleteCommand.ShowErrors = False
        m_DeleteCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_DeleteCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
        m_DeleteCommand.Parameters.Add(New DbParameter("@tablename", "ST_AUFTRAG"))
        m_DeleteCommand.Parameters.Add(New DbParameter("@prefix", "AUF"))
        m_DeleteCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
      End If
      Return m_DeleteCommand
    End Get
  End Property

  Private Shared m_FillAuftragLeistungCommand As DbCommand = Nothing
  Private Shared ReadOnly Property FillAuftragLeistungCommand() As DbCommand
    Get
      If m_FillAuftragLeistungCommand Is Nothing Then
        ' Returns the stored line rows of one Auftrag. FormatLeistungData reads the ALE_ ids,
        ' short names, counts and frequencies from them. UpdateLeistung reads ALE_LEI_ID,
        ' ALE_LGR_ID, ALE_ANZAHL and ALE_OFFEN, and hands the work to InsertLeistung when this
        ' fill fails or returns no row.
        m_FillAuftragLeistungCommand = New DbCommand(CommandType.StoredProcedure, "PRC_FILL_AUFTRAG_LEISTUNG")
        m_FillAuftragLeistungCommand.HasResult = False
        m_FillAuftragLeistungCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_FillAuftragLeistungCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
        m_FillAuftragLeistungCommand.Parameters.Add(New DbParameter("@auf_id", GetType(Integer)))
      End If
      Return m_FillAuftragLeistungCommand
    End Get
  End Property

  Private Shared m_FillAuftragTerminCommand As DbCommand = Nothing
  Private Shared ReadOnly Property FillAuftragTerminCommand() As DbCommand
    Get
      If m_FillAuftragTerminCommand Is Nothing Then
        Select Case DbConnection.Provider
          Case DataProvider.Odbc
            ' Lists the distinct calendar days of undeleted appointments for the Auftrag named by
            ' Mandant IK and number. DATEDIFF(day, 0, TER_BEGINN) counts whole days from the base
            ' date, and CONVERT back to datetime therefore drops the time. Appointments at 08:00
            ' and at 15:30 on the same day thus yield one TER_DATUM at midnight. ParseData
            ' compares these days with the dates listed in a termin extern attribute.
            m_FillAuftragTerminCommand = New DbCommand(CommandType.Text, "SELECT DISTINCT(CONVERT(datetime, DATEDIFF(day, 0, TER_BEGINN))) AS TER_DATUM FROM ST_AUFTRAG INNER JOIN ST_MANDANT ON MAN_ID = AUF_MAN_ID INNER JOIN ST_TERMIN ON TER_AUF_ID = AUF_ID WHERE MAN_IK = ? AND AUF_NUMMER = ? AND AUF_STATUS <> 'D' AND TER_DELETED = 0")
          Case DataProvider.SqlClient
            m_FillAuftragTerminCommand = New DbCommand(CommandType.Text, "SELECT DISTINCT(CONVERT(datetime, DATEDIFF(day, 0, TER_BEGINN))) AS TER_DATUM FROM ST_AUFTRAG INNER JOIN ST_MANDANT ON MAN_ID = AUF_MAN_ID INNER JOIN ST_TERMIN ON TER_AUF_ID = AUF_ID WHERE MAN_IK = @ik AND AUF_NUMMER = @nummer AND AUF_STATUS <> 'D' AND TER_DELETED = 0")
        End Select
        m_FillAuftragTerminCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
        m_FillAuftragTerminCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
        m_FillAuftragTerminCommand.TableName = "ST_TERMIN"
        m_FillAuftragTerminCommand.PrimaryKey = "TER_DATUM"
      End If
      Return m_FillAuftragTerminCommand
    End Get
  End Property

  Private Shared m_FillCommand As DbCommand = Nothing
  Private Shared ReadOnly Property FillCommand() As DbCommand
    Get
      If m_FillCommand Is Nothing Then
        ' Feeds FillXml. @deleted and @closed are fixed at False and True when the command is
        ' built. FillXml sets only @ben_kurz and @anm_zeit before each Fill. The rows must carry
        ' AUF_MAN_ID and AUF_NUMMER, because FormatKey builds each key line from them.
        m_FillCommand = New DbCommand(CommandType.StoredProcedure, "PRC_FILL_AUFTRAG")
        m_FillCommand.HasResult = False
        m_FillCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_FillCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
        m_FillCommand.Parameters.Add(New DbParameter("@deleted", False))
        m_FillCommand.Parameters.Add(New DbParameter("@closed", True))
        m_FillCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Integer)))
        m_FillCommand.TableName = "ST_AUFTRAG"
        m_FillCommand.PrimaryKey = "AUF_ID"
      End If
      Return m_FillCommand
    End Get
  End Property

  Private Shared m_FillTerminAuftragCommand As DbCommand = Nothing
  Private Shared ReadOnly Property FillTerminAuftragCommand() As DbCommand
    Get
      If m_FillTerminAuftragCommand Is Nothing Then
        ' Lists appointments linked to one Auftrag, filtered by @status. FormatData passes
        ' WAHRGENOMMEN and then AUSGEFALLEN. CheckXml and WriteXml pass an empty @status and test
        ' TER_STATUS and TER_BEGINN themselves. Because the command is shared, every caller sets
        ' @status again before each Fill.
        m_FillTerminAuftragCommand = New DbCommand(CommandType.StoredProcedure, "PRC_FILL_TERMIN_AUFTRAG")
        m_FillTerminAuftragCommand.HasResult = False
        m_FillTerminAuftragCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_FillTerminAuftragCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
        m_FillTerminAuftragCommand.Parameters.Add(New DbParameter("@deleted", False))
        m_FillTerminAuftragCommand.Parameters.Add(New DbParameter("@auf_id", GetType(Integer)))
        m_FillTerminAuftragCommand.Parameters.Add(New DbParameter("@status", GetType(String)))
      End If
      Return m_FillTerminAuftragCommand
    End Get
  End Property

  Private Shared m_FillTerminCommand As DbCommand = Nothing
  Private Shared ReadOnly Property FillTerminCommand() As DbCommand
    Get
      If m_FillTerminCommand Is Nothing Then
        Select Case DbConnection.Provider
          Case DataProvider.Odbc
            ' Counts undeleted appointments of one Auftrag booked for one Leistung id.
            ' UpdateLeistung uses this count to cap the open quantity it keeps for that Leistung.
            m_FillTerminCommand = New DbCommand("select count(1) from ST_TERMIN where TER_AUF_ID = ? and TER_LEI_ID = ? and TER_DELETED = 0")
          Case DataProvider.SqlClient
            m_FillTerminCommand = New DbCommand("select count(1) from ST_TERMIN where TER_AUF_ID = @auf_id and TER_LEI_ID = @lei_id and TER_DELETED = 0")
        End Select
        m_FillTerminCommand.Parameters.Add(New DbParameter("@auf_id", GetType(Integer)))
        m_FillTerminCommand.Parameters.Add(New DbParameter("@lei_id", GetType(Integer)))
      End If
      Return m_FillTerminCommand
    End Get
  End Property

  Private Shared m_FillTerminPatientLeistungCommand As DbCommand = Nothing
  Private Shared ReadOnly Property FillTerminPatientLeistungCommand() As DbCommand
    Get
      If m_FillTerminPatientLeistungCommand Is Nothing Then
        ' Feeds the import dialog in SyncLeistung. Its rows become the dialog's DataTable, and
        ' their distinct TER_LEI_KURZ values make up the Leistungen summary text.
        m_FillTerminPatientLeistungCommand = New DbCommand(CommandType.StoredProcedure, "PRC_FILL_TERMIN_PATIENT_LEISTUNG")
        m_FillTerminPatientLeistungCommand.HasResult = False
        m_FillTerminPatientLeistungCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_FillTerminPatientLeistungCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
        m_FillTerminPatientLeistungCommand.Parameters.Add(New DbParameter("@auf_id", GetType(Integer)))
      End If
      Return m_FillTerminPatientLeistungCommand
    End Get
  End Property

  Private Shared m_GetAuftragCommand As DbCommand = Nothing
  Private Shared ReadOnly Property GetAuftragCommand() As DbCommand
    Get
      If m_GetAuftragCommand Is Nothing Then
        Select Case DbConnection.Provider
          Case DataProvider.Odbc
            ' Loads one Auftrag by AUF_ID and joins its Mandant, so UpdateAuftrag can read MAN_IK.
            ' Rows with AUF_STATUS 'D' are excluded, so for a deleted Auftrag UpdateAuftrag finds
            ' no row and returns False.
            m_GetAuftragCommand = New DbCommand("select * from ST_AUFTRAG inner join ST_MANDANT on MAN_ID = AUF_MAN_ID where AUF_ID = ? and AUF_STATUS <> 'D'")
          Case DataProvider.SqlClient
            m_GetAuftragCommand = New DbCommand("select * from ST_AUFTRAG inner join ST_MANDANT on MAN_ID = AUF_MAN_ID where AUF_ID = @id and AUF_STATUS <> 'D'")
        End Select
        m_GetAuftragCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
        m_GetAuftragCommand.TableName = "ST_AUFTRAG"
        m_GetAuftragCommand.PrimaryKey = "AUF_ID"
      End If
      Return m_GetAuftragCommand
    End Get
  End Property

  Private Shared m_GetLeistungCommand As DbCommand = Nothing
  Private Shared ReadOnly Property GetLeistungCommand() As DbCommand
    Get
      If m_GetLeistungCommand Is Nothing Then
        Select Case DbConnection.Provider
          Case DataProvider.Odbc
            ' Resolves a tariff number to a Leistung id. UDF_TARIF_LEISTUNG_NUMMER computes the
            ' number of each tariff row, and a row matches when that equals @nummer and the
            ' Leistung has status 'A' and a positive LEI_DAUER. DISTINCT can still leave several
            ' ids. The callers read the result with ExecuteScalar and CInt, so they take the first
            ' row.
            m_GetLeistungCommand = New DbCommand("select distinct TLE_LEI_ID from ST_TARIF_LEISTUNG left join ST_LEISTUNG on LEI_ID = TLE_LEI_ID where dbo.UDF_TARIF_LEISTUNG_NUMMER(?, TLE_LEI_ID, null) = ? and LEI_STATUS = 'A' and LEI_DAUER > 0")
          Case DataProvider.SqlClient
            m_GetLeistungCommand = New DbCommand("select distinct TLE_LEI_ID from ST_TARIF_LEISTUNG left join ST_LEISTUNG on LEI_ID = TLE_LEI_ID where dbo.UDF_TARIF_LEISTUNG_NUMMER(@tar_id, TLE_LEI_ID, null) = @nummer and LEI_STATUS = 'A' and LEI_DAUER > 0")
        End Select
        m_GetLeistungCommand.Parameters.Add(New DbParameter("@tar_id", GetType(Integer)))
        m_GetLeistungCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
      End If
      Return m_GetLeistungCommand
    End Get
  End Property

  Private Shared m_GetLeistungExtraCommand As DbCommand = Nothing
  Private Shared ReadOnly Property GetLeistungExtraCommand() As DbCommand
    Get
      If m_GetLeistungExtraCommand Is Nothing Then
        Select Case DbConnection.Provider
          Case DataProvider.Odbc
            ' Variant for 7-character numbers that start with '??'. SQL substring(x, 3, 5) is
            ' 1-based, so both sides are compared on characters 3 to 7 only. For @nummer ??12345,
            ' any tariff number whose characters 3 to 7 are 12345 matches, whatever its first two
            ' characters are.
            m_GetLeistungExtraCommand = New DbCommand("select distinct TLE_LEI_ID from ST_TARIF_LEISTUNG left join ST_LEISTUNG on LEI_ID = TLE_LEI_ID where substring(dbo.UDF_TARIF_LEISTUNG_NUMMER(?, TLE_LEI_ID, null), 3, 5) = substring(?, 3, 5) and LEI_STATUS = 'A' and LEI_DAUER > 0")
          Case DataProvider.SqlClient
            m_GetLeistungExtraCommand = New DbCommand("select distinct TLE_LEI_ID from ST_TARIF_LEISTUNG left join ST_LEISTUNG on LEI_ID = TLE_LEI_ID where substring(dbo.UDF_TARIF_LEISTUNG_NUMMER(@tar_id, TLE_LEI_ID, null), 3, 5) = substring(@nummer, 3, 5) and LEI_STATUS = 'A' and LEI_DAUER > 0")
        End Select
        m_GetLeistungExtraCommand.Parameters.Add(New DbParameter("@tar_id", GetType(Integer)))
        m_GetLeistungExtraCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
      End If
      Return m_GetLeistungExtraCommand
    End Get
  End Property

  Private Shared m_GetLeistungNummerCommand As DbCommand = Nothing
  Private Shared ReadOnly Property GetLeistungNummerCommand() As DbCommand
    Get
      If m_GetLeistungNummerCommand Is Nothing Then
        ' Returns the tariff number of an appointment's Leistung or group in the NUMMER column.
        ' FormatData sets @typ to 1 with TER_LEI_ID as @ref_id, or to 2 with TER_LGR_ID. It sets
        ' @tar_id once per pass over the appointments.
        m_GetLeistungNummerCommand = New DbCommand(CommandType.StoredProcedure, "PRC_GET_LEISTUNG_NUMMER")
        m_GetLeistungNummerCommand.HasResult = False
        m_GetLeistungNummerCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_GetLeistungNummerCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
        m_GetLeistungNummerCommand.Parameters.Add(New DbParameter("@tar_id", GetType(Integer)))
        m_GetLeistungNummerCommand.Parameters.Add(New DbParameter("@ref_id", GetType(String)))
        m_GetLeistungNummerCommand.Parameters.Add(New DbParameter("@typ", GetType(Integer)))
      End If
      Return m_GetLeistungNummerCommand
    End Get
  End Property

  Private Shared m_GetLeistungsgruppeCommand As DbCommand = Nothing
  Private Shared ReadOnly Property GetLeistungsgruppeCommand() As DbCommand
    Get
      If m_GetLeistungsgruppeCommand Is Nothing Then
        Select Case DbConnection.Provider
          Case DataProvider.Odbc
            ' The same lookup as GetLeistungCommand, but for Leistungsgruppen. The function
            ' receives null for the Leistung and the group id as its third argument, and only
            ' groups with LGR_STATUS 'A' count. InsertLeistung and UpdateLeistung try this lookup
            ' only after the Leistung lookup returned 0.
            m_GetLeistungsgruppeCommand = New DbCommand("select distinct TLE_LGR_ID from ST_TARIF_LEISTUNG left join ST_LEISTUNGSGRUPPE on LGR_ID = TLE_LGR_ID where dbo.UDF_TARIF_LEISTUNG_NUMMER(?, null, TLE_LGR_ID) = ? and LGR_STATUS = 'A'")
          Case DataProvider.SqlClient
            m_GetLeistungsgruppeCommand = New DbCommand("select distinct TLE_LGR_ID from ST_TARIF_LEISTUNG left join ST_LEISTUNGSGRUPPE on LGR_ID = TLE_LGR_ID where dbo.UDF_TARIF_LEISTUNG_NUMMER(@tar_id, null, TLE_LGR_ID) = @nummer and LGR_STATUS = 'A'")
        End Select
        m_GetLeistungsgruppeCommand.Parameters.Add(New DbParameter("@tar_id", GetType(Integer)))
        m_GetLeistungsgruppeCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
      End If
      Return m_GetLeistungsgruppeCommand
    End Get
  End Property

  Private Shared m_GetLeistungsgruppeExtraCommand As DbCommand = Nothing
  Private Shared ReadOnly Property GetLeistungsgruppeExtraCommand() As DbCommand
    Get
      If m_GetLeistungsgruppeExtraCommand Is Nothing Then
        Select Case DbConnection.Provider
          Case DataProvider.Odbc
            ' Group counterpart of GetLeistungExtraCommand. It also compares characters 3 to 7
            ' only, for numbers that start with '??'.
            m_GetLeistungsgruppeExtraCommand = New DbCommand("select distinct TLE_LGR_ID from ST_TARIF_LEISTUNG left join ST_LEISTUNGSGRUPPE on LGR_ID = TLE_LGR_ID where substring(dbo.UDF_TARIF_LEISTUNG_NUMMER(?, null, TLE_LGR_ID), 3, 5) = substring(?, 3, 5) and LGR_STATUS = 'A'")
          Case DataProvider.SqlClient
            m_GetLeistungsgruppeExtraCommand = New DbCommand("select distinct TLE_LGR_ID from ST_TARIF_LEISTUNG left join ST_LEISTUNGSGRUPPE on LGR_ID = TLE_LGR_ID where substring(dbo.UDF_TARIF_LEISTUNG_NUMMER(@tar_id, null, TLE_LGR_ID), 3, 5) = substring(@nummer, 3, 5) and LGR_STATUS = 'A'")
        End Select
        m_GetLeistungsgruppeExtraCommand.Parameters.Add(New DbParameter("@tar_id", GetType(Integer)))
        m_GetLeistungsgruppeExtraCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
      End If
      Return m_GetLeistungsgruppeExtraCommand
    End Get
  End Property

  Private Shared m_GetTarifCommand As DbCommand = Nothing
  Private Shared ReadOnly Property GetTarifCommand() As DbCommand
    Get
      If m_GetTarifCommand Is Nothing Then
        Select Case DbConnection.Provider
          Case DataProvider.Odbc
            m_GetTarifCommand = New DbCommand("select * from ST_TARIF where TAR_ID = ?")
          Case DataProvider.SqlClient
            m_GetTarifCommand = New DbCommand("select * from ST_TARIF where TAR_ID = @tar_id")
        End Select
        m_GetTarifCommand.Parameters.Add(New DbParameter("@tar_id", GetType(Integer)))
      End If
      Return m_GetTarifCommand
    End Get
  End Property

  Private Shared m_GetTarifLeistungCommand As DbCommand = Nothing
  Private Shared ReadOnly Property GetTarifLeistungCommand() As DbCommand
    Get
      If m_GetTarifLeistungCommand Is Nothing Then
        ' Scalar lookup of the tariff number for one stored line. FormatLeistungData passes the
        ' line's ALE_LEI_ID and ALE_LGR_ID and drops lines for which this yields an empty string.
        m_GetTarifLeistungCommand = New DbCommand(CommandType.StoredProcedure, "PRC_GET_TARIF_LEISTUNG")
        m_GetTarifLeistungCommand.HasResult = False
        m_GetTarifLeistungCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_GetTarifLeistungCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
        m_GetTarifLeistungCommand.Parameters.Add(New DbParameter("@tar_id", GetType(Integer)))
        m_GetTarifLeistungCommand.Parameters.Add(New DbParameter("@lei_id", GetType(Integer)))
        m_GetTarifLeistungCommand.Parameters.Add(New DbParameter("@lgr_id", GetType(Integer)))
      End If
      Return m_GetTarifLeistungCommand
    End Get
  End Property

  Private Shared m_InsertAuftragLeistungCommand As DbCommand = Nothing
  Private Shared ReadOnly Property InsertAuftragLeistungCommand() As DbCommand
    Get
      If m_InsertAuftragLeistungCommand Is Nothing Then
        ' Inserts one line of an Auftrag. InsertLeistung and UpdateLeistung set @auf_id, the user
        ' and the login time once. For each line they then set @typ (LeistungsTyp l or lg),
        ' @ref_id, the counts, the blank-entry values and @folge.
        m_InsertAuftragLeistungCommand = New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_AUFTRAG_LEISTUNG")
        m_InsertAuftragLeistungCommand.HasResult = False
        m_InsertAuftragLeistungCommand.ShowErrors = False
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@auf_id", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@typ", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@ref_id", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@folge", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@dauer", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@anzahl", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@frequenzvon", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@frequenzbis", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@offen", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@lgr_id", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@vorrangig", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@blanko_intervalle", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@blanko_extern", GetType(Integer)))
        m_InsertAuftragLeistungCommand.Parameters.Add(New DbParameter("@unzip", GetType(Integer)))
      End If
      Return m_InsertAuftragLeistungCommand
    End Get
  End Property

  Private Shared m_InsertCommand As DbCommand = Nothing
  Private Shared ReadOnly Property InsertCommand() As DbCommand
    Get
      If m_InsertCommand Is Nothing Then
        ' Creates the Auftrag, with parameters filled by ParseData from the <auftrag> attributes.
        ' It has no @status and no @termine parameter. ParseData therefore sends a termine
        ' attribute to @extern instead and skips vollstaendig and status. WriteXml reads the new
        ' id from the ResultId column of the data that Execute returns.
        m_InsertCommand = New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_AUFTRAG")
        m_InsertCommand.HasResult = False
        m_InsertCommand.ShowErrors = False
        m_InsertCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
        m_InsertCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@typ", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@datum", GetType(DateTime)))
        m_InsertCommand.Parameters.Add(New DbParameter("@beginn", GetType(DateTime)))
        m_InsertCommand.Parameters.Add(New DbParameter("@anzahl", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@frequenzart", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@frequenzvon", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@frequenzbis", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@hausbesuch", GetType(Boolean)))
        m_InsertCommand.Parameters.Add(New DbParameter("@wegezeit", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@ausserorts", GetType(Boolean)))
        m_InsertCommand.Parameters.Add(New DbParameter("@kilometer", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@text", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@tar_id", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@extern", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@bisher", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@dringlich", GetType(Boolean)))
        m_InsertCommand.Parameters.Add(New DbParameter("@entlass", GetType(Boolean)))
        m_InsertCommand.Parameters.Add(New DbParameter("@voranschlag", GetType(Decimal)))
        m_InsertCommand.Parameters.Add(New DbParameter("@zuzahlung", GetType(Decimal)))
        m_InsertCommand.Parameters.Add(New DbParameter("@zuz_status", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@zuz_betrag", GetType(Decimal)))
        m_InsertCommand.Parameters.Add(New DbParameter("@blanko", GetType(Boolean)))
        m_InsertCommand.Parameters.Add(New DbParameter("@blanko_gelb", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@blanko_rot", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@blanko_extern", GetType(Integer)))
      End If
      Return m_InsertCommand
    End Get
  End Property

  Private Shared m_RecalcAuftragCommand As DbCommand = Nothing
  Private Shared ReadOnly Property RecalcAuftragCommand() As DbCommand
    Get
      If m_RecalcAuftragCommand Is Nothing Then
        ' Runs PRC_RECALC_AUFTRAG for one Auftrag, keyed by the login key in @anm_id instead of
        ' user and time. It runs after appointments are unlinked in CheckXml and WriteXml, and
        ' after the lines are reinserted in UpdateLeistung.
        m_RecalcAuftragCommand = New DbCommand(CommandType.StoredProcedure, "PRC_RECALC_AUFTRAG")
        m_RecalcAuftragCommand.HasResult = False
        m_RecalcAuftragCommand.ShowErrors = False
        m_RecalcAuftragCommand.Parameters.Add(New DbParameter("@anm_id", GetType(Integer)))
        m_RecalcAuftragCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
      End If
      Return m_RecalcAuftragCommand
    End Get
  End Property

  Private Shared m_SelectCommand As DbCommand = Nothing
  Private Shared ReadOnly Property SelectCommand() As DbCommand
    Get
      If m_SelectCommand Is Nothing Then
        Select Case DbConnection.Provider
          Case DataProvider.Odbc
            ' Finds an Auftrag by the natural key that XML keys carry, the Mandant IK plus
            ' AUF_NUMMER, and ignores rows with status 'D'. CheckXml, DeleteXml, ReadXml and
            ' WriteXml all start here. WriteXml updates when a row comes back and inserts
            ' otherwise.
            m_SelectCommand = New DbCommand("select * from ST_AUFTRAG inner join ST_MANDANT on MAN_ID = AUF_MAN_ID where MAN_IK = ? and AUF_NUMMER = ? and AUF_STATUS <> 'D'")
          Case DataProvider.SqlClient
            m_SelectCommand = New DbCommand("select * from ST_AUFTRAG inner join ST_MANDANT on MAN_ID = AUF_MAN_ID where MAN_IK = @ik and AUF_NUMMER = @nummer and AUF_STATUS <> 'D'")
        End Select
        m_SelectCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
        m_SelectCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
        m_SelectCommand.TableName = "ST_AUFTRAG"
        m_SelectCommand.PrimaryKey = "AUF_ID"
      End If
      Return m_SelectCommand
    End Get
  End Property

  Public Shared Property SkipEmpty() As Boolean
    Get
      Try
        ' A per-login setting kept as text in ST_AUSWAHL. The getter filters by the current login
        ' key and returns the text, which VB converts to Boolean, so the 'True' or 'False' written
        ' by value.ToString reads back correctly. An empty value returns False. Text that does not
        ' convert, a missing row and any query failure land in the Catch and also return False.
        Dim result As String = DataConvert.ReadString(DbCommand.ExecuteScalar("select AUS_WERT from ST_AUSWAHL where AUS_GRUPPE = 'XmlInterface' and AUS_NAME = 'SkipEmpty' and AUS_ANM_ID = " + DataConvert.Write(XmlInterface.LoginKey), True))
        If result > "" Then
          Return result
        End If
        Return False
      Catch
        Return False
      End Try
    End Get
    Set(value As Boolean)
      Try
        ' Saves through PRC_UPDATE_AUSWAHL with user and login time, and the Catch swallows every
        ' failure. A save that fails is therefore silent, and the getter keeps returning the old
        ' value.
        Dim cmd As New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_AUSWAHL") With {.HasResult = False}
        cmd.Parameters.Add(New DbParameter("@ben_kurz", XmlInterface.UserName))
        cmd.Parameters.Add(New DbParameter("@anm_zeit", XmlInterface.LoginTime))
        cmd.Parameters.Add(New DbParameter("@typ", 0))
        cmd.Parameters.Add(New DbParameter("@gruppe", "XmlInterface"))
        cmd.Parameters.Add(New DbParameter("@name", "SkipEmpty"))
        cmd.Parameters.Add(New DbParameter("@wert", value.ToString))
        Dim tp As New DbParameter("@text", GetType(String)) With {.BinaryText = True}
        cmd.Parameters.Add(tp)
        cmd.ExecuteNonQuery()
      Catch
      End Try
    End Set
  End Property

  ' Entscheidung bei Terminimport
  Public Shared Property TerminImportResult() As DialogResult
    Get
      Try
        ' The value is stored as the enum's numeric text, from CInt(value).ToString in the setter.
        ' Enum.Parse accepts numeric text, so a stored "5" reads back as DialogResult.Ignore and
        ' "3" as DialogResult.Abort. An empty value or any failure yields Cancel, which
        ' SyncLeistung handles by showing the dialog again.
        Dim result As String = DataConvert.ReadString(DbCommand.ExecuteScalar("select AUS_WERT from ST_AUSWAHL where AUS_GRUPPE = 'XmlInterface' and AUS_NAME = 'TerminImportResult' and AUS_ANM_ID = " + DataConvert.Write(XmlInterface.LoginKey), True))
        If result > "" Then
          Return CType([Enum].Parse(GetType(DialogResult), result), DialogResult)
        End If
        Return DialogResult.Cancel
      Catch
        Return DialogResult.Cancel
      End Try
    End Get
    Set(value As DialogResult)
      Try
        ' Uses the same storage call as SkipEmpty and also swallows failures. If the save fails,
        ' later SyncLeistung calls find no stored decision and ask the user again.
        Dim cmd As New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_AUSWAHL") With {.HasResult = False}
        cmd.Parameters.Add(New DbParameter("@ben_kurz", XmlInterface.UserName))
        cmd.Parameters.Add(New DbParameter("@anm_zeit", XmlInterface.LoginTime))
        cmd.Parameters.Add(New DbParameter("@typ", 0))
        cmd.Parameters.Add(New DbParameter("@gruppe", "XmlInterface"))
        cmd.Parameters.Add(New DbParameter("@name", "TerminImportResult"))
        cmd.Parameters.Add(New DbParameter("@wert", CInt(value).ToString))
        Dim tp As New DbParameter("@text", GetType(String)) With {.BinaryText = True}
        cmd.Parameters.Add(tp)
        cmd.ExecuteNonQuery()
      Catch
      End Try
    End Set
  End Property

  Private Shared m_UpdateCommand As DbCommand = Nothing
  Private Shared ReadOnly Property UpdateCommand() As DbCommand
    Get
      If m_UpdateCommand Is Nothing Then
        ' Updates an existing Auftrag by @id. Unlike InsertCommand, it carries @status, which
        ' starts as 'A', and @termine, so ParseData writes vollstaendig, status and termine here.
        ' After the update, WriteXml reads @status back to decide whether to offer to unlink
        ' future appointments.
        m_UpdateCommand = New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_AUFTRAG")
        m_UpdateCommand.HasResult = False
        m_UpdateCommand.ShowErrors = False
        m_UpdateCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@typ", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@datum", GetType(DateTime)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@beginn", GetType(DateTime)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@anzahl", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@frequenzart", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@frequenzvon", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@frequenzbis", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@hausbesuch", GetType(Boolean)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@wegezeit", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@ausserorts", GetType(Boolean)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@kilometer", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@text", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@tar_id", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@extern", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@bisher", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@dringlich", GetType(Boolean)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@entlass", GetType(Boolean)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@voranschlag", GetType(Decimal)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@zuzahlung", GetType(Decimal)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@zuz_status", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@zuz_betrag", GetType(Decimal)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@blanko", GetType(Boolean)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@blanko_gelb", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@blanko_rot", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@blanko_extern", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@status", "A"))
        m_UpdateCommand.Parameters.Add(New DbParameter("@termine", GetType(Integer))) ' anzahl der termine
      End If
      Return m_UpdateCommand
    End Get
  End Property

  Private Shared m_UpdateTerminAuftragCommand As DbCommand = Nothing
  Private Shared ReadOnly Property UpdateTerminAuftragCommand() As DbCommand
    Get
      If m_UpdateTerminAuftragCommand Is Nothing Then
        ' Changes the Auftrag link of one appointment given by @id. CheckXml and WriteXml pass an
        ' empty @auf_id together with each appointment's own patient id. SyncLeistung passes the
        ' Auftrag id, an empty @pat_id and the dialog's @changeStatus.
        m_UpdateTerminAuftragCommand = New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_TERMIN_AUFTRAG")
        m_UpdateTerminAuftragCommand.HasResult = False
        m_UpdateTerminAuftragCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_UpdateTerminAuftragCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
        m_UpdateTerminAuftragCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
        m_UpdateTerminAuftragCommand.Parameters.Add(New DbParameter("@auf_id", GetType(Integer)))
        m_UpdateTerminAuftragCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Integer)))
        m_UpdateTerminAuftragCommand.Parameters.Add(New DbParameter("@changeStatus", GetType(Boolean)))
      End If
      Return m_UpdateTerminAuftragCommand
    End Get
  End Property

  ''' <summary>
  ''' Points all 23 cached commands of this class at connection cn. Reading each property first
  ''' builds the command if it does not exist yet, so after this call all of them exist and use cn.
  ''' Commands built inside methods, such as cmd2 and those in SkipEmpty and TerminImportResult, are
  ''' not affected.
  ''' </summary>
  Public Shared Sub SwapConnection(ByVal cn As DbConnection)
    CheckCommand.Connection = cn
    ClearAuftragCommand.Connection = cn
    DeleteCommand.Connection = cn
    FillAuftragLeistungCommand.Connection = cn
    FillAuftragTerminCommand.Connection = cn
    FillCommand.Connection = cn
    FillTerminAuftragCommand.Connection = cn
    FillTerminCommand.Connection = cn
    FillTerminPatientLeistungCommand.Connection = cn
    GetAuftragCommand.Connection = cn
    GetLeistungCommand.Connection = cn
    GetLeistungExtraCommand.Connection = cn
    GetLeistungNummerCommand.Connection = cn
    GetLeistungsgruppeCommand.Connection = cn
    GetLeistungsgruppeExtraCommand.Connection = cn
    GetTarifCommand.Connection = cn
    GetTarifLeistungCommand.Connection = cn
    InsertAuftragLeistungCommand.Connection = cn
    InsertCommand.Connection = cn
    RecalcAuftragCommand.Connection = cn
    SelectCommand.Connection = cn
    UpdateCommand.Connection = cn
    UpdateTerminAuftragCommand.Connection = cn
  End Sub

  ''' <summary>
  ''' Returns 0 when deletion may go ahead: the prescription is not found, CheckCommand reports no
  ''' errors, errors come with no result rows, or the user agrees to unlink appointments. It
  ''' returns -1 when the lookup fails, an appointment is attended or the user declines.
  ''' ShowErrors is off, so CheckCommand shows nothing.
  ''' </summary>
  Public Shared Function CheckXml(ByVal key As String) As Integer
    Dim mandant As String = String.Empty
    Dim nummer As String = String.Empty
    Dim auf_id As Object = Nothing
    ' ParseKey sets both values to "" when the key lacks the mandant or nummer attribute, and the
    ' lookup below then runs with those empty values.
    ParseKey(key, mandant, nummer)

    Dim ds As New DbDataSet
    SelectCommand.GetParameter("@ik").Value = mandant
    SelectCommand.GetParameter("@nummer").Value = nummer
    SelectCommand.Fill(ds.DataSet)
    If Not SelectCommand.HasErrors Then
      If ds.Rows.Count > 0 Then
        auf_id = ds.GetInteger("AUF_ID")

        CheckCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        CheckCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        CheckCommand.GetParameter("@id").ValueObject = ds.GetInteger("AUF_ID")
        Dim ds2 As New DbDataSet
        CheckCommand.Fill(ds2.DataSet)
        ' An error that comes with a result row is the only case that leads to unlinking. That
        ' row's ResultText is quoted in the question below.
        If CheckCommand.HasErrors Then
          If ds2.Rows.Count > 0 Then
            ' Auftrag löschen mit weiteren zugeordneten Einträgen

            ' Termine und Patienten selektieren, die auf die Verordnung zeigen
            Dim terminpatient As New Dictionary(Of Integer, Integer)

            Dim ds4 As New DbDataSet
            FillTerminAuftragCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
            FillTerminAuftragCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
            FillTerminAuftragCommand.GetParameter("@auf_id").ValueObject = auf_id
            FillTerminAuftragCommand.GetParameter("@status").Value = ""
            FillTerminAuftragCommand.Fill(ds4.DataSet)
            If Not FillTerminAuftragCommand.HasErrors AndAlso ds4.Rows.Count > 0 Then
              For Each dr4 As DataRow In ds4.Rows
                Dim ter_id As Integer = DataConvert.ReadInteger(dr4("TER_ID"))
                Dim pat_id As Integer = DataConvert.ReadInteger(dr4("TER_PAT_ID"))
                ' An attended appointment blocks deletion before any appointment is changed.
                If DataConvert.ReadString(dr4("TER_STATUS")) = "WAHRGENOMMEN" Then
                  MsgBox("Die Verordnung " + nummer + " enthält noch wahrgenommene Termine und kann daher nicht gelöscht werden.", MsgBoxStyle.Information, "Verordnung " + nummer + " löschen")
                  Return -1
                Else
                  terminpatient.Add(ter_id, pat_id)
                End If
              Next
            End If

            ' If no appointment was collected, because none is linked or the appointment query
            ' failed, the question is skipped and control reaches Return -1 below. CheckCommand's
            ' refusal then stands.
            If terminpatient.Count > 0 Then

              ' Dialog title: "Verordnung <nummer> für <nachname>, <vorname>" when both name
              ' columns are set, without the first name when it is empty, and only "Verordnung
              ' <nummer>" when the surname is empty.
              Dim nachname As String = ds.GetString("AUF_PAT_NACHNAME")
              Dim vorname As String = ds.GetString("AUF_PAT_VORNAME")
              Dim msgText As String = "Verordnung " + nummer
              If nachname > "" Then
                msgText = msgText + " für " + nachname
                If vorname > "" Then
                  msgText = msgText + ", " + vorname
                End If
              End If
              If MessageBox.Show("Die Verordnung " + nummer + " enthält noch " + ds2.GetString("ResultText") + ". Wollen Sie die Verordnung aus den Terminen entfernen und die Verordnung löschen?", msgText, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' Verordnung aus Terminen entfernen
                UpdateTerminAuftragCommand.ShowErrors = False
                UpdateTerminAuftragCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
                UpdateTerminAuftragCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
                UpdateTerminAuftragCommand.GetParameter("@auf_id").Value = ""
                ' Each collected appointment is unlinked with its own patient id.
                ' RecalcAuftragCommand runs once after the loop, so the Auftrag is recalculated on
                ' its state after all links are removed.
                For Each termin In terminpatient.Keys
                  Dim patient As Integer = terminpatient(termin)
                  UpdateTerminAuftragCommand.GetParameter("@id").ValueObject = termin
                  UpdateTerminAuftragCommand.GetParameter("@pat_id").ValueObject = patient
                  UpdateTerminAuftragCommand.Execute()
                Next
                ' Auftrag neu rechnen
                RecalcAuftragCommand.GetParameter("@anm_id").ValueObject = XmlInterface.LoginKey
                RecalcAuftragCommand.GetParameter("@id").ValueObject = auf_id
                RecalcAuftragCommand.Execute()

                ' Returning 0 only reports that deletion may go ahead. The Auftrag itself is not
                ' deleted in this method.
                Return 0
              End If
            End If
          Else
            Return 0
          End If
          Return -1
        Else
          Return 0
        End If
      Else
        Return 0
      End If
    End If
    Return -1
  End Function

  ''' <summary>
  ''' Returns 0 only after PRC_DELETE ran without errors. It returns -1 when the lookup fails, when
  ''' the key finds no Auftrag, when CheckCommand reports an error, or when the delete reports one.
  ''' Unlike CheckXml it asks nothing and unlinks nothing, so any refusal from CheckCommand blocks
  ''' deletion outright.
  ''' </summary>
  Public Shared Function DeleteXml(ByVal key As String) As Integer
    Dim mandant As String = String.Empty
    Dim nummer As String = String.Empty
    ParseKey(key, mandant, nummer)

    Dim ds As New DbDataSet
    SelectCommand.GetParameter("@ik").Value = mandant
    SelectCommand.GetParameter("@nummer").Value = nummer
    SelectCommand.Fill(ds.DataSet)
    If Not SelectCommand.HasErrors AndAlso ds.Rows.Count > 0 Then
      CheckCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
      CheckCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
      CheckCommand.GetParameter("@id").ValueObject = ds.GetInteger("AUF_ID")
      Dim ds2 As New DbDataSet
      CheckCommand.Fill(ds2.DataSet)
      If CheckCommand.HasErrors Then
        Return -1
      Else
        DeleteCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        DeleteCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        DeleteCommand.GetParameter("@id").ValueObject = ds.GetInteger("AUF_ID")
        DeleteCommand.Execute()
        If Not DeleteCommand.HasErrors Then
          Return 0
        End If
      End If
    End If
    Return -1
  End Function

  ''' <summary>
  ''' Writes each Auftrag returned by FillCommand as one key line inside a &lt;keys&gt; root in the
  ''' file at path. It returns -1 if the fill fails. Otherwise it returns the file size in bytes,
  ''' read through FileInfo after the writer is closed, so the size includes the declaration and all
  ''' CRLF line ends.
  ''' </summary>
  Public Shared Function FillXml(ByVal path As System.String) As Long
    Dim ds As New DbDataSet

    FillCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
    FillCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
    FillCommand.Fill(ds.DataSet)
    If FillCommand.HasErrors Then
      Return -1
    End If

    ' False as the second argument overwrites an existing file instead of appending. ISO-8859-1
    ' stores one byte per character, so the returned length equals the number of characters
    ' written.
    Dim sr As New IO.StreamWriter(path, False, System.Text.Encoding.GetEncoding("iso-8859-1"))
    sr.Write("<?xml version=""1.0"" encoding=""iso8859-1""?>" + ControlChars.CrLf)
    sr.Write("<keys>" + ControlChars.CrLf)
    For Each dr As DataRow In ds.Rows
      ' FormatKey(dr) runs a separate scalar query for MAN_IK on each row, so a fill of n rows
      ' costs n extra round trips.
      sr.Write("  " + FormatKey(dr) + ControlChars.CrLf)
    Next
    sr.Write("</keys>")
    sr.Close()

    Dim fi As New System.IO.FileInfo(path)
    Return fi.Length
  End Function

  ''' <summary>
  ''' Builds the export text for one Auftrag. It writes the &lt;auftrag&gt; element, then the tariff
  ''' and patient elements from XmlTarif and XmlPatient, then the stored Leistung lines, then one
  ''' &lt;termin&gt; per attended and one &lt;ausfall&gt; per cancelled appointment. A DBNull tar_id
  ''' omits the tariff element and the Leistung lines, and a DBNull pat_id omits the patient
  ''' element. The parts are joined with CRLF.
  ''' </summary>
  Public Shared Function FormatData(ByVal auf_id As Object, ByVal mandant As String, ByVal nummer As Object, ByVal datum As Object, ByVal beginn As Object, ByVal typ As Object, ByVal privat As Object, ByVal dringlich As Object, ByVal entlass As Object, ByVal text As Object, ByVal tar_id As Object, ByVal tar_kurz As Object, ByVal pat_id As Object, ByVal anzahl As Object, ByVal hausbesuch As Object, ByVal vollstaendig As Boolean) As System.String
    Dim ergebnis As String
    ' vollstaendig becomes status="Vollständig" or status="Offen". On the way back in, ParseData
    ' maps "Offen" to 'A' and any other text to 'V', so these two values round-trip.
    If vollstaendig Then
      ergebnis = "Vollständig"
    Else
      ergebnis = "Offen"
    End If
    Dim result As String = "<auftrag" _
    + " mandant=" + DataConvert.Quote(mandant) _
    + " nummer=" + DataConvert.Quote(nummer) _
    + " datum=" + DataConvert.Quote(datum) _
    + " beginn=" + DataConvert.Quote(beginn) _
    + " typ=" + DataConvert.Quote(typ) _
    + " privat=" + DataConvert.Quote(privat) _
    + " dringlich=" + DataConvert.Quote(dringlich) _
    + " entlass=" + DataConvert.Quote(entlass) _
    + " text=" + DataConvert.Quote(text) _
    + " anzahl=" + DataConvert.Quote(anzahl) _
    + " status=" + DataConvert.Quote(ergebnis) _
    + " hausbesuch=" + DataConvert.Quote(hausbesuch) _
    + " />"
    If Not tar_id Is System.DBNull.Value Then
      result = result + ControlChars.CrLf + XmlTarif.FormatData(mandant, tar_kurz.ToString)
    End If
    If Not pat_id Is System.DBNull.Value Then
      result = result + ControlChars.CrLf + XmlPatient.FormatData(mandant, CType(pat_id, Integer))
    End If
    If Not tar_id Is System.DBNull.Value Then
      result = result + FormatLeistungData(auf_id, tar_id)
    End If

    Dim dt As New DbDataSet()

    ' Termine selektieren, die wahrgenommen sind
    FillTerminAuftragCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
    FillTerminAuftragCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
    FillTerminAuftragCommand.GetParameter("@auf_id").ValueObject = auf_id
    FillTerminAuftragCommand.GetParameter("@status").Value = "WAHRGENOMMEN"
    FillTerminAuftragCommand.Fill(dt.DataSet)
    If Not FillTerminAuftragCommand.HasErrors AndAlso dt.Rows.Count > 0 Then
      Dim dv As New DbDataSet()
      GetLeistungNummerCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
      GetLeistungNummerCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
      GetLeistungNummerCommand.GetParameter("@tar_id").ValueObject = tar_id
      ' Only group appointments are deduplicated. The key joins TER_BEGINN with the resolved
      ' number, so two group appointments at the same begin time that resolve to the same number
      ' produce one <termin>. Appointments of a single Leistung are written every time. The second
      ' pass below uses a fresh list, so a <termin> and an <ausfall> with the same key are both
      ' written.
      Dim writtenKeys As New ArrayList
      For Each dr As DataRow In dt.Rows
        ' Leistung zu Termin suchen
        dv.Clear()
        If dr("TER_LGR_ID") Is System.DBNull.Value Then
          ' Leistung
          GetLeistungNummerCommand.GetParameter("@ref_id").ValueObject = dr("TER_LEI_ID")
          GetLeistungNummerCommand.GetParameter("@typ").ValueObject = 1
        Else
          ' Gruppe
          GetLeistungNummerCommand.GetParameter("@ref_id").ValueObject = dr("TER_LGR_ID")
          GetLeistungNummerCommand.GetParameter("@typ").ValueObject = 2
        End If
        GetLeistungNummerCommand.Fill(dv.DataSet)
        ' An appointment whose number cannot be resolved, because the lookup failed or returned no
        ' row, is left out of the export.
        If Not GetLeistungNummerCommand.HasErrors AndAlso dv.Rows.Count > 0 Then
          Dim element As String = "<termin" _
              + " datum=" + DataConvert.Quote(dr("TER_BEGINN")) _
              + " mitarbeiter=" + DataConvert.Quote(dr("TER_MIT_KURZ")) _
              + " hausbesuch=" + DataConvert.Quote(dr("TER_HAUSBESUCH")) _
              + " videobehandlung=" + DataConvert.Quote(dr("TER_VIDEOBEHANDLUNG")) _
              + " leistungen=""" + dv.GetString("NUMMER") + """ />"
          Dim elementKey As String = "datum=" + DataConvert.Quote(dr("TER_BEGINN")) _
              + " leistungen=""" + dv.GetString("NUMMER") + """"
          If dr("TER_LGR_ID") Is System.DBNull.Value Then
            result = result + ControlChars.CrLf + element
          Else
            If Not writtenKeys.Contains(elementKey) Then
              result = result + ControlChars.CrLf + element
            End If
            writtenKeys.Add(elementKey)
          End If
        End If
      Next
    End If

    ' Termine selektieren, die ausgefallen sind
    dt.Clear()
    FillTerminAuftragCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
    FillTerminAuftragCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
    FillTerminAuftragCommand.GetParameter("@auf_id").ValueObject = auf_id
    FillTerminAuftragCommand.GetParameter("@status").Value = "AUSGEFALLEN"
    FillTerminAuftragCommand.Fill(dt.DataSet)
    If Not FillTerminAuftragCommand.HasErrors AndAlso dt.Rows.Count > 0 Then
      Dim dv As New DbDataSet()
      GetLeistungNummerCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
      GetLeistungNummerCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
      GetLeistungNummerCommand.GetParameter("@tar_id").ValueObject = tar_id
      Dim writtenKeys As New ArrayList
      For Each dr As DataRow In dt.Rows
        ' Leistung zu Termin suchen
        dv.Clear()
        If dr("TER_LGR_ID") Is System.DBNull.Value Then
          ' Leistung
          GetLeistungNummerCommand.GetParameter("@ref_id").ValueObject = dr("TER_LEI_ID")
          GetLeistungNummerCommand.GetParameter("@typ").ValueObject = 1
        Else
          ' Gruppe
          GetLeistungNummerCommand.GetParameter("@ref_id").ValueObject = dr("TER_LGR_ID")
          GetLeistungNummerCommand.GetParameter("@typ").ValueObject = 2
        End If
        GetLeistungNummerCommand.Fill(dv.DataSet)
        If Not GetLeistungNummerCommand.HasErrors AndAlso dv.Rows.Count > 0 Then
          Dim element As String = "<ausfall " _
              + " datum=" + DataConvert.Quote(dr("TER_BEGINN")) _
              + " mitarbeiter=" + DataConvert.Quote(dr("TER_MIT_KURZ")) _
              + " hausbesuch=" + DataConvert.Quote(dr("TER_HAUSBESUCH")) _
              + " videobehandlung=" + DataConvert.Quote(dr("TER_VIDEOBEHANDLUNG")) _
              + " leistungen=""" + dv.GetString("NUMMER") + """ />"
          Dim elementKey As String = "datum=" + DataConvert.Quote(dr("TER_BEGINN")) _
              + " leistungen=""" + dv.GetString("NUMMER") + """"
          If dr("TER_LGR_ID") Is System.DBNull.Value Then
            result = result + ControlChars.CrLf + element
          Else
            If Not writtenKeys.Contains(elementKey) Then
              result = result + ControlChars.CrLf + element
            End If
            writtenKeys.Add(elementKey)
          End If
        End If
      Next
    End If

    Return result
  End Function

  ''' <summary>
  ''' Adapts an ST_AUFTRAG row to the public FormatData. MAN_IK comes from a separate scalar query
  ''' on AUF_MAN_ID. vollstaendig is true when AUF_STATUS is 'V'. privat is 1 only for AUF_TYP
  ''' PRIVAT, so BARVERKAUF and BG rows export privat="0" beside their numeric typ.
  ''' </summary>
  Private Shared Function FormatData(ByVal dr As DataRow) As System.String
    Dim sql As String = "Select MAN_IK from ST_MANDANT where MAN_ID = " + DataConvert.Write(dr("AUF_MAN_ID"))
    Dim vollstaendig As Boolean = DataConvert.ReadString(dr("AUF_STATUS")) = "V"
    Dim privat As Integer = 0
    If DataConvert.ReadInteger(dr("AUF_TYP")) = AuftragTyp.PRIVAT Then
      privat = 1
    End If
    Return FormatData( _
      dr("AUF_ID"), _
      DbCommand.ExecuteScalar(sql, True).ToString, _
      dr("AUF_NUMMER"), _
      dr("AUF_DATUM"), _
      dr("AUF_BEGINN"), _
      dr("AUF_TYP"), _
      privat, _
      dr("AUF_DRINGLICH"), _
      dr("AUF_ENTLASS"), _
      dr("AUF_TEXT"), _
      dr("AUF_TAR_ID"), _
      dr("AUF_TAR_KURZ"), _
      dr("AUF_PAT_ID"), _
      dr("AUF_ANZAHL"), _
      dr("AUF_HAUSBESUCH"), _
      vollstaendig)
  End Function

  ''' <summary>
  ''' Key element for one FillXml row. Like the adapter above, it fetches MAN_IK with its own query.
  ''' </summary>
  Private Shared Function FormatKey(ByVal dr As DataRow) As System.String
    Dim sql As String = "Select MAN_IK from ST_MANDANT where MAN_ID = " + DataConvert.Write(dr("AUF_MAN_ID"))
    Return "<auftrag mandant=" + DataConvert.Quote(DbCommand.ExecuteScalar(sql, True)) + " nummer=" + DataConvert.Quote(dr("AUF_NUMMER")) + " />"
  End Function

  ''' <summary>
  ''' The key shape used for ParseData's newKey and in UpdateAuftrag. ParseKey reads back exactly
  ''' the mandant and nummer attributes written here.
  ''' </summary>
  Public Shared Function FormatKey(ByVal mandant As System.String, ByVal nummer As String) As String
    Return "<auftrag mandant=" + DataConvert.Quote(mandant) + " nummer=" + DataConvert.Quote(nummer) + " />"
  End Function

  ''' <summary>
  ''' Turns the stored lines of an Auftrag into &lt;leistung&gt; elements, each preceded by CRLF. It
  ''' returns "" when the fill fails or finds no line. A line whose tariff number lookup yields an
  ''' empty string is dropped.
  ''' </summary>
  Private Shared Function FormatLeistungData(ByVal auf_id As Object, ByVal tar_id As Object) As String
    Dim result As String = ""

    Dim dt As New DbDataSet()

    FillAuftragLeistungCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
    FillAuftragLeistungCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
    FillAuftragLeistungCommand.GetParameter("@auf_id").ValueObject = auf_id
    FillAuftragLeistungCommand.Fill(dt.DataSet)

    If Not FillAuftragLeistungCommand.HasErrors AndAlso dt.Rows.Count > 0 Then
      ' lgrList merges group lines by number and keeps single lines apart. Group lines are keyed
      ' by their tariff number, so a later line of a group with an already seen number is skipped.
      ' Single lines are keyed by their own LeistungST object and so never collide. Example: three
      ' group lines that resolve to number N export once, with the short name and counts of the
      ' first line; two single lines with number M export twice.
      Dim lgrList As New Hashtable
      Dim leistungen As New ArrayList
      For Each dr As DataRow In dt.Rows
        Dim lgr_id As Integer = DataConvert.ReadInteger(dr("ALE_LGR_ID"))
        GetTarifLeistungCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        GetTarifLeistungCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        GetTarifLeistungCommand.GetParameter("@tar_id").ValueObject = tar_id
        GetTarifLeistungCommand.GetParameter("@lei_id").ValueObject = dr("ALE_LEI_ID")
        GetTarifLeistungCommand.GetParameter("@lgr_id").ValueObject = lgr_id
        Dim nr As String = DataConvert.ReadString(GetTarifLeistungCommand.ExecuteScalar)
        If nr > "" Then
          If lgr_id = 0 OrElse Not lgrList.Contains(nr) Then
            Dim l As New LeistungST
            ' Group lines export the group's short name (ALE_LGR_KURZ), and single lines export
            ' the short name of the referenced Leistung (ALE_REF_KURZ).
            If lgr_id > 0 Then
              l.Kurz = DataConvert.ReadString(dr("ALE_LGR_KURZ"))
            Else
              l.Kurz = DataConvert.ReadString(dr("ALE_REF_KURZ"))
            End If
            l.Add(nr)

            l.Anzahl = DataConvert.ReadInteger(dr("ALE_ANZAHL"))
            l.FrequenzVon = DataConvert.ReadInteger(dr("ALE_FREQUENZVON"))
            l.FrequenzBis = DataConvert.ReadInteger(dr("ALE_FREQUENZBIS"))
            l.Vorrangig = DataConvert.ReadInteger(dr("ALE_VORRANGIG"))
            l.BlankoIntervalle = DataConvert.ReadInteger(dr("ALE_BLANKO_INTERVALLE"))
            l.BlankoExtern = DataConvert.ReadInteger(dr("ALE_BLANKO_EXTERN"))

            If (lgr_id > 0) Then
              lgrList.Add(nr, l)
              leistungen.Add(l)
            Else
              lgrList.Add(l, l)
              leistungen.Add(l)
            End If
          End If
        End If
      Next
      ' The output follows the stored line order. Each LeistungST writes one element for each
      ' entry in its Nummer list.
      For Each l As LeistungST In leistungen
        For Each nr As String In l.Nummer
          result = result + ControlChars.CrLf + "<leistung" _
              + " kurz=""" + l.Kurz + """" _
              + " nummer=""" + nr + """" _
              + " anzahl=""" + l.Anzahl.ToString + """" _
              + " frequenzvon=""" + l.FrequenzVon.ToString + """" _
              + " frequenzbis=""" + l.FrequenzBis.ToString + """" _
              + " vorrangig=""" + l.Vorrangig.ToString + """" _
              + " blanko_intervalle=""" + l.BlankoIntervalle.ToString + """" _
              + " blanko_extern=""" + l.BlankoExtern.ToString + """" _
              + " /> "
        Next
      Next
    End If

    Return result
  End Function

  Private Shared Sub InsertLeistung(ByVal auf_id As Object, ByVal auf_anzahl As Object, ByVal auf_blanko As Object, ByVal tar_id As Object, ByVal data As String)
    Dim auftragLeistungList As New LeistungSPCollection

    InsertAuftragLeistungCommand.ClearParameters()
    InsertAuftragLeistungCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
    InsertAuftragLeistungCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
    InsertAuftragLeistungCommand.GetParameter("@auf_id").ValueObject = auf_id

    ' Reads data as an XML fragment and handles only elements named leistung. Count attributes go
    ' through Int32.Parse outside any Try, so non-numeric text throws out of this method before
    ' anything is inserted. Empty attribute values keep the LeistungSP defaults.
    Dim xreader As New Xml.XmlTextReader(data, Xml.XmlNodeType.Element, Nothing)
    While xreader.Read()
      Select Case xreader.Name
        Case "leistung"

          Dim leistung As New LeistungSP
          For i As Integer = 0 To xreader.AttributeCount - 1
            xreader.MoveToAttribute(i)
            Select Case xreader.Name
              Case "nummer"
                leistung.Nummer.Add(xreader.Value)
              Case "anzahl"
                If xreader.Value > "" Then
                  leistung.Anzahl = Int32.Parse(xreader.Value)
                End If
              Case "offen"
                If xreader.Value > "" Then
                  leistung.Offen = Int32.Parse(xreader.Value)
                End If
              Case "vorrangig"
                If xreader.Value > "" Then
                  leistung.Vorrangig = Int32.Parse(xreader.Value)
                End If
              Case "blanko_intervalle"
                If xreader.Value > "" Then
                  leistung.BlankoIntervalle = Int32.Parse(xreader.Value)
                End If
              Case "blanko_extern"
                If xreader.Value > "" Then
                  leistung.BlankoExtern = Int32.Parse(xreader.Value)
                End If
            End Select
          Next
          ' Externally given blank entries are added to the open count before any split. For
          ' example, anzahl 10, offen 4 and blanko_extern 2 give Offen 6.
          If leistung.BlankoExtern > 0 Then
            leistung.Offen += leistung.BlankoExtern
          End If

          If DataConvert.ReadBoolean(auf_blanko) Then
            ' HKP/BKP

            Try
              ' Interval split, for example with anzahl 12, blanko_intervalle 3 and blanko_extern
              ' 6. intervallAnzahl is 6 / 3 = 2 and newAnzahl is 12 \ 3 = 4. The loop runs for k =
              ' 1 To 12 \ 4 - 1, which is twice, and builds two further entries from leistung with
              ' BlankoExtern 2 each, while blankoExtern falls from 6 to 4 to 2. The original entry
              ' then takes the last 2. The result is three entries of Anzahl 4 with BlankoExtern 2
              ' each.
              Dim auftragAnzahl As Integer = leistung.Anzahl
              Dim blankoIntervalle As Integer = leistung.BlankoIntervalle
              Dim blankoExtern As Integer = leistung.BlankoExtern
              Dim intervallAnzahl As Integer = blankoExtern
              If blankoIntervalle > 0 Then
                ' The / operator divides as Double, and the assignment to Integer rounds half to
                ' even. So blanko_extern 5 with 2 intervals gives 2, and 7 with 2 intervals gives
                ' 4. With no intervals, each entry may take all external entries.
                intervallAnzahl = blankoExtern / blankoIntervalle
              End If

              ' The split needs a count greater than the interval number and evenly divisible by
              ' it. Anzahl 10 with 3 intervals stays one entry of 10.
              If auftragAnzahl > 0 AndAlso blankoIntervalle > 0 AndAlso auftragAnzahl > blankoIntervalle AndAlso auftragAnzahl Mod blankoIntervalle = 0 Then
                Dim newAnzahl As Integer = auftragAnzahl \ blankoIntervalle
                leistung.Anzahl = newAnzahl
                For k As Integer = 1 To auftragAnzahl \ newAnzahl - 1
                  Dim leistung2 As New LeistungSP(leistung)

                  If blankoExtern > 0 Then
                    If blankoExtern >= intervallAnzahl Then
                      leistung2.BlankoExtern = intervallAnzahl
                      blankoExtern -= intervallAnzahl
                    Else
                      leistung2.BlankoExtern = blankoExtern
                      blankoExtern = 0
                    End If
                  Else
                    leistung2.BlankoExtern = 0
                  End If
                  auftragLeistungList.Add(leistung2)
                Next
              End If
              ' The original entry takes at most intervallAnzahl of the remaining external
              ' entries. With no remainder left, it is set to 0.
              If blankoExtern > 0 Then
                If blankoExtern >= intervallAnzahl Then
                  leistung.BlankoExtern = intervallAnzahl
                  blankoExtern -= intervallAnzahl
                Else
                  leistung.BlankoExtern = blankoExtern
                  blankoExtern = 0
                End If
              Else
                leistung.BlankoExtern = 0
              End If
            Catch
            End Try
          Else
            ' Anzahl wird auf mehrere Verordnungen verteilt
            Try
              ' Split by the Auftrag's own count, for example with auf_anzahl 6 and leistung
              ' anzahl 18 and offen 18. verordnungen is 18 \ 6 - 1 = 2, Anzahl becomes 6, and
              ' Offen becomes 18 / 3 = 6. CInt throws for an empty or DBNull count, and the Catch
              ' then leaves the entry as it is.
              Dim auftragAnzahl As Integer = CInt(auf_anzahl)
              If auftragAnzahl > 0 AndAlso leistung.Anzahl > auftragAnzahl AndAlso leistung.Anzahl Mod auftragAnzahl = 0 Then
                Dim verordnungen As Integer = leistung.Anzahl \ auftragAnzahl - 1
                leistung.Anzahl = auftragAnzahl
                leistung.Offen = leistung.Offen / (verordnungen + 1)
                For k As Integer = 1 To verordnungen
                  ' The same leistung object is added verordnungen times here and once more after
                  ' the branch, so in the example it appears three times in the list.
                  auftragLeistungList.Add(leistung)
                Next
              End If
            Catch
            End Try
          End If
          auftragLeistungList.Add(leistung)
        Case Else
      End Select
    End While
    xreader.Close()

    ' Aufteilung von kombinierten Leistungsnummern
    Dim auftragLeistungStList As New LeistungSTCollection
    ' Combination step, used only for Auftrage that are not blank. UDF_FIND_KOMBI_LEISTUNG
    ' receives the collection's DisplayMember and the tariff id and returns a Leistung id, or 0
    ' when no combination applies. The SQL uses '?' placeholders, so the two parameters bind by
    ' position in the order they are added.
    If Not DataConvert.ReadBoolean(auf_blanko) Then
      ' Kombinationsnummer
      Dim cmd2 As New DbCommand
      cmd2.CommandType = CommandType.Text
      cmd2.CommandText = "Select dbo.UDF_FIND_KOMBI_LEISTUNG(?,?)"
      cmd2.Parameters.Add(New DbParameter("@TaskString", GetType(String), auftragLeistungList.DisplayMember))
      cmd2.Parameters.Add(New DbParameter("@TarifId", GetType(Integer), tar_id))
      Dim leiId As Integer = CInt(cmd2.ExecuteScalar)
      If Not leiId = 0 Then
        cmd2.CommandText = "Select TLE_NUMMER FROM ST_TARIF_LEISTUNG WHERE TLE_LEI_ID = " + leiId.ToString + " And TLE_TAR_ID = " + tar_id.ToString
        Dim ds2 As New DataSet
        cmd2.Fill(ds2)

        ' For each tariff number of the combination, the first entry containing that number is
        ' removed from the list. Anzahl and Offen come from the last entry removed, and both stay
        ' 1 when no entry matched. The combined Leistung goes first into the result, so it gets
        ' @folge 1.
        Dim anzahl As Integer = 1
        Dim offen As Integer = 1
        For Each dr As DataRow In ds2.Tables(0).Rows
          For Each slp As LeistungSP In auftragLeistungList
            If slp.Nummer.Contains(dr("TLE_NUMMER")) Then
              anzahl = slp.Anzahl
              offen = slp.Offen
              auftragLeistungList.Remove(slp)
              Exit For
            End If
          Next
        Next

        Dim stl As New LeistungST
        stl.Typ = LeistungsTyp.l
        stl.Id = leiId
        stl.Anzahl = anzahl
        stl.Offen = offen
        auftragLeistungStList.Add(stl)
      End If
    End If

    ' Verrechnungssystematik

    Dim resolved As LeistungSP
    ' Resolution loop. Each pass resolves at most one entry and then restarts from the front of
    ' the list. A pass that resolves nothing ends the loop and leaves the unresolved entries in
    ' the list. When every entry resolves, n entries take n passes, with up to n·(n+1)/2 entry
    ' checks, each of one or two lookups.
    While auftragLeistungList.Count > 0
      resolved = Nothing
      For Each slt As LeistungSP In auftragLeistungList
        Dim refId As Integer = 0
        ' The '??' test chooses the Extra lookup, which compares characters 3 to 7 only. All other
        ' numbers must match the tariff number exactly.
        If slt.DisplayMember.Length = 7 AndAlso slt.DisplayMember.Substring(0, 2) = "??" Then
          GetLeistungExtraCommand.GetParameter("@tar_id").ValueObject = tar_id
          GetLeistungExtraCommand.GetParameter("@nummer").Value = slt.DisplayMember
          refId = CInt(GetLeistungExtraCommand.ExecuteScalar)
        Else
          GetLeistungCommand.GetParameter("@tar_id").ValueObject = tar_id
          GetLeistungCommand.GetParameter("@nummer").Value = slt.DisplayMember
          refId = CInt(GetLeistungCommand.ExecuteScalar)
        End If
        If refId > 0 Then
          Dim stl As New LeistungST
          stl.Typ = LeistungsTyp.l
          stl.Id = refId
          stl.Anzahl = slt.Anzahl
          stl.Offen = slt.Offen
          stl.Vorrangig = slt.Vorrangig
          stl.BlankoIntervalle = slt.BlankoIntervalle
          stl.BlankoExtern = slt.BlankoExtern
          stl.Nummer.AddRange(slt.Nummer)
          auftragLeistungStList.Add(stl)
          resolved = slt
          Exit For
        Else
          ' The group lookup runs only when the Leistung lookup returned 0, so for a number that
          ' matches both, the Leistung wins and the entry becomes LeistungsTyp l.
          If slt.DisplayMember.Length = 7 AndAlso slt.DisplayMember.Substring(0, 2) = "??" Then
            GetLeistungsgruppeExtraCommand.GetParameter("@tar_id").ValueObject = tar_id
            GetLeistungsgruppeExtraCommand.GetParameter("@nummer").Value = slt.DisplayMember
            refId = CInt(GetLeistungsgruppeExtraCommand.ExecuteScalar)
          Else
            GetLeistungsgruppeCommand.GetParameter("@tar_id").ValueObject = tar_id
            GetLeistungsgruppeCommand.GetParameter("@nummer").Value = slt.DisplayMember
            refId = CInt(GetLeistungsgruppeCommand.ExecuteScalar)
          End If
          If refId > 0 Then
            Dim stl As New LeistungST
            stl.Typ = LeistungsTyp.lg
            stl.Id = refId
            stl.Anzahl = slt.Anzahl
            stl.Offen = slt.Offen
            stl.Vorrangig = slt.Vorrangig
            stl.BlankoIntervalle = slt.BlankoIntervalle
            stl.BlankoExtern = slt.BlankoExtern
            stl.Nummer.AddRange(slt.Nummer)
            auftragLeistungStList.Add(stl)
            resolved = slt
            Exit For
          End If
        End If
      Next
      If Not resolved Is Nothing Then
        auftragLeistungList.Remove(resolved)
      Else
        Exit While
      End If
    End While

    ' If any unresolved entry has Count 1, the method returns before inserting anything, and the
    ' new Auftrag stays without lines. Unresolved entries with another Count do not stop the
    ' insert and are simply not written.
    For Each sl As LeistungSP In auftragLeistungList
      If sl.Count = 1 Then
        Exit Sub
      End If
    Next

    Dim leistungFolge As Integer = 0
    For Each stl As LeistungST In auftragLeistungStList
      InsertAuftragLeistungCommand.GetParameter("@typ").ValueObject = stl.Typ
      InsertAuftragLeistungCommand.GetParameter("@ref_id").ValueObject = stl.Id
      InsertAuftragLeistungCommand.GetParameter("@anzahl").ValueObject = stl.Anzahl
      InsertAuftragLeistungCommand.GetParameter("@offen").ValueObject = stl.Offen
      InsertAuftragLeistungCommand.GetParameter("@vorrangig").ValueObject = stl.Vorrangig
      InsertAuftragLeistungCommand.GetParameter("@blanko_intervalle").ValueObject = stl.BlankoIntervalle
      InsertAuftragLeistungCommand.GetParameter("@blanko_extern").ValueObject = stl.BlankoExtern
      leistungFolge += 1
      InsertAuftragLeistungCommand.GetParameter("@folge").ValueObject = leistungFolge
      InsertAuftragLeistungCommand.GetParameter("@unzip").ValueObject = 1
      InsertAuftragLeistungCommand.Execute()
    Next

  End Sub

  ''' <summary>
  ''' Copies the attributes of &lt;auftrag&gt; elements in data into the parameters of command,
  ''' which is InsertCommand or UpdateCommand. Through ByRef arguments it returns the key of the
  ''' parsed Auftrag, the resolved tariff id (0 if none) and the letzter date (Date.MinValue if
  ''' absent or unreadable). It also sets the name and birth-date parameters of
  ''' XmlPatient.SelectCommand and runs that lookup, which leaves the names there for WriteXml and
  ''' SyncLeistung. Attributes are handled in document order, so each lookup sees only values read
  ''' before it.
  ''' </summary>
  Private Shared Sub ParseData(ByVal data As String, ByVal command As DbCommand, ByRef newKey As String, ByRef tar_id As Object, ByRef letzter As Date)
    Dim mandant As String = String.Empty
    Dim nummer As String = String.Empty
    Dim privat As Boolean = False

    tar_id = 0
    letzter = Date.MinValue

    command.ClearParameters()
    command.GetParameter("@ben_kurz").Value = XmlInterface.UserName
    command.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
    ' @hausbesuch is set to "" before parsing, so that is its value when the XML has no hausbesuch
    ' attribute.
    command.GetParameter("@hausbesuch").Value = ""

    ' deDE parses amounts with a decimal comma, so "12,50" reads as 12.50.
    Dim deDE As New CultureInfo("de-DE")

    Dim xreader As New Xml.XmlTextReader(data, Xml.XmlNodeType.Element, Nothing)
    While xreader.Read()
      Select Case xreader.Name
        Case "auftrag"
          For i As Integer = 0 To xreader.AttributeCount - 1
            xreader.MoveToAttribute(i)
            Select Case xreader.Name
              Case "mandant"

                ' Mandant

                mandant = xreader.Value
                ' @ik and @nummer exist only on InsertCommand. UpdateCommand identifies the row by
                ' @id, which WriteXml sets after this method returns.
                If command.Parameters.Contains("@ik") Then
                  command.GetParameter("@ik").Value = mandant
                End If
              Case "nummer"

                ' Nummer

                nummer = xreader.Value
                If command.Parameters.Contains("@nummer") Then
                  command.GetParameter("@nummer").Value = nummer
                End If
              ' art takes precedence over privat in either order. An art seen first sets privat =
              ' True, so a later privat attribute is ignored. An art seen later simply overwrites
              ' @typ.
              Case "art" ' B,P,U,""
                Select Case xreader.Value
                  Case "B"
                    command.GetParameter("@typ").ValueObject = AuftragTyp.BARVERKAUF
                  Case "P"
                    command.GetParameter("@typ").ValueObject = AuftragTyp.PRIVAT
                  Case "U"
                    command.GetParameter("@typ").ValueObject = AuftragTyp.BG
                  Case Else
                    command.GetParameter("@typ").ValueObject = AuftragTyp.KASSE
                End Select
                privat = True
              ' privat 1 maps to PRIVAT, 2 to BARVERKAUF, and any other value to KASSE.
              Case "privat" ' 0,1
                If Not privat Then
                  If xreader.Value = "1" Then
                    command.GetParameter("@typ").ValueObject = AuftragTyp.PRIVAT
                  Else
                    If xreader.Value = "2" Then
                      command.GetParameter("@typ").ValueObject = AuftragTyp.BARVERKAUF
                    Else
                      command.GetParameter("@typ").ValueObject = AuftragTyp.KASSE
                    End If
                  End If
                End If
              Case "datum"

                ' Ausstelldatum

                command.GetParameter("@datum").Value = xreader.Value
              Case "beginn"

                ' Beginn der Behandlungstage

                command.GetParameter("@beginn").Value = xreader.Value
              Case "text"

                ' Kurztext

                command.GetParameter("@text").Value = xreader.Value
              Case "tarif"

                ' Kürzel Leistungssystematik

                command.GetParameter("@tar_id").Value = ""
                Dim ds As New DbDataSet
                XmlTarif.SelectCommand.GetParameter("@ik").Value = mandant
                XmlTarif.SelectCommand.GetParameter("@kurz").Value = xreader.Value
                XmlTarif.SelectCommand.Fill(ds.DataSet)
                If Not XmlTarif.SelectCommand.HasErrors AndAlso ds.Rows.Count > 0 Then
                  tar_id = ds.GetInteger("TAR_ID")
                  command.GetParameter("@tar_id").ValueObject = tar_id
                End If
              Case "nachname"

                ' Nachname

                XmlPatient.SelectCommand.GetParameter("@nachname").Value = xreader.Value
              Case "vorname"

                ' Vorname

                XmlPatient.SelectCommand.GetParameter("@vorname").Value = xreader.Value
              Case "geburtsdatum"

                ' Geburtsdatum

                Dim ds As New DbDataSet
                XmlPatient.SelectCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
                XmlPatient.SelectCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
                XmlPatient.SelectCommand.GetParameter("@geburtsdatum").Value = xreader.Value
                ' @pat_id is set only when the lookup finds a patient. Otherwise it keeps its
                ' value from before, which is whatever ClearParameters left.
                XmlPatient.SelectCommand.Fill(ds.DataSet)
                If Not XmlPatient.SelectCommand.HasErrors AndAlso ds.Rows.Count > 0 Then
                  command.GetParameter("@pat_id").ValueObject = ds.GetInteger("PAT_ID")
                End If
              Case "anzahl"
                command.GetParameter("@anzahl").Value = xreader.Value
              Case "dringlich" ' 0,1
                If xreader.Value = "1" Then
                  command.GetParameter("@dringlich").ValueObject = True
                Else
                  command.GetParameter("@dringlich").ValueObject = False
                End If
              Case "entlass" ' 0,1
                If xreader.Value = "1" Then
                  command.GetParameter("@entlass").ValueObject = True
                Else
                  command.GetParameter("@entlass").ValueObject = False
                End If
              Case "frequenzart" ' W,M,""
                command.GetParameter("@frequenzart").Value = xreader.Value
              Case "frequenzvon"
                command.GetParameter("@frequenzvon").Value = xreader.Value
              Case "frequenzbis"
                command.GetParameter("@frequenzbis").Value = xreader.Value
              Case "letzter" ' TT.MM.JJJJ
                Try
                  If xreader.Value > "" Then
                    ' Date.Parse uses the current culture, not deDE, so a TT.MM.JJJJ value reads
                    ' correctly only under a culture with that order. A failure is swallowed and
                    ' letzter stays Date.MinValue.
                    letzter = Date.Parse(xreader.Value)
                  End If
                Catch
                End Try
              Case "termine"
                ' UpdateCommand stores termine in @termine. InsertCommand has no such parameter,
                ' so termine fills @extern only while @extern's Value is still "". An extern
                ' attribute read earlier therefore wins, and one read later overwrites it anyway.
                If command.Parameters.Contains("@termine") Then
                  command.GetParameter("@termine").Value = xreader.Value
                Else
                  If command.GetParameter("@extern").Value = "" Then
                    command.GetParameter("@extern").Value = xreader.Value
                  End If
                End If
              Case "extern"
                command.GetParameter("@extern").Value = xreader.Value
              Case "vollstaendig" ' 0,1
                ' Only UpdateCommand has @status, so an insert ignores vollstaendig and status.
                ' vollstaendig 1 gives 'V' and any other value gives 'A'.
                If command.Parameters.Contains("@status") Then
                  If xreader.Value = "1" Then
                    command.GetParameter("@status").Value = "V"
                  Else
                    command.GetParameter("@status").Value = "A"
                  End If
                End If
              Case "status" ' Offen,Vollständig
                If command.Parameters.Contains("@status") Then
                  ' "Offen" gives 'A' and any other text gives 'V', including an empty value.
                  If xreader.Value = "Offen" Then
                    command.GetParameter("@status").Value = "A"
                  Else
                    command.GetParameter("@status").Value = "V"
                  End If
                End If
              Case "hausbesuch" ' 0,1
                If xreader.Value = "1" Then
                  command.GetParameter("@hausbesuch").ValueObject = True
                Else
                  command.GetParameter("@hausbesuch").ValueObject = False
                End If
              Case "voranschlag"
                Dim znumber As Decimal = 0
                ' AllowDecimalPoint alone permits no sign, surrounding blanks or thousands
                ' separators. So "-5,00" or "1.200,00" fail to parse and leave the parameter
                ' unchanged.
                If Decimal.TryParse(xreader.Value, Globalization.NumberStyles.AllowDecimalPoint, deDE, znumber) Then
                  command.GetParameter("@voranschlag").ValueObject = znumber
                End If
              Case "zuzahlung"
                Dim znumber As Decimal = 0
                If Decimal.TryParse(xreader.Value, Globalization.NumberStyles.AllowDecimalPoint, deDE, znumber) Then
                  command.GetParameter("@zuzahlung").ValueObject = znumber
                End If
              Case "zuz_status"
                command.GetParameter("@zuz_status").Value = xreader.Value
              Case "zuz_betrag"
                Dim znumber As Decimal = 0
                If Decimal.TryParse(xreader.Value, Globalization.NumberStyles.AllowDecimalPoint, deDE, znumber) Then
                  command.GetParameter("@zuz_betrag").ValueObject = znumber
                End If
              Case "blanko" ' 0,1
                If xreader.Value = "1" Then
                  command.GetParameter("@blanko").ValueObject = True
                Else
                  command.GetParameter("@blanko").ValueObject = False
                End If
              Case "blanko_gelb"
                command.GetParameter("@blanko_gelb").Value = xreader.Value
              Case "blanko_rot"
                command.GetParameter("@blanko_rot").Value = xreader.Value
              Case "blanko_extern"
                command.GetParameter("@blanko_extern").Value = xreader.Value
            End Select
          Next
          ' newKey is assigned only when an <auftrag> element is read. With several such elements,
          ' the last one sets it.
          newKey = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + ControlChars.CrLf + FormatKey(mandant, nummer)
        Case "termin"
          For i As Integer = 0 To xreader.AttributeCount - 1
            xreader.MoveToAttribute(i)
            Select Case xreader.Name
              Case "extern"
                Try
                  ' Lowers @extern by the listed days that already hold appointments. For example,
                  ' @extern 5 and extern="01.03.2024 08.03.2024 15.03.2024", where two of those
                  ' days are stored, gives 3. Only whole dates parse correctly here, because the
                  ' stored days are at midnight and ArrayList.Contains compares the exact Date
                  ' values. @extern must already hold a number: CInt throws for "" and the Catch
                  ' leaves @extern unchanged. A date that does not parse also ends in the Catch.
                  Dim extern As Integer = CInt(command.GetParameter("@extern").ValueObject)

                  Dim termine = xreader.Value.Split(" "c)
                  Dim terminDates As New ArrayList
                  Dim deCulture As CultureInfo = Globalization.CultureInfo.CreateSpecificCulture("de-DE")
                  For Each termin In termine
                    terminDates.Add(Date.Parse(termin, deCulture))
                  Next

                  ' Bestehende Behandlungstage aus der DB übernehmen
                  Dim ds As New DbDataSet
                  FillAuftragTerminCommand.GetParameter("@ik").Value = mandant
                  FillAuftragTerminCommand.GetParameter("@nummer").Value = nummer
                  FillAuftragTerminCommand.Fill(ds.DataSet)
                  If Not FillAuftragTerminCommand.HasErrors AndAlso ds.Rows.Count > 0 Then
                    For Each dr As DataRow In ds.Rows
                      If terminDates.Contains(DataConvert.ReadDateTime(dr("TER_DATUM"))) Then
                        extern -= 1
                      End If
                    Next
                  End If

                  ' The result never goes below 0, even when more listed days are stored than
                  ' @extern counted.
                  If extern < 0 Then
                    extern = 0
                  End If
                  command.GetParameter("@extern").ValueObject = extern
                Catch
                End Try
            End Select
          Next
      End Select
    End While
    xreader.Close()
  End Sub

  ''' <summary>
  ''' Reads mandant and nummer from the attributes of the first element in key; MoveToContent skips
  ''' the XML declaration. Missing attributes leave both values "", and other attributes are
  ''' ignored.
  ''' </summary>
  Private Shared Sub ParseKey(ByVal key As String, ByRef mandant As String, ByRef nummer As String)
    mandant = ""
    nummer = ""
    Dim xreader As New Xml.XmlTextReader(key, Xml.XmlNodeType.Element, Nothing)
    xreader.MoveToContent()
    For i As Integer = 0 To xreader.AttributeCount - 1
      xreader.MoveToAttribute(i)
      Select Case xreader.Name
        Case "mandant"
          mandant = xreader.Value
        Case "nummer"
          nummer = xreader.Value
      End Select
    Next
    xreader.Close()
  End Sub

  ''' <summary>
  ''' On success, data receives the XML declaration followed by the export of the first matching
  ''' row, and the return value is its length in characters. When the lookup fails or finds nothing,
  ''' the method returns -1 and leaves data untouched.
  ''' </summary>
  Public Shared Function ReadXml(ByVal key As String, ByRef data As String, ByVal len As Integer) As Integer
    Dim mandant As String = String.Empty
    Dim nummer As String = String.Empty
    ParseKey(key, mandant, nummer)

    Dim ds As New DbDataSet
    SelectCommand.GetParameter("@ik").Value = mandant
    SelectCommand.GetParameter("@nummer").Value = nummer
    SelectCommand.Fill(ds.DataSet)
    If Not SelectCommand.HasErrors AndAlso ds.Rows.Count > 0 Then
      data = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + ControlChars.CrLf + FormatData(ds.Rows(0))
      Return data.Length
    End If
    Return -1
  End Function

  ''' <summary>
  ''' Rewrites the lines of an existing Auftrag from data. If it has no stored lines yet, the work
  ''' goes to InsertLeistung and the method returns True. Otherwise it rebuilds the lines as
  ''' InsertLeistung does, adjusting the open counts against the stored lines and booked
  ''' appointments. It then deletes all stored lines, inserts the new ones and recalculates the
  ''' Auftrag. It returns False after a rewrite and also when it refuses one, so WriteXml runs
  ''' SyncLeistung outside singleMode only after a first insert of lines.
  ''' </summary>
  Private Shared Function UpdateLeistung(ByVal auf_id As Object, ByVal auf_anzahl As Object, ByVal auf_blanko As Object, ByVal tar_id As Object, ByVal data As String) As Boolean
    ' Auftrag bereits vorhanden

    ' Leistungen

    ' Einträge einlesen
    Dim auftragLeistungList As New Hashtable
    Dim auftragOriginalList As New Hashtable
    Dim auftragTerminList As New Hashtable
    ' maxLgrId ends as the shared group id when every stored row is a Leistung row of the same
    ' group. Rows with groups 7 and 7 give 7. Rows with groups 7 and 8, or any group row (lei_id
    ' 0), give 0. Later, an incoming number that resolves to that same group makes the method
    ' return False without any change.
    Dim maxLgrId As Integer = -1

    Dim ds As New DbDataSet
    FillAuftragLeistungCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
    FillAuftragLeistungCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
    FillAuftragLeistungCommand.GetParameter("@auf_id").ValueObject = auf_id
    FillAuftragLeistungCommand.Fill(ds.DataSet)
    If FillAuftragLeistungCommand.HasErrors OrElse ds.Rows Is Nothing OrElse ds.Rows.Count = 0 Then
      InsertLeistung(auf_id, auf_anzahl, auf_blanko, tar_id, data)
      Return True
    Else
      For Each dr As DataRow In ds.Rows
        Dim lei_id As Integer = DataConvert.ReadInteger(dr("ALE_LEI_ID"))
        If lei_id > 0 Then
          ' Leistung
          Dim lgr_id As Integer = DataConvert.ReadInteger(dr("ALE_LGR_ID"))
          If maxLgrId < 0 Then
            maxLgrId = lgr_id
          Else
            If Not lgr_id = maxLgrId Then
              maxLgrId = 0
            End If
          End If
        Else
          ' Tarifgruppe
          maxLgrId = 0
        End If
        Dim anzahl As Integer = DataConvert.ReadInteger(dr("ALE_ANZAHL"))
        Dim offen As Integer = DataConvert.ReadInteger(dr("ALE_OFFEN"))
        ' Only the first row per Leistung id is recorded, and only when appointments are booked
        ' for it. Leistungen without bookings stay out of the three tables and get no adjustment
        ' below.
        If Not auftragLeistungList.Contains(lei_id) Then
          ' Termine zu Patienten bestimmen

          FillTerminCommand.GetParameter("@auf_id").ValueObject = auf_id
          FillTerminCommand.GetParameter("@lei_id").ValueObject = lei_id
          Dim termine As Integer = CInt(FillTerminCommand.ExecuteScalar)

          If termine > 0 Then
            ' Anzahl durch Daten aus der DB überschreiben
            If termine + offen > anzahl Then
              offen = anzahl - termine
            End If
            auftragLeistungList.Add(lei_id, anzahl)
            auftragOriginalList.Add(lei_id, offen)
            auftragTerminList.Add(lei_id, termine)
          End If
        End If
      Next

      ' Einträge neu anlegen
      Dim auftragLeistungSPList As New LeistungSPCollection
      InsertAuftragLeistungCommand.ClearParameters()
      InsertAuftragLeistungCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
      InsertAuftragLeistungCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
      InsertAuftragLeistungCommand.GetParameter("@auf_id").ValueObject = auf_id
      Dim xreader As New Xml.XmlTextReader(data, Xml.XmlNodeType.Element, Nothing)
      While xreader.Read()
        Select Case xreader.Name
          Case "leistung"

            Dim leistung As New LeistungSP
            For i As Integer = 0 To xreader.AttributeCount - 1
              xreader.MoveToAttribute(i)
              Select Case xreader.Name
                Case "nummer"
                  leistung.Nummer.Add(xreader.Value)
                Case "anzahl"
                  If xreader.Value > "" Then
                    leistung.Anzahl = Int32.Parse(xreader.Value)
                  End If
                Case "offen"
                  If xreader.Value > "" Then
                    leistung.Offen = Int32.Parse(xreader.Value)
                  End If
                Case "vorrangig"
                  If xreader.Value > "" Then
                    leistung.Vorrangig = Int32.Parse(xreader.Value)
                  End If
                Case "blanko_intervalle"
                  If xreader.Value > "" Then
                    leistung.BlankoIntervalle = Int32.Parse(xreader.Value)
                  End If
                Case "blanko_extern"
                  If xreader.Value > "" Then
                    leistung.BlankoExtern = Int32.Parse(xreader.Value)
                  End If
              End Select
            Next
            ' The element parsing and both splits match InsertLeistung, with one difference: the
            ' split by the Auftrag's count leaves Offen undivided here.
            If leistung.BlankoExtern > 0 Then
              leistung.Offen += leistung.BlankoExtern
            End If

            If DataConvert.ReadBoolean(auf_blanko) Then
              ' HKP/BKP

              Try
                Dim auftragAnzahl As Integer = leistung.Anzahl
                Dim blankoIntervalle As Integer = leistung.BlankoIntervalle
                Dim blankoExtern As Integer = leistung.BlankoExtern
                Dim intervallAnzahl As Integer = blankoExtern
                If blankoIntervalle > 0 Then
                  intervallAnzahl = blankoExtern / blankoIntervalle
                End If

                If auftragAnzahl > 0 AndAlso blankoIntervalle > 0 AndAlso auftragAnzahl > blankoIntervalle AndAlso auftragAnzahl Mod blankoIntervalle = 0 Then
                  Dim newAnzahl As Integer = auftragAnzahl \ blankoIntervalle
                  leistung.Anzahl = newAnzahl
                  For k As Integer = 1 To auftragAnzahl \ newAnzahl - 1
                    Dim leistung2 As New LeistungSP(leistung)

                    If blankoExtern > 0 Then
                      If blankoExtern >= intervallAnzahl Then
                        leistung2.BlankoExtern = intervallAnzahl
                        blankoExtern -= intervallAnzahl
                      Else
                        leistung2.BlankoExtern = blankoExtern
                        blankoExtern = 0
                      End If
                    Else
                      leistung2.BlankoExtern = 0
                    End If
                    auftragLeistungSPList.Add(leistung2)
                  Next
                End If
                If blankoExtern > 0 Then
                  If blankoExtern >= intervallAnzahl Then
                    leistung.BlankoExtern = intervallAnzahl
                    blankoExtern -= blankoIntervalle
                  Else
                    leistung.BlankoExtern = blankoExtern
                    blankoExtern = 0
                  End If
                Else
                  leistung.BlankoExtern = 0
                End If
              Catch
              End Try
            Else
              ' Anzahl wird auf mehrere Verordnungen verteilt
              Try
                Dim auftragAnzahl As Integer = CInt(auf_anzahl)
                If auftragAnzahl > 0 AndAlso leistung.Anzahl > auftragAnzahl AndAlso leistung.Anzahl Mod auftragAnzahl = 0 Then
                  Dim verordnungen As Integer = leistung.Anzahl \ auftragAnzahl - 1
                  leistung.Anzahl = auftragAnzahl
                  For k As Integer = 1 To verordnungen
                    auftragLeistungSPList.Add(leistung)
                  Next
                End If
              Catch
              End Try
            End If
            auftragLeistungSPList.Add(leistung)
          Case Else
        End Select
      End While
      xreader.Close()

      ' Aufteilung von kombinierten Leistungsnummern
      Dim auftragLeistungStList As New LeistungSTCollection
      ' Combination step as in InsertLeistung, which here also carries Vorrangig from the last
      ' removed entry into the combined Leistung.
      If Not DataConvert.ReadBoolean(auf_blanko) Then
        ' Kombinationsnummer
        Dim cmd2 As New DbCommand
        cmd2.CommandType = CommandType.Text
        cmd2.CommandText = "Select dbo.UDF_FIND_KOMBI_LEISTUNG(?,?)"
        cmd2.Parameters.Add(New DbParameter("@TaskString", GetType(String), auftragLeistungSPList.DisplayMember))
        cmd2.Parameters.Add(New DbParameter("@TarifId", GetType(Integer), tar_id))
        Dim leiId As Integer = CInt(cmd2.ExecuteScalar)
        If Not leiId = 0 Then
          cmd2.CommandText = "Select TLE_NUMMER FROM ST_TARIF_LEISTUNG WHERE TLE_LEI_ID = " + leiId.ToString + " And TLE_TAR_ID = " + tar_id.ToString
          Dim ds2 As New DataSet
          cmd2.Fill(ds2)

          Dim anzahl As Integer = 1
          Dim offen As Integer = 1
          Dim vorrangig As Integer = 0
          For Each dr As DataRow In ds2.Tables(0).Rows
            For Each slp As LeistungSP In auftragLeistungSPList
              If slp.Nummer.Contains(dr("TLE_NUMMER")) Then
                anzahl = slp.Anzahl
                offen = slp.Offen
                vorrangig = slp.Vorrangig
                auftragLeistungSPList.Remove(slp)
                Exit For
              End If
            Next
          Next

          Dim stl As New LeistungST
          stl.Typ = LeistungsTyp.l
          stl.Id = leiId
          stl.Anzahl = anzahl
          stl.Offen = offen
          stl.Vorrangig = vorrangig
          auftragLeistungStList.Add(stl)
        End If
      End If

      ' Verrechnungssystematik
      Dim resolved As LeistungSP
      ' Each pass iterates over a snapshot copied into sltList, so the iteration runs over that
      ' copy while the resolved entry is removed from auftragLeistungSPList after the loop.
      Dim sltList As New ArrayList
      While auftragLeistungSPList.Count > 0
        resolved = Nothing
        sltList.Clear()

        For Each sl As LeistungSP In auftragLeistungSPList
          sltList.Add(sl)
        Next

        For Each slt As LeistungSP In sltList

          Dim refId As Integer = 0

          If slt.DisplayMember.Length = 7 AndAlso slt.DisplayMember.Substring(0, 2) = "??" Then
            GetLeistungExtraCommand.GetParameter("@tar_id").ValueObject = tar_id
            GetLeistungExtraCommand.GetParameter("@nummer").Value = slt.DisplayMember
            refId = CInt(GetLeistungExtraCommand.ExecuteScalar)
          Else
            GetLeistungCommand.GetParameter("@tar_id").ValueObject = tar_id
            GetLeistungCommand.GetParameter("@nummer").Value = slt.DisplayMember
            refId = CInt(GetLeistungCommand.ExecuteScalar)
          End If
          If refId > 0 Then
            Dim stl As New LeistungST
            stl.Typ = LeistungsTyp.l
            stl.Id = refId
            stl.Anzahl = slt.Anzahl
            stl.Vorrangig = slt.Vorrangig
            stl.BlankoIntervalle = slt.BlankoIntervalle
            stl.BlankoExtern = slt.BlankoExtern
            ' Adjusts the open count when the incoming value is higher than the stored one. For
            ' example, a stored count of 10 with offen 6 and 4 bookings, and an incoming Anzahl of
            ' 12 with Offen 12, give anzahlDiff 2 and Offen 6 + 2 = 8. The cap 12 - 4 = 8 keeps it
            ' at 8, and a negative result becomes 0. An incoming Offen at or below the stored
            ' value is kept as it is.
            If auftragOriginalList.Contains(refId) AndAlso CInt(auftragOriginalList(refId)) < slt.Offen Then
              ' Änderung der Anzahl
              Dim anzahlDiff As Integer = slt.Anzahl - CInt(auftragLeistungList(refId))
              slt.Offen = CInt(auftragOriginalList(refId)) + anzahlDiff

              If slt.Offen > 0 Then
                Dim diff As Integer = slt.Anzahl - CInt(auftragTerminList(refId))
                If diff < slt.Offen Then
                  slt.Offen = diff
                End If
              End If

              If slt.Offen < 0 Then
                slt.Offen = 0
              End If
            End If
            stl.Offen = slt.Offen
            auftragLeistungStList.Add(stl)
            resolved = slt
            Exit For
          Else
            If slt.DisplayMember.Length = 7 AndAlso slt.DisplayMember.Substring(0, 2) = "??" Then
              GetLeistungsgruppeExtraCommand.GetParameter("@tar_id").ValueObject = tar_id
              GetLeistungsgruppeExtraCommand.GetParameter("@nummer").Value = slt.DisplayMember
              refId = CInt(GetLeistungsgruppeExtraCommand.ExecuteScalar)
            Else
              GetLeistungsgruppeCommand.GetParameter("@tar_id").ValueObject = tar_id
              GetLeistungsgruppeCommand.GetParameter("@nummer").Value = slt.DisplayMember
              refId = CInt(GetLeistungsgruppeCommand.ExecuteScalar)
            End If
            If refId > 0 Then
              ' A group id equal to maxLgrId means all stored lines are Leistungen of this very
              ' group. In that case the method returns False before anything is deleted.
              If maxLgrId = refId Then
                ' Bei Kombileistungen oder Leistungsgruppen mehrere Leistungen der selben Gruppe nicht zuordnen
                Return False
              End If
              Dim stl As New LeistungST
              stl.Typ = LeistungsTyp.lg
              stl.Id = refId
              stl.Anzahl = slt.Anzahl
              stl.Vorrangig = slt.Vorrangig
              stl.BlankoIntervalle = slt.BlankoIntervalle
              stl.BlankoExtern = slt.BlankoExtern
              ' The same adjustment as above, looked up with the group id as key in the tables
              ' filled per ALE_LEI_ID.
              If auftragOriginalList.Contains(refId) AndAlso CInt(auftragOriginalList(refId)) < slt.Offen Then
                ' Änderung der Anzahl
                Dim anzahlDiff As Integer = slt.Anzahl - CInt(auftragLeistungList(refId))
                slt.Offen = CInt(auftragOriginalList(refId)) + anzahlDiff

                If slt.Offen > 0 Then
                  Dim diff As Integer = slt.Anzahl - CInt(auftragTerminList(refId))
                  If diff < slt.Offen Then
                    slt.Offen = diff
                  End If
                End If

                If slt.Offen < 0 Then
                  slt.Offen = 0
                End If
              End If
              stl.Offen = slt.Offen
              auftragLeistungStList.Add(stl)
              resolved = slt
              Exit For
            End If
          End If
        Next
        If Not resolved Is Nothing Then
          auftragLeistungSPList.Remove(resolved)
        Else
          Exit While
        End If
      End While

      ' An unresolved entry with Count 1 aborts before the delete, so the stored lines stay as
      ' they were.
      For Each sl As LeistungSP In auftragLeistungSPList
        If sl.Count = 1 Then
          Return False
        End If
      Next

      ' The old lines are deleted first and the new ones inserted only if the delete reported no
      ' error. The inserts are not checked, and the recalculation runs after them.
      ClearAuftragCommand.GetParameter("@auf_id").ValueObject = auf_id
      ClearAuftragCommand.Execute()
      If Not ClearAuftragCommand.HasErrors Then
        Dim leistungFolge As Integer = 0
        For Each stl As LeistungST In auftragLeistungStList
          InsertAuftragLeistungCommand.GetParameter("@typ").ValueObject = stl.Typ
          InsertAuftragLeistungCommand.GetParameter("@ref_id").ValueObject = stl.Id
          InsertAuftragLeistungCommand.GetParameter("@anzahl").ValueObject = stl.Anzahl
          InsertAuftragLeistungCommand.GetParameter("@offen").ValueObject = stl.Offen
          InsertAuftragLeistungCommand.GetParameter("@vorrangig").ValueObject = stl.Vorrangig
          InsertAuftragLeistungCommand.GetParameter("@blanko_intervalle").ValueObject = stl.BlankoIntervalle
          InsertAuftragLeistungCommand.GetParameter("@blanko_extern").ValueObject = stl.BlankoExtern
          leistungFolge += 1
          InsertAuftragLeistungCommand.GetParameter("@folge").ValueObject = leistungFolge
          InsertAuftragLeistungCommand.Execute()
        Next
        RecalcAuftragCommand.GetParameter("@anm_id").ValueObject = XmlInterface.LoginKey
        RecalcAuftragCommand.GetParameter("@id").ValueObject = auf_id
        RecalcAuftragCommand.Execute()
      End If
    End If
    Return False
  End Function

  ' singleMode -> True  = Über XMLEdit angelegt Verordnung
  Public Shared Function WriteXml(ByVal key As String, ByVal data As String, ByRef newKey As String, ByVal len As Integer, Optional ByVal singleMode As Boolean = False) As Integer
    ' rc stays -1 unless the update or insert of the Auftrag itself succeeds. It then becomes the
    ' length of newKey as set by ParseData.
    Dim rc As Integer = -1

    Dim mandant As String = String.Empty
    Dim nummer As String = String.Empty
    Dim auf_id As Object = Nothing
    Dim tar_id As Object = Nothing
    Dim letzter As Date
    ParseKey(key, mandant, nummer)

    ' The check for the Mandant runs before any lookup. If it fails, nothing is read or written.
    If Not XmlInterface.SyncAuftrag(mandant) Then
      Return rc
    End If

    Dim ds As New DbDataSet
    SelectCommand.GetParameter("@ik").Value = mandant
    SelectCommand.GetParameter("@nummer").Value = nummer
    SelectCommand.Fill(ds.DataSet)
    If SelectCommand.HasErrors Then
      Return rc
    End If
    ' An existing Auftrag is updated; the Else branch inserts a new one.
    If Not SelectCommand.HasErrors AndAlso ds.Rows.Count > 0 Then
      auf_id = ds.GetInteger("AUF_ID")

      ParseData(data, UpdateCommand, newKey, tar_id, letzter)
      UpdateCommand.GetParameter("@id").ValueObject = auf_id
      UpdateCommand.Execute()
      If Not UpdateCommand.HasErrors Then
        rc = newKey.Length

        ' Appointment import runs after the first insert of lines or, in singleMode, after every
        ' update. The count and blank flag come from the UpdateCommand parameters that ParseData
        ' just filled.
        If UpdateLeistung(auf_id, UpdateCommand.GetParameter("@anzahl").ValueObject, UpdateCommand.GetParameter("@blanko").ValueObject, tar_id, data) OrElse singleMode Then
          SyncLeistung(auf_id, mandant, singleMode, letzter, False)
        End If

        ' An Auftrag now marked complete may still have future appointments. Those are offered for
        ' unlinking.
        If UpdateCommand.GetParameter("@status").Value = "V" Then
          Dim terminpatient As New Dictionary(Of Integer, Integer)
          Dim ds4 As New DbDataSet
          FillTerminAuftragCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
          FillTerminAuftragCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
          FillTerminAuftragCommand.GetParameter("@auf_id").ValueObject = auf_id
          FillTerminAuftragCommand.GetParameter("@status").Value = ""
          FillTerminAuftragCommand.Fill(ds4.DataSet)
          If Not FillTerminAuftragCommand.HasErrors AndAlso ds4.Rows.Count > 0 Then
            For Each dr4 As DataRow In ds4.Rows
              Dim ter_id As Integer = DataConvert.ReadInteger(dr4("TER_ID"))
              Dim pat_id As Integer = DataConvert.ReadInteger(dr4("TER_PAT_ID"))
              Dim terminDatum As DateTime = DataConvert.ReadDateTime(dr4("TER_BEGINN"))
              ' Only appointments from tomorrow on, or today's not yet attended ones, are offered.
              ' For example, if today is the 10th, an appointment on the 11th and an unattended
              ' one on the 10th are offered, while an attended one on the 10th and any on the 9th
              ' are not.
              Select Case True
                Case terminDatum >= (DateTime.Now.Date.AddDays(1))
                  terminpatient.Add(ter_id, pat_id)
                Case terminDatum >= DateTime.Now.Date
                  If Not DataConvert.ReadString(dr4("TER_STATUS")) = "WAHRGENOMMEN" Then
                    terminpatient.Add(ter_id, pat_id)
                  End If
                Case Else
              End Select
            Next
          End If

          If terminpatient.Count > 0 Then
            ' The title takes the patient name from the XmlPatient parameters that ParseData set
            ' for this XML. If the data carried no names, it shows whatever the previous call left
            ' there.
            Dim title As String = "Verordnung " + nummer + " für " + XmlPatient.SelectCommand.GetParameter("@nachname").Value + ", " + XmlPatient.SelectCommand.GetParameter("@vorname").Value
            Dim text As String = "Die Verordnung wurde auf ""Vollständig"" gesetzt, obwohl ihr noch ein Termin in der Zukunft zugeordnet ist. Wollen Sie die Verordnung aus dem zukünftigen Termin entfernen?"
            If terminpatient.Count > 1 Then
              text = "Die Verordnung wurde auf ""Vollständig"" gesetzt, obwohl ihr noch " + terminpatient.Count.ToString + " Termine in der Zukunft zugeordnet sind. Wollen Sie die Verordnung aus den zukünftigen Terminen entfernen?"
            End If
            If MessageBox.Show(text,
              title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = System.Windows.Forms.DialogResult.Yes Then
              ' Verordnung aus Terminen entfernen
              UpdateTerminAuftragCommand.ShowErrors = False
              UpdateTerminAuftragCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
              UpdateTerminAuftragCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
              UpdateTerminAuftragCommand.GetParameter("@auf_id").Value = ""
              For Each termin In terminpatient.Keys
                Dim patient As Integer = terminpatient(termin)
                UpdateTerminAuftragCommand.GetParameter("@id").ValueObject = termin
                UpdateTerminAuftragCommand.GetParameter("@pat_id").ValueObject = patient
                UpdateTerminAuftragCommand.Execute()
              Next
              ' Auftrag neu rechnen

              RecalcAuftragCommand.GetParameter("@anm_id").ValueObject = XmlInterface.LoginKey
              RecalcAuftragCommand.GetParameter("@id").ValueObject = auf_id
              RecalcAuftragCommand.Execute()
            End If
          End If
        End If
      End If
    Else
      ' New Auftrag. Three checks can return -1 before anything is inserted.
      ParseData(data, InsertCommand, newKey, tar_id, letzter)

      ' Prüfen, ob der Auftrag zurückdatiert ist

      Dim datum As Date = DataConvert.ReadDateTime(InsertCommand.GetParameter("@datum").ValueObject)
      ' Rejected when the issue date lies before the sync start configured for the Mandant.
      If datum < XmlInterface.SyncStart(mandant) Then
        Return -1
      End If

      ' Prüfen, ob alle Termine abgerechnet sind

      Dim anzahl As Integer = DataConvert.ReadInteger(InsertCommand.GetParameter("@anzahl").ValueObject)
      Dim extern As Integer = DataConvert.ReadInteger(InsertCommand.GetParameter("@extern").ValueObject)
      ' Rejected when the externally counted appointments already use up the count. For example,
      ' anzahl 10 with extern 10 is rejected, while extern 3 goes ahead.
      If extern >= anzahl Then
        Return -1
      End If

      ' Prüfen, ob die letzte Abrechnung nicht zu lange zurück liegt

      If Not singleMode AndAlso extern = 0 Then
        ' Outside singleMode, and only with no external appointments, an issue date older than the
        ' Mandant's limit in days is rejected. For example, with a limit of 90, a date 100 days
        ' back returns -1.
        If (Today.Subtract(datum).TotalDays > XmlInterface.SyncUnterbrechung(mandant)) Then
          Return -1
        End If
      End If

      ' Auftrag nicht vorhanden
      ds.DataSet = InsertCommand.Execute()
      If Not InsertCommand.HasErrors Then
        ' The new id comes from the ResultId column of the returned data, and the lines and the
        ' appointment import use that id.
        auf_id = ds.GetInteger("ResultId")
        rc = newKey.Length

        InsertLeistung(auf_id, InsertCommand.GetParameter("@anzahl").ValueObject, InsertCommand.GetParameter("@blanko").ValueObject, tar_id, data)

        SyncLeistung(auf_id, mandant, singleMode, letzter, False)

        Return rc
      End If
    End If

    Return rc
  End Function

  ''' <summary>
  ''' Offers to link existing appointments to an Auftrag whose status is 'A'. It does nothing for
  ''' any other status or when the fill finds no appointment. It returns False only when linking an
  ''' appointment fails, and True otherwise. The patient name shown comes from
  ''' XmlPatient.SelectCommand, so ParseData must have run for the same data.
  ''' </summary>
  Public Shared Function SyncLeistung(ByVal auf_id As Object, ByVal mandant As String, ByVal singleMode As Boolean, ByVal letzter As Date, ByVal topMost As Boolean) As Boolean
    Dim status As String = DataConvert.ReadString(DbCommand.ExecuteScalar("Select AUF_STATUS FROM ST_AUFTRAG WHERE AUF_ID = " + DataConvert.Write(auf_id), True))

    If status = "A" Then
      ' Patientennamen selektieren
      Dim fillds As New DbDataSet

      FillTerminPatientLeistungCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
      FillTerminPatientLeistungCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
      FillTerminPatientLeistungCommand.GetParameter("@auf_id").ValueObject = auf_id
      FillTerminPatientLeistungCommand.Fill(fillds.DataSet)
      If Not FillTerminPatientLeistungCommand.HasErrors AndAlso fillds.Rows.Count > 0 Then
        Dim patientname As String = XmlPatient.SelectCommand.GetParameter("@nachname").Value
        Dim vorname As String = XmlPatient.SelectCommand.GetParameter("@vorname").Value
        If vorname > "" Then
          patientname = patientname + ", " + vorname
        End If
        Dim datLeistungen As String = ""
        Dim leilist As New ArrayList
        For Each dr As DataRow In fillds.Rows
          Dim nummer As String = DataConvert.ReadString(dr("TER_LEI_KURZ"))
          If Not leilist.Contains(nummer) Then
            leilist.Add(nummer)
          End If
        Next
        ' Distinct short names are sorted and joined with a trailing space each. For example, rows
        ' with B, A and B give "A B ".
        leilist.Sort()
        For Each l As String In leilist
          datLeistungen = datLeistungen + l + " "
        Next
        Dim result As Boolean = False
        Dim importForm As New PatientTerminImportDialog
        importForm.TopMost = topMost
        importForm.SingleMode = singleMode
        importForm.Auftrag = auf_id
        importForm.DataTable = fillds.DataTable
        importForm.Leistungen = datLeistungen
        importForm.Letzter = letzter
        importForm.Mandant = mandant
        importForm.SkipEmpty = XmlAuftrag.SkipEmpty
        ' In singleMode the dialog always shows, and only Yes imports; the stored decision is not
        ' read or written.
        If singleMode Then
          If importForm.ShowDialog() = System.Windows.Forms.DialogResult.Yes Then
            result = True
          End If
        Else
          ' "ersetzen und sofort importieren" gewählt
          Select Case XmlAuftrag.TerminImportResult
            Case DialogResult.Abort
            Case DialogResult.Ignore
              importForm.LoadData(True)
              result = True
            Case Else
              Select Case importForm.ShowDialog()
                Case DialogResult.Yes
                  result = True
                Case DialogResult.Ignore
                  XmlAuftrag.TerminImportResult = DialogResult.Ignore
                  result = True
                Case DialogResult.Abort
                  XmlAuftrag.TerminImportResult = DialogResult.Abort
                Case Else
              End Select
              XmlAuftrag.SkipEmpty = importForm.SkipEmpty
          End Select
        End If
        If result Then
          ' Links each appointment the dialog reports to this Auftrag, with an empty @pat_id and
          ' the dialog's @changeStatus. The first failing link disposes the form and returns
          ' False, and earlier links stay in place.
          UpdateTerminAuftragCommand.ShowErrors = False
          UpdateTerminAuftragCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
          UpdateTerminAuftragCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
          UpdateTerminAuftragCommand.GetParameter("@auf_id").ValueObject = auf_id
          UpdateTerminAuftragCommand.GetParameter("@pat_id").Value = ""
          UpdateTerminAuftragCommand.GetParameter("@changeStatus").ValueObject = importForm.CheckAlleTerminieren.Checked
          For Each termin As Integer In importForm.Termine
            UpdateTerminAuftragCommand.GetParameter("@id").ValueObject = termin
            UpdateTerminAuftragCommand.Execute()
            If UpdateTerminAuftragCommand.HasErrors Then
              importForm.Dispose()
              Return False
            End If
          Next
          ' After a successful import, the Auftrag is sent back out through UpdateAuftrag when the
          ' XmlInterface flag is set and the UpdateAuftrag setting is not 'false'. ISNULL treats a
          ' null value as 'True', and a query failure is swallowed and leaves the export on.
          Dim updateAuftragAktiv As Boolean = XmlInterface.IsStarkePraxis9
          If updateAuftragAktiv Then
            Try
              If DataConvert.ReadString(DbCommand.ExecuteScalar("Select ISNULL(AUS_WERT, 'True') FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'XmlInterface' AND AUS_NAME = 'UpdateAuftrag'", False)).ToLower = "false" Then
                updateAuftragAktiv = False
              End If
            Catch
            End Try
          End If
          If updateAuftragAktiv Then
            UpdateAuftrag(auf_id)
          End If
        End If
        importForm.Dispose()
      End If
    End If
    Return True
  End Function

  ''' <summary>
  ''' Sends the current state of one Auftrag out as key plus full data through UpdateInbox. It
  ''' returns True for a KARTE Auftrag without sending anything. It returns False when the Auftrag
  ''' is not found or the DLL is missing (DllNotFoundException). Other exceptions propagate to the
  ''' caller.
  ''' </summary>
  Public Shared Function UpdateAuftrag(ByVal auf_id As Object) As Boolean
    Dim fillds As New DbDataSet

    GetAuftragCommand.GetParameter("@id").ValueObject = auf_id
    GetAuftragCommand.Fill(fillds.DataSet)
    If Not GetAuftragCommand.HasErrors AndAlso fillds.Rows.Count > 0 Then
      Try
        Dim dr As DataRow = fillds.Rows(0)
        Dim mandant As String = DataConvert.ReadString(dr("MAN_IK"))
        Dim nummer As String = DataConvert.ReadString(dr("AUF_NUMMER"))
        Dim datum As Date = DataConvert.ReadDateTime(dr("AUF_DATUM"))
        Dim beginn As Date = DataConvert.ReadDateTime(dr("AUF_BEGINN"))
        Dim typ As Integer = DataConvert.ReadInteger(dr("AUF_TYP"))
        If typ = AuftragTyp.KARTE Then
          Return True
        End If
        Dim privat As Boolean = (typ = AuftragTyp.PRIVAT)
        Dim dringlich As Boolean = DataConvert.ReadBoolean(dr("AUF_DRINGLICH"))
        Dim entlass As Boolean = DataConvert.ReadBoolean(dr("AUF_ENTLASS"))
        Dim text As String = DataConvert.ReadString(dr("AUF_TEXT"))
        Dim tar_id As Object = dr("AUF_TAR_ID")
        Dim tar_kurz As String = DataConvert.ReadString(dr("AUF_TAR_KURZ"))
        Dim pat_id As Object = dr("AUF_PAT_ID")
        Dim anzahl As Integer = DataConvert.ReadInteger(dr("AUF_ANZAHL"))
        Dim hausbesuch As Boolean = DataConvert.ReadBoolean(dr("AUF_HAUSBESUCH"))
        Dim vollstaendig As Boolean = DataConvert.ReadString(dr("AUF_STATUS")) = "V"

        Dim dataKey As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + ControlChars.CrLf + FormatKey(mandant, nummer)
        Dim completeData As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + ControlChars.CrLf + FormatData(auf_id, mandant, nummer, datum, beginn, typ, privat, dringlich, entlass, text, tar_id, tar_kurz, pat_id, anzahl, hausbesuch, vollstaendig)

        ' The buffer starts with the key and a capacity of at least 1000, which is passed as len.
        ' In inbox mode UpdateInbox returns len, so that path reports True.
        Dim sbKey As New System.Text.StringBuilder(1000)
        sbKey.Append(dataKey)
        Return UpdateInbox(dataKey, completeData, sbKey, sbKey.Capacity) > 0
      Catch ex As System.DllNotFoundException
      End Try
    End If
    Return False
  End Function

  ''' <summary>
  ''' Delivers an update either through the XML DLL or as a file. When no inbox path is configured,
  ''' the DLL is created once, given the ini file, cached on XmlInterface.XmlDll and called with
  ''' UpdateXml, and its result is returned. Otherwise an .ini file with an [UpdateXml] section
  ''' holding Key and Data is written to the inbox folder, and len comes back unchanged.
  ''' </summary>
  Private Shared Function UpdateInbox(key As String, data As String, newKey As Text.StringBuilder, len As Integer) As Integer
    If Config.Config.InboxPath = "" Then
      If XmlInterface.XmlDll Is Nothing Then
        XmlInterface.XmlDll = XmlDllFactory.GetDll("dll", False, "")
        XmlInterface.XmlDll.SetIniFile(XmlInterface.IniFileName)
      End If
      Return XmlInterface.XmlDll.UpdateXml(key, data, newKey, len)
    End If

    ' CRLFs are removed so that key and data each fit on one Key= or Data= line of the ini file.
    key = key.Replace(ControlChars.CrLf, "")
    data = data.Replace(ControlChars.CrLf, "")
    Dim fi As String = ""
    Dim sw As IO.StreamWriter = Nothing
    Do
      ' The file name is the last eight digits of DateTime.Now.Ticks, with leading zeros dropped;
      ' Ticks ending in 012345678 give 12345678.ini. The loop picks a new name until none exists.
      ' A trailing backslash on the inbox path is trimmed, so the path never ends up with two.
      fi = Priderex.TelteVex.Config.Config.InboxPath.TrimEnd("\"c) + "\" + (DateTime.Now.Ticks Mod 100000000).ToString + ".ini"
    Loop Until Not IO.File.Exists(fi)
    sw = New IO.StreamWriter(fi, False)
    sw.WriteLine("[UpdateXml]")
    sw.WriteLine("Key=" + key)
    sw.WriteLine("Data=" + data)
    sw.Close()
    Return len
  End Function

End Class
