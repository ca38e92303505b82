' Keeps patient records in the database in step with an external XML interface that holds one
' record per mandant identifier (MAN_IK) linked to the patient. Most methods read the distinct
' MAN_IK values of a patient from ST_PATIENT_MANDANT joined with ST_MANDANT, build an XML key per
' mandant with XmlPatient.FormatKey, and pass key and data to Database.UpdateInbox or the XmlDll
' functions. Import goes the other way: it fetches each active mandant's patient list into a
' temporary file and hands records not yet known to XmlPatient.WriteXml. InsertCard and UpdateCard
' take card data, look for an existing patient with looser and looser criteria, and write through
' stored procedures before calling Update. Prepared commands are cached in shared fields on first
' use, and two shared flags are raised after a category change.
Imports System
Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports System.Xml
Imports Priderex.Common
Imports Priderex.TelteVex.Config


''' <summary>
''' All members are Shared, so the class has no instance state and every caller uses the same cached
''' commands and refresh flags.
''' </summary>
Public Class DbPatient


#Region " Static Fields "


    ''' <summary>
    ''' Set to True by UpdatePatientKategorie; nothing in this class sets it back to False.
    ''' </summary>
    Public Shared Property ShouldGridRefresh() As Boolean = False


    ''' <summary>
    ''' Raised together with ShouldGridRefresh in UpdatePatientKategorie and likewise never cleared
    ''' here.
    ''' </summary>
    Public Shared Property ShouldTaskRefresh() As Boolean = False


    ''' <summary>
    ''' Each cached command stays Nothing until its property is first read, then lives for the rest
    ''' of the process. Parameter values stay on the command between calls, so every use sets all
    ''' parameters before executing.
    ''' </summary>
    Private Shared m_ImportFillCommand As DbCommand = Nothing
    Private Shared m_MandantFillCommand As DbCommand = Nothing
    Private Shared m_RemovePatientKategorieCommand As DbCommand = Nothing
    Private Shared m_RemovePatientMandantKategorieCommand As DbCommand = Nothing
    Private Shared m_UpdatePatientKategorieCommand As DbCommand = Nothing
    Private Shared m_UpdatePatientMandantKategorieCommand As DbCommand = Nothing


#End Region


#Region " Static Properties "


    Private Shared ReadOnly Property ImportFillCommand() As DbCommand
        Get
            ' Built once on first access; later calls get the same instance.
            If (m_ImportFillCommand is Nothing) Then
                ' ImportMember is the comparison key Import rebuilds from XML data: the name
                ' padded to 100 characters, the number padded to 20 (so the IK starts at column
                ' 120), then MAN_IK or an empty string, then the birth date as dd.mm.yyyy (style
                ' 104), or nothing when it is null. Example: name "Muster, Anna" (12 characters)
                ' gets 88 blanks, number "17" gets 18 blanks, then the IK, then "01.02.1980". Only
                ' active patients of active mandants count.
                m_ImportFillCommand = New DbCommand("select distinct(cast(PAT_NAME as char(100)) + cast(PMA_NUMMER as char(20)) +  isnull(MAN_IK, '') + case when PAT_GEBURTSDATUM is null then '' else convert(varchar(10), PAT_GEBURTSDATUM, 104) end) as ImportMember, PMA_NUMMER as PAT_NUMMER, PAT_NACHNAME, PAT_VORNAME, PAT_GEBURTSDATUM from ST_PATIENT_MANDANT inner join ST_MANDANT on MAN_ID = PMA_MAN_ID and MAN_STATUS = 'A' inner join ST_PATIENT on PAT_ID = PMA_PAT_ID where PAT_STATUS = 'A'")
                m_ImportFillCommand.TableName = "ST_PATIENT"
                ' Import checks for existing keys with importTable.Rows.Contains. In ADO.NET that
                ' lookup needs a primary key on the table, and this names the column to use.
                m_ImportFillCommand.PrimaryKey = "ImportMember"
            End If

            Return m_ImportFillCommand
        End Get
    End Property


    Private Shared ReadOnly Property MandantFillCommand() As DbCommand
        Get
            If (m_MandantFillCommand is Nothing) Then
                ' Lists every active mandant in MAN_ID order. Import loops over this list and asks
                ' the XML interface for each mandant's patients.
                m_MandantFillCommand = New DbCommand("select MAN_ID, MAN_IK from ST_MANDANT where MAN_STATUS = 'A' order by MAN_ID")
                m_MandantFillCommand.TableName = "ST_MANDANT"
                m_MandantFillCommand.PrimaryKey = "MAN_ID"
            End If

            Return m_MandantFillCommand
        End Get
    End Property


    Private Shared ReadOnly Property RemovePatientKategorieCommand() As DbCommand
        Get
            If (m_RemovePatientKategorieCommand is Nothing) Then
                Dim query As String = ""

                ' ODBC binds parameters by position with "?" and SqlClient binds by name with
                ' "@pat_id", so the text depends on the provider. Any other provider leaves the
                ' query as an empty string.
                Select Case DbConnection.Provider
                Case DataProvider.Odbc
                    query = "UPDATE ST_PATIENT SET PAT_KAT_ID = null, PAT_KAT_NAME = null WHERE PAT_ID = ?"
                Case DataProvider.SqlClient
                    query = "UPDATE ST_PATIENT SET PAT_KAT_ID = null, PAT_KAT_NAME = null WHERE PAT_ID = @pat_id"
                End Select

                m_RemovePatientKategorieCommand = New DbCommand(CommandType.Text, query)
                ' The parameter is named "@pat_id" even for ODBC; there only its position matters,
                ' and it is the single placeholder.
                m_RemovePatientKategorieCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Int32)))
            End If

            Return m_RemovePatientKategorieCommand
        End Get
    End Property


    Private Shared ReadOnly Property RemovePatientMandantKategorieCommand() As DbCommand
        Get
            If (m_RemovePatientMandantKategorieCommand is Nothing) Then
                Dim query As String = ""

                ' Same provider split as RemovePatientKategorieCommand, but this one clears the
                ' category on every mandant link of the patient instead of on the patient row.
                Select Case DbConnection.Provider
                Case DataProvider.Odbc
                    query = "UPDATE ST_PATIENT_MANDANT SET PMA_KAT_ID = null, PMA_KAT_NAME = null WHERE PMA_PAT_ID = ?"
                Case DataProvider.SqlClient
                    query = "UPDATE ST_PATIENT_MANDANT SET PMA_KAT_ID = null, PMA_KAT_NAME = null WHERE PMA_PAT_ID = @pat_id"
                End Select

                m_RemovePatientMandantKategorieCommand = New DbCommand(CommandType.Text, query)
                m_RemovePatientMandantKategorieCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Int32)))
            End If

            Return m_RemovePatientMandantKategorieCommand
        End Get
    End Property


    Private Shared ReadOnly Property UpdatePatientKategorieCommand() As DbCommand
        Get
            If (m_UpdatePatientKategorieCommand is Nothing) Then
                Dim query As String = ""

                ' For ODBC the three "?" placeholders are bound in the order the parameters are
                ' added below, so that order must match the SET and WHERE order in the text.
                Select Case DbConnection.Provider
                Case DataProvider.Odbc
                    query = "UPDATE ST_PATIENT SET PAT_KAT_ID = ?, PAT_KAT_NAME = ? WHERE PAT_ID = ?"
                Case DataProvider.SqlClient
                    query = "UPDATE ST_PATIENT SET PAT_KAT_ID = @kat_id, PAT_KAT_NAME = @kat_name WHERE PAT_ID = @pat_id"
                End Select

                m_UpdatePatientKategorieCommand = New DbCommand(CommandType.Text, query)
                ' Added as kat_id, kat_name, pat_id, which is the order of the ODBC placeholders.
                ' Reordering these lines would swap values under ODBC and have no effect under
                ' SqlClient.
                m_UpdatePatientKategorieCommand.Parameters.Add(New DbParameter("@kat_id", GetType(Int32)))
                m_UpdatePatientKategorieCommand.Parameters.Add(New DbParameter("@kat_name", GetType(String)))
                m_UpdatePatientKategorieCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Int32)))
            End If

            Return m_UpdatePatientKategorieCommand
        End Get
    End Property


    Private Shared ReadOnly Property UpdatePatientMandantKategorieCommand() As DbCommand
        Get
            If (m_UpdatePatientMandantKategorieCommand is Nothing) Then
                Dim query As String = ""

                Select Case DbConnection.Provider
                Case DataProvider.Odbc
                    ' Copies the category onto each mandant link of the patient. The patient's
                    ' PAT_KAT_NAME is matched against categories of the same mandant (KAT_MAN_ID =
                    ' PMA_MAN_ID) whose status is not 'D'. Example: PAT_KAT_NAME "VIP", links to
                    ' mandants 1 and 2, and "VIP" has KAT_ID 5 under mandant 1 and 9 under mandant
                    ' 2; the links get 5 and 9. A link whose mandant has no such category keeps
                    ' its old values. The command reads PAT_KAT_NAME, so ST_PATIENT has to be
                    ' updated first.
                    query = "UPDATE ST_PATIENT_MANDANT SET PMA_KAT_ID = a.Col1, PMA_KAT_NAME = a.Col2" +
                        " FROM (" +
                        " SELECT PMA_ID AS Col0, KAT_ID AS Col1, KAT_NAME AS Col2 FROM ST_PATIENT_MANDANT" +
                        " INNER JOIN ST_PATIENT ON PMA_PAT_ID = PAT_ID" +
                        " INNER JOIN ST_KATEGORIE ON PAT_KAT_NAME = KAT_NAME" +
                        " WHERE PMA_PAT_ID = ? AND KAT_MAN_ID = PMA_MAN_ID AND KAT_STATUS <> 'D') AS a WHERE PMA_ID = a.Col0"
                Case DataProvider.SqlClient
                    query = "UPDATE ST_PATIENT_MANDANT SET PMA_KAT_ID = a.Col1, PMA_KAT_NAME = a.Col2" +
                        " FROM (" +
                        " SELECT PMA_ID AS Col0, KAT_ID AS Col1, KAT_NAME AS Col2 FROM ST_PATIENT_MANDANT" +
                        " INNER JOIN ST_PATIENT ON PMA_PAT_ID = PAT_ID" +
                        " INNER JOIN ST_KATEGORIE ON PAT_KAT_NAME = KAT_NAME" +
                        " WHERE PMA_PAT_ID = @pat_id AND KAT_MAN_ID = PMA_MAN_ID AND KAT_STATUS <> 'D') AS a WHERE PMA_ID = a.Col0"
                End Select

                m_UpdatePatientMandantKategorieCommand = New DbCommand(CommandType.Text, query)
                ' Only the patient id is bound; the category values come from the join, not from
                ' parameters.
                m_UpdatePatientMandantKategorieCommand.Parameters.Add(New DbParameter("@pat_id", GetType(Int32)))
            End If

            Return m_UpdatePatientMandantKategorieCommand
        End Get
    End Property


