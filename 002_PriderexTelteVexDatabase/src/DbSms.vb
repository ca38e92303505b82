' Keeps the local ST_TERMIN data and the remote SmsService in step. The public async methods read
' Termin rows with ad-hoc SQL, map them to Termin entities, and push, delete or pull them through
' the shared Service. Each of them does nothing unless Database.AzureFlag is non-zero, and each
' first calls ApiInitialize, which creates Service and derives Kundennummer and StandortId from
' the database name. All state is Shared, so one copy serves the whole process. Service failures
' are logged once through LogException, which persists a Sms/Recover setting; the next
' GetTermineAsync re-sends the Kunde settings before pulling status changes, and clears the flag
' only if that succeeds.
Imports Priderex.Common
Imports Serilog
Imports SmsClient
Imports SmsClient.Services
Imports StarkePraxis

Public Class DbSms

    Private Shared _Einzeltermin As Boolean
    Private Shared _Gruppentermin As Boolean
    ''' <summary>
    ''' Nullable so that Nothing means "settings not loaded yet"; Initialize fills it on first use,
    ''' and UpdateKunde resets it to Nothing to force a reload.
    ''' </summary>
    Private Shared _IsActive As Boolean?
    ''' <summary>
    ''' Highest Termin version received so far; GetTermineAsync sends it to the service so each poll
    ''' only returns newer changes, and stores it back through MaxTerminVersionSetting.
    ''' </summary>
    Private Shared MaxTerminVersion As ULong = 0
    ''' <summary>
    ''' Stays Nothing until the first GetTermineAsync; that check also triggers the one-time setup
    ''' of UpdateTerminCommand.
    ''' </summary>
    Private Shared MaxTerminVersionSetting As DbSetting = Nothing
    Private Shared RecoverSetting As DbSetting = Nothing
    ''' <summary>
    ''' In-memory copy of the persisted Recover flag. Initialize and LogException only ever set it
    ''' to True; only a successful recovery in GetTermineAsync sets it back to False.
    ''' </summary>
    Private Shared ShouldRecover As Boolean
    Private Shared UpdateTerminCommand As DbCommand = Nothing
    ''' <summary>
    ''' Number of days SOLLZEIT lies before TER_BEGINN in every query; Initialize stores
    ''' settings.Vorlauf + 1 here.
    ''' </summary>
    Private Shared _Vorlauf As Integer = 0

    ''' <summary>
    ''' Each getter of these four properties calls Initialize. Initialize loads the settings only
    ''' once, but it rebuilds RecoverSetting on every call.
    ''' </summary>
    Public Shared ReadOnly Property Einzeltermin As Boolean
        Get
            Initialize()
            Return _Einzeltermin
        End Get
    End Property

    Public Shared ReadOnly Property Gruppentermin As Boolean
        Get
            Initialize()
            Return _Gruppentermin
        End Get
    End Property

    Public Shared ReadOnly Property IsActive As Boolean
        Get
            Initialize()
            Return _IsActive.Value
        End Get
    End Property

    Public Shared ReadOnly Property Vorlauf As Integer
        Get
            Initialize()
            Return _Vorlauf
        End Get
    End Property

    Private Shared _Kundennummer As String = ""
    ''' <summary>
    ''' ApiInitialize fills this from the part of the database name before the underscore, and only
    ''' while StandortId is still 0.
    ''' </summary>
    Public Shared Property Kundennummer As String
        Get
            Return _Kundennummer
        End Get
        Set(value As String)
            _Kundennummer = value
        End Set
    End Property

    Private Shared _Service As SmsService = Nothing
    <CLSCompliant(False)>
    Public Shared Property Service As SmsService
        Get
            Return _Service
        End Get
        Set(value As SmsService)
            _Service = value
        End Set
    End Property

    Private Shared _StandortId As Integer = 0
    ''' <summary>
    ''' 0 means "not derived yet". ApiInitialize re-parses the database name on each call while the
    ''' value stays 0.
    ''' </summary>
    Public Shared Property StandortId As Integer
        Get
            Return _StandortId
        End Get
        Set(value As Integer)
            _StandortId = value
        End Set
    End Property

    ''' <summary>
    ''' A Kunde counts as active only if user, password and Kundennummer are all non-empty and at
    ''' least one of the two Termin kinds is enabled. VB string comparison treats Nothing like "",
    ''' so a Nothing field also fails the &gt; "" test.
    ''' </summary>
    Private Shared Function IsKundeActive(kunde As SmsDb.DataAccess.Entities.Kunde) As Boolean
        If kunde.SMSBenutzer > "" AndAlso kunde.SMSPasswort > "" AndAlso kunde.Kundennummer > "" Then
            If kunde.SMSEinzeltermin OrElse kunde.SMSGruppentermin Then
                Return True
            End If
        End If
        Return False
    End Function

    ''' <summary>
    ''' Service is created only once. StandortId is derived by splitting InitialCatalog at "_". For
    ''' example, "12345_7" gives Kundennummer "12345" and StandortId 7. The name must contain an
    ''' underscore, or p(1) raises. If the second part is not numeric, TryParse leaves StandortId at
    ''' 0, so the derivation runs again on the next call.
    ''' </summary>
    Private Shared Sub ApiInitialize()
        If Service Is Nothing Then
            Service = New SmsService(New BaseConfig(My.Settings.SmsBaseUrl), Log.Logger)
            Log.Information("DbSms verbunden: {0}", My.Settings.SmsBaseUrl)
        End If
        If StandortId = 0 Then
            Dim p As String() = DbCommand.DefaultConnection.InitialCatalog.Split("_"c)
            Kundennummer = p(0)
            Dim StandortIdStr As String = p(1)
            Integer.TryParse(StandortIdStr, StandortId)
        End If
    End Sub

    ''' <summary>
    ''' Returns the Termine of one series that begin after datum, have TER_SMS &gt; 0 and match the
    ''' given TER_STATUS text. Callers pass "GELOESCHT" to delete and "TERMINIERT" to upload. MOBIL
    ''' falls back to ADR_TELEFON when ADR_MOBIL is empty.
    ''' </summary>
    Private Shared Function GetSerieTermine(serieId As Integer, datum As Date, status As String) As List(Of SmsDb.DataAccess.Entities.Termin)
        Dim list As New List(Of SmsDb.DataAccess.Entities.Termin)
        Return GetTermine("SELECT TER_ID, TER_TYP, TER_PAT_ID, TER_GUID, TER_BEGINN, CASE WHEN ADR_MOBIL > '' THEN ADR_MOBIL ELSE ADR_TELEFON END AS MOBIL, TER_SMS, DATEADD(DAY, -" & DataConvert.Write(Vorlauf) & ", TER_BEGINN) AS SOLLZEIT FROM ST_TERMIN INNER JOIN ST_PATIENT_ADRESSE ON TER_PAT_ID = PAD_PAT_ID INNER JOIN ST_ADRESSE ON PAD_ADR_ID = ADR_ID WHERE ADR_ID = PAD_ADR_ID AND TER_SER_ID = " & DataConvert.Write(serieId) & " AND TER_BEGINN > " & DataConvert.WriteDateTime(datum) & " AND TER_SMS > 0 AND TER_STATUS = " & DataConvert.WriteString(status))
    End Function

    ''' <summary>
    ''' Resolves one Termin, preferring its GUID. If none is given, the GUID is read from the row by
    ''' TER_ID, and the query falls back to TER_ID only if that lookup also yields an empty GUID.
    ''' For group Termine, the join through ST_TERMIN_GRUPPE returns one row per participant with
    ''' PAT_SMSGRUPPE = 1, each carrying that participant's patient id.
    ''' </summary>
    Private Shared Function GetTermin(typ As Integer, id As Object, guid As Guid) As List(Of SmsDb.DataAccess.Entities.Termin)
        If guid = Guid.Empty Then
            guid = DataConvert.ReadGuid(DbCommand.ExecuteScalar("SELECT TER_GUID FROM ST_TERMIN WHERE TER_ID = " & DataConvert.Write(id), True))
        End If
        Dim selectCmd As String = ""
        ' The group query takes TER_PAT_ID from ST_TERMIN_GRUPPE rather than from ST_TERMIN, so
        ' the Mobil number belongs to each participant.
        If typ = TerminTyp.GRUPPE Then
            selectCmd = "SELECT t.TER_ID, t.TER_TYP, tg.TER_PAT_ID, t.TER_GUID, t.TER_BEGINN, CASE WHEN ADR_MOBIL > '' THEN ADR_MOBIL ELSE ADR_TELEFON END AS MOBIL, t.TER_SMS, DATEADD(DAY, -" & DataConvert.Write(Vorlauf) & ", t.TER_BEGINN) AS SOLLZEIT FROM ST_TERMIN t INNER JOIN ST_TERMIN_GRUPPE tg ON t.TER_ID = tg.TER_ID INNER JOIN ST_PATIENT ON tg.TER_PAT_ID = PAT_ID INNER JOIN ST_PATIENT_ADRESSE ON PAT_ID = PAD_PAT_ID INNER JOIN ST_ADRESSE ON PAD_ADR_ID = ADR_ID WHERE PAT_SMSGRUPPE = 1 AND "
        Else
            selectCmd = "SELECT t.TER_ID, t.TER_TYP, t.TER_PAT_ID, t.TER_GUID, t.TER_BEGINN, CASE WHEN ADR_MOBIL > '' THEN ADR_MOBIL ELSE ADR_TELEFON END AS MOBIL, t.TER_SMS, DATEADD(DAY, -" & DataConvert.Write(Vorlauf) & ", t.TER_BEGINN) AS SOLLZEIT FROM ST_TERMIN t INNER JOIN ST_PATIENT_ADRESSE ON TER_PAT_ID = PAD_PAT_ID INNER JOIN ST_ADRESSE ON PAD_ADR_ID = ADR_ID WHERE "
        End If
        If guid <> Guid.Empty Then
            selectCmd &= "t.TER_GUID = " & DataConvert.WriteGuid(guid)
        Else
            selectCmd &= "t.TER_ID = " & DataConvert.Write(id)
        End If
        Return GetTermine(selectCmd)
    End Function

    ''' <summary>
    ''' Runs the query and maps each row to a Termin entity for the current StandortId. If Fill
    ''' reports failure, an empty list is returned, so callers then send nothing.
    ''' </summary>
    Private Shared Function GetTermine(cmdText As String) As List(Of SmsDb.DataAccess.Entities.Termin)
        Dim termine As New List(Of SmsDb.DataAccess.Entities.Termin)
        Dim ds As New DataSet
        If DbCommand.Fill(ds, cmdText, False) Then
            For Each row As DataRow In ds.Tables(0).Rows
                Dim Id As Integer = DataConvert.ReadInteger(row("TER_ID"))
                Dim Typ As Integer = DataConvert.ReadInteger(row("TER_TYP"))
                Dim PatientId As Integer = DataConvert.ReadInteger(row("TER_PAT_ID"))
                Dim Guid As Guid = DataConvert.ReadGuid(row("TER_GUID"))
                Dim Beginn As Date = DataConvert.ReadDateTime(row("TER_BEGINN"))
                Dim Mobil As String = DataConvert.ReadString(row("MOBIL"))
                Dim Status As Integer = DataConvert.ReadInteger(row("TER_SMS"))
                ' SOLLZEIT is TER_BEGINN minus Vorlauf days. For example, settings.Vorlauf 2 gives
                ' Vorlauf 3, so a Termin on the 10th at 09:00 gets SOLLZEIT on the 7th at 09:00.
                Dim Sollzeit As Date = DataConvert.ReadDateTime(row("SOLLZEIT"))

                ' Any positive TER_SMS value is sent as 1, so 3 becomes 1, while 0 and negative
                ' values pass through unchanged.
                If Status > 0 Then
                    Status = 1
                End If

                Dim termin As New SmsDb.DataAccess.Entities.Termin With {.StandortId = StandortId, .TerminId = Id, .Typ = Typ, .PatientId = PatientId, .Guid = Guid, .Beginn = Beginn, .Mobil = Mobil, .Status = Status, .Sollzeit = Sollzeit}
                termine.Add(termin)
            Next
        End If
        Return termine
    End Function

    ''' <summary>
    ''' The settings are read once, until _IsActive is cleared. The Recover setting is read on every
    ''' call, and it can only switch ShouldRecover on, never off.
    ''' </summary>
    Private Shared Sub Initialize()
        If Not _IsActive.HasValue Then
            Dim settings As New DbShortMessageSettings
            _IsActive = settings.Aktiv
            _Einzeltermin = settings.Einzeltermin
            _Gruppentermin = settings.Gruppentermin
            ' Active requires at least one of the two Termin kinds, whatever settings.Aktiv says.
            If Not _Einzeltermin AndAlso Not _Gruppentermin Then
                _IsActive = False
            End If
            _Vorlauf = settings.Vorlauf + 1
            Log.Information("DbSms.IsActive={0}", _IsActive.Value)
        End If

        RecoverSetting = New DbSetting("Sms", "Recover", "False")
        If RecoverSetting.GetBoolean() Then
            ShouldRecover = True
        End If
    End Sub

    ''' <summary>
    ''' Only the first failure after a cleared flag is persisted and logged. Later failures are
    ''' dropped silently until GetTermineAsync recovers. An empty name sets the flag without
    ''' logging, which the connection test in GetTermineAsync relies on.
    ''' </summary>
    Private Shared Sub LogException(name As String, ex As Exception)
        If Not ShouldRecover Then
            RecoverSetting.SetValue(True)
            ShouldRecover = True
            If Not String.IsNullOrEmpty(name) Then
                Log.Information("{0}: {1}", name, ex.Message)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Removes every remote Termin of this StandortId. A failure ends the call after LogException,
    ''' so the count is logged only on success and only when it is non-zero.
    ''' </summary>
    Public Shared Async Function DeleteKundeTermineAsync() As Task
        If Database.AzureFlag <> 0 Then
            ApiInitialize()
            Dim count As Integer = 0
            Try
                count = Await Service.DeleteKundeTermineAsync(StandortId)
            Catch ex As Exception
                LogException("DeleteKundeTermineAsync", ex)
                Exit Function
            End Try
            If count > 0 Then
                Log.Information("{0} Termine gelöscht.", count)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same as DeleteKundeTermineAsync, but limited to one patient of this StandortId.
    ''' </summary>
    Public Shared Async Function DeletePatientTermineAsync(patientId As Integer) As Task
        If Database.AzureFlag <> 0 Then
            ApiInitialize()
            Dim count As Integer = 0
            Try
                count = Await Service.DeletePatientTermineAsync(StandortId, patientId)
            Catch ex As Exception
                LogException("DeletePatientTermineAsync", ex)
                Exit Function
            End Try
            If count > 0 Then
                Log.Information("{0} Termine gelöscht.", count)
            End If
        End If
    End Function

    ''' <summary>
    ''' Sends the series rows after datum whose status is already "GELOESCHT" to the remote delete.
    ''' Nothing is sent when no row matches.
    ''' </summary>
    Public Shared Async Function DeleteSerieAsync(serieId As Integer, datum As Date) As Task
        If Database.AzureFlag <> 0 Then
            ApiInitialize()
            Dim termine As List(Of SmsDb.DataAccess.Entities.Termin) = GetSerieTermine(serieId, datum, "GELOESCHT")
            If termine.Count > 0 Then
                Try
                    Await Service.DeleteTermineAsync(termine)
                Catch ex As Exception
                    LogException("DeleteSerieAsync", ex)
                    Exit Function
                End Try
                Log.Information("{0} Termin(e) gelöscht.", termine.Count)
            End If
        End If
    End Function

    ''' <summary>
    ''' Looks up the Termin (for a group Termin, all its participant rows) and deletes those entries
    ''' remotely.
    ''' </summary>
    Public Shared Async Function DeleteTerminAsync(typ As Integer, id As Object, guid As Guid) As Task
        If Database.AzureFlag <> 0 Then
            ApiInitialize()
            Dim termine As List(Of SmsDb.DataAccess.Entities.Termin) = GetTermin(typ, id, guid)
            If termine.Count > 0 Then
                Try
                    Await Service.DeleteTermineAsync(termine)
                Catch ex As Exception
                    LogException("DeleteTerminAsync", ex)
                    Exit Function
                End Try
                Log.Information("{0} Termin(e) gelöscht.", termine.Count)
            End If
        End If
    End Function

    ''' <summary>
    ''' This is the polling path, and its order matters. First comes a connection test, then
    ''' recovery of the Kunde settings if a failure was recorded, then a one-time command setup.
    ''' Next it fetches the changes newer than MaxTerminVersion, writes each state back through
    ''' PRC_UPDATE_SMSSTATE, and finally persists the new version mark.
    ''' </summary>
    Public Shared Async Function GetTermineAsync() As Task
        If Database.AzureFlag <> 0 Then
            ApiInitialize()
            Try
                ' A failed test only sets the Recover flag (unlogged, since the name is empty) and
                ' skips this poll.
                Service.Test()
            Catch ex As Exception
                LogException("", ex)
                Exit Function
            End Try
            If ShouldRecover Then
                Try
                    Dim settings As New DbShortMessageSettings
                    ' Rebuilds the full Kunde from the local settings and pushes it with
                    ' recovering True, so any failure is rethrown here instead of being swallowed.
                    ' SMSVorlauf gets the same +1 as Vorlauf in Initialize.
                    Await UpdateKunde(New SmsDb.DataAccess.Entities.Kunde With {.SMSBenutzer = settings.Benutzer, .SMSPasswort = settings.Passwort, .SMSKundennummer = settings.Kundennummer, .SMSEinzeltermin = settings.Einzeltermin, .SMSGruppentermin = settings.Gruppentermin, .SMSAbsender = settings.Absender, .SMSInhalt = settings.Inhalt, .SMSVorlauf = settings.Vorlauf + 1}, True)
                Catch
                    Exit Function
                End Try
                RecoverSetting.SetValue(False)
                ShouldRecover = False
            End If
            ' The version mark and the stored-procedure command are created once and then reused
            ' by every later poll.
            If MaxTerminVersionSetting Is Nothing Then
                MaxTerminVersionSetting = New DbSetting("Sms", "MaxTerminVersion", "0")
                MaxTerminVersion = MaxTerminVersionSetting.GetULong
                UpdateTerminCommand = New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_SMSSTATE")
                UpdateTerminCommand.ShowErrors = False
                UpdateTerminCommand.Parameters.Add(New DbParameter("@ter_id", GetType(Integer)))
                UpdateTerminCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Integer)))
                UpdateTerminCommand.Parameters.Add(New DbParameter("@state", GetType(Integer)))
            End If
            Dim termine As List(Of SmsDb.DataAccess.Entities.Termin) = Nothing
            Try
                termine = Await Service.GetTermineAsync(StandortId, MaxTerminVersion.ToString)
            Catch ex As Exception
                LogException("GetTermineAsync", ex)
                Exit Function
            End Try
            For Each item As SmsDb.DataAccess.Entities.Termin In termine
                ' The service's Timestamp version is converted to ULong so it can be compared with
                ' the stored mark.
                Dim Version As ULong = CULng(CType(item.Version, SmsDb.Helpers.Timestamp))
                ' Status 10 from the service is written locally as 3; every other value is passed
                ' through unchanged.
                If item.Status = 10 Then
                    item.Status = 3
                End If
                UpdateTerminCommand.GetParameter("@ter_id").ValueObject = item.TerminId
                UpdateTerminCommand.GetParameter("@pat_id").ValueObject = item.PatientId
                UpdateTerminCommand.GetParameter("@state").ValueObject = item.Status
                ' One procedure call per Termin; the result is not inspected.
                UpdateTerminCommand.Execute()
                ' Keeps the maximum of all versions seen. Starting at 4 and receiving versions 5,
                ' 9 and 7 leaves the mark at 9.
                If Version > MaxTerminVersion Then
                    MaxTerminVersion = Version
                End If
            Next
            ' Saved even when no Termine arrived, in which case the value is unchanged.
            MaxTerminVersionSetting.SetValue(MaxTerminVersion)
            If termine.Count > 0 Then
                Log.Information("{0} Termin(e) verarbeitet.", termine.Count)
            End If
        End If
    End Function

    <CLSCompliant(False)>
    Public Shared Async Function UpdateKunde(kunde As SmsDb.DataAccess.Entities.Kunde, Optional recovering As Boolean = False) As Task
        If Database.AzureFlag <> 0 Then
            ApiInitialize()
            ' Clears the cached settings so the next property read loads them again.
            _IsActive = Nothing
            kunde.Kundennummer = Kundennummer
            kunde.StandortId = StandortId
            Dim k As SmsDb.DataAccess.Entities.Kunde = Await Service.GetKundeAsync(kunde.StandortId)
            If IsKundeActive(kunde) Then
                Dim sendEinzelTermin As Boolean?
                Dim sendGruppenTermin As Boolean?
                If k IsNot Nothing Then
                    ' If the remote Kunde was inactive, nothing is there yet, so each enabled kind
                    ' is uploaded in full.
                    If Not IsKundeActive(k) Then
                        If kunde.SMSEinzeltermin Then
                            sendEinzelTermin = kunde.SMSEinzeltermin
                        End If
                        If kunde.SMSGruppentermin Then
                            sendGruppenTermin = kunde.SMSGruppentermin
                        End If
                    Else
                        ' If both are active, only changes count. For example, remote Einzel on
                        ' and Gruppe off, with new Einzel off and Gruppe on, gives Einzel False
                        ' (delete) and Gruppe True (upload). An unchanged kind stays Nothing and
                        ' is skipped.
                        If kunde.SMSEinzeltermin Then
                            If Not k.SMSEinzeltermin Then
                                sendEinzelTermin = True
                            End If
                        ElseIf k.SMSEinzeltermin Then
                            sendEinzelTermin = False
                        End If
                        If kunde.SMSGruppentermin Then
                            If Not k.SMSGruppentermin Then
                                sendGruppenTermin = True
                            End If
                        ElseIf k.SMSGruppentermin Then
                            sendGruppenTermin = False
                        End If
                    End If
                Else
                    If kunde.SMSEinzeltermin Then
                        sendEinzelTermin = kunde.SMSEinzeltermin
                    End If
                    If kunde.SMSGruppentermin Then
                        sendGruppenTermin = kunde.SMSGruppentermin
                    End If
                End If
                Try
                    ' The Kunde is updated before its Termine, and the Termine are only uploaded
                    ' or deleted if at least one kind changed.
                    Await Service.UpdateKundeAsync(kunde)
                    If sendEinzelTermin.HasValue OrElse sendGruppenTermin.HasValue Then
                        Await UpdateKundeAsync(sendEinzelTermin, sendGruppenTermin, recovering)
                    End If
                Catch ex As Exception
                    ' During recovery the exception is rethrown so GetTermineAsync keeps the
                    ' Recover flag; otherwise it is only recorded.
                    If recovering Then Throw
                    LogException("UpdateKunde", ex)
                End Try
            Else
                Try
                    ' An inactive Kunde that exists remotely first loses all its remote Termine;
                    ' the settings are then sent anyway.
                    If k IsNot Nothing Then
                        Await DeleteKundeTermineAsync()
                    End If
                    Await Service.UpdateKundeAsync(kunde)
                Catch ex As Exception
                    If recovering Then Throw
                    LogException("UpdateKunde", ex)
                End Try
            End If
        End If
    End Function

    ''' <summary>
    ''' Sends a Termin carrying only StandortId, PatientId and Mobil, so the service can update the
    ''' number for that patient.
    ''' </summary>
    Public Shared Async Function UpdateMobilAsync(patientId As Integer, mobil As String) As Task
        If Database.AzureFlag <> 0 Then
            ApiInitialize()
            Dim termin As New SmsDb.DataAccess.Entities.Termin With {.StandortId = StandortId, .PatientId = patientId, .Mobil = mobil}
            Try
                Await Service.UpdateMobilAsync(termin)
            Catch ex As Exception
                LogException("UpdateMobilAsync", ex)
            End Try
        End If
    End Function

    ''' <summary>
    ''' Applies one Kunde-wide change per Termin kind. Nothing leaves a kind as it is. True collects
    ''' all future, non-deleted Termine with TER_SMS = 1. False deletes that kind remotely. Both
    ''' collected kinds are uploaded together in one call at the end.
    ''' </summary>
    Public Shared Async Function UpdateKundeAsync(einzeltermin As Boolean?, gruppentermin As Boolean?, Optional recovering As Boolean = False) As Task
        If Database.AzureFlag <> 0 Then
            ApiInitialize()
            Dim termine As New List(Of SmsDb.DataAccess.Entities.Termin)
            Dim selectCmd As String = ""
            Dim count As Integer = 0
            If einzeltermin.HasValue Then
                If einzeltermin.Value Then
                    selectCmd = "SELECT TER_ID, TER_TYP, TER_PAT_ID, TER_GUID, TER_BEGINN, CASE WHEN ADR_MOBIL > '' THEN ADR_MOBIL ELSE ADR_TELEFON END AS MOBIL, TER_SMS, DATEADD(DAY, -" & DataConvert.Write(Vorlauf) & ", TER_BEGINN) AS SOLLZEIT FROM ST_TERMIN INNER JOIN ST_PATIENT_ADRESSE ON TER_PAT_ID = PAD_PAT_ID INNER JOIN ST_ADRESSE ON PAD_ADR_ID = ADR_ID WHERE ADR_ID = PAD_ADR_ID AND TER_DELETED = 0 AND TER_BEGINN > GETDATE() AND TER_SMS = 1"

                    Dim ds As New DataSet
                    If DbCommand.Fill(ds, selectCmd, False) Then
                        For Each row As DataRow In ds.Tables(0).Rows
                            Dim Id As Integer = DataConvert.ReadInteger(row("TER_ID"))
                            Dim Typ As Integer = DataConvert.ReadInteger(row("TER_TYP"))
                            Dim PatientId As Integer = DataConvert.ReadInteger(row("TER_PAT_ID"))
                            Dim Guid As Guid = DataConvert.ReadGuid(row("TER_GUID"))
                            Dim Beginn As Date = DataConvert.ReadDateTime(row("TER_BEGINN"))
                            Dim Mobil As String = DataConvert.ReadString(row("MOBIL"))
                            Dim Status As Integer = DataConvert.ReadInteger(row("TER_SMS"))
                            Dim Sollzeit As Date = DataConvert.ReadDateTime(row("SOLLZEIT"))

                            Dim termin As New SmsDb.DataAccess.Entities.Termin With {.StandortId = StandortId, .TerminId = Id, .Typ = Typ, .PatientId = PatientId, .Guid = Guid, .Beginn = Beginn, .Mobil = Mobil, .Status = Status, .Sollzeit = Sollzeit}
                            termine.Add(termin)
                        Next
                    End If
                Else
                    ' A failed delete is only recorded and ends the call, so no upload happens,
                    ' even during recovery.
                    Try
                        count += Await Service.DeleteKundeEinzeltermineAsync(StandortId)
                    Catch ex As Exception
                        LogException("UpdateKundeAsync", ex)
                        Exit Function
                    End Try
                End If
            End If
            If gruppentermin.HasValue Then
                If gruppentermin.Value Then
                    ' Only participants with PAT_SMSGRUPPE = 1 are included, and the participant's
                    ' own TER_DELETED flag in ST_TERMIN_GRUPPE decides whether the row counts as
                    ' deleted.
                    selectCmd = "SELECT t.TER_ID, t.TER_TYP, tg.TER_PAT_ID, t.TER_GUID, t.TER_BEGINN, CASE WHEN ADR_MOBIL > '' THEN ADR_MOBIL ELSE ADR_TELEFON END AS MOBIL, t.TER_SMS, DATEADD(DAY, -" & DataConvert.Write(Vorlauf) & ", t.TER_BEGINN) AS SOLLZEIT FROM ST_TERMIN t INNER JOIN ST_TERMIN_GRUPPE tg ON t.TER_ID = tg.TER_ID INNER JOIN ST_PATIENT ON tg.TER_PAT_ID = PAT_ID INNER JOIN ST_PATIENT_ADRESSE ON tg.TER_PAT_ID = PAD_PAT_ID INNER JOIN ST_ADRESSE ON PAD_ADR_ID = ADR_ID WHERE PAT_SMSGRUPPE = 1 AND ADR_ID = PAD_ADR_ID AND tg.TER_DELETED = 0 And t.TER_BEGINN > GETDATE() And t.TER_SMS = 1"
                    Dim ds As New DataSet
                    If DbCommand.Fill(ds, selectCmd, False) Then
                        For Each row As DataRow In ds.Tables(0).Rows
                            Dim Id As Integer = DataConvert.ReadInteger(row("TER_ID"))
                            Dim Typ As Integer = DataConvert.ReadInteger(row("TER_TYP"))
                            Dim PatientId As Integer = DataConvert.ReadInteger(row("TER_PAT_ID"))
                            Dim Guid As Guid = DataConvert.ReadGuid(row("TER_GUID"))
                            Dim Beginn As Date = DataConvert.ReadDateTime(row("TER_BEGINN"))
                            Dim Mobil As String = DataConvert.ReadString(row("MOBIL"))
                            Dim Status As Integer = DataConvert.ReadInteger(row("TER_SMS"))
                            Dim Sollzeit As Date = DataConvert.ReadDateTime(row("SOLLZEIT"))

                            Dim termin As New SmsDb.DataAccess.Entities.Termin With {.StandortId = StandortId, .TerminId = Id, .Typ = Typ, .PatientId = PatientId, .Guid = Guid, .Beginn = Beginn, .Mobil = Mobil, .Status = Status, .Sollzeit = Sollzeit}
                            termine.Add(termin)
                        Next
                    End If
                Else
                    Try
                        count += Await Service.DeleteKundeGruppentermineAsync(StandortId)
                    Catch ex As Exception
                        LogException("UpdateKundeAsync", ex)
                        Exit Function
                    End Try
                End If
            End If
            If termine.Count > 0 Then
                Try
                    Await Service.UpdateTermineAsync(termine)
                Catch ex As Exception
                    ' Only the upload failure is rethrown during recovery, so UpdateKunde and then
                    ' GetTermineAsync see it.
                    If recovering Then Throw
                    LogException("UpdateKundeAsync", ex)
                    Exit Function
                End Try
                Log.Information("{0} Termin(e) hochgeladen.", termine.Count)
            End If
        End If
    End Function

    ''' <summary>
    ''' Same idea as UpdateKundeAsync, for one patient and with plain Booleans. True uploads that
    ''' patient's future Termine of the kind, and False deletes them remotely. Mobil comes from the
    ''' parameter, not from the database.
    ''' </summary>
    Public Shared Async Function UpdatePatientAsync(patientId As Integer, mobil As String, einzel As Boolean, gruppe As Boolean) As Task
        If Database.AzureFlag <> 0 Then
            ApiInitialize()
            Dim termine As New List(Of SmsDb.DataAccess.Entities.Termin)
            Dim selectCmd As String = ""
            Dim count As Integer = 0
            If einzel Then
                ' patientId is an Integer, so concatenating it into the SQL always yields a plain
                ' number.
                selectCmd = "SELECT TER_ID, TER_TYP, TER_GUID, TER_BEGINN, TER_SMS, DATEADD(DAY, -" & DataConvert.Write(Vorlauf) & ", TER_BEGINN) AS SOLLZEIT FROM ST_TERMIN WHERE TER_PAT_ID = " & patientId.ToString & " AND TER_DELETED = 0 AND TER_BEGINN > GETDATE() AND TER_SMS = 1"
                Dim ds As New DataSet
                If DbCommand.Fill(ds, selectCmd, False) Then
                    For Each row As DataRow In ds.Tables(0).Rows
                        Dim Id As Integer = DataConvert.ReadInteger(row("TER_ID"))
                        Dim Typ As Integer = DataConvert.ReadInteger(row("TER_TYP"))
                        Dim Guid As Guid = DataConvert.ReadGuid(row("TER_GUID"))
                        Dim Beginn As Date = DataConvert.ReadDateTime(row("TER_BEGINN"))
                        Dim Status As Integer = DataConvert.ReadInteger(row("TER_SMS"))
                        Dim Sollzeit As Date = DataConvert.ReadDateTime(row("SOLLZEIT"))

                        Dim termin As New SmsDb.DataAccess.Entities.Termin With {.StandortId = StandortId, .TerminId = Id, .Typ = Typ, .PatientId = patientId, .Guid = Guid, .Beginn = Beginn, .Mobil = mobil, .Status = Status, .Sollzeit = Sollzeit}
                        termine.Add(termin)
                    Next
                End If
            Else
                Try
                    count += Await Service.DeletePatientEinzeltermineAsync(StandortId, patientId)
                Catch ex As Exception
                    LogException("UpdatePatientAsync", ex)
                    Exit Function
                End Try
            End If
            If gruppe Then
                ' Group Termine are selected through the patient's own ST_TERMIN_GRUPPE row, with
                ' no PAT_SMSGRUPPE check.
                selectCmd = "SELECT t.TER_ID, t.TER_TYP, t.TER_GUID, t.TER_BEGINN, t.TER_SMS, DATEADD(DAY, -" & DataConvert.Write(Vorlauf) & ", t.TER_BEGINN) AS SOLLZEIT FROM ST_TERMIN_GRUPPE tg INNER JOIN ST_TERMIN t ON tg.TER_ID = t.TER_ID WHERE tg.TER_PAT_ID = " & patientId.ToString & " AND tg.TER_DELETED = 0 AND t.TER_BEGINN > GETDATE() AND t.TER_SMS = 1"
                Dim ds As New DataSet
                If DbCommand.Fill(ds, selectCmd, False) Then
                    For Each row As DataRow In ds.Tables(0).Rows
                        Dim Id As Integer = DataConvert.ReadInteger(row("TER_ID"))
                        Dim Typ As Integer = DataConvert.ReadInteger(row("TER_TYP"))
                        Dim Guid As Guid = DataConvert.ReadGuid(row("TER_GUID"))
                        Dim Beginn As Date = DataConvert.ReadDateTime(row("TER_BEGINN"))
                        Dim Status As Integer = DataConvert.ReadInteger(row("TER_SMS"))
                        Dim Sollzeit As Date = DataConvert.ReadDateTime(row("SOLLZEIT"))

                        Dim termin As New SmsDb.DataAccess.Entities.Termin With {.StandortId = StandortId, .TerminId = Id, .Typ = Typ, .PatientId = patientId, .Guid = Guid, .Beginn = Beginn, .Mobil = mobil, .Status = Status, .Sollzeit = Sollzeit}
                        termine.Add(termin)
                    Next
                End If
            Else
                Try
                    count += Await Service.DeletePatientGruppentermineAsync(StandortId, patientId)
                Catch ex As Exception
                    LogException("AddPatientAsync", ex)
                    Exit Function
                End Try
            End If
            ' Deletions are logged before the upload, so they appear in the log even if the upload
            ' then fails.
            If count > 0 Then
                Log.Information("{0} Termin(e) gelöscht.", count)
            End If
            If termine.Count > 0 Then
                Try
                    Await Service.UpdateTermineAsync(termine)
                Catch ex As Exception
                    LogException("AddPatientAsync", ex)
                    Exit Function
                End Try
                Log.Information("{0} Termin(e) hochgeladen.", termine.Count)
            End If
        End If
    End Function

    ''' <summary>
    ''' Uploads the series rows after datum whose status is "TERMINIERT". Nothing is sent when no
    ''' row matches.
    ''' </summary>
    Public Shared Async Function UpdateSerieAsync(serieId As Integer, datum As Date) As Task
        If Database.AzureFlag <> 0 Then
            ApiInitialize()
            Dim termine As List(Of SmsDb.DataAccess.Entities.Termin) = GetSerieTermine(serieId, datum, "TERMINIERT")
            If termine.Count > 0 Then
                Try
                    Await Service.UpdateTermineAsync(termine)
                Catch ex As Exception
                    LogException("UpdateSerieAsync", ex)
                    Exit Function
                End Try
                Log.Information("{0} Termin(e) hochgeladen.", termine.Count)
            End If
        End If
    End Function

    ''' <summary>
    ''' Group Termine go to UpdateGruppenterminAsync with one entry per participant. All other kinds
    ''' use the plain UpdateTermineAsync.
    ''' </summary>
    Public Shared Async Function UpdateTerminAsync(typ As Integer, id As Object, guid As Guid) As Task
        If Database.AzureFlag <> 0 Then
            ApiInitialize()
            Dim termine As List(Of SmsDb.DataAccess.Entities.Termin) = GetTermin(typ, id, guid)
            If termine.Count > 0 Then
                Try
                    If typ = TerminTyp.GRUPPE Then
                        Await Service.UpdateGruppenterminAsync(termine)
                    Else
                        Await Service.UpdateTermineAsync(termine)
                    End If
                Catch ex As Exception
                    LogException("UpdateTerminAsync", ex)
                    Exit Function
                End Try
                Log.Information("{0} Termin(e) hochgeladen.", termine.Count)
            End If
        End If
    End Function

End Class
