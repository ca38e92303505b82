' Imports position records from an external XML library into the database when the database holds
' no active blank positions. A cached query first loads the existing position numbers. The library
' then exports a list of positions to a temporary file, and the full XML of each listed position
' is fetched and passed to XmlPosition.WriteXml. Progress is shown on the splash screen if one is
' open.
Imports System.IO
Imports System.Text
Imports Priderex.Common
Imports System.Xml

Public Class DbPosition
    Private Shared m_ImportFillCommand As DbCommand = Nothing

    Private Shared ReadOnly Property ImportFillCommand() As DbCommand
        Get

            If m_ImportFillCommand Is Nothing Then
                ' Selects the numbers of active blank positions; the primary key lets
                ' Rows.Contains look them up by number.
                m_ImportFillCommand = New DbCommand("select POS_NUMMER from ST_POSITION where POS_STATUS = 'A' AND POS_BLANKO = 1")
                m_ImportFillCommand.TableName = "ST_POSITION"
                m_ImportFillCommand.PrimaryKey = "POS_NUMMER"
            End If
            Return m_ImportFillCommand

        End Get
    End Property


    Public Shared Sub Import()
        Dim dataSet As New DbDataSet()
        ImportFillCommand.Fill(dataSet.DataSet)
        Dim table As DataTable
        Dim tempFile As String
        Dim document As XmlDocument
        Dim count, total As Integer
        Dim node As XmlNode
        Dim result As Integer

        If Not ImportFillCommand.HasErrors Then
            table = dataSet.DataTable
            tempFile = Path.GetTempFileName()
            Try
                ' Any existing row ends the import; the Return still runs the Finally block, so
                ' the temporary file is deleted.
                If table.Rows.Count > 0 Then
                    Return
                End If
                If XmlInterface.XmlDll.FillXml("<position />", tempFile) > 0 Then
                    document = New XmlDocument()
                    document.Load(tempFile)
                    count = 0
                    ' The total counts every child node, while count only advances for position
                    ' elements, so the progress text can stop short of the total.
                    total = document.DocumentElement.ChildNodes.Count
                    For Each node In document.DocumentElement.ChildNodes
                        If node.Name = "position" Then
                            count += 1
                            Dim nummer As String = node.Attributes("nummer").Value
                            Dim kurz As String = node.Attributes("kurz").Value
                            Dim bezeichnung As String = node.Attributes("name").Value
                            If Not table.Rows.Contains(nummer) Then
                                If Database.Splash IsNot Nothing Then
                                    Database.Splash.InfoText = count.ToString() & " von " & total.ToString() & " " & kurz & " " & bezeichnung
                                End If
                                ' The buffer's capacity is passed as the size limit for the
                                ' library's read.
                                Dim buffer As New StringBuilder(100000)
                                Dim key As String = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & XmlPosition.FormatKey(nummer)
                                If XmlInterface.XmlDll.ReadXml(key, buffer, buffer.Capacity) > 0 Then
                                    XmlPosition.WriteXml(key, buffer.ToString(), key, result)
                                End If
                            End If
                        End If
                    Next
                End If
            Catch ex As DllNotFoundException
            Finally
                File.Delete(tempFile)
            End Try
        End If
    End Sub

End Class
