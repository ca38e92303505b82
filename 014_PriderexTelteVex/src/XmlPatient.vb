' Moves patient records between the database and small XML attribute strings. A key string
' identifies a patient by name and birth date, or by number or GUID, and a data string carries the
' full set of patient and address fields. Each public entry point parses its key with ParseKey,
' finds the patient through the shared SelectCommand, and then runs further lazily built commands
' that share one connection, which SwapConnection re-points. Writes chain a patient update or
' insert, an address update and an optional HL7 file export. Most results are -1 for failure and 0
' or a length for success.
Option Explicit On 

Imports Priderex.Common
Imports Priderex.Common.DataConvert
Imports System.Text
Imports System.Xml
Imports System.IO

''' <summary>
''' Every member is Shared, so the class holds no per-instance state; the cached commands below are
''' the only shared state and every caller reuses them. ComVisible(False) keeps the type out of COM
''' type export.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class XmlPatient

#Region "Commands"

  ''' <summary>
  ''' Backing fields for the command properties below. Each stays Nothing until its property is
  ''' first read and then keeps that one command object, so values assigned to its parameters stay
  ''' on the shared object between calls unless they are reassigned or cleared.
  ''' </summary>
  Private Shared m_CheckCommand As DbCommand = Nothing
  Private Shared m_DeleteCommand As DbCommand = Nothing
  Private Shared m_FillCommand As DbCommand = Nothing
  Private Shared m_FillPatientMandantCommand As DbCommand = Nothing
  Private Shared m_GetCommand As DbCommand = Nothing
  Private Shared m_GetPatientAdresseCommand As DbCommand = Nothing
  Private Shared m_InsertAdresseCommand As DbCommand = Nothing
  Private Shared m_InsertCommand As DbCommand = Nothing
  Private Shared m_InsertPatientAdresseCommand As DbCommand = Nothing
  Private Shared m_JoinCommand As DbCommand = Nothing
  Private Shared m_PutPlzCommand As DbCommand = Nothing
  Private Shared m_SelectCommand As DbCommand = Nothing
  Private Shared m_SelectCommand2 As DbCommand = Nothing
  Private Shared m_UpdateAdresseCommand As DbCommand = Nothing
  Private Shared m_UpdateCommand As DbCommand = Nothing
  Private Shared m_AnonymizeCommand As DbCommand = Nothing

  Private Shared ReadOnly Property AnonymizeCommand As DbCommand
    Get
      If (m_AnonymizeCommand Is Nothing) Then
        m_AnonymizeCommand = New DbCommand(CommandType.StoredProcedure, "PRC_ANONYMIZE_PATIENT")
        m_AnonymizeCommand.HasResult = False
        m_AnonymizeCommand.ShowErrors = False
        m_AnonymizeCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_AnonymizeCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
        m_AnonymizeCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
      End If
      Return m_AnonymizeCommand
    End Get
  End Property

  ''' <summary>
  ''' CheckXml and DeleteXml treat HasErrors after filling this command as "patient still in use".
  ''' CheckXml then reads a ResultText column from the returned set to say where the patient is
  ''' used.
  ''' </summary>
  Private Shared ReadOnly Property CheckCommand() As DbCommand
    Get
      If (m_CheckCommand Is Nothing) Then
        m_CheckCommand = New DbCommand(CommandType.StoredProcedure, "PRC_CHECK_PATIENT")
        m_CheckCommand.HasResult = False
        m_CheckCommand.ShowErrors = False
        m_CheckCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_CheckCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
        m_CheckCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
      End If
      Return m_CheckCommand
    End Get
  End Property

  ''' <summary>
  ''' Run only by DeleteXml, and only after CheckCommand has filled without errors for the same
  ''' PAT_ID.
  ''' </summary>
  Private Shared ReadOnly Property DeleteCommand() As DbCommand
    Get
      If (m_DeleteCommand Is Nothing) Then
        m_DeleteCommand = New DbCommand(CommandType.StoredProcedure, "PRC_DELETE_PATIENT")
        m_DeleteCommand.HasResult = False
        m_DeleteCommand.ShowErrors = False
        m_DeleteCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_DeleteCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
        m_DeleteCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
      End If
      Return m_DeleteCommand
    End Get
  End Property

  Private Shared ReadOnly Property FillCommand() As DbCommand
    Get
      If (m_FillCommand Is Nothing) Then
        m_FillCommand = New DbCommand(CommandType.StoredProcedure, "PRC_FILL_PATIENT")
        m_FillCommand.HasResult = False
        m_FillCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_FillCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
        m_FillCommand.Parameters.Add(New DbParameter("@deleted", False))
        m_FillCommand.Parameters.Add(New DbParameter("@unique", True))
        m_FillCommand.TableName = "ST_PATIENT"
        m_FillCommand.PrimaryKey = "PAT_ID"
      End If
      Return m_FillCommand
    End Get
  End Property

  Private Shared ReadOnly Property FillPatientMandantCommand() As DbCommand
    Get
      If (m_FillPatientMandantCommand Is Nothing) Then
        Select Case DbConnection.Provider
          Case DataProvider.Access
            m_FillPatientMandantCommand = New DbCommand("select MAN_IK from ST_PATIENT_MANDANT " & _
                                                        "inner join ST_MANDANT on MAN_ID = PMA_MAN_ID " & _
                                                        "where PMA_PAT_ID = ?")
          Case DataProvider.Sql
            m_FillPatientMandantCommand = New DbCommand("select MAN_IK from ST_PATIENT_MANDANT " & _
                                                        "inner join ST_MANDANT on MAN_ID = PMA_MAN_ID " & _
                                                        "where PMA_PAT_ID = @id")
        End Select
        m_FillPatientMandantCommand.ShowErrors = False
        m_FillPatientMandantCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
      End If
      Return m_FillPatientMandantCommand
    End Get
  End Property

  ''' <summary>
  ''' Loads the patient together with its address columns through left joins, so a patient without
  ''' an address still gives a row with empty ADR_ columns. When several addresses are linked,
  ''' FormatData(mandant, id) uses only the first row. The provider-specific text is chosen once, as
  ''' in FillPatientMandantCommand.
  ''' </summary>
  Private Shared ReadOnly Property GetCommand() As DbCommand
    Get
      If (m_GetCommand Is Nothing) Then
        Select Case DbConnection.Provider
          Case DataProvider.Access
            m_GetCommand = New DbCommand("select * from ST_PATIENT " & _
                                         "left join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID " & _
                                         "left join ST_ADRESSE on ADR_ID = PAD_ADR_ID " & _
                                         "where PAT_ID = ?")
          Case DataProvider.Sql
            m_GetCommand = New DbCommand("select * from ST_PATIENT " & _
                                         "left join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID " & _
                                         "left join ST_ADRESSE on ADR_ID = PAD_ADR_ID " & _
                                         "where PAT_ID = @id")
        End Select
        m_GetCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
      End If
      Return m_GetCommand
    End Get
  End Property

  Private Shared ReadOnly Property GetPatientAdresseCommand() As DbCommand
    Get
      If (m_GetPatientAdresseCommand Is Nothing) Then
        m_GetPatientAdresseCommand = New DbCommand(CommandType.StoredProcedure, "PRC_GET_PATIENT_ADRESSE")
        m_GetPatientAdresseCommand.HasResult = False
        m_GetPatientAdresseCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_GetPatientAdresseCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
        m_GetPatientAdresseCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Integer)))
        m_GetPatientAdresseCommand.TableName = "ST_ADRESSE"
        m_GetPatientAdresseCommand.PrimaryKey = "ADR_ID"
      End If
      Return m_GetPatientAdresseCommand
    End Get
  End Property

  ''' <summary>
  ''' Takes only the caller stamp. WriteXml reads the new address key from a ResultId column of the
  ''' returned set and fills in the address fields afterwards through UpdateAdresseCommand.
  ''' </summary>
  Private Shared ReadOnly Property InsertAdresseCommand() As DbCommand
    Get
      If (m_InsertAdresseCommand Is Nothing) Then
        m_InsertAdresseCommand = New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_ADRESSE")
        m_InsertAdresseCommand.HasResult = False
        m_InsertAdresseCommand.ShowErrors = False
        m_InsertAdresseCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_InsertAdresseCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
      End If
      Return m_InsertAdresseCommand
    End Get
  End Property

  Private Shared ReadOnly Property InsertCommand() As DbCommand
    Get
      If (m_InsertCommand Is Nothing) Then
        m_InsertCommand = New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_PATIENT")
        m_InsertCommand.HasResult = False
        m_InsertCommand.ShowErrors = False
        m_InsertCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
        m_InsertCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@nachname", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@vorname", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@geburtsdatum", GetType(Date)))
        m_InsertCommand.Parameters.Add(New DbParameter("@geschlecht", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@titel", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@namenszusatz", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@telefon", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@kat_id", GetType(Integer)))
        m_InsertCommand.Parameters.Add(New DbParameter("@tar_id", GetType(Integer)))
        Dim param As DbParameter
        ' This @text parameter is created separately so that BinaryText can be set on it; the
        ' @text of the address command carries no such flag.
        param = New DbParameter("@text", GetType(String))
        param.BinaryText = True
        m_InsertCommand.Parameters.Add(param)
        m_InsertCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@smseinzel", GetType(Boolean)))
        m_InsertCommand.Parameters.Add(New DbParameter("@smsgruppe", GetType(Boolean)))
        m_InsertCommand.Parameters.Add(New DbParameter("@vnummer", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@vstatus", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@kas_ik", GetType(String)))
        m_InsertCommand.Parameters.Add(New DbParameter("@kas_name", GetType(String)))
      End If
      Return m_InsertCommand
    End Get
  End Property

  Private Shared ReadOnly Property InsertPatientAdresseCommand() As DbCommand
    Get
      If (m_InsertPatientAdresseCommand Is Nothing) Then
        m_InsertPatientAdresseCommand = New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_PATIENT_ADRESSE")
        m_InsertPatientAdresseCommand.HasResult = False
        m_InsertPatientAdresseCommand.ShowErrors = False
        m_InsertPatientAdresseCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_InsertPatientAdresseCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
        m_InsertPatientAdresseCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Integer)))
        m_InsertPatientAdresseCommand.Parameters.Add(New DbParameter("@adr_id", GetType(Integer)))
        m_InsertPatientAdresseCommand.Parameters.Add(New DbParameter("@folge", 1))
      End If
      Return m_InsertPatientAdresseCommand
    End Get
  End Property

  Private Shared ReadOnly Property JoinCommand() As DbCommand
    Get
      If (m_JoinCommand Is Nothing) Then
        m_JoinCommand = New DbCommand(CommandType.StoredProcedure, "PRC_JOIN_PATIENT")
        m_JoinCommand.HasResult = False
        m_JoinCommand.ShowErrors = False
        m_JoinCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_JoinCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
        m_JoinCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Integer)))
        m_JoinCommand.Parameters.Add(New DbParameter("@dublette_id", GetType(Integer)))
      End If
      Return m_JoinCommand
    End Get
  End Property

  Private Shared ReadOnly Property PutPlzCommand() As DbCommand
    Get
      If (m_PutPlzCommand Is Nothing) Then
        m_PutPlzCommand = New DbCommand(CommandType.StoredProcedure, "PRC_PUT_PLZ")
        m_PutPlzCommand.HasResult = False
        m_PutPlzCommand.ShowErrors = False
        m_PutPlzCommand.Parameters.Add(New DbParameter("@anm_id", GetType(Integer)))
        m_PutPlzCommand.Parameters.Add(New DbParameter("@land", GetType(String)))
        m_PutPlzCommand.Parameters.Add(New DbParameter("@plz", GetType(String)))
        m_PutPlzCommand.Parameters.Add(New DbParameter("@ort", GetType(String)))
      End If
      Return m_PutPlzCommand
    End Get
  End Property

  Public Shared ReadOnly Property SelectCommand() As DbCommand
    Get
      If (m_SelectCommand Is Nothing) Then
        m_SelectCommand = New DbCommand(CommandType.StoredProcedure, "PRC_GET_PATIENT")
        m_SelectCommand.HasResult = False
        m_SelectCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_SelectCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
        m_SelectCommand.Parameters.Add(New DbParameter("@nachname", GetType(String)))
        m_SelectCommand.Parameters.Add(New DbParameter("@vorname", GetType(String)))
        m_SelectCommand.Parameters.Add(New DbParameter("@geburtsdatum", GetType(Date)))
        m_SelectCommand.Parameters.Add(New DbParameter("@deleted", GetType(Boolean)))
        m_SelectCommand.TableName = "ST_PATIENT"
        m_SelectCommand.PrimaryKey = "PAT_ID"
      End If
      Return m_SelectCommand
    End Get
  End Property

  ''' <summary>
  ''' Search by patient number, used by WriteXml only when the key has no surname.
  ''' </summary>
  Private Shared ReadOnly Property SelectCommand2() As DbCommand
    Get
      If (m_SelectCommand2 Is Nothing) Then
        m_SelectCommand2 = New DbCommand(CommandType.StoredProcedure, "PRC_GET_PATIENT_NUMMER")
        m_SelectCommand2.HasResult = False
        m_SelectCommand2.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_SelectCommand2.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
        m_SelectCommand2.Parameters.Add(New DbParameter("@nummer", GetType(String)))
        m_SelectCommand2.TableName = "ST_PATIENT"
        m_SelectCommand2.PrimaryKey = "PAT_ID"
      End If
      Return m_SelectCommand2
    End Get
  End Property

  Private Shared ReadOnly Property UpdateAdresseCommand() As DbCommand
    Get
      If (m_UpdateAdresseCommand Is Nothing) Then
        m_UpdateAdresseCommand = New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_ADRESSE")
        m_UpdateAdresseCommand.ShowErrors = False
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@anredekurz", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@anredelang", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@name", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@zusatz", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@strasse", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@land", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@plz", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@ort", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@telefon", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@firma", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@mobil", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@fax", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@email", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@web", GetType(String)))
        m_UpdateAdresseCommand.Parameters.Add(New DbParameter("@text", GetType(String)))
      End If
      Return m_UpdateAdresseCommand
    End Get
  End Property

  Private Shared ReadOnly Property UpdateCommand() As DbCommand
    Get
      If (m_UpdateCommand Is Nothing) Then
        m_UpdateCommand = New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_PATIENT")
        m_UpdateCommand.HasResult = False
        m_UpdateCommand.ShowErrors = False
        m_UpdateCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(Date)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@nachname", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@vorname", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@geburtsdatum", GetType(Date)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@geschlecht", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@titel", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@namenszusatz", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@telefon", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@kat_id", GetType(Integer)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@tar_id", GetType(Integer)))
        Dim param As DbParameter
        param = New DbParameter("@text", GetType(String))
        param.BinaryText = True
        m_UpdateCommand.Parameters.Add(param)
        m_UpdateCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@smseinzel", GetType(Boolean)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@smsgruppe", GetType(Boolean)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@vnummer", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@vstatus", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@kas_ik", GetType(String)))
        m_UpdateCommand.Parameters.Add(New DbParameter("@kas_name", GetType(String)))
      End If
      Return m_UpdateCommand
    End Get
  End Property

#End Region

#Region "Shared"

  ''' <summary>
  ''' Points all sixteen cached commands at the given connection. Reading each property here also
  ''' builds any command not yet created, so every command exists after this call. The XmlKategorie
  ''' and XmlTarif search commands used by ParseData belong to those classes and are not reassigned
  ''' here.
  ''' </summary>
  Public Shared Sub SwapConnection(ByVal cn As DbConnection)
    CheckCommand.Connection = cn
    DeleteCommand.Connection = cn
    FillCommand.Connection = cn
    FillPatientMandantCommand.Connection = cn
    GetCommand.Connection = cn
    GetPatientAdresseCommand.Connection = cn
    AnonymizeCommand.Connection = cn
    InsertAdresseCommand.Connection = cn
    InsertCommand.Connection = cn
    InsertPatientAdresseCommand.Connection = cn
    JoinCommand.Connection = cn
    PutPlzCommand.Connection = cn
    SelectCommand.Connection = cn
    SelectCommand2.Connection = cn
    UpdateAdresseCommand.Connection = cn
    UpdateCommand.Connection = cn
  End Sub

  ''' <summary>
  ''' Asks whether the patient named by the key may be deleted. It returns 0 when the search fails,
  ''' finds nothing, or CheckCommand runs cleanly. It returns -1, after showing a message box, when
  ''' CheckCommand reports errors. Only the first matching row is checked.
  ''' </summary>
  Public Shared Function CheckXml(ByVal key As String) As Integer
    Dim nachname As String = String.Empty
    Dim vorname As String = String.Empty
    Dim geburtsdatum As Date
    Dim anonym As Boolean
    Dim patGuid As Guid
    ParseKey(key, nachname, vorname, geburtsdatum, anonym, patGuid)

    Dim ds As New DbDataSet
    SelectCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
    SelectCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
    SelectCommand.GetParameter("@nachname").Value = nachname
    SelectCommand.GetParameter("@vorname").Value = vorname
    SelectCommand.GetParameter("@geburtsdatum").ValueObject = geburtsdatum
    SelectCommand.Fill(ds.DataSet)
    ' A failed or empty search counts as "nothing blocks deletion" and gives the same 0 as a clean
    ' check.
    If Not SelectCommand.HasErrors AndAlso ds.Rows.Count > 0 Then
      CheckCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
      CheckCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
      CheckCommand.GetParameter("@id").ValueObject = ds.GetInteger("PAT_ID")
      Dim resds As DbDataSet = New DbDataSet
      CheckCommand.Fill(resds.DataSet)
      ' The display name comes from the key, not from the database. Nachname Doe, vorname Jane and
      ' a birth date give "Doe, Jane (date)", with the date in the current culture's short format.
      ' Each part after the surname is left out when the key had none; Date.MinValue stands for a
      ' missing date.
      If CheckCommand.HasErrors Then
        Dim strPatient As String = nachname
        If (vorname > "") Then
          strPatient = strPatient & ", " & vorname
        End If
        If (geburtsdatum > Date.MinValue) Then
          strPatient = strPatient & " (" & geburtsdatum.ToShortDateString & ")"
        End If
        ' The usage text comes from the ResultText column that CheckCommand returned, and the
        ' title uses the PAT_NUMMER of the record found.
        MsgBox("Der Patient """ & strPatient & """ wird noch in " & resds.GetString("ResultText") & " verwendet und kann daher nicht gelöscht werden.", MsgBoxStyle.Information, "Patient " & ds.GetString("PAT_NUMMER") & " löschen")
        Return -1
      Else
        Return 0
      End If
    Else
      Return 0
    End If
  End Function

  ''' <summary>
  ''' Returns 0 only when a delete or an anonymization actually ran without errors; every other
  ''' path, including no match, falls through to -1. Without the anonym flag the patient is found by
  ''' name, checked with CheckCommand and deleted. With the flag the patient is found by GUID first,
  ''' falling back to the name search, and is anonymized without the usage check.
  ''' </summary>
  Public Shared Function DeleteXml(key As String) As Integer
    Dim nachname As String = String.Empty
    Dim vorname As String = String.Empty
    Dim geburtsdatum As Date
    Dim anonym As Boolean = False
    Dim patGuid As Guid = Guid.Empty
    ParseKey(key, nachname, vorname, geburtsdatum, anonym, patGuid)
    If (Not anonym) Then
      Dim ds As New DbDataSet
      SelectCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
      SelectCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
      SelectCommand.GetParameter("@nachname").Value = nachname
      SelectCommand.GetParameter("@vorname").Value = vorname
      SelectCommand.GetParameter("@geburtsdatum").ValueObject = geburtsdatum
      SelectCommand.Fill(ds.DataSet)
      If Not SelectCommand.HasErrors AndAlso ds.Rows.Count > 0 Then
        CheckCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        CheckCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        CheckCommand.GetParameter("@id").ValueObject = ds.GetInteger("PAT_ID")
        Dim resds As DbDataSet = New DbDataSet
        CheckCommand.Fill(resds.DataSet)
        ' Unlike CheckXml, no message is shown here; a blocked delete just returns -1.
        If CheckCommand.HasErrors Then
          Return -1
        Else
          DeleteCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
          DeleteCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
          DeleteCommand.GetParameter("@id").ValueObject = ds.GetInteger("PAT_ID")
          DeleteCommand.Execute()
          If Not DeleteCommand.HasErrors Then
            Return 0
          End If
        End If
      End If
    Else
      Dim id As Integer = 0
      ' The GUID lookup runs only when ParseKey set a parseable guid; otherwise patGuid stays
      ' Guid.Empty. When the lookup is skipped or yields 0, the name search below takes over.
      If (patGuid <> Guid.Empty) Then
        id = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT PAT_ID FROM ST_PATIENT WHERE PAT_GUID = " & DataConvert.WriteGuid(patGuid), True))
      End If
      If (id = 0) Then
        Dim ds As DbDataSet = New DbDataSet
        SelectCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        SelectCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        SelectCommand.GetParameter("@nachname").Value = nachname
        SelectCommand.GetParameter("@vorname").Value = vorname
        SelectCommand.GetParameter("@geburtsdatum").ValueObject = geburtsdatum
        SelectCommand.Fill(ds.DataSet)
        If Not SelectCommand.HasErrors AndAlso ds.Rows.Count > 0 Then
          id = ds.GetInteger("PAT_ID")
        End If
      End If
      ' Only a positive id leads to anonymization; an id of 0 ends at the -1 below.
      If (id > 0) Then
        AnonymizeCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        AnonymizeCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        AnonymizeCommand.GetParameter("@id").ValueObject = id
        AnonymizeCommand.Execute()
        If Not AnonymizeCommand.HasErrors Then
          Return 0
        End If
      End If
    End If
    Return -1
  End Function

  ''' <summary>
  ''' Writes every patient that FillCommand returns as one &lt;patient .../&gt; line inside a
  ''' &lt;keys&gt; element in the file at path. It returns the file size in bytes, or -1 when the
  ''' query failed, in which case no file is written. An existing file is overwritten, in
  ''' ISO-8859-1. Each row costs one more query inside FormatKey to collect its mandant values.
  ''' </summary>
  Public Shared Function FillXml(ByVal path As String) As Long
    Dim ds As New DbDataSet
    FillCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
    FillCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
    FillCommand.Fill(ds.DataSet)
    If FillCommand.HasErrors Then
      Return -1
    End If

    Dim sw As New StreamWriter(path, False, System.Text.Encoding.GetEncoding("iso-8859-1"))
    sw.Write("<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & "<keys>" & vbCrLf)
    For Each dr As DataRow In ds.Rows
      sw.Write("  " & FormatKey(dr) & vbCrLf)
    Next
    sw.Write("</keys>")
    sw.Close()

    ' The size is read after Close so that buffered output is counted; in ISO-8859-1 each written
    ' character takes one byte.
    Dim fi As New FileInfo(path)
    Return fi.Length
  End Function

#End Region

  ''' <summary>
  ''' Builds the full data element for one patient: an optional mandant attribute, then a fixed
  ''' sequence of attributes with each value passed through Quote. kategorie and tarif may be an
  ''' Integer key, which is looked up and written as KAT_NAME or TAR_KURZ, or any other value, which
  ''' is written with ToString. Nothing or DBNull gives an empty kategorie or tarif.
  ''' </summary>
  Public Shared Function FormatData(ByVal mandant As String, ByVal nachname As Object, ByVal vorname As Object, ByVal geburtsdatum As Object, ByVal geschlecht As Object, ByVal titel As Object, ByVal namenszusatz As Object, ByVal telefon As Object, ByVal kategorie As Object, ByVal tarif As Object, ByVal text As Object, ByVal anredekurz As Object, ByVal anredelang As Object, ByVal adressname As Object, ByVal zusatz As Object, ByVal strasse As Object, ByVal land As Object, ByVal plz As Object, ByVal ort As Object, ByVal mobil As Object, ByVal firma As Object, ByVal fax As Object, ByVal email As Object, ByVal vnummer As Object, ByVal vstatus As Object, ByVal kas_ik As Object, ByVal kas_name As Object) As String
    Dim key As String = "<patient"
    ' An empty mandant leaves the attribute out entirely instead of writing mandant="".
    If (mandant > "") Then
      key &= " mandant=" & Quote(mandant)
    End If
    Dim kat As String = ""
    If (Not kategorie Is Nothing AndAlso Not kategorie Is DBNull.Value) Then
      ' An Integer counts as a key, so KAT_ID 5 is replaced by the KAT_NAME stored for 5. A
      ' string, such as a name that is already resolved, is written unchanged.
      If (TypeOf kategorie Is Integer) Then
        kat = DataConvert.ReadString(DbCommand.ExecuteScalar("select KAT_NAME from ST_KATEGORIE where KAT_ID = " & Write(kategorie), True))
      Else
        kat = kategorie.ToString
      End If
    End If
    Dim tar As String = ""
    If (Not tarif Is Nothing AndAlso Not tarif Is DBNull.Value) Then
      If (TypeOf tarif Is Integer) Then
        tar = DataConvert.ReadString(DbCommand.ExecuteScalar("select TAR_KURZ from ST_TARIF where TAR_ID = " & Write(tarif), True))
      Else
        tar = tarif.ToString
      End If

    End If

    ' The firma value travels under the attribute name telefon2, and ParseAddressData maps
    ' telefon2 back to @firma, so the pair round-trips. The telefon attribute holds the patient
    ' phone, and ParseAddressData also copies it to the address's @telefon.
    key &= " nachname=" & Quote(nachname) & " vorname=" & Quote(vorname) & " geburtsdatum=" & Quote(geburtsdatum) & " geschlecht=" & Quote(geschlecht) & " titel=" & Quote(titel) & " namenszusatz=" & Quote(namenszusatz) & " telefon=" & Quote(telefon) & " kategorie=" & Quote(kat) & " tarif=" & Quote(tar) & " text=" & Quote(text) & " anredekurz=" & Quote(anredekurz) & " anredelang=" & Quote(anredelang) & " adressname=" & Quote(adressname) & " zusatz=" & Quote(zusatz) & " strasse=" & Quote(strasse) & " land=" & Quote(land) & " plz=" & Quote(plz) & " ort=" & Quote(ort) & " telefon2=" & Quote(firma) & " mobil=" & Quote(mobil) & " fax=" & Quote(fax) & " email=" & Quote(email) & " vnummer=" & Quote(vnummer) & " vstatus=" & Quote(vstatus) & " kas_ik=" & Quote(kas_ik) & " kas_name=" & Quote(kas_name) & " />"

    Return key
  End Function

  ''' <summary>
  ''' Maps one joined patient and address row onto the long overload. Every listed column must exist
  ''' in the row or Item throws; ReadXml relies on the SelectCommand result carrying these ADR_
  ''' columns. The Integer branch for kategorie and tarif applies when the ID columns come back as
  ''' 32-bit integers.
  ''' </summary>
  Public Shared Function FormatData(ByVal mandant As String, ByVal dr As DataRow) As String
    Return FormatData(mandant, _
                      dr.Item("PAT_NACHNAME"), _
                      dr.Item("PAT_VORNAME"), _
                      dr.Item("PAT_GEBURTSDATUM"), _
                      dr.Item("PAT_GESCHLECHT"), _
                      dr.Item("PAT_TITEL"), _
                      dr.Item("PAT_NAMENSZUSATZ"), _
                      dr.Item("PAT_TELEFON"), _
                      dr.Item("PAT_KAT_ID"), _
                      dr.Item("PAT_TAR_ID"), _
                      dr.Item("PAT_TEXT"), _
                      dr.Item("ADR_ANREDEKURZ"), _
                      dr.Item("ADR_ANREDELANG"), _
                      dr.Item("ADR_NAME"), _
                      dr.Item("ADR_ZUSATZ"), _
                      dr.Item("ADR_STRASSE"), _
                      dr.Item("ADR_LAND"), _
                      dr.Item("ADR_PLZ"), _
                      dr.Item("ADR_ORT"), _
                      dr.Item("ADR_MOBIL"), _
                      dr.Item("ADR_FIRMA"), _
                      dr.Item("ADR_FAX"), _
                      dr.Item("ADR_EMAIL"), _
                      dr.Item("PAT_VNUMMER"), _
                      dr.Item("PAT_VSTATUS"), _
                      dr.Item("PAT_KAS_IK"), _
                      dr.Item("PAT_KAS_NAME"))
  End Function


  ''' <summary>
  ''' Finds a patient by PAT_ID and formats the first returned row. It returns Nothing when the
  ''' query fails or finds nothing, so callers must test for Nothing.
  ''' </summary>
  Public Shared Function FormatData(ByVal mandant As String, ByVal id As Integer) As String
    Dim ds As New DbDataSet
    GetCommand.GetParameter("@id").ValueObject = id
    GetCommand.Fill(ds.DataSet)
    If (Not GetCommand.HasErrors AndAlso ds.Rows.Count > 0) Then
      Return FormatData(mandant, ds.Rows(0))
    Else
      Return Nothing
    End If
  End Function

  ''' <summary>
  ''' Builds the short key line that FillXml writes for each row: mandant (only when the patient has
  ''' linked mandants), nachname, vorname and geburtsdatum. With IKs A and B the loop builds A;B;
  ''' and the Substring drops the final ';', giving mandant="A;B". The trim cannot underflow because
  ''' this block runs only when at least one row came back.
  ''' </summary>
  Private Shared Function FormatKey(ByVal dr As DataRow) As String
    Dim key As String = "<patient "
    Dim ds As New DbDataSet
    FillPatientMandantCommand.GetParameter("@id").ValueObject = dr.Item("PAT_ID")
    FillPatientMandantCommand.Fill(ds.DataSet)
    If (Not FillPatientMandantCommand.HasErrors) AndAlso ds.Rows.Count > 0 Then
      key &= "mandant="""
      For Each dr2 As DataRow In ds.Rows
        Dim iks As String = DataConvert.ReadString(dr2("MAN_IK"))
        key &= iks & ";"
      Next
      key = key.Substring(0, key.Length - 1)
      key &= """ "
    End If
    key &= "nachname=" & Quote(dr.Item("PAT_NACHNAME")) & " vorname=" & Quote(dr.Item("PAT_VORNAME")) & " geburtsdatum=" & Quote(dr.Item("PAT_GEBURTSDATUM")) & " />"
    Return key
  End Function

  ''' <summary>
  ''' Key form with an explicit anonym flag written as "1" or "0", which ParseKey reads back through
  ''' DataConvert.ReadBoolean. Unlike the row-based overload, it always writes mandant, even when it
  ''' is empty.
  ''' </summary>
  Public Shared Function FormatKey(ByVal mandant As String, ByVal nachname As String, ByVal vorname As String, ByVal geburtsdatum As Date, Optional anonym As Boolean = False) As String
    Return "<patient mandant=" & Quote(mandant) & " nachname=" & Quote(nachname) & " vorname=" & Quote(vorname) & " geburtsdatum=" & Quote(geburtsdatum) & " anonym=""" & IIf(anonym, "1", "0") & """ />"
  End Function

  ''' <summary>
  ''' Sonderkey für XmlPatientChooser, wo Nachname und Vorname in einem Feld getrennt sind.
  ''' </summary>
  Public Shared Function FormatKeyOnlyName(ByVal mandant As String, ByVal name As String, ByVal geburtsdatum As Date) As String
    ' ParseKey splits this single name attribute into nachname and vorname at the first comma, or
    ' failing that at the first space.
    Return "<patient mandant=" & Quote(mandant) & " name=" & Quote(name) & " geburtsdatum=" & Quote(geburtsdatum) & " />"
  End Function

  Private Shared Sub ParseData(ByVal data As String, ByVal command As DbCommand, ByRef newKey As String, ByRef anonym As Boolean)
    Dim ik As String = String.Empty
    Dim nummer As String = String.Empty
    Dim nachname As String = String.Empty
    Dim vorname As String = String.Empty
    Dim geburtsdatum As Date

    ' The shared command is reused for every patient, so it is reset before anything is assigned,
    ' and the caller stamp is written after the reset.
    command.ClearParameters()
    command.GetParameter("@ben_kurz").Value = XmlInterface.UserName
    command.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime

    Dim reader As New XmlTextReader(data, XmlNodeType.Element, Nothing)
    reader.MoveToContent()
    ' Attributes are visited by index in document order. This matters for mandant, which must come
    ' before kennzeichen and tarif, because those lookups read ik as captured so far.
    For i As Integer = 0 To reader.AttributeCount - 1
      reader.MoveToAttribute(i)
      Select Case reader.Name
        Case "mandant"
          ik = reader.Value
          command.GetParameter("@ik").Value = ik
        Case "nummer"
          nummer = reader.Value
          If (command.Parameters.Contains("@nummer")) Then
            command.GetParameter("@nummer").Value = nummer
          End If
        Case "nachname"
          nachname = reader.Value
          command.GetParameter("@nachname").Value = nachname
        Case "vorname"
          vorname = reader.Value
          command.GetParameter("@vorname").Value = vorname
        ' The raw string goes to @geburtsdatum even when it is empty; the parsed Date, MinValue
        ' for an empty value, is used only to build newKey. CDate follows the current culture, so
        ' a day.month.year text is read as such under a German culture.
        Case "geburtsdatum"
          If (reader.Value > "") Then
            geburtsdatum = CDate(reader.Value)
          Else
            geburtsdatum = Date.MinValue
          End If
          command.GetParameter("@geburtsdatum").Value = reader.Value
        Case "geschlecht"
          command.GetParameter("@geschlecht").Value = reader.Value
        Case "titel"
          command.GetParameter("@titel").Value = reader.Value
        Case "namenszusatz"
          command.GetParameter("@namenszusatz").Value = reader.Value
        Case "telefon"
          command.GetParameter("@telefon").Value = reader.Value
        ' kennzeichen carries a category name, which is resolved to KAT_ID for the current ik.
        ' When no category matches, @kat_id is simply left unset.
        Case "kennzeichen"
          Dim kat As New DbDataSet
          XmlKategorie.SelectCommand.GetParameter("@ik").Value = ik
          XmlKategorie.SelectCommand.GetParameter("@name").Value = reader.Value
          XmlKategorie.SelectCommand.Fill(kat.DataSet)
          If (Not XmlKategorie.SelectCommand.HasErrors AndAlso kat.Rows.Count > 0) Then
            command.GetParameter("@kat_id").ValueObject = kat.GetInteger("KAT_ID")
          End If
        ' tarif carries a short code, which is resolved to TAR_ID in the same way; no match leaves
        ' @tar_id unset.
        Case "tarif"
          Dim tarif As New DbDataSet
          XmlTarif.SelectCommand.GetParameter("@ik").Value = ik
          XmlTarif.SelectCommand.GetParameter("@kurz").Value = reader.Value
          XmlTarif.SelectCommand.Fill(tarif.DataSet)
          If (Not XmlTarif.SelectCommand.HasErrors AndAlso tarif.Rows.Count > 0) Then
            command.GetParameter("@tar_id").ValueObject = tarif.GetInteger("TAR_ID")
          End If
        Case "text"
          command.GetParameter("@text").Value = reader.Value
        Case "vnummer"
          command.GetParameter("@vnummer").ValueObject = reader.Value
        Case "vstatus"
          command.GetParameter("@vstatus").ValueObject = reader.Value
        Case "kas_ik"
          command.GetParameter("@kas_ik").ValueObject = reader.Value
        Case "kas_name"
          command.GetParameter("@kas_name").ValueObject = reader.Value
        ' kasse and versichertennummer are alternative names for kas_name and vnummer. When both
        ' forms appear, the later attribute wins.
        Case "kasse"
          command.GetParameter("@kas_name").ValueObject = reader.Value
        Case "versichertennummer"
          command.GetParameter("@vnummer").ValueObject = reader.Value
        ' anonym is written only when the attribute is present; otherwise the caller's variable
        ' keeps its value, and WriteXml starts it at False.
        Case "anonym"
          anonym = DataConvert.ReadBoolean(reader.Value)
      End Select
    Next
    ' newKey is always built with anonym False and only from values found in this data string, so
    ' data without nachname gives a key with empty names.
    newKey = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & FormatKey(ik, nachname, vorname, geburtsdatum, False)
    reader.Close()
  End Sub

  ''' <summary>
  ''' Reads a key element into its parts. nachname, vorname and geburtsdatum are reset first, but
  ''' anonym and guid are assigned only when their attributes appear, so callers should set them
  ''' beforehand. A name attribute is split at the first comma, or else at the first space: "Van
  ''' Dyke, Jo" gives Van Dyke and Jo, "Doe Jane" gives Doe and Jane, and a single word stays whole
  ''' with vorname empty.
  ''' </summary>
  Public Shared Sub ParseKey(ByVal key As String, ByRef nachname As String, ByRef vorname As String, ByRef geburtsdatum As Date, ByRef anonym As Boolean, ByRef guid As Guid)
    nachname = ""
    vorname = ""
    geburtsdatum = Date.MinValue

    Dim reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
    reader.MoveToContent()
    For i As Integer = 0 To reader.AttributeCount - 1
      reader.MoveToAttribute(i)

      Select Case reader.Name
        Case "name"
          ' name is used only while nachname is still empty, so an earlier nachname attribute, or
          ' an earlier non-empty name, takes precedence. A nachname attribute that comes later
          ' still overwrites the split result.
          If (nachname = "") Then
            nachname = reader.Value
            Dim sepIdx As Integer = nachname.IndexOf(",")
            If (sepIdx < 0) Then
              sepIdx = nachname.IndexOf(" ")
            End If
            If (sepIdx >= 0) Then
              vorname = nachname.Substring(sepIdx + 1).Trim
              nachname = nachname.Substring(0, sepIdx).TrimEnd
            End If
          End If
        Case "nachname"
          nachname = reader.Value
        Case "vorname"
          vorname = reader.Value
        Case "geburtsdatum"
          ' An empty geburtsdatum leaves Date.MinValue, which CheckXml treats as "no birth date"
          ' when it builds its message.
          If (reader.Value > "") Then
            geburtsdatum = CDate(reader.Value)
          End If
        Case "guid"
          ' An unparseable guid is swallowed and leaves guid as the caller set it; DeleteXml
          ' starts it at Guid.Empty, so in that case it means "no GUID".
          If (reader.Value > "") Then
            Try
              guid = System.Guid.Parse(reader.Value)
            Catch
            End Try
          End If
        Case "anonym"
          anonym = DataConvert.ReadBoolean(reader.Value)
      End Select
    Next
    reader.Close()
  End Sub

  ''' <summary>
  ''' Variant for WriteXml. It parses the old identity as above, plus newNachname, newVorname and
  ''' newGeburtsdatum, which describe a rename. All six outputs are reset first, and anonym and guid
  ''' attributes are ignored here.
  ''' </summary>
  Public Shared Sub ParseKey(ByVal key As String, ByRef nachname As String, ByRef vorname As String, ByRef geburtsdatum As Date, ByRef newNachname As String, ByRef newVorname As String, ByRef newGeburtsdatum As Date)
    nachname = ""
    vorname = ""
    geburtsdatum = Date.MinValue
    newNachname = ""
    newVorname = ""
    newGeburtsdatum = Date.MinValue

    Dim reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
    reader.MoveToContent()
    For i As Integer = 0 To reader.AttributeCount - 1
      reader.MoveToAttribute(i)

      Select Case reader.Name
        Case "name"
          If (nachname = "") Then
            nachname = reader.Value
            Dim sepIdx As Integer = nachname.IndexOf(",")
            If (sepIdx < 0) Then
              sepIdx = nachname.IndexOf(" ")
            End If
            If (sepIdx >= 0) Then
              vorname = nachname.Substring(sepIdx + 1).Trim
              nachname = nachname.Substring(0, sepIdx).TrimEnd
            End If
          End If
        Case "nachname"
          nachname = reader.Value
        Case "vorname"
          vorname = reader.Value
        Case "geburtsdatum"
          If (reader.Value > "") Then
            geburtsdatum = CDate(reader.Value)
          End If
        Case "newNachname"
          newNachname = reader.Value
        Case "newVorname"
          newVorname = reader.Value
        Case "newGeburtsdatum"
          If (reader.Value > "") Then
            newGeburtsdatum = CDate(reader.Value)
          End If
      End Select
    Next
    reader.Close()
  End Sub

  ''' <summary>
  ''' Extracts only the nummer attribute, which is empty when absent; WriteXml uses it when the key
  ''' has no surname.
  ''' </summary>
  Public Shared Sub ParseKey(ByVal key As String, ByRef nummer As String)
    nummer = ""

    Dim reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
    reader.MoveToContent()
    For i As Integer = 0 To reader.AttributeCount - 1
      reader.MoveToAttribute(i)

      Select Case reader.Name
        Case "nummer"
          nummer = reader.Value
      End Select
    Next
    reader.Close()
  End Sub

  ''' <summary>
  ''' Finds the patient by the key's name and birth date. It passes back through data the full data
  ''' element with an XML declaration, and returns that string's length, or -1 when the search fails
  ''' or finds nothing. All linked MAN_IK values are joined with ';' into mandant. When none are
  ''' linked, or that query fails, the attribute is left out, because FormatData skips an empty
  ''' mandant.
  ''' </summary>
  Public Shared Function ReadXml(ByVal key As String, ByRef data As String, ByVal len As Integer) As Integer
    Dim nachname As String = String.Empty
    Dim vorname As String = String.Empty
    Dim geburtsdatum As Date
    Dim anonym As Boolean
    Dim patGuid As Guid
    ParseKey(key, nachname, vorname, geburtsdatum, anonym, patGuid)

    Dim ds As New DbDataSet
    SelectCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
    SelectCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
    SelectCommand.GetParameter("@nachname").Value = nachname
    SelectCommand.GetParameter("@vorname").Value = vorname
    SelectCommand.GetParameter("@geburtsdatum").ValueObject = geburtsdatum
    SelectCommand.Fill(ds.DataSet)
    If Not SelectCommand.HasErrors AndAlso ds.Rows.Count > 0 Then
      Dim ds2 As New DbDataSet
      FillPatientMandantCommand.GetParameter("@id").ValueObject = ds.GetInteger("PAT_ID")
      FillPatientMandantCommand.Fill(ds2.DataSet)
      If Not FillPatientMandantCommand.HasErrors AndAlso ds2.Rows.Count > 0 Then
        Dim mandant As String = String.Empty
        For Each dr As DataRow In ds2.Rows
          mandant &= DataConvert.ReadString(dr("MAN_IK")) & ";"
        Next
        ' Dropping the last character cannot underflow: this branch runs only with at least one
        ' MAN_IK row, so the string ends with the separator from the loop. IKs X and Y give X;Y.
        mandant = mandant.Substring(0, mandant.Length - 1)
        data = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & FormatData(mandant, ds.Rows(0))
      Else
        data = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & FormatData("", ds.Rows(0))
      End If
      ' The result counts characters in the string, declaration included, not encoded bytes.
      Return data.Length
    Else
      Return -1
    End If
  End Function

  Private Shared Sub ParseAddressData(ByVal data As String, ByVal command As DbCommand)
    Dim land As String = String.Empty
    Dim plz As String = String.Empty
    Dim ort As String = String.Empty

    command.ClearParameters()
    command.GetParameter("@ben_kurz").Value = XmlInterface.UserName
    command.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime

    Dim reader As New XmlTextReader(data, XmlNodeType.Element, Nothing)
    reader.MoveToContent()
    For i As Integer = 0 To reader.AttributeCount - 1
      reader.MoveToAttribute(i)
      Select Case reader.Name
        Case "anredekurz"
          command.GetParameter("@anredekurz").Value = reader.Value
        Case "anredelang"
          command.GetParameter("@anredelang").Value = reader.Value
        Case "adressname"
          command.GetParameter("@name").Value = reader.Value
        Case "zusatz"
          command.GetParameter("@zusatz").Value = reader.Value
        Case "strasse"
          command.GetParameter("@strasse").Value = reader.Value
        Case "land"
          land = reader.Value
          command.GetParameter("@land").Value = reader.Value
        Case "mobil"
          command.GetParameter("@mobil").Value = reader.Value
        Case "plz"
          plz = reader.Value
          command.GetParameter("@plz").Value = reader.Value
        Case "ort"
          ort = reader.Value
          command.GetParameter("@ort").Value = reader.Value
        Case "telefon"
          command.GetParameter("@telefon").Value = reader.Value
        Case "telefon2"
          command.GetParameter("@firma").Value = reader.Value
        Case "fax"
          command.GetParameter("@fax").Value = reader.Value
        Case "email"
          command.GetParameter("@email").Value = reader.Value
      End Select
    Next
    ' Land, plz and ort go to PutPlzCommand only when all three are present, so a partial address
    ' never reaches it. Its HasErrors is not read.
    If land > "" AndAlso plz > "" AndAlso ort > "" Then
      PutPlzCommand.GetParameter("@anm_id").ValueObject = XmlInterface.LoginKey
      PutPlzCommand.GetParameter("@land").Value = land
      PutPlzCommand.GetParameter("@plz").Value = plz
      PutPlzCommand.GetParameter("@ort").Value = ort
      PutPlzCommand.Execute()
    End If
    reader.Close()
  End Sub

  ''' <summary>
  ''' Saves a data element for the patient that the key identifies. The patient is found by name and
  ''' birth date, deleted records included, or by nummer when the key has no surname. A match is
  ''' updated, renamed, merged into another record or anonymized; no match inserts a patient, an
  ''' address and the link between them. It returns newKey.Length on success and -1 on the failures
  ''' it checks.
  ''' </summary>
  Public Shared Function WriteXml(ByVal key As String, ByVal data As String, ByRef newKey As String, ByVal len As Integer) As Integer
    Dim nummer As String = String.Empty
    Dim nachname As String = String.Empty
    Dim vorname As String = String.Empty
    Dim geburtsdatum As Date
    Dim newNachname As String = String.Empty
    Dim newVorname As String = String.Empty
    Dim newGeburtsdatum As Date

    Dim ds As New DbDataSet

    ParseKey(key, nachname, vorname, geburtsdatum, newNachname, newVorname, newGeburtsdatum)
    Dim findError As Boolean
    Dim findPatId As Integer
    If (nachname > "") Then
      SelectCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
      SelectCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
      SelectCommand.GetParameter("@nachname").Value = nachname
      SelectCommand.GetParameter("@vorname").Value = vorname
      SelectCommand.GetParameter("@geburtsdatum").ValueObject = geburtsdatum
      ' CheckXml, DeleteXml and ReadXml do not set @deleted themselves, so the previous value is
      ' put back right after this search.
      Dim prevDeleted As Object = SelectCommand.GetParameter("@deleted").ValueObject
      SelectCommand.GetParameter("@deleted").ValueObject = True
      SelectCommand.Fill(ds.DataSet)
      SelectCommand.GetParameter("@deleted").ValueObject = prevDeleted
      findError = SelectCommand.HasErrors
      If Not findError AndAlso ds.Rows.Count > 0 Then
        Dim stat As String = ds.GetString("PAT_STATUS")
        If (stat = "D" Or stat = "I") Then ' Patient gelöscht oder inaktiv 
          findPatId = ds.GetInteger("PAT_ID")
          DbCommand.ExecuteNonQuery("UPDATE ST_PATIENT SET PAT_STATUS = 'A' WHERE PAT_ID = " & findPatId.ToString, False) ' Wiederherstellen
          DbCommand.ExecuteNonQuery("UPDATE ST_ADRESSE SET ADR_STATUS = 'A' WHERE ADR_ID IN (SELECT PAD_ADR_ID FROM ST_PATIENT_ADRESSE WHERE PAD_PAT_ID = " & findPatId.ToString & ")", False) ' Wiederherstellen
        End If
      End If
    Else
      ' Number-based lookup; this search leaves @deleted alone.
      ParseKey(key, nummer)
      SelectCommand2.GetParameter("@ben_kurz").Value = XmlInterface.UserName
      SelectCommand2.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
      SelectCommand2.GetParameter("@nummer").Value = nummer
      SelectCommand2.Fill(ds.DataSet)
      findError = SelectCommand2.HasErrors
    End If
    ' Only a failed query aborts here; an empty result falls through to the insert branch.
    If findError Then
      Return -1
    End If

    Dim anonym As Boolean = False
    If Not findError AndAlso ds.Rows.Count > 0 Then
      Dim patId As Integer = ds.GetInteger("PAT_ID")
      ' A non-empty newNachname means the key also names a target identity. If a patient already
      ' exists under it, the two records are either the same one or are merged through
      ' JoinCommand, with the new-name record kept as @pat_id. Only when no such patient exists is
      ' the old record updated with the new name.
      If (newNachname > "") Then
        ' Nachname/Vorname ändern (z.B. wegen Nachname-Änderung bei Eheschließung)
        ds.Clear()
        SelectCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        SelectCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        SelectCommand.GetParameter("@nachname").Value = newNachname
        SelectCommand.GetParameter("@vorname").Value = newVorname
        SelectCommand.GetParameter("@geburtsdatum").ValueObject = newGeburtsdatum
        SelectCommand.Fill(ds.DataSet)
        findError = SelectCommand.HasErrors
        If Not findError AndAlso ds.Rows.Count > 0 Then
          Dim newPatId As Integer = ds.GetInteger("PAT_ID")
          ' The same PAT_ID under both identities means the data string is not applied at all, and
          ' success is reported.
          If (newPatId = patId) Then
            Return newKey.Length
          Else
            JoinCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
            JoinCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
            JoinCommand.GetParameter("@pat_id").ValueObject = newPatId
            JoinCommand.GetParameter("@dublette_id").ValueObject = patId
            JoinCommand.Execute()
            If (Not JoinCommand.HasErrors) Then
              Return newKey.Length
            Else
              Return -1
            End If
          End If
        Else
          ' ParseData runs first and the new name fields from the key are written afterwards, so
          ' they take precedence over any name in the data.
          ParseData(data, UpdateCommand, newKey, anonym)
          UpdateCommand.GetParameter("@nachname").Value = newNachname
          UpdateCommand.GetParameter("@vorname").Value = newVorname
          UpdateCommand.GetParameter("@geburtsdatum").ValueObject = newGeburtsdatum
        End If
      Else
        ' wie gehabt, nur Daten aktualisieren
        ParseData(data, UpdateCommand, newKey, anonym)
        ' When the data carried no nachname, the key's nachname and vorname are used, so the
        ' update keeps the current names instead of sending empty ones.
        If (UpdateCommand.GetParameter("@nachname").Value = "") Then
          UpdateCommand.GetParameter("@nachname").Value = nachname
          UpdateCommand.GetParameter("@vorname").Value = vorname
        End If
      End If
      ' Without the anonym flag, the patient is updated, then its address, then the HL7 file is
      ' exported. Only the patient update's HasErrors decides between -1 and success.
      If Not anonym Then
        UpdateCommand.GetParameter("@id").ValueObject = patId
        UpdateCommand.Execute()
        If UpdateCommand.HasErrors Then
          Return -1
        End If
        ds.Clear()
        GetPatientAdresseCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        GetPatientAdresseCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        GetPatientAdresseCommand.GetParameter("@pat_id").ValueObject = patId
        GetPatientAdresseCommand.Fill(ds.DataSet)
        If (Not GetPatientAdresseCommand.HasErrors) Then
          ' The ADR_ID of the first returned address row becomes the target of the address update.
          Dim adrId As Integer = ds.GetInteger("ADR_ID")
          ParseAddressData(data, UpdateAdresseCommand)
          UpdateAdresseCommand.GetParameter("@id").ValueObject = adrId
          UpdateAdresseCommand.Execute()
        End If
        ' The export runs after the database writes, and ExportHL7 re-reads the row, so the file
        ' shows the stored values.
        If (HL7Active) Then
          ExportHL7(patId)
        End If
        Return newKey.Length
      Else
        ' With the anonym flag in the data, the record is anonymized instead of updated, and no
        ' HL7 file is written.
        AnonymizeCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        AnonymizeCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        AnonymizeCommand.GetParameter("@id").ValueObject = patId
        AnonymizeCommand.Execute()
        If (AnonymizeCommand.HasErrors) Then
          Return -1
        End If
        Return newKey.Length
      End If
    Else
      ' Neueinfügen
      ParseData(data, InsertCommand, newKey, anonym)
      ' An insert with the anonym flag set does nothing and falls through to -1.
      If Not anonym Then
        ' With no nachname in the data, the key's names are used and newKey is rebuilt from them
        ' and the parsed @ik.
        If (InsertCommand.GetParameter("@nachname").Value = "") Then
          InsertCommand.GetParameter("@nachname").Value = nachname
          InsertCommand.GetParameter("@vorname").Value = vorname
          newKey = FormatKey(InsertCommand.GetParameter("@ik").Value, nachname, vorname, geburtsdatum)
        End If
        ' The order matters: the patient is inserted first to get its ResultId, then an empty
        ' address for its ResultId, then the link between the two, and only then are the address
        ' fields written through UpdateAdresseCommand. Each later step runs only when the one
        ' before it reported no errors.
        ds.DataSet = InsertCommand.Execute()
        If Not InsertCommand.HasErrors Then
          Dim patId As Integer = ds.GetInteger("ResultId")
          InsertAdresseCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
          InsertAdresseCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
          ds.DataSet = InsertAdresseCommand.Execute()
          If Not InsertAdresseCommand.HasErrors Then
            Dim adrId As Integer = ds.GetInteger("ResultId")
            InsertPatientAdresseCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
            InsertPatientAdresseCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
            InsertPatientAdresseCommand.GetParameter("@pat_id").ValueObject = patId
            InsertPatientAdresseCommand.GetParameter("@adr_id").ValueObject = adrId
            InsertPatientAdresseCommand.Execute()
            If Not InsertPatientAdresseCommand.HasErrors Then
              ParseAddressData(data, UpdateAdresseCommand)
              UpdateAdresseCommand.GetParameter("@id").ValueObject = adrId
              UpdateAdresseCommand.Execute()
            End If
          End If
          If (HL7Active) Then
            ExportHL7(patId)
          End If
          Return newKey.Length
        End If
      End If
    End If
    Return -1
  End Function

  ''' <summary>
  ''' Read-only view of m_GdtActive, which is fixed when the class is initialised.
  ''' </summary>
  Public Shared ReadOnly Property GdtActive() As Boolean
    Get
      Return m_GdtActive
    End Get
  End Property

  ''' <summary>
  ''' Evaluated once, when the class is first initialised, by checking for two files relative to the
  ''' current working directory. Files added or removed later do not change it.
  ''' </summary>
  Private Shared m_GdtActive As Boolean = IO.File.Exists("TurboImport.exe") AndAlso IO.File.Exists("TurboMed.ini")

  ''' <summary>
  ''' Patient is 0 and Appointment is 1 by default numbering; CreateGDTData takes the number as an
  ''' Integer.
  ''' </summary>
  Public Enum GdtDataSection
    Patient
    Appointment
  End Enum

  ''' <summary>
  ''' When GdtActive is true, runs the external program named below and blocks until it exits;
  ''' otherwise it does nothing. The arguments take the form /Create(section,id), so
  ''' CInt(GdtDataSection.Patient) with Id 42 gives /Create(0,42).
  ''' </summary>
  Public Shared Sub CreateGDTData(ByVal sectionId As Integer, ByVal Id As Integer)
    If (GdtActive) Then
      Dim proc As Process = New Process
      proc.StartInfo.FileName = "TurboImport.exe"
      proc.StartInfo.Arguments = "/Create(" + sectionId.ToString() + "," + Id.ToString + ")"
      proc.Start()
      proc.WaitForExit()
    End If
  End Sub

  ''' <summary>
  ''' Replaces each character the platform forbids in file names with '_' and keeps the length and
  ''' all other characters; on Windows "A/B:C" becomes "A_B_C". Applied to the patient-derived part
  ''' of HL7 file names.
  ''' </summary>
  Private Shared Function HL7FileName(ByVal name As String) As String
    Dim invalid As Char() = IO.Path.GetInvalidFileNameChars()
    Dim sb As New StringBuilder(name.Length)
    For Each c As Char In name
      If (Array.IndexOf(invalid, c) >= 0) Then
        sb.Append("_"c)
      Else
        sb.Append(c)
      End If
    Next
    Return sb.ToString
  End Function

  ''' <summary>
  ''' Settings for ExportHL7, off and empty until other code sets them. WriteXml exports only when
  ''' HL7Active is True, and HL7Section selects the message layout.
  ''' </summary>
  Public Shared Property HL7Active() As Boolean = False
  Public Shared Property HL7Folder() As String = ""
  Public Shared Property HL7Section() As String = ""

  ''' <summary>
  ''' Writes one HL7 v2 text file for the patient with the given PAT_ID into HL7Folder, replacing
  ''' any file of the same name. Fields come from the first patient and address row. HL7Section is
  ''' compared case-insensitively against the two layouts below, and any other value writes nothing.
  ''' Nothing is written when the query fails or finds no row.
  ''' </summary>
  Public Shared Sub ExportHL7(ByVal id As Integer)
    Dim hl7Command As DbCommand = New DbCommand("SELECT * FROM ST_PATIENT LEFT JOIN ST_PATIENT_ADRESSE ON PAT_ID = PAD_PAT_ID LEFT JOIN ST_ADRESSE ON PAD_ADR_ID = ADR_ID WHERE PAT_ID = " & id.ToString)
    Dim ds As New DbDataSet
    hl7Command.Fill(ds.DataSet)
    If (Not hl7Command.HasErrors AndAlso ds.Rows.Count > 0) Then
      Dim dr As DataRow = ds.Rows(0)
      Dim Pat_Id As Integer = DataConvert.ReadInteger(dr("PAT_ID"))
      Dim Pat_Guid As Guid = DataConvert.ReadGuid(dr("PAT_GUID"))
      Dim Pat_Nummer As String = DataConvert.ReadString(dr("PAT_NUMMER"))
      Dim Pat_Nachname As String = DataConvert.ReadString(dr("PAT_NACHNAME"))
      Dim Pat_Vorname As String = DataConvert.ReadString(dr("PAT_VORNAME"))
      Dim Pat_Geburtsdatum As Date = DataConvert.ReadDateTime(dr("PAT_GEBURTSDATUM"))
      Dim Pat_Geschlecht As String = DataConvert.ReadString(dr("PAT_GESCHLECHT"))
      Dim Pat_Zusatz As String = DataConvert.ReadString(dr("PAT_NAMENSZUSATZ"))
      Dim Pat_Titel As String = DataConvert.ReadString(dr("PAT_TITEL"))
      Dim Pat_Versichertennummer As String = DataConvert.ReadString(dr("PAT_VNUMMER"))
      Dim Pat_Timestamp As Date = DataConvert.ReadDateTime(dr("PAT_TIMESTAMP"))

      Dim Adr_Strasse As String = DataConvert.ReadString(dr("ADR_STRASSE"))
      Dim Adr_Plz As String = DataConvert.ReadString(dr("ADR_PLZ"))
      Dim Adr_Ort As String = DataConvert.ReadString(dr("ADR_ORT"))
      Dim Adr_Telefon As String = DataConvert.ReadString(dr("ADR_TELEFON"))
      Dim Adr_Firma As String = DataConvert.ReadString(dr("ADR_FIRMA"))

      ' Blank street, postcode and town are written as "-", so these address components are never
      ' empty in the PID segment.
      If (Adr_Strasse = "") Then
        Adr_Strasse = "-"
      End If
      If (Adr_Plz = "") Then
        Adr_Plz = "-"
      End If
      If (Adr_Ort = "") Then
        Adr_Ort = "-"
      End If

      Dim HL7SectionL = XmlPatient.HL7Section.ToLower
      Select Case HL7SectionL
        Case "exchange"
          ' The file name is the surname, "_", and the 32 hex digits of the GUID without hyphens,
          ' passed through HL7FileName, plus ".hl7". Trailing backslashes are trimmed from
          ' HL7Folder so that exactly one separator is inserted.
          Dim hl7Name As String = Pat_Nachname & "_" & Pat_Guid.ToString.Replace("-", "")
          Dim hl7Path As String = XmlPatient.HL7Folder.TrimEnd("\"c) & "\" & HL7FileName(hl7Name) & ".hl7"
          ' On .NET Framework, Encoding.Default is the system's ANSI code page, unlike the
          ' ISO-8859-1 used for the XML key files.
          Dim writer As New StreamWriter(hl7Path, False, System.Text.Encoding.Default)
          ' The MSH segment uses the file base name as message control ID and the record timestamp
          ' as message time. The PID segment follows, with surname, first name, name suffix and
          ' title joined by '^'.
          writer.WriteLine("MSH|^~\&|||||" & Pat_Timestamp.ToString("yyyyMMddHHmmss") & "||ORM^O01|" & hl7Name & "|P|2.3|||||")
          writer.WriteLine("PID|1|" & Pat_Nummer & "|" & Pat_Id.ToString & "|" & Pat_Versichertennummer & "|" & Pat_Nachname & "^" & Pat_Vorname & "^^^" & Pat_Zusatz & "^" & Pat_Titel & "||" & Pat_Geburtsdatum.ToString("yyyyMMdd") & "|" & Pat_Geschlecht & "|||" & Adr_Strasse & "^^" & Adr_Ort & "^^" & Adr_Plz & "|||" & Adr_Telefon & "||||||||")
          writer.Close()
        Case "proxos"
          Dim hl7Name As String = Pat_Nachname & "_" & Pat_Guid.ToString.Replace("-", "")
          Dim hl7Path As String = XmlPatient.HL7Folder.TrimEnd("\"c) & "\" & HL7FileName(hl7Name) & ".hl7"
          Dim writer As New StreamWriter(hl7Path, False, System.Text.Encoding.Default)
          ' Sex is lower-cased for this layout and w is mapped to f, so "W" gives "f" and "M"
          ' gives "m".
          If (Pat_Geschlecht.ToLower = "w") Then
            Pat_Geschlecht = "f"
          Else
            Pat_Geschlecht = Pat_Geschlecht.ToLower
          End If
          ' Here the record timestamp also serves as message control ID. EVN and PV1 segments
          ' surround the PID, whose three identifier fields all carry the GUID in braces, while
          ' the numeric PAT_ID goes into PV1.
          writer.WriteLine("MSH|^~\&|STARKE|TERMINE|PROXOMED|PROXOMED|" & Pat_Timestamp.ToString("yyyyMMddHHmmss") & "||ADT^a01|" & Pat_Timestamp.ToString("yyyyMMddHHmmss") & "||2.5|||AL|NE|||||")
          writer.WriteLine("EVN|a01|" & Pat_Timestamp.ToString("yyyyMMddHHmmss") & "|||||")
          writer.WriteLine("PID||{" & Pat_Guid.ToString & "}|{" + Pat_Guid.ToString & "}|{" + Pat_Guid.ToString & "}|" & Pat_Nachname & "^" & Pat_Vorname & "^^^" & Pat_Zusatz & "^" + Pat_Titel & "||" + Pat_Geburtsdatum.ToString("yyyyMMdd") + "|" + Pat_Geschlecht + "|||" + Adr_Strasse + "^^" + Adr_Ort + "^^" + Adr_Plz + "|||" + Adr_Telefon + "||||||||")
          writer.WriteLine("PV1|1|C|||||||||||||||||" + Pat_Id.ToString)
          writer.Close()
      End Select
    End If
  End Sub

End Class
