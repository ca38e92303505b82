Imports Priderex.Common

''' <summary>
''' Zusammenfassung für DbTarif.
''' </summary>
Public Class DbTarif
    Private Shared m_ImportFillCommand As DbCommand = Nothing
    Private Shared m_MandantFillCommand As DbCommand = Nothing

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Built on first use and reused for all later calls.
    ''' </summary>
    Private Shared ReadOnly Property ImportFillCommand() As DbCommand
        Get
            If m_ImportFillCommand Is Nothing Then
                ' Each key is TAR_KURZ padded to 20 characters plus the client IK. It is the
                ' primary key that new rates are checked against.
                m_ImportFillCommand = New DbCommand("select cast(TAR_KURZ as char(20)) + isnull(MAN_IK, '') as ImportMember from ST_TARIF inner join ST_MANDANT on MAN_ID = TAR_MAN_ID and MAN_STATUS = 'A' where TAR_STATUS = 'A'")
                m_ImportFillCommand.TableName = "ST_TARIF"
                m_ImportFillCommand.PrimaryKey = "ImportMember"
            End If
            Return m_ImportFillCommand
        End Get
    End Property

    Private Shared ReadOnly Property MandantFillCommand() As DbCommand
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
    ''' For each active client, imports the rates the interface reports that are not yet active in
    ''' ST_TARIF.
    ''' </summary>
    Public Shared Sub Import()
        Dim l_Dataset As New DbDataSet()

        ImportFillCommand.Fill(l_Dataset.DataSet)

        If ImportFillCommand.HasErrors = False Then
            Dim l_DataTable As DataTable = l_Dataset.DataTable
            Try
                Dim l_MandantDataSet = New DbDataSet()

                MandantFillCommand.Fill(l_MandantDataSet.DataSet)
                If MandantFillCommand.HasErrors = False AndAlso l_MandantDataSet.Rows.Count > 0 Then
                    For Each l_MandantRow As DataRow In l_MandantDataSet.Rows
                        Dim l_MandantIk = DataConvert.ReadString(l_MandantRow("MAN_IK"))
                        Dim l_TempFile As String = System.IO.Path.GetTempFileName()
                        Try
                        Dim l_Count As Integer = XmlInterface.XmlDll.FillXml("<tarif mandant=" & DataConvert.Quote(l_MandantIk) & " />", l_TempFile)
                        If l_Count > 0 Then
                            Dim l_Document As New System.Xml.XmlDocument
                            l_Document.Load(l_TempFile)
                            Dim l_ActualCount As Integer = 0
                            ' Counts every child node, not only tarif elements, so the progress
                            ' text may never reach the total.
                            Dim l_TotalCount As Integer = l_Document.DocumentElement.ChildNodes.Count
                            For Each l_Element As System.Xml.XmlNode In l_Document.DocumentElement.ChildNodes
                                If l_Element.Name = "tarif" Then
                                    l_ActualCount += 1

                                    Dim l_TarifMandant As String
                                    Try
                                        ' A missing mandant attribute makes this throw, and the
                                        ' rate then belongs to the client that was queried.
                                        l_TarifMandant = l_Element.Attributes("mandant").Value
                                    Catch
                                        l_TarifMandant = l_MandantIk
                                    End Try
                                    Dim l_TarifName As String = l_Element.Attributes("name").Value

                                    'Eindeutige Schlüssel zusammensetzen
                                    Dim l_ImportMember = l_TarifName
                                    ' Must match the key built in ImportFillCommand. Example: the
                                    ' name "ABC" gets 17 spaces to reach 20 characters, then the
                                    ' IK is appended.
                                    l_ImportMember += " ".PadRight(20 - l_ImportMember.Length)
                                    l_ImportMember += l_TarifMandant

                                    ' The table is read once before the loop, so rates written
                                    ' during this run are not added to it.
                                    If l_DataTable.Rows.Contains(l_ImportMember) = False Then
                                        If Splash IsNot Nothing Then
                                            Splash.InfoText = l_ActualCount.ToString & " von " & l_TotalCount.ToString & " " & l_TarifName
                                        End If

                                        'neuer Tarif
                                        Dim l_Xml = New Text.StringBuilder(100000)

                                        Dim l_Key = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + vbCrLf + XmlTarif.FormatKey(l_MandantIk, l_TarifName)
                                        Dim l_XmlCount As Integer = XmlInterface.XmlDll.ReadXml(l_Key, l_Xml, l_Xml.Capacity)
                                        If l_XmlCount > 0 Then
                                            XmlTarif.WriteXml(l_Key, l_Xml.ToString(), l_Key, 0)
                                        End If
                                    End If

                                End If
                            Next
                        End If
                        Finally
                            System.IO.File.Delete(l_TempFile)
                        End Try
                    Next
                End If
            Catch ex As System.DllNotFoundException
            End Try
        End If
    End Sub
End Class
