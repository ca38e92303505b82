Imports System.Xml
Imports StarkePraxis

Public Class SPImport

    Private XmlInterface As XmlInterface

    Public Sub New()

        MyBase.New()

        XmlInterface = New XmlInterface

    End Sub

    ''' <summary>
    ''' Reads the INI file entry by entry and runs a check, delete, insert or update for each
    ''' recognised section. It deletes the file when the last run operation succeeded and renames it
    ''' to .err otherwise.
    ''' </summary>
    Public Overridable Function Import(ByVal fileName As String) As Boolean

        Dim errormsg As String = String.Empty

        Try

            Dim strKey = ""
            Dim strData As String = ""
            Dim iniReader As New Common.IniReader(fileName)
            ' Each operation overwrites this flag, so only the last one counts. A file with no
            ' recognised entries ends False.
            Dim successful As Boolean = False

            Try
            While iniReader.Read()

                Dim section As String = iniReader.Section.ToLower()

                Select Case section

                    Case "checkxml"

                        Select Case iniReader.Name.ToLower()

                            Case "key"

                                ' Drops the first four characters, the length of "key=", and keeps
                                ' the rest as the XML key.
                                strKey = iniReader.Line.Substring(4)

                                ' Sektion lesen.
                                Dim xtr As XmlTextReader = New XmlTextReader(strKey, XmlNodeType.Element, Nothing)
                                xtr.XmlResolver = Nothing
                                xtr.MoveToContent()
                                ' Only a root element of patient or auftrag is checked. Any other
                                ' root leaves successful as it was.
                                Select Case xtr.Name

                                    Case "patient", "auftrag"
                                        ' CheckXml returning 0 means success.
                                        If XmlInterface.CheckXml(strKey) = 0 Then
                                            successful = True
                                        Else
                                            successful = False
                                        End If

                                End Select

                        End Select

                    Case "deletexml"

                        Select Case iniReader.Name.ToLower()

                            Case "key"

                                strKey = iniReader.Line.Substring(4)
                                XmlInterface.DeleteXml(strKey)
                                successful = True
                        End Select

                    Case "insertxml"

                        Select Case iniReader.Name.ToLower()

                            Case "key"
                                ' strKey persists across entries, so a key line must come before
                                ' its data line. Otherwise the previous key, or an empty one, is
                                ' used.
                                strKey = iniReader.Line.Substring(4)
                            Case "data"
                                ' Five characters skip "data=".
                                strData = iniReader.Line.Substring(5)
                                ' A result of zero or more counts as success.
                                successful = XmlInterface.InsertXml(strKey, strData, errormsg, 1000) >= 0
                        End Select

                    Case "updatexml"

                        Select Case iniReader.Name.ToLower()

                            Case "key"
                                strKey = iniReader.Line.Substring(4)
                            Case "data"
                                strData = iniReader.Line.Substring(5)
                                successful = XmlInterface.UpdateXml(strKey, strData, errormsg, 1000) >= 0
                        End Select
                End Select

            End While
            Finally
                ' The reader is closed before the file is deleted or moved below.
                iniReader.Close()
            End Try

            If successful Then
                ' Datei löschen!
                System.IO.File.Delete(fileName)
            Else
                ' Datei als Fehlerdatei speichern.
                Dim newName As String = Left(fileName, InStrRev(fileName, ".")) & "err"
                System.IO.File.Move(fileName, newName)
            End If
            Return successful
        Catch ex As Exception
            MsgBox(ex.Message & vbCrLf & vbCrLf & ex.StackTrace)
            Return False
        End Try

        Return False

    End Function

End Class
