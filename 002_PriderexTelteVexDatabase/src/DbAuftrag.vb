' Reconciles orders in ST_AUFTRAG for each active client with the external XML interface, and
' answers appointment questions about single orders. Check and Import both start from the
' ImportFillCommand list of existing orders and then walk the MandantFillCommand clients one by
' one. Check offers to delete orders that ReadXml does not return and that have no appointments.
' Import asks the interface for each client's order list and writes back the orders it selects.
' All four commands are built once on first use and cached in shared fields, so every caller sets
' the parameters it needs before it runs a command.
Imports Priderex.Common
Imports System.Collections
Imports System.Data
Imports System.Text
Imports System.Xml
Imports System.Windows.Forms

''' <summary>Auftrag-Datenbankklasse.</summary>
Public Class DbAuftrag

    ''' <summary>
    ''' The cached command instances are shared by Check and Import, so parameter values set in one
    ''' run stay on the command until they are overwritten.
    ''' </summary>
    Private Shared m_DeleteCommand As DbCommand
    Private Shared m_GetAuftragCommand As DbCommand
    Private Shared m_ImportFillCommand As DbCommand = Nothing
    Private Shared m_MandantFillCommand As DbCommand = Nothing

    ''' <summary>
    ''' Builds the PRC_DELETE call once; the table name and column prefix are fixed, and the user,
    ''' login time and id are set per deletion in Check.
    ''' </summary>
    Private Shared ReadOnly Property DeleteCommand As DbCommand
        Get
            If m_DeleteCommand Is Nothing Then
                m_DeleteCommand = New DbCommand(CommandType.StoredProcedure, "PRC_DELETE")
                ' The procedure returns no result set, so the command is run only for its effect.
                m_DeleteCommand.HasResult = False
                m_DeleteCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_DeleteCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                m_DeleteCommand.Parameters.Add(New DbParameter("@tablename", "ST_AUFTRAG"))
                m_DeleteCommand.Parameters.Add(New DbParameter("@prefix", "AUF"))
                m_DeleteCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
            End If
            Return m_DeleteCommand
        End Get
    End Property

    ''' <summary>
    ''' Selects an order by client code and order number, joined to its client row.
    ''' </summary>
    Private Shared ReadOnly Property GetAuftragCommand As DbCommand
        Get
            If m_GetAuftragCommand Is Nothing Then
                ' Progress uses positional ? placeholders while Sql uses named ones, so the
                ' parameters are added in the same order, client code then number, for positional
                ' binding to line up.
                Select Case DbConnection.Provider
                    Case DataProvider.Progress
                        m_GetAuftragCommand = New DbCommand("select * from ST_AUFTRAG inner join ST_MANDANT on AUF_MAN_ID = MAN_ID where MAN_IK = ? and AUF_NUMMER = ?")
                    Case DataProvider.Sql
                        m_GetAuftragCommand = New DbCommand("select * from ST_AUFTRAG inner join ST_MANDANT on AUF_MAN_ID = MAN_ID where MAN_IK = @man_ik and AUF_NUMMER = @nummer")
                End Select
                m_GetAuftragCommand.Parameters.Add(New DbParameter("@man_ik", GetType(String)))
                m_GetAuftragCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
            End If
            Return m_GetAuftragCommand
        End Get
    End Property

    ''' <summary>
    ''' Lists every order that is not deleted and belongs to an active client, together with its
    ''' number of services; the left join counts orders without services as 0.
    ''' </summary>
    Private Shared ReadOnly Property ImportFillCommand As DbCommand
        Get
            If m_ImportFillCommand Is Nothing Then
                ' ImportMember is the order number padded to 20 characters followed by the client
                ' code, for example "4711" plus 16 spaces plus the code; Import rebuilds this key
                ' by hand to look rows up.
                m_ImportFillCommand = New DbCommand("select distinct(cast(AUF_NUMMER as char(20)) + isnull(MAN_IK, '')) as ImportMember, count(ALE_ID) as AUF_LEISTUNGEN, MAN_IK, AUF_NUMMER from ST_AUFTRAG inner join ST_MANDANT on MAN_ID = AUF_MAN_ID and MAN_STATUS = 'A' left join ST_AUFTRAG_LEISTUNG on ALE_AUF_ID = AUF_ID where AUF_STATUS <> 'D' group by MAN_IK, AUF_NUMMER")
                m_ImportFillCommand.TableName = "ST_AUFTRAG"
                ' Making ImportMember the primary key is what lets dt.Rows.Contains(mykey) in
                ' Import find an order by its composite key.
                m_ImportFillCommand.PrimaryKey = "ImportMember"
            End If
            Return m_ImportFillCommand
        End Get
    End Property

    ''' <summary>
    ''' Lists the active clients in id order; both Check and Import run their per-client loops over
    ''' this list.
    ''' </summary>
    Private Shared ReadOnly Property MandantFillCommand As DbCommand
        Get
            If m_MandantFillCommand Is Nothing Then
                m_MandantFillCommand = New DbCommand("select MAN_ID, MAN_IK from ST_MANDANT where MAN_STATUS = 'A' order by MAN_ID")
                m_MandantFillCommand.TableName = "ST_MANDANT"
                m_MandantFillCommand.PrimaryKey = "MAN_ID"
            End If
            Return m_MandantFillCommand
        End Get
    End Property

    ''' <summary>
    ''' Returns True only when the check runs to its end; a cancel, a failed deletion or a missing
    ''' interface DLL returns False.
    ''' </summary>
    Public Shared Function Check() As Boolean
        Dim ds As New DbDataSet

        ImportFillCommand.Fill(ds.DataSet)

        If ImportFillCommand.HasErrors Then Return False

        Dim dt As DataTable = ds.DataTable

        ' x counts the orders of all clients together and y is the total row count, so the splash
        ' shows overall progress such as "3 von 120".
        Dim x As Integer = 0
        Dim y As Integer = dt.Rows.Count

        Try
            Dim ch_ds As New DbDataSet

            MandantFillCommand.Fill(ch_ds.DataSet)

            ' A failed fill or a list with no clients skips the loop, but the completion message
            ' still appears and True is returned.
            If Not MandantFillCommand.HasErrors AndAlso ch_ds.Rows.Count > 0 Then
                For Each ch_dr As DataRow In ch_ds.Rows
                    Dim ik As String = DataConvert.ReadString(ch_dr("MAN_IK"))

                    ' The deletion is stamped with the current login; these values are set once
                    ' per client but do not change between iterations.
                    DeleteCommand.GetParameter("@ben_kurz").Value = DbConnection.UserName
                    DeleteCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

                    GetAuftragCommand.GetParameter("@man_ik").Value = ik

                    ' Single quotes in the client code are doubled so the DataTable.Select filter
                    ' expression stays valid.
                    For Each dr As DataRow In dt.Select("MAN_IK = '" &
                        DataConvert.ReadString(ch_dr("MAN_IK")).Replace("'", "''") & "'")

                        Dim nummer As String = DataConvert.ReadString(dr("AUF_NUMMER"))

                        x += 1

                        If Database.Splash IsNot Nothing Then
                            Database.Splash.InfoText = x.ToString & " von " & y.ToString & " " & nummer
                        End If

                        Dim xdoc As StringBuilder = New StringBuilder(100000)
                        ' The request key is an XML declaration followed by the key element that
                        ' XmlAuftrag.FormatKey builds for the client and number.
                        Dim xkey As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlAuftrag.FormatKey(ik, nummer)

                        ' Only orders for which ReadXml reports zero or less are examined further;
                        ' orders the interface returns are left alone.
                        If XmlInterface.XmlDll.ReadXml(xkey, xdoc, xdoc.Capacity) <= 0 Then
                            Dim au_ds As New DbDataSet

                            GetAuftragCommand.GetParameter("@nummer").Value = nummer
                            GetAuftragCommand.Fill(au_ds.DataSet)

                            ' A failed or empty lookup skips only this order, and the check goes
                            ' on with the next one.
                            If GetAuftragCommand.HasErrors Then
                                Continue For
                            End If

                            If au_ds.Rows.Count = 0 Then
                                Continue For
                            End If

                            For Each au_dr As DataRow In au_ds.Rows
                                Dim date_ As DateTime = DataConvert.ReadDateTime(au_dr("AUF_DATUM"))
                                Dim name As String = DataConvert.ReadString(au_dr("AUF_PAT_NACHNAME"))

                                If DataConvert.ReadString(au_dr("AUF_PAT_VORNAME")) > "" Then
                                    name &= ", " & DataConvert.ReadString(au_dr("AUF_PAT_VORNAME"))
                                End If

                                If Database.Splash IsNot Nothing Then
                                    Database.Splash.InfoText = x.ToString & " von " & y.ToString & " " & nummer & " " & date_ & " " & name
                                End If

                                ' Counts all ST_TERMIN rows that refer to the order; an order is
                                ' offered for deletion only when this count is 0.
                                Dim anz As Integer = DataConvert.ReadInteger(
                                    DbCommand.ExecuteScalar("select count(*) from ST_TERMIN where " &
                                    "TER_AUF_ID = " & DataConvert.Write(au_dr("AUF_ID")), True))

                                If anz = 0 Then
                                    Dim r As MsgBoxResult = MsgBox(Config.Config.Auftrag.Full1 & " " & DataConvert.ReadString(ch_dr("MAN_ID")) & "-" & nummer &
                                        " für """ & name & """ vom " & date_ & " konnte in Starke Praxis nicht gefunden werden." & vbCrLf &
                                        "Wollen Sie " & Config.Config.Auftrag.A4 & " " & Config.Config.Auftrag.S4 & " löschen?", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, Config.Config.Auftrag.P1 & " prüfen")

                                    ' Cancel stops the entire check at once, while No simply
                                    ' leaves this order in place and continues.
                                    If r = MsgBoxResult.Cancel Then
                                        MsgBox("Die Überprüfung wurde abgebrochen.", MsgBoxStyle.Information, Config.Config.Auftrag.P1 & " prüfen")

                                        Return False
                                    ElseIf r = MsgBoxResult.Yes Then
                                        ' The id comes straight from the looked-up row, so
                                        ' PRC_DELETE acts on exactly the order shown in the
                                        ' prompt.
                                        DeleteCommand.GetParameter("@id").ValueObject = au_dr("AUF_ID")
                                        DeleteCommand.Execute()

                                        If DeleteCommand.HasErrors Then
                                            MsgBox("Die Überprüfung wurde abgebrochen.", MsgBoxStyle.Information, Config.Config.Auftrag.P1 & " prüfen")

                                            Return False
                                        End If
                                    End If
                                End If
                            Next
                        End If
                    Next
                Next
            End If

            ' This message is reached when every client has been processed, including the case
            ' where no clients were loaded.
            MsgBox("Die Überprüfung wurde abgeschlossen.", MsgBoxStyle.Information, Config.Config.Auftrag.P1 & " prüfen")

            Return True
        Catch ex As System.DllNotFoundException
        End Try

        ' Reached only when the interface DLL cannot be loaded; that exception is caught without
        ' any message.
        Return False
    End Function

    ''' <summary>
    ''' Ermöglicht einen Hinwies das ein Auftrag mehr Termine als vorgesehen hat
    ''' </summary>
    Public Shared Sub CheckAuftragCount(ter_id As Object)
        ' Any error while checking is swallowed, so saving an appointment never fails because of
        ' this warning.
        Try
            Dim auf_id As Integer

            ' Finds the order the appointment belongs to; a result of zero or less means no order
            ' and nothing is checked.
            auf_id = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT TER_AUF_ID FROM ST_TERMIN WHERE TER_ID = " &
                                             DataConvert.Write(ter_id), True))

            If auf_id > 0 Then
                ' Planned count minus the number of the highest-numbered counted appointment; for
                ' example 10 planned and number 11 gives -1, which means one appointment too many.
                Dim offen As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT TOP 1 ISNULL(TER_AUF_ANZAHL, 0) - ISNULL(TER_NUMMER, 0) FROM ST_TERMIN WHERE TER_AUF_ID = " & DataConvert.Write(auf_id) & " AND TER_AUF_COUNT > 0 ORDER BY TER_NUMMER DESC", True))

                If offen < 0 Then
                    ' Picks the other non-deleted appointment of the order with the latest begin
                    ' time; the appointment that triggered the check is excluded.
                    Dim oldest_ter_id As Integer = DataConvert.ReadInteger(
                        DbCommand.ExecuteScalar(
                       "SELECT TOP 1 TER_ID FROM ST_TERMIN " &
                       "WHERE TER_AUF_ID = " & auf_id.ToString &
                       " AND TER_DELETED = 0" &
                       " AND TER_ID <> " & DataConvert.Write(ter_id) &
                       " ORDER BY TER_BEGINN DESC", True))
                    If oldest_ter_id > 0 Then
                        Dim ter_oldest_beginn As DateTime = DataConvert.ReadDateTime(
                            DbCommand.ExecuteScalar(
                            "SELECT TER_BEGINN FROM ST_TERMIN " &
                            "WHERE TER_ID = " & oldest_ter_id.ToString, True))

                        ' Only on Yes is the appointment unlinked; No falls through to the general
                        ' notice below.
                        If MessageBox.Show(Config.Config.Auftrag.Full1 & " hat mehr Termine als vorgesehen. Wollen die Zuordnung zum letzten geplanten Termin am " & ter_oldest_beginn.ToShortDateString & " entfernen?",
                                       Config.Config.Auftrag.S1 & " prüfen",
                                       MessageBoxButtons.YesNo,
                                       MessageBoxIcon.Question) = DialogResult.Yes Then
                            ' Clears all order fields of that appointment so it no longer counts
                            ' toward the order.
                            DbCommand.ExecuteNonQuery("UPDATE ST_TERMIN SET TER_AUF_ID = null, TER_AUF_NUMMER = null, TER_AUF_ANZAHL = null, TER_AUF_COUNT = null, TER_NUMMER = null " &
                                                      "WHERE TER_ID = " & oldest_ter_id.ToString, True)

                            ' The order is then recalculated by PRC_RECALC_AUFTRAG for the current
                            ' login, with errors hidden, and the method leaves without showing the
                            ' notice.
                            Dim Auftrag_recalc_command As New Priderex.Common.DbCommand(CommandType.StoredProcedure, "PRC_RECALC_AUFTRAG") With {.HasResult = False, .ShowErrors = False}
                            Auftrag_recalc_command.Parameters.Add(New Priderex.Common.DbParameter("@anm_id", DbConnection.LoginKey))
                            Auftrag_recalc_command.Parameters.Add(New Priderex.Common.DbParameter("@id", auf_id))
                            Auftrag_recalc_command.ExecuteNonQuery()
                            Exit Sub
                        End If
                    End If
                    ' Shown when there is no other appointment to unlink or the user declined.
                    MessageBox.Show(Config.Config.Auftrag.Full1 & " hat mehr Termine als vorgesehen. Bitte überprüfen Sie die Termine in " & Config.Config.Auftrag.A3 & " " & Config.Config.Auftrag.S3 & ".",
                                       "Terminanzahl prüfen",
                                       MessageBoxButtons.OK,
                                       MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' With full False, only orders that are new or still have no services are written; with full
    ''' True, every returned order is considered, subject to the billing rules below.
    ''' </summary>
    Public Shared Sub Import(Optional ByVal full As Boolean = False)
        Dim ds As New DbDataSet

        ImportFillCommand.Fill(ds.DataSet)

        If ImportFillCommand.HasErrors Then Exit Sub

        Dim dt As DataTable = ds.DataTable

        Dim xfile As String

        ' Orders with 0 services are removed from the lookup table so Import treats them as
        ' missing and writes them again.
        If Not full Then
            Dim list As New ArrayList

            For Each dr As DataRow In dt.Rows
                If DataConvert.ReadInteger(dr("AUF_LEISTUNGEN")) = 0 Then
                    list.Add(dr)
                End If
            Next

            ' Rows are collected first and removed afterwards because a collection cannot change
            ' while For Each is walking it.
            For Each dr As DataRow In list
                dt.Rows.Remove(dr)
            Next

            list = Nothing
        End If

        Try
            ' The import result is reset to Cancel before any order is written.
            XmlAuftrag.TerminImportResult = DialogResult.Cancel

            Dim ch_ds As New DbDataSet

            MandantFillCommand.Fill(ch_ds.DataSet)

            ' Exit Try leaves the outer Try, so a failed client list or an empty one ends the
            ' import silently.
            If MandantFillCommand.HasErrors Then
                Exit Try
            End If

            If ch_ds.Rows.Count = 0 Then
                Exit Try
            End If

            For Each ch_dr As DataRow In ch_ds.Rows
                Dim ik As String = DataConvert.ReadString(ch_dr("MAN_IK"))

                GetAuftragCommand.GetParameter("@man_ik").Value = ik

                ' A client is imported only when SyncAuftrag reports success for its code.
                Dim exportok As Boolean = XmlInterface.SyncAuftrag(ik)

                If exportok Then
                    ' Builds the request element, for example <auftrag mandant="…" full="1" /> in
                    ' full mode; FillXml writes the answer to a temporary file.
                    Dim xstr As String = "<auftrag mandant=" & DataConvert.Quote(ik)

                    If full Then
                        xstr &= " full=""1"""
                    End If

                    xstr &= " />"

                    xfile = IO.Path.GetTempFileName

                    Try
                    ' A result of zero or less means no list, and the temporary file is still
                    ' deleted in Finally.
                    If XmlInterface.XmlDll.FillXml(xstr, xfile) > 0 Then
                        Dim xdoc As XmlDocument = New XmlDocument

                        xdoc.Load(xfile)

                        Dim x As Integer = 0
                        ' y counts all child nodes, while x counts only the auftrag nodes, so the
                        ' progress total can be higher than the number of orders.
                        Dim y As Integer = xdoc.DocumentElement.ChildNodes.Count

                        For Each node As XmlNode In xdoc.DocumentElement.ChildNodes
                            If node.Name = "auftrag" Then
                                x += 1
                                Dim mandant As String

                                ' A node without a mandant attribute falls back to the current
                                ' client code.
                                Try
                                    mandant = node.Attributes("mandant").Value
                                Catch ex As Exception
                                    mandant = ik
                                End Try

                                Dim nummer As String = node.Attributes("nummer").Value
                                Dim datum As String = node.Attributes("datum").Value
                                Dim patient As String = node.Attributes("patient").Value

                                Dim mykey As String = nummer

                                ' Rebuilds the ImportMember key: number "4711" plus "
                                ' ".PadRight(16), which gives 16 spaces, making 20 characters,
                                ' then the client code.
                                mykey &= " ".PadRight(20 - mykey.Length)
                                mykey &= mandant

                                ' In normal mode only orders missing from the table are processed;
                                ' in full mode all of them are.
                                If full OrElse Not dt.Rows.Contains(mykey) Then
                                    If Database.Splash IsNot Nothing Then
                                        Database.Splash.InfoText = x.ToString & " von " & y.ToString & " " & nummer & " " & datum & " " & patient
                                    End If

                                    Dim xdoc2 As StringBuilder = New StringBuilder(100000)
                                    Dim xkey As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlAuftrag.FormatKey(ik, nummer)

                                    Try
                                        If XmlInterface.XmlDll.ReadXml(xkey, xdoc2, xdoc2.Capacity) > 0 Then
                                            ' Marks the order as billed when the returned XML
                                            ' contains status="Abgerechnet" past its first
                                            ' character.
                                            Dim abgerechnet As Boolean = (xdoc2.ToString.IndexOf(" status=""Abgerechnet""") > 0)

                                            ' The only skip is full mode with a billed order that
                                            ' is not yet in the table; such orders go through the
                                            ' status check below.
                                            If Not full OrElse dt.Rows.Contains(mykey) OrElse Not abgerechnet Then
                                                XmlAuftrag.WriteXml(xkey, xdoc2.ToString, xkey, 0, False)
                                            End If

                                            ' In full mode a billed order is written again only if
                                            ' its database row has status "A".
                                            If full And abgerechnet Then
                                                Dim au_ds As New DbDataSet

                                                GetAuftragCommand.GetParameter("@nummer").Value = nummer
                                                GetAuftragCommand.Fill(au_ds.DataSet)

                                                If Not GetAuftragCommand.HasErrors Then
                                                    If au_ds.Rows.Count > 0 Then
                                                        ' GetString reads the first looked-up row, so the
                                                        ' status of one matching order decides the write.
                                                        If au_ds.GetString("AUF_STATUS") = "A" Then
                                                            XmlAuftrag.WriteXml(xkey, xdoc2.ToString, xkey, 0, False)
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Catch ex As Exception
                                    End Try
                                End If
                            End If
                        Next
                    End If
                    Finally
                        ' The temporary file is deleted whether the XML could be read or not.
                        IO.File.Delete(xfile)
                    End Try
                End If
            Next

        Catch ex As System.DllNotFoundException
        Catch ex As Exception
            ' A missing interface DLL ends the import silently; any other error is shown to the
            ' user.
            MsgBox("Beim Importieren ist ein Fehler aufgetreten: " & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Information, "Import")
        End Try
    End Sub

    ''' <summary>
    ''' Gibt die Vorbereitungsminuten zurück, welche der erste Termin opfern muss. Dann wird der nächste Termin ect durchlaufen
    ''' </summary>
    ''' <param name="auf_id">ID des Auftrages</param>
    Public Shared Function GetAuftragOffset(auf_id As Integer) As Integer
        ' When the preparation setting is true, the order needs no offset and 0 is returned.
        Dim s As New DbSetting("Termin", "Vorbereitung", "True")

        If Not s.GetBoolean Then
            ' Sums the open preparation services that come before the order's first
            ' non-preparation service; for example, steps at sequence 1 (10 min) and 2 (5 min)
            ' before a service at sequence 3 give 15.
            GetAuftragOffset = DataConvert.ReadInteger(
                DbCommand.ExecuteScalar(
                    "SELECT ISNULL(SUM(ALE_DAUER), 0) FROM ST_AUFTRAG_LEISTUNG WHERE " &
                    "ALE_AUF_ID = " & auf_id.ToString &
                    " AND ALE_LEI_VORBEREITUNG = 1" &
                    " AND ALE_OFFEN > 0" &
                    " AND ALE_FOLGE < (SELECT ISNULL(MIN(ALE_FOLGE), 0) FROM ST_AUFTRAG_LEISTUNG WHERE ALE_AUF_ID = " &
                    auf_id.ToString &
                    " AND ALE_LEI_VORBEREITUNG = 0)", True))

        Else
            ' An order without any non-preparation service has a minimum of 0, so only preparation
            ' steps with a negative sequence would count.
            Return 0
        End If

    End Function

End Class
