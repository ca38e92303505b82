' Imports mandants from an external XML interface into ST_MANDANT. Once per database, it also
' copies Zuzahlung data from each mandant's sync database into ST_AUFTRAG. Import loads the IKs of
' mandants that are not deleted, gets the interface's mandant list through a temporary file, and
' then imports each new active IK or reactivates a known one. A flag row in ST_AUSWAHL records
' that the Zuzahlung step has run.
Imports System.Xml
Imports Priderex.Common
Imports Priderex.TelteVex.Config
Imports StarkePraxis
Imports StarkePraxis.Settings

Public Class DbMandant
    Private Shared m_ImportFillCommand As DbCommand = Nothing
    ''' <summary>
    ''' Created on first access and cached in the shared field. The primary key on MAN_IK is set so
    ''' Import can test an IK with Rows.Contains.
    ''' </summary>
    Private Shared ReadOnly Property ImportFillCommand As DbCommand
        Get
            If m_ImportFillCommand Is Nothing Then
                m_ImportFillCommand = New DbCommand("select MAN_IK from ST_MANDANT where MAN_STATUS <> 'D'")
                m_ImportFillCommand.TableName = "ST_MANDANT"
                m_ImportFillCommand.PrimaryKey = "MAN_IK"
            End If
            Return m_ImportFillCommand
        End Get
    End Property

    Public Shared Function GetImportZuzahlungCommand(ik As String, spConnection As Common.DbConnection) As DbCommand
        ' Only a mandant with status 'A' qualifies. A result that ReadInteger turns into 0 yields
        ' Nothing instead of a command.
        Dim mandantId As Integer = DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT MAN_ID FROM ST_MANDANT WHERE MAN_IK = " + DataConvert.Write(ik) + " AND MAN_STATUS = 'A'", True))
        If mandantId = 0 Then Return Nothing

        ' Copies four columns from REZEPT rows in state 'O' or 'U' onto this mandant's orders with
        ' a matching number, and Nr is cast to VARCHAR to compare with AUF_NUMMER. The sync
        ' catalog is named in three parts, so the command's own connection must be able to reach
        ' it. Doubling "]" turns a catalog a]b into [a]]b].
        Dim command As String = _
            "UPDATE ST_AUFTRAG " +
            "SET AUF_VORANSCHLAG = a.Col1, AUF_ZUZAHLUNG = a.Col2, AUF_ZUZ_STATUS = a.Col3, AUF_ZUZ_BETRAG = a.Col4 " +
            "FROM (SELECT CAST(Nr AS VARCHAR) AS Col0, Voranschlag AS Col1, Zuzahlung AS Col2, ZUZ_Status AS Col3, ZUZ_Betrag AS Col4 " +
                "FROM [" + Replace(spConnection.InitialCatalog, "]", "]]") + "].dbo.REZEPT " +
                "WHERE Zustand IN ('O', 'U')) AS a " +
            "WHERE AUF_MAN_ID = " + mandantId.ToString() + " AND AUF_NUMMER = a.Col0"

        Return New DbCommand(command) With {.ShowErrors = False}
    End Function

    Public Shared Sub Import()
        ' The flag is read once before the loop, so the Zuzahlung step is either tried for every
        ' active IK in this run or skipped for all of them.
        Dim importZuzahlungDone As Boolean = DataConvert.ReadBoolean(DbCommand.ExecuteScalar("SELECT TOP 1 AUS_WERT FROM ST_AUSWAHL WHERE AUS_NAME = 'ImportZuzahlungDone'", True))

        Dim DbData As New DbDataSet
        ImportFillCommand.Fill(DbData.DataSet)

        ' If the fill fails, nothing is imported and the done flag is not written.
        If Not ImportFillCommand.HasErrors Then
            Dim dtMandant As DataTable = DbData.DataTable
            ' GetTempFileName creates the file, so the Finally block deletes it even when FillXml
            ' fails or throws.
            Dim strFilename As String = IO.Path.GetTempFileName
            Try
                If XmlDll.FillXml("<mandant />", strFilename) > 0 Then
                    Dim doc As New XmlDocument
                    doc.Load(strFilename)

                    Dim atLeastOneMandantFound As Boolean = False

                    ' totalChildNodes counts all child nodes, but currentIndex counts only mandant
                    ' elements, so the progress total can exceed the mandants handled.
                    Dim currentIndex As Integer = 0, totalChildNodes As Integer = doc.DocumentElement.ChildNodes.Count

                    For Each node As XmlNode In doc.DocumentElement.ChildNodes
                        If node.Name = "mandant" Then
                            currentIndex += 1

                            Dim _ik As String = node.Attributes("ik").Value

                            If XmlInterface.Active(_ik) Then
                                ' An IK missing from the table is either unknown or has status
                                ' 'D', and in both cases it is imported afresh.
                                If Not dtMandant.Rows.Contains(_ik) Then
                                    If Not Database.Splash Is Nothing Then
                                        Database.Splash.InfoText = currentIndex.ToString & " von " & totalChildNodes.ToString & " " & _ik
                                    End If
                                    Dim buffer As New Text.StringBuilder(100000)
                                    Dim tab As String = "<?xml version=" & DataConvert.Quote("1.0") & " encoding=" & DataConvert.Quote("iso8859-1") & "?>" & vbCrLf & _
                                        XmlMandant.FormatKey(_ik)
                                    ' The import counts only if both the read into the
                                    ' 100000-character buffer and the write through XmlMandant
                                    ' return a positive value.
                                    If (XmlInterface.XmlDll.ReadXml(tab, buffer, buffer.Capacity) > 0) AndAlso XmlMandant.WriteXml(tab, buffer.ToString, tab, 0) > 0 Then
                                        atLeastOneMandantFound = True

                                        'if we're importing a mandant we might want to start from scratch
                                        'let's reset the last load and retrieve all the settings updated after this moment of import
                                        Dim dbLoadSetting As New DbSetting("Global", "LastLoad", "")
                                        dbLoadSetting.Delete()
                                    End If
                                Else
                                    'COM-963: we want to import the mandants that exist in KailosDB even if they were 
                                    'stated as deleted in CSD. This is to avoid the double deletes that come from the imported installation
                                    atLeastOneMandantFound = True

                                    'at the same time, if sync account is still active we want to reactivate the mandant
                                    DbCommand.ExecuteNonQuery("update ST_MANDANT set MAN_STATUS = 'A' where MAN_IK = " & DataConvert.Write(_ik) & " and MAN_STATUS = 'I'", True)
                                End If

                                ' Runs for every active IK, whether newly imported or already
                                ' known, when a sync connection exists for it.
                                If Not importZuzahlungDone Then
                                    Dim spConnection As Common.DbConnection = XmlInterface.SyncConnection(_ik)
                                    If spConnection IsNot Nothing Then
                                        Dim zuzCommand As DbCommand = GetImportZuzahlungCommand(_ik, spConnection)
                                        If zuzCommand IsNot Nothing Then
                                            zuzCommand.Execute()
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next

                    If Not atLeastOneMandantFound Then
                        'avoid loading data if there are no active mandants in KAILªS
                        Database.InterfaceActive = False

                        'and avoid interacting with any setting. Should be already inactive but to be consistent
                        XmlInterface.Active() = False
                    End If

                End If
            Catch ex As DllNotFoundException
                'dll will not be found on systems that do not use the optional direct
                'kailas interface.
            Finally
                IO.File.Delete(strFilename)
            End Try

            ' The flag is written after the loop whether or not any Zuzahlung command ran, even
            ' when the interface DLL is missing, so later imports skip this step.
            If Not importZuzahlungDone Then
                Dim cmd As New DbCommand(
                   "INSERT ST_AUSWAHL(AUS_TYP, AUS_GRUPPE, AUS_FOLGE, AUS_NAME, AUS_WERT) " +
                   "SELECT 0, 'Global', 0, 'ImportZuzahlungDone', 'True'"
                   ) With {.ShowErrors = False}
                cmd.ExecuteNonQuery()
            End If
        End If
    End Sub

End Class
