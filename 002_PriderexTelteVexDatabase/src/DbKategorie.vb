Imports System.Xml
Imports Priderex.Common

''' <summary>
''' Imports categories for every active mandant from the interface, writing only those whose name
''' and IK key is not yet in ST_KATEGORIE.
''' </summary>
Public Class DbKategorie
    Private Shared m_ImportFillCommand As DbCommand = Nothing
    Private Shared ReadOnly Property ImportFillCommand As DbCommand
        Get
            If m_ImportFillCommand Is Nothing Then
                ' The key is the name cast to char(80), padded with spaces to 80 characters, then
                ' the IK. The import loop builds the same string. Example: "Massage" with IK "123"
                ' gives "Massage", 73 spaces, then "123".
                m_ImportFillCommand = New DbCommand("select cast(KAT_NAME as char(80)) + isnull(MAN_IK, '') as ImportMember from ST_KATEGORIE inner join ST_MANDANT on MAN_ID = KAT_MAN_ID and MAN_STATUS = 'A' where KAT_STATUS = 'A'")
                m_ImportFillCommand.TableName = "ST_KATEGORIE"
                m_ImportFillCommand.PrimaryKey = "ImportMember"
            End If
            Return m_ImportFillCommand
        End Get
    End Property

    Private Shared m_MandantFillCommand As DbCommand = Nothing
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

    Public Sub New()
    End Sub

    ''' <summary>
    ''' If the interface library is missing, the DllNotFoundException handler ends the import
    ''' without any message.
    ''' </summary>
    Public Shared Sub Import()
        Dim DbData As New DbDataSet
        ImportFillCommand.Fill(DbData.DataSet)

        If Not ImportFillCommand.HasErrors Then
            Dim dtKategorie As DataTable = DbData.DataTable

            Try
                Dim DbMandantData As New DbDataSet
                MandantFillCommand.Fill(DbMandantData.DataSet)

                If Not MandantFillCommand.HasErrors AndAlso DbMandantData.Rows.Count > 0 Then
                    For Each dr As DataRow In DbMandantData.Rows
                        Dim strMandantIk As String = DataConvert.ReadString(dr("MAN_IK"))
                        Dim strFilename As String = IO.Path.GetTempFileName

                        Try
                        If XmlDll.FillXml("<kategorie mandant=" & DataConvert.Quote(strMandantIk) & " />", strFilename) > 0 Then
                            Dim doc As New XmlDocument
                            Try
                                doc.Load(strFilename)
                            Catch ex As Exception
                                ' A mandant whose answer file cannot be parsed is set to 'I', so
                                ' later runs no longer query it.
                                DbCommand.ExecuteNonQuery("UPDATE ST_MANDANT SET MAN_STATUS = 'I' WHERE MAN_ID = " & DataConvert.Write(dr("MAN_ID")), True)
                                Continue For
                            End Try

                            ' The total counts every child node, including ones not named
                            ' kategorie, so the progress text may stop below it.
                            Dim currentIndex As Integer = 0, totalChildNodes As Integer = doc.DocumentElement.ChildNodes.Count

                            For Each node As XmlNode In doc.DocumentElement.ChildNodes
                                If node.Name = "kategorie" Then
                                    currentIndex += 1

                                    Dim _mandant As String
                                    Try
                                        ' A missing mandant attribute throws here and falls back
                                        ' to the IK that was asked for.
                                        _mandant = node.Attributes("mandant").Value
                                    Catch ex As Exception
                                        _mandant = strMandantIk
                                    End Try
                                    Dim _name As String = node.Attributes("name").Value
                                    Dim dataS As String = _name
                                    ' For names under 80 characters this pads to exactly 80,
                                    ' matching the char(80) cast. A name over 80 characters gives
                                    ' a negative width, which PadRight rejects with an exception.
                                    dataS += " ".PadRight(80 - dataS.Length)
                                    dataS += _mandant

                                    If Not dtKategorie.Rows.Contains(dataS) Then
                                        If Not Database.Splash Is Nothing Then
                                            Database.Splash.InfoText = currentIndex.ToString & " von " & totalChildNodes.ToString & " " & _name
                                        End If
                                        Dim buffer As New Text.StringBuilder(100000)
                                        Dim tab As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & _
                                            XmlKategorie.FormatKey(strMandantIk, _name)
                                        If (XmlInterface.XmlDll.ReadXml(tab, buffer, buffer.Capacity) > 0) Then
                                            Dim parent As Integer
                                            XmlKategorie.WriteXml(tab, buffer.ToString, tab, parent)
                                        End If
                                    End If
                                End If
                            Next
                        End If
                        Finally
                            IO.File.Delete(strFilename)
                        End Try
                    Next
                End If
            Catch ex As DllNotFoundException
            End Try
        End If
    End Sub

End Class
