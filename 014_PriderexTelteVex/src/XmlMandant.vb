Imports Priderex.Common
Imports Priderex.Common.DataConvert
Imports System.IO
Imports System.Xml

''' <summary>
''' Every command is built once on first use and kept in a shared field, so parameter values set
''' by one call stay on the command until the next call overwrites them.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class XmlMandant

    Private Shared m_CheckCommand As DbCommand = Nothing
    Private Shared m_DeleteCommand As DbCommand = Nothing
    Private Shared m_FillCommand As DbCommand = Nothing
    Private Shared m_InsertCommand As DbCommand = Nothing
    Private Shared m_SelectCommand As DbCommand = Nothing
    Private Shared m_UpdateCommand As DbCommand = Nothing

    Private Shared ReadOnly Property CheckCommand() As DbCommand
        Get
            If m_CheckCommand Is Nothing Then
                m_CheckCommand = New DbCommand(CommandType.StoredProcedure, "PRC_CHECK_MANDANT")
                m_CheckCommand.HasResult = False
                m_CheckCommand.ShowErrors = False
                m_CheckCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
            End If
            Return m_CheckCommand
        End Get
    End Property

    Private Shared ReadOnly Property DeleteCommand() As DbCommand
        Get
            If m_DeleteCommand Is Nothing Then
                ' PRC_DELETE is shared with other record types; table name and column prefix
                ' are fixed here, and only user, login time and id are set per call.
                m_DeleteCommand = New DbCommand(CommandType.StoredProcedure, "PRC_DELETE")
                m_DeleteCommand.HasResult = False
                m_DeleteCommand.ShowErrors = False
                m_DeleteCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_DeleteCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                m_DeleteCommand.Parameters.Add(New DbParameter("@tablename", "ST_MANDANT"))
                m_DeleteCommand.Parameters.Add(New DbParameter("@prefix", "MAN"))
                m_DeleteCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
            End If
            Return m_DeleteCommand
        End Get
    End Property

    Private Shared ReadOnly Property FillCommand() As DbCommand
        Get
            If m_FillCommand Is Nothing Then
                m_FillCommand = New DbCommand(CommandType.StoredProcedure, "PRC_FILL_MANDANT")
                m_FillCommand.HasResult = False
                ' These two values are fixed at creation and FillXml never changes them.
                m_FillCommand.Parameters.Add(New DbParameter("@deleted", False))
                m_FillCommand.Parameters.Add(New DbParameter("@inactive", True))
                m_FillCommand.TableName = "ST_MANDANT"
                m_FillCommand.PrimaryKey = "MAN_ID"
            End If
            Return m_FillCommand
        End Get
    End Property

    Private Shared ReadOnly Property InsertCommand() As DbCommand
        Get
            If m_InsertCommand Is Nothing Then
                m_InsertCommand = New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_MANDANT")
                m_InsertCommand.HasResult = False
                m_InsertCommand.ShowErrors = False
                m_InsertCommand.Parameters.Add(New DbParameter("@kurz", GetType(String)))
                m_InsertCommand.Parameters.Add(New DbParameter("@name", GetType(String)))
                m_InsertCommand.Parameters.Add(New DbParameter("@text", GetType(String)))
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
                        ' OleDb takes positional ? markers and SqlClient named ones, so only
                        ' the text differs and the single @ik parameter serves both. Rows with
                        ' status 'D' are excluded, so deleted entries count as missing while
                        ' other statuses still match.
                        m_SelectCommand = New DbCommand("select * from ST_MANDANT where MAN_IK = ? and MAN_STATUS <> 'D'")
                    Case DataProvider.SqlClient
                        m_SelectCommand = New DbCommand("select * from ST_MANDANT where MAN_IK = @ik and MAN_STATUS <> 'D'")
                End Select
                m_SelectCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
                m_SelectCommand.TableName = "ST_MANDANT"
                m_SelectCommand.PrimaryKey = "MAN_ID"
            End If
            Return m_SelectCommand
        End Get
    End Property

    Private Shared ReadOnly Property UpdateCommand() As DbCommand
        Get
            If m_UpdateCommand Is Nothing Then
                m_UpdateCommand = New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_MANDANT")
                m_UpdateCommand.HasResult = False
                m_UpdateCommand.ShowErrors = False
                m_UpdateCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@kurz", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@name", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@text", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@status", GetType(String)))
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
        Dim ik As String = String.Empty
        ParseKey(key, ik)

        Dim resultSet As New DbDataSet
        SelectCommand.GetParameter("@ik").Value = ik
        Call SelectCommand.Fill(resultSet.DataSet)
        If SelectCommand.HasErrors = False Then
            ' A key with no matching row returns 0 just like a deletable entry, whereas
            ' DeleteXml returns -1 for it.
            If resultSet.Rows.Count > 0 Then
                CheckCommand.GetParameter("@id").ValueObject = resultSet.GetInteger("MAN_ID")
                Dim checkData As New DbDataSet
                Call CheckCommand.Fill(checkData.DataSet)
                ' Errors from the check procedure mean the entry is still referenced;
                ' ResultText from its result names where, and it is put into the message.
                If CheckCommand.HasErrors Then
                    Dim result As String = checkData.GetString("ResultText")
                    MsgBox("Der Mandant """ & ik & """ wird noch in " & checkData.GetString("ResultText") & " verwendet und kann daher nicht gelöscht werden.", MsgBoxStyle.Information, "Mandant " & ik & " löschen")
                    Return -1
                End If
            End If

            Return 0
        Else
            Return -1
        End If
    End Function

    ' Method deletes the entry specified by the key. If this is done successfully then zero is returned, otherwise
    ' a number less than zero is returned. If an error occurs, then no error message is shown.
    Public Shared Function DeleteXml(key As String) As Integer
        Dim ik As String = String.Empty
        ParseKey(key, ik)

        Dim resultSet As New DbDataSet
        SelectCommand.GetParameter("@ik").Value = ik
        Call SelectCommand.Fill(resultSet.DataSet)
        ' The check runs again before deleting, so a referenced entry is not removed even when
        ' CheckXml was not called first; here no message is shown.
        If SelectCommand.HasErrors = False AndAlso resultSet.Rows.Count > 0 Then
            CheckCommand.GetParameter("@id").ValueObject = resultSet.GetInteger("MAN_ID")
            Dim checkData As New DbDataSet
            Call CheckCommand.Fill(checkData.DataSet)
            If CheckCommand.HasErrors Then
                Return -1
            Else
                DeleteCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
                DeleteCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
                DeleteCommand.GetParameter("@id").ValueObject = resultSet.GetInteger("MAN_ID")
                DeleteCommand.Execute()
                If DeleteCommand.HasErrors = False Then
                    Return 0
                End If
            End If
        End If

        Return -1
    End Function

    ' Method reads all keys of this type and stores them into the file specified by the path. The return value is the
    ' length of the file that has been created. If an error occurs, then a number less than zero is returned. If an 
    ' error occurs, then no error message is shown.
    Public Shared Function FillXml(path As String) As Long
        Dim resultSet As New DbDataSet
        Call FillCommand.Fill(resultSet.DataSet)
        If FillCommand.HasErrors Then
            Return -1
        End If

        Dim writer As New StreamWriter(path, False, System.Text.Encoding.GetEncoding("iso-8859-1"))
        writer.Write("<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbNewLine & "<keys>" & vbNewLine)
        For Each row As DataRow In resultSet.Rows
            writer.Write("  " + FormatKey(row) + vbNewLine)
        Next
        writer.Write("</keys>")
        writer.Close()

        Dim info As New FileInfo(path)
        ' The length is in bytes of the file as written in iso8859-1, including the declaration
        ' and the keys element.
        Return info.Length
    End Function

    ' Method builds a data string for the specified key.
    Private Shared Function FormatData(dr As DataRow) As String
        Dim data As String = "<mandant name=" & Quote(dr("MAN_NAME")) & " ik=" & Quote(dr("MAN_IK")) & " active="""
        Dim status As String = ReadString(dr("MAN_STATUS"))
        ' Only the exact status "A" gives active="1"; any other value gives "0".
        If status = "A" Then
            data = data & "1"
        Else
            data = data & "0"
        End If
        data = data & """ />"
        Return data
    End Function

    ''' <summary>
    ''' Takes a plain ik rather than a key string and returns Nothing when no row is found or
    ''' the select fails; unlike ReadXml, no XML declaration is prepended.
    ''' </summary>
    Public Shared Function FormatData(ik As String) As String
        Dim resultSet As New DbDataSet
        SelectCommand.GetParameter("@ik").Value = ik
        Call SelectCommand.Fill(resultSet.DataSet)
        If SelectCommand.HasErrors = False AndAlso resultSet.Rows.Count > 0 Then
            Return FormatData(resultSet.Rows(0))
        Else
            Return Nothing
        End If
    End Function

    ' Method builds a key string for the specified key.
    Private Shared Function FormatKey(dr As DataRow) As String
        Return "<mandant ik=" & Quote(dr("MAN_IK")) & " />"
    End Function

    ''' <summary>
    ''' Produces the same element as the lines FillXml writes, so keys read from that file can
    ''' be passed back to the methods taking a key.
    ''' </summary>
    Public Shared Function FormatKey(ik As String) As String
        Return "<mandant ik=" & Quote(ik) & " />"
    End Function

    ' Method parses the data string and writes the attributes to the specified command object.
    Private Shared Sub ParseData(data As String, command As DbCommand, ByRef newKey As String)
        ' The command object is shared across calls, so its parameters are cleared before this
        ' call's values are written.
        command.ClearParameters()
        Dim reader As New XmlTextReader(data, XmlNodeType.Element, Nothing)
        reader.MoveToContent()
        ' Only the ik and name attributes are read; every other attribute in data is ignored.
        For i = 0 To reader.AttributeCount - 1
            reader.MoveToAttribute(i)
            Select Case reader.Name
                Case "ik"
                    ' newKey is assigned only when data carries an ik attribute; otherwise it
                    ' keeps whatever value the caller passed in.
                    newKey = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + vbNewLine + FormatKey(reader.Value)
                    command.GetParameter("@ik").Value = reader.Value
                Case "name"
                    command.GetParameter("@name").Value = reader.Value
            End Select
        Next
        reader.Close()
    End Sub

    ' Method parses the key string for the specified id.
    Private Shared Sub ParseKey(key As String, ByRef ik As String)
        ' Parses key as an element fragment; malformed XML makes the reader throw, and the
        ' exception reaches the caller.
        Dim reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
        ' ik stays empty when the attribute is missing, and the select then runs with an empty
        ' value.
        ik = ""
        reader.MoveToContent()
        For i = 0 To reader.AttributeCount - 1
            reader.MoveToAttribute(i)
            Select Case reader.Name
                Case "ik"
                    ik = reader.Value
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
        Dim ik As String = String.Empty
        ParseKey(key, ik)

        Dim resultSet As New DbDataSet
        SelectCommand.GetParameter("@ik").Value = ik
        Call SelectCommand.Fill(resultSet.DataSet)
        If SelectCommand.HasErrors = False AndAlso resultSet.Rows.Count > 0 Then
            data = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + vbNewLine + FormatData(resultSet.Rows(0))
            ' The length is in characters: 44 for the declaration and line break, plus the
            ' length of the mandant element.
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
        Dim ik As String = String.Empty
        ParseKey(key, ik)

        Dim resultSet As New DbDataSet
        SelectCommand.GetParameter("@ik").Value = ik
        Call SelectCommand.Fill(resultSet.DataSet)
        ' The row is found by the ik in key, while newKey is built from the ik in data, so an
        ' update can change the ik and the caller gets the new key back. A select that reports
        ' errors returns -1 without writing.
        If SelectCommand.HasErrors Then
            Return -1
        End If
        If SelectCommand.HasErrors = False AndAlso resultSet.Rows.Count > 0 Then
            ' row found and no error: update xml data
            ParseData(data, UpdateCommand, newKey)
            UpdateCommand.GetParameter("@id").ValueObject = resultSet.GetInteger("MAN_ID")
            Call UpdateCommand.Execute()
            If UpdateCommand.HasErrors Then
                Return -1
            Else
                ' The length counts the 42-character declaration and the two-character
                ' vbNewLine, so it is 44 plus the length of the mandant element.
                Return newKey.Length
            End If
        Else
            ParseData(data, InsertCommand, newKey)
            Call InsertCommand.Execute()
            If InsertCommand.HasErrors = False Then
                Return newKey.Length
            Else
                Return -1
            End If
        End If
    End Function

End Class
