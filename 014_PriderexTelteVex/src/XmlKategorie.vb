Imports Priderex.Common
Imports Priderex.Common.DataConvert
Imports System.IO
Imports System.Xml

''' <summary>
''' Commands are built once on first use and shared, so parameter values from one call stay on a
''' command until the next call overwrites them.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class XmlKategorie

    Private Shared m_CheckCommand As DbCommand = Nothing
    Private Shared m_DeleteCommand As DbCommand = Nothing
    Private Shared m_FillCommand As DbCommand = Nothing
    Private Shared m_InsertCommand As DbCommand = Nothing
    Private Shared m_SelectCommand As DbCommand = Nothing
    Private Shared m_UpdateCommand As DbCommand = Nothing

    ''' <summary>
    ''' Unlike the client check, this procedure also receives the user name and login time.
    ''' </summary>
    Private Shared ReadOnly Property CheckCommand() As DbCommand
        Get
            If m_CheckCommand Is Nothing Then
                m_CheckCommand = New DbCommand(CommandType.StoredProcedure, "PRC_CHECK_KATEGORIE")
                m_CheckCommand.HasResult = False
                m_CheckCommand.ShowErrors = False
                m_CheckCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_CheckCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                m_CheckCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
            End If
            Return m_CheckCommand
        End Get
    End Property

    Private Shared ReadOnly Property DeleteCommand() As DbCommand
        Get
            If m_DeleteCommand Is Nothing Then
                m_DeleteCommand = New DbCommand(CommandType.StoredProcedure, "PRC_DELETE")
                m_DeleteCommand.HasResult = False
                m_DeleteCommand.ShowErrors = False
                m_DeleteCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_DeleteCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                ' Same shared PRC_DELETE procedure as for clients, with this table and prefix
                ' fixed at creation.
                m_DeleteCommand.Parameters.Add(New DbParameter("@tablename", "ST_KATEGORIE"))
                m_DeleteCommand.Parameters.Add(New DbParameter("@prefix", "KAT"))
                m_DeleteCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
            End If
            Return m_DeleteCommand
        End Get
    End Property

    Private Shared ReadOnly Property FillCommand() As DbCommand
        Get
            If m_FillCommand Is Nothing Then
                m_FillCommand = New DbCommand(CommandType.StoredProcedure, "PRC_FILL_KATEGORIE")
                m_FillCommand.HasResult = False
                ' FillXml sets only user and login time; @deleted keeps its fixed value.
                m_FillCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_FillCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                m_FillCommand.Parameters.Add(New DbParameter("@deleted", False))
                m_FillCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
                m_FillCommand.TableName = "ST_KATEGORIE"
                m_FillCommand.PrimaryKey = "KAT_ID"
            End If
            Return m_FillCommand
        End Get
    End Property

    Private Shared ReadOnly Property InsertCommand() As DbCommand
        Get
            If m_InsertCommand Is Nothing Then
                m_InsertCommand = New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_KATEGORIE")
                m_InsertCommand.HasResult = False
                m_InsertCommand.ShowErrors = False
                m_InsertCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_InsertCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                m_InsertCommand.Parameters.Add(New DbParameter("@name", GetType(String)))
                m_InsertCommand.Parameters.Add(New DbParameter("@text", GetType(String)))
                Dim p As New DbParameter("@icon", GetType(String))
                p.BinaryText = True
                m_InsertCommand.Parameters.Add(p)
                m_InsertCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
            End If
            Return m_InsertCommand
        End Get
    End Property

    Public Shared ReadOnly Property SelectCommand() As DbCommand
        Get
            If m_SelectCommand Is Nothing Then
                Select Case DbConnection.Provider
                    Case DataProvider.OleDb
                        ' The join with ST_MANDANT means a category is found only together
                        ' with its client's ik, and only categories with status 'A' match.
                        m_SelectCommand = New DbCommand("select * from ST_KATEGORIE inner join ST_MANDANT on MAN_ID = KAT_MAN_ID where MAN_IK = ? and KAT_NAME = ? and KAT_STATUS = 'A'")
                    Case DataProvider.SqlClient
                        m_SelectCommand = New DbCommand("select * from ST_KATEGORIE inner join ST_MANDANT on MAN_ID = KAT_MAN_ID where MAN_IK = @ik and KAT_NAME = @name and KAT_STATUS = 'A'")
                End Select
                ' Parameters are added in the order ik, name to match the order of the ?
                ' markers in the OleDb text.
                m_SelectCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))

                m_SelectCommand.Parameters.Add(New DbParameter("@name", GetType(String)))
                m_SelectCommand.TableName = "ST_KATEGORIE"
                m_SelectCommand.PrimaryKey = "KAT_ID"
            End If
            Return m_SelectCommand
        End Get
    End Property

    Private Shared ReadOnly Property UpdateCommand() As DbCommand
        Get
            If m_UpdateCommand Is Nothing Then
                m_UpdateCommand = New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_KATEGORIE")
                m_UpdateCommand.HasResult = False
                m_UpdateCommand.ShowErrors = False
                m_UpdateCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@name", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@updateicon", GetType(Boolean)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@text", GetType(String)))
                Dim p As New DbParameter("@icon", GetType(String))
                p.BinaryText = True
                m_UpdateCommand.Parameters.Add(p)
            End If
            Return m_UpdateCommand
        End Get
    End Property

    ''' <summary>
    ''' Reading each property builds its command if needed, so after this call all six commands
    ''' exist and use cn.
    ''' </summary>
    Public Shared Sub SwapConnection(cn As DbConnection)
        CheckCommand.Connection = cn
        DeleteCommand.Connection = cn
        FillCommand.Connection = cn
        InsertCommand.Connection = cn
        SelectCommand.Connection = cn
        UpdateCommand.Connection = cn
    End Sub

    ' Method checks whether the key data are valid and whether the entry may be deleted. If both is true then zero
    ' is returned, otherwise a number less than zero. If the latter is the case, then the function has shown an
    ' error message.
    ' Attention: Function shall not delete the entry!
    Public Shared Function CheckXml(key As String) As Integer
        Dim mandant As String = String.Empty
        Dim name As String = String.Empty
        ParseKey(key, mandant, name)

        Dim resultSet As New DbDataSet
        SelectCommand.GetParameter("@ik").Value = mandant
        SelectCommand.GetParameter("@name").Value = name
        Call SelectCommand.Fill(resultSet.DataSet)
        ' A key with no matching row returns -1 here, unlike XmlMandant.CheckXml, which
        ' returns 0 for it.
        If SelectCommand.HasErrors = False AndAlso resultSet.Rows.Count > 0 Then
            CheckCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
            CheckCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
            CheckCommand.GetParameter("@id").ValueObject = resultSet.GetInteger("KAT_ID")
            Dim checkData As New DbDataSet
            Call CheckCommand.Fill(checkData.DataSet)
            ' Errors from the check procedure mean the category is still referenced;
            ' ResultText names where, and it goes into the message.
            If CheckCommand.HasErrors Then
                MsgBox("Die Kategorie """ & name & """ wird noch in " & checkData.GetString("ResultText") & " verwendet und kann daher nicht gelöscht werden.", MsgBoxStyle.Information, "Kategorie " & name & " löschen")
                Return -1
            End If

            Return 0
        Else
            MsgBox("Die Kategorie """ & name & """ konnte nicht gefunden werden.", MsgBoxStyle.Information, "Kategorie " & name & " löschen")
            Return -1
        End If
    End Function

    ' Method deletes the entry specified by the key. If this is done successfully then zero is returned, otherwise
    ' a number less than zero is returned. If an error occurs, then no error message is shown.
    Public Shared Function DeleteXml(key As String) As Integer
        Dim mandant As String = String.Empty
        Dim name As String = String.Empty
        ParseKey(key, mandant, name)

        Dim resultSet As New DbDataSet
        SelectCommand.GetParameter("@ik").Value = mandant
        SelectCommand.GetParameter("@name").Value = name
        Call SelectCommand.Fill(resultSet.DataSet)
        ' The check is repeated before deleting, with the same user and login time, so a
        ' referenced category is not removed even when CheckXml was not called first; no
        ' message is shown.
        If SelectCommand.HasErrors = False AndAlso resultSet.Rows.Count > 0 Then
            CheckCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
            CheckCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
            CheckCommand.GetParameter("@id").ValueObject = resultSet.GetInteger("KAT_ID")
            Dim checkData As New DbDataSet
            Call CheckCommand.Fill(checkData.DataSet)
            If CheckCommand.HasErrors Then
                Return -1
            End If

            DeleteCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
            DeleteCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
            DeleteCommand.GetParameter("@id").ValueObject = resultSet.GetInteger("KAT_ID")
            Call DeleteCommand.Execute()
            If DeleteCommand.HasErrors = False Then
                Return 0
            End If
        End If

        Return -1
    End Function

    ' Method reads all keys of this type and stores them into the file specified by the path. The return value is the
    ' length of the file that has been created. If an error occurs, then a number less than zero is returned. If an 
    ' error occurs, then no error message is shown.
    Public Shared Function FillXml(path As String) As Long
        Dim resultSet As New DbDataSet
        FillCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        FillCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        Call FillCommand.Fill(resultSet.DataSet)
        If FillCommand.HasErrors Then
            Return -1
        End If

        Dim writer As New StreamWriter(path, False, System.Text.Encoding.GetEncoding("iso-8859-1"))
        writer.Write("<?xml version=""1.0"" encoding=""iso8859-1""?>" + vbNewLine + "<keys>" + vbNewLine)
        For Each row As DataRow In resultSet.Rows
            writer.Write("  " + FormatKey(row) + vbNewLine)
        Next
        writer.Write("</keys>")
        writer.Close()

        Dim info As New FileInfo(path)
        ' Length in bytes as written in iso8859-1, including the declaration and the keys
        ' element.
        Return info.Length
    End Function

    ' Method builds a data string for the specified key.
    Private Shared Function FormatData(dr As DataRow) As String
        ' mandant is written before name, which ParseData needs when this string comes back as
        ' data.
        Return "<kategorie mandant=" & Quote(dr("MAN_IK")) & " name=" & Quote(dr("KAT_NAME")) & " text=" & Quote(dr("KAT_TEXT")) & " />"
    End Function

    ''' <summary>
    ''' Takes plain values rather than a key string; returns Nothing when no active row is found
    ''' or the select fails, and prepends no XML declaration.
    ''' </summary>
    Public Shared Function FormatData(mandant As String, name As String) As String
        Dim resultSet As New DbDataSet
        SelectCommand.GetParameter("@ik").Value = mandant
        SelectCommand.GetParameter("@name").Value = name
        Call SelectCommand.Fill(resultSet.DataSet)
        If SelectCommand.HasErrors = False AndAlso resultSet.Rows.Count > 0 Then
            Return FormatData(resultSet.Rows(0))
        Else
            Return Nothing
        End If
    End Function

    ' Method builds a key string for the specified key.
    Private Shared Function FormatKey(dr As DataRow) As String
        Return "<kategorie mandant=" & Quote(dr("MAN_IK")) & " name=" & Quote(dr("KAT_NAME")) & " />"
    End Function

    Public Shared Function FormatKey(mandant As String, name As String) As String
        Return "<kategorie mandant=" & Quote(mandant) & " name=" & Quote(name) & " />"
    End Function

    ' Method parses the data string and writes the attributes to the specified command object.
    Private Shared Sub ParseData(data As String, command As DbCommand, ByRef newKey As String)
        Dim mandant As String = String.Empty

        ' The shared command is cleared first; user and login time are set here because both
        ' the insert and the update procedure take them.
        command.ClearParameters()
        command.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        command.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime

        Dim reader As New XmlTextReader(data, XmlNodeType.Element, Nothing)
        reader.MoveToContent()
        ' Only mandant, name and text are read; other attributes are ignored.
        For i = 0 To reader.AttributeCount - 1
            reader.MoveToAttribute(i)
            Select Case reader.Name
                Case "mandant"
                    mandant = reader.Value
                    ' UpdateCommand has no @ik parameter, so the client value reaches only the
                    ' insert procedure.
                    If command.Parameters.Contains("@ik") Then command.GetParameter("@ik").Value = mandant
                Case "name"
                    ' newKey uses the mandant read so far, so mandant must come before name in
                    ' data; the string from FormatData keeps that order.
                    newKey = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + vbNewLine + FormatKey(mandant, reader.Value)
                    command.GetParameter("@name").Value = reader.Value
                Case "text"
                    command.GetParameter("@text").Value = reader.Value
            End Select
        Next
        reader.Close()
    End Sub

    ' Method parses the key string for the specified id.
    Private Shared Sub ParseKey(key As String, ByRef mandant As String, ByRef name As String)
        ' Parses key as an element fragment; malformed XML makes the reader throw to the
        ' caller, and missing attributes leave mandant or name empty.
        Dim reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
        mandant = ""
        name = ""
        reader.MoveToContent()
        For i = 0 To reader.AttributeCount - 1
            reader.MoveToAttribute(i)
            Select Case reader.Name
                Case "mandant"
                    mandant = reader.Value
                Case "name"
                    name = reader.Value
                Case Else
            End Select
        Next
        reader.Close()
    End Sub

    ' Method reads the data string for the specified key and returns it to the calling application.
    ' If the function is successful, then the length of the string is returned. A return value less than zero
    ' indicates, that the function was not successful. The value indicates the length of the string that was 
    ' requested. Errors must not be shown.
    Public Shared Function ReadXml(key As String, ByRef data As String, len As Integer) As Integer
        Dim mandant As String = String.Empty
        Dim name As String = String.Empty
        ParseKey(key, mandant, name)

        Dim resultSet As New DbDataSet
        SelectCommand.GetParameter("@ik").Value = mandant
        SelectCommand.GetParameter("@name").Value = name
        Call SelectCommand.Fill(resultSet.DataSet)
        If SelectCommand.HasErrors = False AndAlso resultSet.Rows.Count > 0 Then
            ' The length is in characters: 44 for the declaration and line break, plus the
            ' length of the kategorie element.
            data = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + vbNewLine + FormatData(resultSet.Rows(0))
            Return data.Length
        Else
            Return -1
        End If
    End Function

    ' Method writes the specified data string, which corresponds to the key data string retruned by the newKey 
    ' parameter to the database. If the function is successful, then the length of the string that was written must
    ' be returned. A return value less than zero indicates that the function was not successful. The value indicates
    ' the length of the buffer that is necessary to store the key string. But in this case the return value may not
    ' represent the correct length. The data type is fixed length, therefore no type cast is executed and no real
    ' length is checked. The value given is just to indicate an error and no 'data too long' error.
    Public Shared Function WriteXml(key As String, data As String, ByRef newKey As String, len As Integer) As Integer
        Dim mandant As String = String.Empty
        Dim name As String = String.Empty
        ParseKey(key, mandant, name)

        Dim resultSet As New DbDataSet
        SelectCommand.GetParameter("@ik").Value = mandant
        SelectCommand.GetParameter("@name").Value = name
        Call SelectCommand.Fill(resultSet.DataSet)
        ' The row is found by mandant and name from key, while newKey comes from data, so a
        ' rename returns the new key. A select that reports errors returns -1 without writing.
        If SelectCommand.HasErrors Then
            Return -1
        End If
        If SelectCommand.HasErrors = False AndAlso resultSet.Rows.Count > 0 Then
            ' row found and no error: update xml data
            ParseData(data, UpdateCommand, newKey)
            UpdateCommand.GetParameter("@id").ValueObject = resultSet.GetInteger("KAT_ID")
            UpdateCommand.Execute()
            If UpdateCommand.HasErrors Then
                Return -1
            Else
                ' As in XmlMandant, 44 characters of declaration and line break precede the
                ' element, so the value is 44 plus the element length.
                Return newKey.Length
            End If
        Else
            ParseData(data, InsertCommand, newKey)
            InsertCommand.Execute()
            If InsertCommand.HasErrors = False Then
                Return newKey.Length
            Else
                Return -1
            End If
        End If
    End Function

End Class