#End Region


#Region " Static Methods "


    ''' <summary>
    ''' Activation changes nothing in the database here. It re-sends the patient's current data to
    ''' the XML interface through Update(id) and returns that result.
    ''' </summary>
    Public Shared Function Activate(id As Object) As Boolean
        Return DbPatient.Update(id)
    End Function


    ''' <summary>
    ''' Deletes the patient's XML record for each linked mandant; the database rows are not touched
    ''' here. Returns True when the mandant query succeeds and every DeleteXml returns 0, when the
    ''' patient has no mandant links, or when the interface library cannot be loaded. Returns False
    ''' on a query error or on the first DeleteXml that does not return 0. In that case the mandants
    ''' after it are skipped, and records already deleted stay deleted.
    ''' </summary>
    Public Shared Function Delete(id As Object,
                                  nachname As String,
                                  vorname As String,
                                  geburtsdatum As DateTime,
                                  anonym As Boolean) As Boolean

        Dim mandanten_dts As New DbDataSet()
        ' DISTINCT gives one row per IK, so a patient linked twice to mandants with the same IK is
        ' deleted only once. The id goes into the SQL text through DataConvert.Write.
        Dim mandanten_cmd As New DbCommand("select distinct(MAN_IK) from ST_PATIENT_MANDANT inner join ST_MANDANT on MAN_ID = PMA_MAN_ID where PMA_PAT_ID = " & DataConvert.Write(id))
        mandanten_cmd.Fill(mandanten_dts.DataSet)

        If (Not mandanten_cmd.HasErrors) Then
            If (mandanten_dts.Rows.Count > 0) Then
                Try
                    For Each mandanten_row As DataRow In mandanten_dts.Rows
                        ' The key is the XML declaration, a CRLF and the FormatKey element for
                        ' this mandant. The anonym flag goes into FormatKey as well as into the
                        ' message check below.
                        Dim key As String = _
                            "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & _
                            XmlPatient.FormatKey(DataConvert.ReadString(mandanten_row("MAN_IK")), nachname, vorname, geburtsdatum, anonym)

                        ' A nonzero result means the record was not deleted. The user is told why
                        ' only when the delete comes from anonymising; otherwise False is returned
                        ' silently.
                        If (XmlInterface.XmlDll.DeleteXml(key) <> 0) Then
                            If anonym Then 'XML wurde durch Patienten anonymisieren geöffnet
                                MessageBox.Show(Patient.Full1 + " konnte nicht gelöscht werden, da in Starke Praxis noch offene Verordnungen oder Rechnungen vorhanden sind.", Patient.S1 + " löschen", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            
                            Return False
                        End If
                    Next
                Catch ex As DllNotFoundException
                End Try
            End If

            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Fetches every active mandant's patient list from the XML interface and compares each entry
    ''' with the ImportMember keys already in the database. For each new entry whose name and birth
    ''' date do not point only to deleted patients, it reads the full record and passes it to
    ''' XmlPatient.WriteXml. A missing interface DLL ends the import silently. An entry that lacks a
    ''' required attribute throws out of the method.
    ''' </summary>
    Public Shared Sub Import()
        Dim patienten_dts As New DbDataSet()
        ' All existing keys are loaded once up front, so each XML entry is then checked in memory
        ' instead of with its own query.
        ImportFillCommand.Fill(patienten_dts.DataSet)

        If (Not ImportFillCommand.HasErrors) Then
            Dim importTable As DataTable = patienten_dts.DataTable


            ' This handler covers the whole mandant loop, so a missing DLL also skips every
            ' mandant after the one that failed.
            Try
                Dim mandanten_dts As New DbDataSet()
                MandantFillCommand.Fill(mandanten_dts.DataSet)

                If (Not MandantFillCommand.HasErrors) Then
                    If (mandanten_dts.Rows.Count > 0) Then
                        For Each mandanten_row As DataRow In mandanten_dts.Rows
                            Dim mandant As String = DataConvert.ReadString(mandanten_row("MAN_IK"))
                            ' Each mandant gets its own temporary file, and the Finally below
                            ' deletes it whether or not the parsing succeeds.
                            Dim fileName As String = Path.GetTempFileName()
                            Try
                            ' The request is a patient element with the quoted MAN_IK. Only a
                            ' positive result leads to the file being loaded.
                            If XmlInterface.XmlDll.FillXml("<patient mandant=" & DataConvert.Quote(mandant) & " />", fileName) > 0 Then
                                Dim patientenXml As New XmlDocument()
                                patientenXml.Load(fileName)

                                ' i counts only "patient" elements, while count includes every
                                ' child node. If the file holds other nodes, the progress text can
                                ' stay below its total.
                                Dim i = 0
                                Dim count = patientenXml.DocumentElement.ChildNodes.Count
                                For Each patient As XmlNode In patientenXml.DocumentElement.ChildNodes
                                    If patient.Name = "patient" Then
                                        i += 1

                                        Dim mandantAttribute As String
                                        ' Attributes("mandant") returns Nothing when the attribute
                                        ' is missing, and reading .Value then throws. Here that
                                        ' means falling back to the MAN_IK of the current loop.
                                        Try
                                            mandantAttribute = patient.Attributes("mandant").Value
                                        Catch
                                            mandantAttribute = mandant
                                        End Try

                                        Dim nummerAttribute As String
                                        Try
                                            ' A missing number becomes an empty string, so the key
                                            ' gets blanks in the number column.
                                            nummerAttribute = patient.Attributes("nummer").Value
                                        Catch
                                            nummerAttribute = ""
                                        End Try

                                        ' name, nachname, vorname and geburtsdatum are required. A
                                        ' missing one throws a NullReferenceException, which the
                                        ' DllNotFoundException handler does not catch, so the
                                        ' import stops after the Finally has removed the temporary
                                        ' file.
                                        Dim name As String = patient.Attributes("name").Value
                                        Dim nachname As String = patient.Attributes("nachname").Value
                                        Dim vorname As String = patient.Attributes("vorname").Value

                                        ' Built as "Nachname, Vorname", in the same form the
                                        ' database's PAT_NAME is compared against. It is also
                                        ' compared with the XML "name" attribute further down.
                                        Dim patientName As String = nachname
                                        If vorname > "" Then
                                            patientName = patientName & ", " & vorname
                                        End If


                                        ' A DateTime set to Nothing is DateTime.MinValue, which
                                        ' marks "no birth date" in the checks below.
                                        Dim geburtsdatum As DateTime = Nothing
                                        If patient.Attributes("geburtsdatum").Value > "" Then
                                            ' CDate parses with the current culture, so the
                                            ' interface's date format has to match the machine's
                                            ' settings.
                                            geburtsdatum = CDate(patient.Attributes("geburtsdatum").Value)

                                        End If

                                        ' This rebuilds the ImportMember layout of
                                        ' ImportFillCommand in .NET. Example: "Muster, Anna" (12)
                                        ' plus " ".PadRight(88) reaches 100 characters, number
                                        ' "17" brings it to 102, PadRight(18) reaches 120, then
                                        ' the mandant and "01.02.1980". Any difference from the
                                        ' SQL expression makes existing patients look new.
                                        Dim importString As String = patientName
                                        importString = importString & " ".PadRight(100 - importString.Length)
                                        importString = importString & nummerAttribute
                                        importString = importString & " ".PadRight(120 - importString.Length)
                                        importString = importString & mandantAttribute

                                        If geburtsdatum <> Nothing Then
                                            importString = importString & geburtsdatum.ToString("dd.MM.yyyy")
                                        End If

                                        ' Only entries whose key is not yet in the database go on;
                                        ' known ones are skipped without a query.
                                        If (Not importTable.Rows.Contains(importString)) Then
                                            If Splash IsNot Nothing Then
                                                Splash.InfoText = i.ToString() & " von " & count.ToString() & " " & (vorname & " " & nachname).Trim()
                                            End If


                                            ' TOP 1 with ORDER BY PAT_STATUS returns the status
                                            ' that sorts first among all patients with this name
                                            ' and birth date. 'D' comes back only when no match
                                            ' has a status sorting before it, so an active
                                            ' duplicate keeps the entry from being skipped.
                                            Dim query As String = "SELECT TOP 1 PAT_STATUS FROM ST_PATIENT WHERE PAT_NACHNAME = " & DataConvert.Write(nachname) & " AND PAT_VORNAME = " & DataConvert.Write(vorname) & " AND "
                                            ' SQL's "= NULL" never matches, so a missing birth
                                            ' date needs IS NULL to find patients stored without
                                            ' one.
                                            If geburtsdatum = Nothing Then
                                                query = query & "PAT_GEBURTSDATUM IS NULL"
                                            Else
                                                query = query & "PAT_GEBURTSDATUM = " & DataConvert.Write(geburtsdatum)
                                            End If

                                            query = query & " ORDER BY PAT_STATUS"

                                            Dim status As String = DataConvert.ReadString(DbCommand.ExecuteScalar(query, False))
                                            If (status <> "D") Then
                                                ' Wir holen uns den Patienten aus STP mit Adresse
                                                Dim inboxDoc As New StringBuilder(100000)
                                                ' If the XML name attribute is not in "Nachname,
                                                ' Vorname" form, the record is read with a key built
                                                ' from that raw name. Otherwise the regular key from
                                                ' surname, first name and birth date is used.
                                                If (patientName <> name) Then
                                                    inboxDoc = New StringBuilder(100000)

                                                    Dim readkey As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & XmlPatient.FormatKeyOnlyName(mandant, name, geburtsdatum)
                                                    ' ReadXml fills inboxDoc up to its capacity of
                                                    ' 100000 and returns the length. A positive length
                                                    ' means a record was found.
                                                    Dim docLen As Integer = XmlInterface.XmlDll.ReadXml(readkey, inboxDoc, inboxDoc.Capacity)
                                                    If (docLen > 0) Then
                                                        ' The import key is passed along with the read key
                                                        ' and document; the result is not checked.
                                                        If (XmlPatient.WriteXml(readkey, inboxDoc.ToString(), importString, 0) < 0) Then
                                                        End If
                                                    End If
                                                Else
                                                    Dim key As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & XmlPatient.FormatKey(mandant, nachname, vorname, geburtsdatum, False)
                                                    Dim docLen As Integer = XmlInterface.XmlDll.ReadXml(key, inboxDoc, inboxDoc.Capacity)
                                                    If (docLen > 0) Then
                                                        ' On this path the same key is passed both as the
                                                        ' read key and as the third argument.
                                                        XmlPatient.WriteXml(key, inboxDoc.ToString(), key, 0)
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                            End If
                            Finally
                                ' Runs even when parsing or a required attribute fails, so no
                                ' temporary files are left behind for mandants that were handled.
                                File.Delete(fileName)
                            End Try
                        Next
                    End If
                End If
            Catch ex As DllNotFoundException
            End Try
        End If
    End Sub


    ''' <summary>
    ''' Returns the id of the inserted or updated patient, or 0 when nothing was saved or the user
    ''' declined. It searches with PRC_GET_PATIENT four times, each search looser than the one
    ''' before. The first hit asks the user: Yes overwrites that patient through UpdateCard, No
    ''' returns 0 without inserting anything. Only when all four searches find nothing is a new
    ''' patient inserted, given a number per synced mandant, given an address and pushed to the XML
    ''' interface.
    ''' </summary>
    Public Shared Function InsertCard(nachname As String,
                                      vorname As String,
                                      geburtsdatum As DateTime,
                                      geschlecht As String,
                                      titel As String,
                                      namenszusatz As String,
                                      versnummer As String,
                                      kas_ik As String,
                                      kas_name As String,
                                      strasse As Object,
                                      land As Object,
                                      plz As Object,
                                      ort As Object) As Integer
        Dim id As Integer = 0
        Dim parameter As DbParameter = Nothing

        Dim patientDts As New DbDataSet()
        Dim patientCmd As New DbCommand("PRC_GET_PATIENT")
        patientCmd.CommandType = CommandType.StoredProcedure
        patientCmd.Parameters.Add("@ben_kurz", DbConnection.UserName)
        patientCmd.Parameters.Add("@anm_zeit", DbConnection.LoginTime)
        patientCmd.Parameters.Add("@nachname", nachname)
        patientCmd.Parameters.Add("@vorname", vorname)
        patientCmd.Parameters.Add("@geburtsdatum", geburtsdatum)
        ' Search 1 uses surname, first name and birth date exactly as read from the card.
        patientCmd.Fill(patientDts.DataSet)
        If Not patientCmd.HasErrors AndAlso patientDts.Rows.Count > 0 Then
            Dim message As String = Patient.Full1 & " " & nachname
            If vorname > "" Then
                message = message & ", " & vorname
            End If

            ' A date later than Nothing (MinValue) means a birth date was given; only then is it
            ' shown in the message.
            If geburtsdatum > Nothing Then
                message = message & " (" & geburtsdatum.ToShortDateString() & ")"
            End If

            message = message & " ist bereits vorhanden. Wollen Sie die Daten mit den Angaben der Karte überschreiben?"

            If MessageBox.Show(message, "Karte lesen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Return UpdateCard(patientDts, nachname, vorname, geburtsdatum, geschlecht, titel, namenszusatz, versnummer, kas_ik, kas_name, strasse, land, plz, ort)
            Else
                Return 0
            End If
        End If


        patientDts = New DbDataSet()
        ' Search 2 finds patients stored without a birth date. DBNull is set through ValueObject
        ' because the parameter is a date.
        patientCmd.GetParameter("@geburtsdatum").ValueObject = DBNull.Value
        patientCmd.Fill(patientDts.DataSet)
        If Not patientCmd.HasErrors AndAlso patientDts.Rows.Count > 0 Then
            Dim message As String = Patient.Full1 & " " & nachname
            If vorname > "" Then
                message = message & ", " & vorname
            End If

            message = message & " ist bereits ohne Geburtsdatum vorhanden. Wollen Sie die Daten mit den Angaben der Karte überschreiben?"

            If MessageBox.Show(message, "Karte lesen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Return UpdateCard(patientDts, nachname, vorname, geburtsdatum, geschlecht, titel, namenszusatz, versnummer, kas_ik, kas_name, strasse, land, plz, ort)
            Else
                Return 0
            End If
        End If


        patientDts = New DbDataSet()
        ' Search 3 clears the first name while the birth date is still DBNull from search 2, so it
        ' finds patients with neither value. The order of these searches decides which values are
        ' carried into the next one.
        patientCmd.GetParameter("@vorname").Value = ""
        patientCmd.Fill(patientDts.DataSet)
        If Not patientCmd.HasErrors AndAlso patientDts.Rows.Count > 0 Then
            Dim message As String = Patient.Full1 & " " & nachname
            If vorname > "" Then
                message = message & ", " & vorname
            End If

            message = message & " ist ohne Vorname und Geburtsdatum vorhanden. Wollen Sie die Daten mit den Angaben der Karte überschreiben?"

            If MessageBox.Show(message, "Karte lesen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Return UpdateCard(patientDts, nachname, vorname, geburtsdatum, geschlecht, titel, namenszusatz, versnummer, kas_ik, kas_name, strasse, land, plz, ort)
            Else
                Return 0
            End If
        End If


        patientDts = New DbDataSet()
        ' Search 4 puts the birth date back but keeps the empty first name, so it finds patients
        ' with a birth date and no first name.
        patientCmd.GetParameter("@geburtsdatum").ValueObject = geburtsdatum
        patientCmd.Fill(patientDts.DataSet)
        If Not patientCmd.HasErrors AndAlso patientDts.Rows.Count > 0 Then
            Dim message As String = Patient.Full1 & " " & nachname
            If vorname > "" Then
                message = message & ", " & vorname
            End If

            message = message & " ist ohne Vorname vorhanden. Wollen Sie die Daten mit den Angaben der Karte überschreiben?"

            If MessageBox.Show(message, "Karte lesen", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Return UpdateCard(patientDts, nachname, vorname, geburtsdatum, geschlecht, titel, namenszusatz, versnummer, kas_ik, kas_name, strasse, land, plz, ort)
            Else
                Return 0
            End If
        End If


        patientCmd = New DbCommand("PRC_INSERT_PATIENT")
        patientCmd.CommandType = CommandType.StoredProcedure
        patientCmd.Parameters.Add("@ben_kurz", DbConnection.UserName)
        patientCmd.Parameters.Add("@anm_zeit", DbConnection.LoginTime)
        patientCmd.Parameters.Add("@nummer", "")
        patientCmd.Parameters.Add("@nachname", nachname)
        patientCmd.Parameters.Add("@vorname", vorname)
        patientCmd.Parameters.Add("@geburtsdatum", geburtsdatum)

        ' Only the first character, in upper case, is stored. An empty value leaves the parameter
        ' without a value.
        parameter = New DbParameter("@geschlecht", GetType(String))
        If geschlecht > "" Then
            parameter.Value = geschlecht.ToUpper().Chars(0)
        End If
        patientCmd.Parameters.Add(parameter)

        patientCmd.Parameters.Add("@titel", titel)
        patientCmd.Parameters.Add("@namenszusatz", namenszusatz)
        patientCmd.Parameters.Add("@telefon", "")

        ' Category, tariff, text, IK and both SMS flags are sent without values for a new patient.
        parameter = New DbParameter("@kat_id", GetType(Integer))
        patientCmd.Parameters.Add(parameter)
        parameter = New DbParameter("@tar_id", GetType(Integer))
        patientCmd.Parameters.Add(parameter)
        parameter = New DbParameter("@text", GetType(String))
        patientCmd.Parameters.Add(parameter)
        parameter = New DbParameter("@ik", GetType(String))
        patientCmd.Parameters.Add(parameter)
        parameter = New DbParameter("@smseinzel", GetType(Boolean))
        patientCmd.Parameters.Add(parameter)
        parameter = New DbParameter("@smsgruppe", GetType(Boolean))
        patientCmd.Parameters.Add(parameter)

        patientCmd.Parameters.Add("@vnummer", versnummer)

        patientCmd.Parameters.Add("@vstatus", "")

        patientCmd.Parameters.Add("@kas_ik", kas_ik)
        patientCmd.Parameters.Add("@kas_name", kas_name)


        patientCmd.Execute()
        If Not patientCmd.HasErrors Then
            ' The procedure returns the new id negated; a return value of -42 gives id 42.
            id = -patientCmd.RetValue


            Dim mandant As String = ""
            ' Reads the standard mandant with a default of "0". When it is 0, the first linked
            ' mandant in MAN_ID order becomes the standard.
            Dim stdMan As New DbSetting("Mandant", "Standard", "0")
            stdMan.Read()
            Dim stdManId = stdMan.GetInteger()

            patientDts = New DbDataSet()
            ' These are the mandant links that exist for the new patient once PRC_INSERT_PATIENT
            ' has run.
            patientCmd = New DbCommand("SELECT MAN_ID, MAN_IK FROM ST_PATIENT" +
                " INNER JOIN ST_PATIENT_MANDANT ON PAT_ID = PMA_PAT_ID" +
                " INNER JOIN ST_MANDANT ON PMA_MAN_ID = MAN_ID" +
                " WHERE PAT_ID = " & id.ToString() + " ORDER BY MAN_ID")

            patientCmd.Fill(patientDts.DataSet)

            If Not patientCmd.HasErrors Then

                For Each row As DataRow In patientDts.Rows
                    Dim pma_man_id = DataConvert.ReadInteger(row("MAN_ID"))
                    If stdManId = 0 Then
                        stdManId = pma_man_id
                    End If

                    mandant = DataConvert.ReadString(row("MAN_IK"))

                    If mandant > "" Then
                        Dim nummer As Integer = 0
                        ' Numbers are fetched only when the XML interface is active and syncs this
                        ' mandant, and in Express mode only when Schnittstelle is set.
                        If XmlInterface.Active AndAlso XmlInterface.SyncPatient(mandant) Then
                            If Not Config.Express OrElse Config.Schnittstelle Then
                                Try
                                    ' Asks the interface for the next patient number of this
                                    ' mandant.
                                    nummer = XmlInterface.XmlDll.NextXml("<patient mandant=""" & mandant & """ />")

                                    ' PAT_NUMMER gets the standard mandant's number, and each link
                                    ' gets its own mandant's number. Example: standard 0 and links
                                    ' to mandants 3 and 5; 3 becomes the standard, so its number
                                    ' is written to both tables and mandant 5's number only to its
                                    ' link.
                                    If pma_man_id = stdManId Then
                                        patientCmd = New DbCommand("UPDATE ST_PATIENT SET PAT_NUMMER = '" & nummer.ToString() & "' WHERE PAT_ID = " & id.ToString())
                                        patientCmd.ExecuteNonQuery()
                                    End If

                                    patientCmd = New DbCommand("UPDATE ST_PATIENT_MANDANT SET PMA_NUMMER = '" & nummer.ToString() & "' WHERE PMA_MAN_ID = " & pma_man_id.ToString() & " AND PMA_PAT_ID = " & id.ToString())
                                    patientCmd.ExecuteNonQuery()
                                Catch ex As DllNotFoundException
                                End Try
                            End If
                        End If
                    End If
                Next
            End If


            ' Fetches the address id for the new patient; as with the insert, it comes back as the
            ' negated return value.
            patientCmd = New DbCommand("PRC_GET_PATIENT_ADRESSE")
            patientCmd.CommandType = CommandType.StoredProcedure
            patientCmd.Parameters.Add("@ben_kurz", DbConnection.UserName)
            patientCmd.Parameters.Add("@anm_zeit", DbConnection.LoginTime)
            patientCmd.Parameters.Add("@pat_id", id)
            patientCmd.Execute()


            If Not patientCmd.HasErrors Then
                Dim adresseId As Integer = -patientCmd.RetValue

                patientCmd = New DbCommand("PRC_UPDATE_ADRESSE")
                patientCmd.CommandType = CommandType.StoredProcedure
                patientCmd.Parameters.Add("@ben_kurz", DbConnection.UserName)
                patientCmd.Parameters.Add("@anm_zeit", DbConnection.LoginTime)
                patientCmd.Parameters.Add("@id", adresseId)

                ' The short salutation is derived from sex and birth date and then used to build
                ' the long form, so it has to be computed first.
                Dim anredeKurz As String = Format.AnredeKurz(geschlecht, geburtsdatum)
                patientCmd.Parameters.Add("@anredekurz", anredeKurz)
                patientCmd.Parameters.Add("@anredelang", Format.AnredeLang(nachname, titel, anredeKurz, geschlecht))
                patientCmd.Parameters.Add("@name", Format.Adressname(nachname, vorname, titel, namenszusatz))

                patientCmd.Parameters.Add("@zusatz", "")
                patientCmd.Parameters.Add("@strasse", strasse)
                patientCmd.Parameters.Add("@land", land)
                patientCmd.Parameters.Add("@plz", plz)
                patientCmd.Parameters.Add("@ort", ort)
                patientCmd.Parameters.Add("@telefon", "")
                patientCmd.Parameters.Add("@firma", "")
                patientCmd.Parameters.Add("@mobil", "")
                patientCmd.Parameters.Add("@fax", "")
                patientCmd.Parameters.Add("@email", "")
                patientCmd.Parameters.Add("@web", "")
                patientCmd.Parameters.Add("@text", "")
                patientCmd.ExecuteNonQuery()
                If Not patientCmd.HasErrors Then
                    ' The id is returned only after Update(id) has pushed the record to the XML
                    ' interface. If that fails, 0 is returned and the inserted rows stay in the
                    ' database.
                    If Update(id) Then
                        Return id
                    End If
                End If
            End If
        End If

        Return 0
    End Function


    ''' <summary>
    ''' Rewrites, for each mandant linked to id2, the XML record keyed by patient id1's data. The
    ''' data is FormatData with the id of id1, and the document buffer starts with id2's key.
    ''' Returns False when either patient is missing, the mandant query fails or UpdateInbox returns
    ''' 0 or less. A missing DLL counts as success. No database rows are merged here.
    ''' </summary>
    Public Shared Function Merge(id1 As Object, id2 As Object) As Boolean
        Dim pat2Dts As New DbDataSet()
        Dim pat2Cmd As New DbCommand("SELECT * FROM ST_PATIENT WHERE PAT_ID = " + DataConvert.Write(id2))
        pat2Cmd.Fill(pat2Dts.DataSet)
        Dim nachname2, vorname2 As String
        Dim geburtsdatum2 As Date
        If (Not pat2Cmd.HasErrors AndAlso pat2Dts.Rows.Count > 0) Then
            nachname2 = pat2Dts.GetString("PAT_NACHNAME")
            vorname2 = pat2Dts.GetString("PAT_VORNAME")
            geburtsdatum2 = pat2Dts.GetDateTime("PAT_GEBURTSDATUM")
        Else
            Return False
        End If

        ' The same data set and command are reused for id1, so the rows are emptied first and the
        ' reads below return id1's values and not id2's.
        pat2Dts.Clear()
        pat2Cmd.CommandText = "SELECT * FROM ST_PATIENT WHERE PAT_ID = " + DataConvert.Write(id1)
        pat2Cmd.Fill(pat2Dts.DataSet)
        Dim nachname1, vorname1 As String
        Dim geburtsdatum1 As Date
        If (Not pat2Cmd.HasErrors AndAlso pat2Dts.Rows.Count > 0) Then
            nachname1 = pat2Dts.GetString("PAT_NACHNAME")
            vorname1 = pat2Dts.GetString("PAT_VORNAME")
            geburtsdatum1 = pat2Dts.GetDateTime("PAT_GEBURTSDATUM")
        Else
            Return False
        End If


        Dim mandanten_dts As New DbDataSet()
        ' Only the mandants of id2 are visited, so mandants linked only to id1 are not touched.
        Dim mandanten_cmd As New DbCommand("select distinct(MAN_IK) from ST_PATIENT_MANDANT inner join ST_MANDANT on MAN_ID = PMA_MAN_ID where PMA_PAT_ID = " & DataConvert.Write(id2))
        mandanten_cmd.Fill(mandanten_dts.DataSet)

        If (Not mandanten_cmd.HasErrors) Then
            Try
                If (mandanten_dts.Rows.Count > 0) Then
                    For Each mandanten_row As DataRow In mandanten_dts.Rows
                        Dim key2 As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & XmlPatient.FormatKey(DataConvert.ReadString(mandanten_row("MAN_IK")), nachname2, vorname2, geburtsdatum2, False)
                        Dim key1 As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & XmlPatient.FormatKey(DataConvert.ReadString(mandanten_row("MAN_IK")), nachname1, vorname1, geburtsdatum1, False)
                        ' CInt(id1) requires id1 to be convertible to an integer, or the
                        ' conversion throws.
                        Dim data As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & XmlPatient.FormatData(DataConvert.ReadString(mandanten_row("MAN_IK")), CInt(id1))

                        Dim doc As New StringBuilder(1000)
                        doc.Append(key2)

                        ' key1 is passed as the lookup key and the buffer starts with key2; a
                        ' result of 0 or less stops the loop with False.
                        If (Database.UpdateInbox(key1, data, doc, doc.Capacity) <= 0) Then
                            Return False
                        End If
                    Next
                End If
            Catch ex As DllNotFoundException
            End Try
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Sends the patient's current database state to the XML interface for every linked mandant,
    ''' using the same key for lookup and for the buffer. Returns False when the patient query or
    ''' the mandant query fails or any UpdateInbox returns 0 or less. Returns True when all succeed,
    ''' when there are no mandants or when the DLL is missing.
    ''' </summary>
    Public Shared Function Update(id As Object) As Boolean
        Dim pat_dts As New DbDataSet()
        ' The left joins let a patient without an address still load, with the address columns
        ' empty. Data for FormatData comes from the first row.
        If Not DbCommand.Fill(pat_dts.DataSet, "select * from ST_PATIENT left join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID left join ST_ADRESSE on ADR_ID = PAD_ADR_ID where PAT_ID = " + DataConvert.Write(id), True) Then
            Return False
        End If

        Dim nachname As String = pat_dts.GetString("PAT_NACHNAME")
        Dim vorname As String = pat_dts.GetString("PAT_VORNAME")
        Dim geburtsdatum As Date = pat_dts.GetDateTime("PAT_GEBURTSDATUM")

        Dim mandanten_dts As New DbDataSet()
        Dim mandanten_cmd As New DbCommand("select distinct(MAN_IK) from ST_PATIENT_MANDANT inner join ST_MANDANT on MAN_ID = PMA_MAN_ID where PMA_PAT_ID = " + DataConvert.Write(id))
        mandanten_cmd.Fill(mandanten_dts.DataSet)

        If (Not mandanten_cmd.HasErrors) Then
            If (mandanten_dts.Rows.Count > 0) Then
                Try
                    For Each mandanten_row As DataRow In mandanten_dts.Rows
                        Dim key As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & XmlPatient.FormatKey(DataConvert.ReadString(mandanten_row("MAN_IK")), nachname, vorname, geburtsdatum, False)
                        Dim data As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & XmlPatient.FormatData(DataConvert.ReadString(mandanten_row("MAN_IK")), pat_dts.Rows(0))


                        Dim doc As New StringBuilder(1000)
                        doc.Append(key)

                        If (Database.UpdateInbox(key, data, doc, doc.Capacity) <= 0) Then
                            Return False
                        End If
                    Next
                Catch ex As DllNotFoundException
                End Try
            End If
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Like Update(id), but looks up the XML record under the old name and birth date and puts the
    ''' new key in the buffer. A record whose key fields changed can therefore be found and renamed.
    ''' UpdateCard calls it with the values it read before overwriting the patient.
    ''' </summary>
    Public Shared Function Update(id As Object, nachname_alt As String, vorname_alt As String, geburtsdatum_alt As DateTime) As Boolean
        Dim pat_dts As New DbDataSet()
        If Not DbCommand.Fill(pat_dts.DataSet, "select * from ST_PATIENT left join ST_PATIENT_ADRESSE on PAD_PAT_ID = PAT_ID left join ST_ADRESSE on ADR_ID = PAD_ADR_ID where PAT_ID = " + DataConvert.Write(id), True) Then
            Return False
        End If

        Dim nachname As String = pat_dts.GetString("PAT_NACHNAME")
        Dim vorname As String = pat_dts.GetString("PAT_VORNAME")
        Dim geburtsdatum As Date = pat_dts.GetDateTime("PAT_GEBURTSDATUM")

        Dim mandanten_dts As New DbDataSet()
        Dim mandanten_cmd As New DbCommand("select distinct(MAN_IK) from ST_PATIENT_MANDANT inner join ST_MANDANT on MAN_ID = PMA_MAN_ID where PMA_PAT_ID = " + DataConvert.Write(id))
        mandanten_cmd.Fill(mandanten_dts.DataSet)

        If (Not mandanten_cmd.HasErrors) Then
            If (mandanten_dts.Rows.Count > 0) Then
                Try
                    For Each mandanten_row As DataRow In mandanten_dts.Rows
                        ' The old key is built from the caller's values for each mandant, and the
                        ' new key from the database row just read.
                        Dim key_alt As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & XmlPatient.FormatKey(DataConvert.ReadString(mandanten_row("MAN_IK")), nachname_alt, vorname_alt, geburtsdatum_alt, False)
                        Dim key As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & XmlPatient.FormatKey(DataConvert.ReadString(mandanten_row("MAN_IK")), nachname, vorname, geburtsdatum, False)
                        Dim data As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & XmlPatient.FormatData(DataConvert.ReadString(mandanten_row("MAN_IK")), pat_dts.Rows(0))


                        Dim doc As New StringBuilder(1000)
                        doc.Append(key)

                        If (Database.UpdateInbox(key_alt, data, doc, doc.Capacity) <= 0) Then
                            Return False
                        End If
                    Next
                Catch ex As DllNotFoundException
                End Try
            End If
            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Like the old-key overload, but the data comes from the arguments rather than the database,
    ''' and the old name and birth date are parsed from saveKey. The same success, failure and
    ''' missing-DLL rules apply.
    ''' </summary>
    Public Shared Function Update(id As Object,
                                  saveKey As String,
                                  nachname As String,
                                  vorname As String,
                                  geburtsdatum As DateTime,
                                  geschlecht As Object,
                                  titel As Object,
                                  namenszusatz As Object,
                                  telefon As Object,
                                  kategorie As Object,
                                  tarif As Object,
                                  text As Object,
                                  anredeKurz As Object,
                                  anredeLang As Object,
                                  name As Object,
                                  zusatz As Object,
                                  strasse As Object,
                                  land As Object,
                                  plz As Object,
                                  ort As Object,
                                  mobil As Object,
                                  firma As Object,
                                  fax As Object,
                                  email As Object,
                                  vnummer As Object,
                                  vstatus As Object,
                                  kas_ik As Object,
                                  kas_name As Object) As Boolean
        Dim key_alt_nachname As String = String.Empty
        Dim key_alt_vorname As String = String.Empty
        Dim key_alt_geburtsdatum As DateTime
        Dim key_alt_insert As Boolean
        Dim key_alt_id As Guid

        ' Of the parsed values only surname, first name and birth date are used below; the lookup
        ' key is always rebuilt with the insert flag False.
        XmlPatient.ParseKey(saveKey, key_alt_nachname, key_alt_vorname, key_alt_geburtsdatum, key_alt_insert, key_alt_id)


        Dim mandanten_dts As New DbDataSet()

        Dim mandanten_cmd As New DbCommand("select distinct(MAN_IK) from ST_PATIENT_MANDANT inner join ST_MANDANT on MAN_ID = PMA_MAN_ID where PMA_PAT_ID = " + DataConvert.Write(id))
        mandanten_cmd.Fill(mandanten_dts.DataSet)

        If (Not mandanten_cmd.HasErrors) Then
            If (mandanten_dts.Rows.Count > 0) Then
                Try
                    For Each mandanten_row As DataRow In mandanten_dts.Rows
                        ' saveKey is overwritten for each mandant with that mandant's old key, so
                        ' the caller's value matters only for the parse above.
                        saveKey = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & _
                            XmlPatient.FormatKey(DataConvert.ReadString(mandanten_row("MAN_IK")), key_alt_nachname, key_alt_vorname, key_alt_geburtsdatum, False)
                        Dim key As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & _
                            XmlPatient.FormatKey(DataConvert.ReadString(mandanten_row("MAN_IK")), nachname, vorname, geburtsdatum, False)
                        Dim data As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & ControlChars.CrLf & _
                            XmlPatient.FormatData(DataConvert.ReadString(mandanten_row("MAN_IK")), nachname, vorname, geburtsdatum, geschlecht, titel, namenszusatz, telefon, kategorie, tarif, text, anredeKurz, anredeLang, name, zusatz, strasse, land, plz, ort, mobil, firma, fax, email, vnummer, vstatus, kas_ik, kas_name)


                        Dim doc As New StringBuilder(1000)
                        doc.Append(key)


                        If (Database.UpdateInbox(saveKey, data, doc, doc.Capacity) <= 0) Then
                            Return False
                        End If
                    Next
                Catch ex As DllNotFoundException
                End Try
            End If

            Return True
        Else
            Return False
        End If
    End Function


    ''' <summary>
    ''' Overwrites an existing patient, found by InsertCard, with card data; dts holds that
    ''' patient's row. Fields the card does not carry (phone, category, tariff, text, SMS flags,
    ''' insurance status, address extras) are copied from dts, so the procedure call does not clear
    ''' them. Returns the id after the XML sync succeeds, otherwise 0.
    ''' </summary>
    Public Shared Function UpdateCard(dts As DbDataSet,
                                      nachname As String,
                                      vorname As String,
                                      geburtsdatum As DateTime,
                                      geschlecht As String,
                                      titel As String,
                                      namenszusatz As String,
                                      versnummer As String,
                                      kas_ik As String,
                                      kas_name As String,
                                      strasse As Object,
                                      land As Object,
                                      plz As Object,
                                      ort As Object) As Integer
        ' The old key values are read before the update, so Update can still find the XML record
        ' after the name or birth date change.
        Dim key_alt_nachname As String = dts.GetString("PAT_NACHNAME")
        Dim key_alt_vorname As String = dts.GetString("PAT_VORNAME")
        Dim key_alt_geburtsdatum As DateTime = dts.GetDateTime("PAT_GEBURTSDATUM")
        Dim id As Integer = dts.GetInteger("PAT_ID")

        Dim patientCmd = New DbCommand("PRC_UPDATE_PATIENT") With {.CommandType = CommandType.StoredProcedure}
        patientCmd.Parameters.Add("@ben_kurz", DbConnection.UserName)
        patientCmd.Parameters.Add("@anm_zeit", DbConnection.LoginTime)
        patientCmd.Parameters.Add("@id", id)
        patientCmd.Parameters.Add("@nummer", dts.GetString("PAT_NUMMER"))
        patientCmd.Parameters.Add("@nachname", nachname)
        patientCmd.Parameters.Add("@vorname", vorname)
        patientCmd.Parameters.Add("@geburtsdatum", geburtsdatum)

        Dim parameter As New DbParameter("@geschlecht", GetType(String))
        If geschlecht > "" Then
            parameter.Value = geschlecht.ToUpper().Chars(0)
        End If
        patientCmd.Parameters.Add(parameter)

        patientCmd.Parameters.Add("@titel", titel)
        patientCmd.Parameters.Add("@namenszusatz", namenszusatz)
        patientCmd.Parameters.Add("@telefon", dts.GetString("PAT_TELEFON"))

        parameter = New DbParameter("@kat_id", GetType(Integer))
        parameter.ValueObject = dts.GetValue("PAT_KAT_ID")
        patientCmd.Parameters.Add(parameter)
        parameter = New DbParameter("@tar_id", GetType(Integer))
        parameter.ValueObject = dts.GetValue("PAT_TAR_ID")
        patientCmd.Parameters.Add(parameter)
        patientCmd.Parameters.Add("@text", dts.GetString("PAT_TEXT"))
        ' The IK parameter is always sent without a value here.
        parameter = New DbParameter("@ik", GetType(String))
        patientCmd.Parameters.Add(parameter)
        patientCmd.Parameters.Add("@smseinzel", dts.GetBoolean("PAT_SMSEINZEL"))
        patientCmd.Parameters.Add("@smsgruppe", dts.GetBoolean("PAT_SMSGRUPPE"))

        patientCmd.Parameters.Add("@vnummer", versnummer)

        patientCmd.Parameters.Add("@vstatus", dts.GetString("PAT_VSTATUS"))

        patientCmd.Parameters.Add("@kas_ik", kas_ik)
        patientCmd.Parameters.Add("@kas_name", kas_name)

        patientCmd.ExecuteNonQuery()
        ' A failed patient update returns 0 before the address and the XML record are touched.
        If patientCmd.HasErrors Then Return 0

        Dim adresseId As Integer = dts.GetInteger("ADR_ID")
        ' The address is updated only when the patient already has one (ADR_ID above 0); its
        ' result is not checked before the XML sync.
        If adresseId > 0 Then
            Dim adresseCmd = New DbCommand("PRC_UPDATE_ADRESSE") With {.CommandType = CommandType.StoredProcedure}
            adresseCmd.Parameters.Add("@ben_kurz", DbConnection.UserName)
            adresseCmd.Parameters.Add("@anm_zeit", DbConnection.LoginTime)
            adresseCmd.Parameters.Add("@id", adresseId)
            Dim anredeKurz = Format.AnredeKurz(geschlecht, geburtsdatum)
            adresseCmd.Parameters.Add("@anredekurz", anredeKurz)
            adresseCmd.Parameters.Add("@anredelang", Format.AnredeLang(nachname, titel, anredeKurz, geschlecht))
            adresseCmd.Parameters.Add("@name", Format.Adressname(nachname, vorname, titel, namenszusatz))

            adresseCmd.Parameters.Add("@zusatz", dts.GetString("ADR_ZUSATZ"))
            adresseCmd.Parameters.Add("@strasse", strasse)
            adresseCmd.Parameters.Add("@land", land)
            adresseCmd.Parameters.Add("@plz", plz)
            adresseCmd.Parameters.Add("@ort", ort)
            adresseCmd.Parameters.Add("@telefon", dts.GetString("ADR_TELEFON"))
            adresseCmd.Parameters.Add("@firma", dts.GetString("ADR_FIRMA"))
            adresseCmd.Parameters.Add("@mobil", dts.GetString("ADR_MOBIL"))
            adresseCmd.Parameters.Add("@fax", dts.GetString("ADR_FAX"))
            adresseCmd.Parameters.Add("@email", dts.GetString("ADR_EMAIL"))
            adresseCmd.Parameters.Add("@web", dts.GetString("ADR_WEB"))
            adresseCmd.Parameters.Add("@text", dts.GetString("ADR_TEXT"))
            adresseCmd.ExecuteNonQuery()
        End If

        ' The old name and birth date let Update find the XML record under its previous key.
        If Update(id, key_alt_nachname, key_alt_vorname, key_alt_geburtsdatum) Then
            Return id
        End If
        Return 0
    End Function


    ''' <summary>
    ''' A kat_id above 0 assigns the category; 0 or a negative value clears it on the patient and on
    ''' all of its mandant links. ST_PATIENT is always written before ST_PATIENT_MANDANT, because
    ''' the mandant command joins on the freshly written PAT_KAT_NAME. The refresh flags are raised
    ''' whether or not the commands succeed.
    ''' </summary>
    Public Shared Sub UpdatePatientKategorie(kat_id As Integer, kat_name As String, pat_id As Integer)
        If (kat_id > 0) Then
            UpdatePatientKategorieCommand.GetParameter("@kat_id").ValueObject = kat_id
            UpdatePatientKategorieCommand.GetParameter("@kat_name").ValueObject = kat_name
            UpdatePatientKategorieCommand.GetParameter("@pat_id").ValueObject = pat_id
            UpdatePatientKategorieCommand.Execute()

            ' Only the patient id is bound; each link's category comes from matching the name just
            ' stored in that mandant's categories.
            UpdatePatientMandantKategorieCommand.GetParameter("@pat_id").ValueObject = pat_id
            UpdatePatientMandantKategorieCommand.Execute()
        Else
            RemovePatientKategorieCommand.GetParameter("@pat_id").ValueObject = pat_id
            RemovePatientKategorieCommand.Execute()

            RemovePatientMandantKategorieCommand.GetParameter("@pat_id").ValueObject = pat_id
            RemovePatientMandantKategorieCommand.Execute()
        End If

        ' The XML record is updated only under the same active, synced and Express/Schnittstelle
        ' conditions as InsertCard, checked against Database.Mandant.
        If XmlInterface.Active AndAlso XmlInterface.SyncPatient(Database.Mandant) Then
            If Not Config.Express OrElse Config.Schnittstelle Then
                Update(pat_id)
            End If
        End If

        ShouldGridRefresh = True
        ShouldTaskRefresh = True
    End Sub


#End Region


End Class
