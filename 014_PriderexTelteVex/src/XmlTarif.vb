Imports Priderex.Common
Imports Priderex.Common.DataConvert
Imports System.IO
Imports System.Xml

''' <summary>
''' Tariffs (ST_TARIF) in the XML interface, in the shape of XmlKategorie: a tariff is found by
''' the client's ik and its short name (TAR_KURZ), which the XML carries as "name".
''' Commands are built once on first use and shared.
''' </summary>
<System.Runtime.InteropServices.ComVisible(False)> _
Public Class XmlTarif

    ''' <summary>
    ''' Each command stays Nothing until its property is first read. The property then builds it
    ''' once, and every later call reuses it with whatever parameter values the last caller left in
    ''' it.
    ''' </summary>
    Private Shared m_CheckCommand As DbCommand = Nothing
    Private Shared m_DeleteCommand As DbCommand = Nothing
    Private Shared m_FillCommand As DbCommand = Nothing
    Private Shared m_InsertCommand As DbCommand = Nothing
    Private Shared m_SelectCommand As DbCommand = Nothing
    Private Shared m_UpdateCommand As DbCommand = Nothing

    Private Shared ReadOnly Property CheckCommand() As DbCommand
        Get
            ' Only the parameter list is built here, and each caller sets the values before
            ' filling the command.
            If m_CheckCommand Is Nothing Then
                m_CheckCommand = New DbCommand(CommandType.StoredProcedure, "PRC_CHECK_TARIF")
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
                ' The table name and prefix are fixed at build time, so callers set only user,
                ' time and the id.
                m_DeleteCommand.Parameters.Add(New DbParameter("@tablename", "ST_TARIF"))
                m_DeleteCommand.Parameters.Add(New DbParameter("@prefix", "TAR"))
                m_DeleteCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
            End If
            Return m_DeleteCommand
        End Get
    End Property

    Private Shared ReadOnly Property FillCommand() As DbCommand
        Get
            If m_FillCommand Is Nothing Then
                m_FillCommand = New DbCommand(CommandType.StoredProcedure, "PRC_FILL_TARIF")
                m_FillCommand.HasResult = False
                m_FillCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_FillCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                ' @deleted is fixed to False when the command is built, and FillXml sets only user
                ' and time.
                m_FillCommand.Parameters.Add(New DbParameter("@deleted", False))
                m_FillCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
                m_FillCommand.TableName = "ST_TARIF"
                m_FillCommand.PrimaryKey = "TAR_ID"
            End If
            Return m_FillCommand
        End Get
    End Property

    Private Shared ReadOnly Property InsertCommand() As DbCommand
        Get
            If m_InsertCommand Is Nothing Then
                m_InsertCommand = New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_TARIF")
                m_InsertCommand.HasResult = False
                m_InsertCommand.ShowErrors = False
                m_InsertCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_InsertCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                m_InsertCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
                m_InsertCommand.Parameters.Add(New DbParameter("@kurz", GetType(String)))
                m_InsertCommand.Parameters.Add(New DbParameter("@name", GetType(String)))
                m_InsertCommand.Parameters.Add(New DbParameter("@privat", GetType(Boolean)))
                m_InsertCommand.Parameters.Add(New DbParameter("@text", GetType(String)))
            End If
            Return m_InsertCommand
        End Get
    End Property

    Public Shared ReadOnly Property SelectCommand() As DbCommand
        Get
            If m_SelectCommand Is Nothing Then
                ' The placeholder style follows the provider: OleDb takes positional ? marks and
                ' SqlClient takes named ones. Both parameters are added in the order @ik, @kurz,
                ' which is also the order of the ? marks.
                Select Case DbConnection.Provider
                    Case DataProvider.OleDb
                        m_SelectCommand = New DbCommand("select * from ST_TARIF inner join ST_MANDANT on MAN_ID = TAR_MAN_ID where MAN_IK = ? and TAR_KURZ = ? and TAR_STATUS = 'A'")
                    Case DataProvider.SqlClient
                        m_SelectCommand = New DbCommand("select * from ST_TARIF inner join ST_MANDANT on MAN_ID = TAR_MAN_ID where MAN_IK = @ik and TAR_KURZ = @kurz and TAR_STATUS = 'A'")
                End Select
                m_SelectCommand.Parameters.Add(New DbParameter("@ik", GetType(String)))
                m_SelectCommand.Parameters.Add(New DbParameter("@kurz", GetType(String)))
                m_SelectCommand.TableName = "ST_TARIF"
                m_SelectCommand.PrimaryKey = "TAR_ID"
            End If
            Return m_SelectCommand
        End Get
    End Property

    Private Shared ReadOnly Property UpdateCommand() As DbCommand
        Get
            If m_UpdateCommand Is Nothing Then
                m_UpdateCommand = New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_TARIF")
                m_UpdateCommand.HasResult = False
                m_UpdateCommand.ShowErrors = False
                m_UpdateCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@id", GetType(Integer)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@kurz", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@name", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@privat", GetType(Boolean)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@text", GetType(String)))
            End If
            Return m_UpdateCommand
        End Get
    End Property

    Public Shared Sub SwapConnection(cn As DbConnection)
        ' Reading each property builds any command not yet made, so all six are moved to cn,
        ' including ones not used so far.
        CheckCommand.Connection = cn
        DeleteCommand.Connection = cn
        FillCommand.Connection = cn
        InsertCommand.Connection = cn
        SelectCommand.Connection = cn
        UpdateCommand.Connection = cn
    End Sub

    ' Finds the active row of the key; Nothing when there is none or the select fails.
    Private Shared Function Find(key As String) As DbDataSet
        ' Splits the key into the client's ik and short name, then runs the same query as the
        ' public FormatData.
        Dim mandant As String = String.Empty
        Dim kurz As String = String.Empty
        ParseKey(key, mandant, kurz)
        Return Find(mandant, kurz)
    End Function

    ''' <summary>
    ''' The query joins ST_MANDANT, so the client is matched by its ik. Only rows with TAR_STATUS
    ''' 'A' count as found.
    ''' </summary>
    Private Shared Function Find(mandant As String, kurz As String) As DbDataSet
        Dim resultSet As New DbDataSet
        SelectCommand.GetParameter("@ik").Value = mandant
        SelectCommand.GetParameter("@kurz").Value = kurz
        Call SelectCommand.Fill(resultSet.DataSet)
        ' A failed select and an empty result both give Nothing, so the caller gets no row either
        ' way.
        If SelectCommand.HasErrors = False AndAlso resultSet.Rows.Count > 0 Then Return resultSet
        Return Nothing
    End Function

    ' Returns 0 when the tariff exists and may be deleted, otherwise -1 (with a message when it
    ' is still in use). The entry is not deleted.
    Public Shared Function CheckXml(key As String) As Integer
        ' When nothing is found, that counts as failure, so a key without an active tariff yields
        ' -1 without any message.
        Dim resultSet As DbDataSet = Find(key)
        If resultSet Is Nothing Then Return -1
        CheckCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        CheckCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        CheckCommand.GetParameter("@id").ValueObject = resultSet.GetInteger("TAR_ID")
        Dim checkData As New DbDataSet
        Call CheckCommand.Fill(checkData.DataSet)
        ' HasErrors after the check is what marks the tariff as still in use, and the message
        ' names where it is used from checkData's ResultText.
        If CheckCommand.HasErrors Then
            Dim kurz As String = resultSet.GetString("TAR_KURZ")
            MsgBox("Der Tarif """ & kurz & """ wird noch in " & checkData.GetString("ResultText") & " verwendet und kann daher nicht gelöscht werden.", MsgBoxStyle.Information, "Tarif " & kurz & " löschen")
            Return -1
        End If
        Return 0
    End Function

    ' Deletes the entry of the key after the same check, without a message: 0 on success, else -1.
    Public Shared Function DeleteXml(key As String) As Integer
        Dim resultSet As DbDataSet = Find(key)
        If resultSet Is Nothing Then Return -1
        ' The check is repeated here rather than relying on an earlier CheckXml call, but here a
        ' failure returns -1 without a message.
        CheckCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        CheckCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        CheckCommand.GetParameter("@id").ValueObject = resultSet.GetInteger("TAR_ID")
        Dim checkData As New DbDataSet
        Call CheckCommand.Fill(checkData.DataSet)
        If CheckCommand.HasErrors Then Return -1

        DeleteCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        DeleteCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        ' The id comes from the row Find returned, so only the active tariff of that client and
        ' short name is deleted.
        DeleteCommand.GetParameter("@id").ValueObject = resultSet.GetInteger("TAR_ID")
        Call DeleteCommand.Execute()
        If DeleteCommand.HasErrors Then Return -1
        Return 0
    End Function

    ' Writes the keys of all tariffs to the file at path and returns the file's length.
    Public Shared Function FillXml(path As String) As Long
        Dim resultSet As New DbDataSet
        FillCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        FillCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
        Call FillCommand.Fill(resultSet.DataSet)
        ' When the fill fails it returns -1 and writes no file.
        If FillCommand.HasErrors Then Return -1

        ' False overwrites any existing file, and the stream writes ISO-8859-1, one byte per
        ' character.
        Dim writer As New StreamWriter(path, False, System.Text.Encoding.GetEncoding("iso-8859-1"))
        writer.Write("<?xml version=""1.0"" encoding=""iso8859-1""?>" + vbNewLine + "<keys>" + vbNewLine)
        For Each row As DataRow In resultSet.Rows
            ' Each tariff becomes one indented line holding only its key, made of client and name.
            writer.Write("  " + FormatKey(row) + vbNewLine)
        Next
        writer.Write("</keys>")
        writer.Close()

        ' The return is the file's size in bytes, which with one byte per character equals the
        ' number of characters written.
        Return New FileInfo(path).Length
    End Function

    Private Shared Function FormatData(dr As DataRow) As String
        ' mandant comes before name, which ParseData needs for newKey.
        Return "<tarif mandant=" & Quote(dr("MAN_IK")) & " name=" & Quote(dr("TAR_KURZ")) & " privat=" & Quote(dr("TAR_PRIVAT")) & " text=" & Quote(dr("TAR_TEXT")) & " />"
    End Function

    ''' <summary>
    ''' Returns Nothing when no active row is found or the select fails, and prepends no XML
    ''' declaration.
    ''' </summary>
    Public Shared Function FormatData(mandant As String, kurz As String) As String
        Dim resultSet As DbDataSet = Find(mandant, kurz)
        If resultSet Is Nothing Then Return Nothing
        Return FormatData(resultSet.Rows(0))
    End Function

    Private Shared Function FormatKey(dr As DataRow) As String
        ' The key holds only client and name, the two attributes ParseKey reads back.
        Return "<tarif mandant=" & Quote(dr("MAN_IK")) & " name=" & Quote(dr("TAR_KURZ")) & " />"
    End Function

    Public Shared Function FormatKey(mandant As String, kurz As String) As String
        ' Builds the same key from plain values, for callers that hold no row.
        Return "<tarif mandant=" & Quote(mandant) & " name=" & Quote(kurz) & " />"
    End Function

    ' Clears the command and sets it from the attributes mandant, name, privat and text.
    Private Shared Sub ParseData(data As String, command As DbCommand, ByRef newKey As String)
        ' Holds the client so that newKey can be built when name is read later.
        Dim mandant As String = String.Empty

        command.ClearParameters()
        ' User and time are set after the clear, since every tariff command built here expects
        ' them.
        command.GetParameter("@ben_kurz").Value = XmlInterface.UserName
        command.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime

        ' In fragment parsing, MoveToContent stops on the first element, and only that element's
        ' attributes are read. Child elements and later elements are not looked at.
        Dim reader As New XmlTextReader(data, XmlNodeType.Element, Nothing)
        reader.MoveToContent()
        For i = 0 To reader.AttributeCount - 1
            reader.MoveToAttribute(i)
            Select Case reader.Name
                Case "mandant"
                    ' Attributes come in document order, so if name precedes mandant, newKey is
                    ' built with an empty mandant.
                    mandant = reader.Value
                    ' UpdateCommand has no @ik, so an update leaves the client unchanged and only
                    ' InsertCommand takes it.
                    If command.Parameters.Contains("@ik") Then command.GetParameter("@ik").Value = mandant
                Case "name"
                    ' newKey is set only when data has a name attribute; otherwise the caller's
                    ' value stays.
                    newKey = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + vbNewLine + FormatKey(mandant, reader.Value)
                    command.GetParameter("@kurz").Value = reader.Value
                Case "privat"
                    command.GetParameter("@privat").ValueObject = DataConvert.ReadBoolean(reader.Value)
                Case "text"
                    command.GetParameter("@text").Value = reader.Value
            End Select
        Next
        reader.Close()
    End Sub

    Private Shared Sub ParseKey(key As String, ByRef mandant As String, ByRef kurz As String)
        Dim reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
        ' Both are reset before reading, so a key missing an attribute yields an empty string for
        ' it and Find then searches for that empty value.
        mandant = ""
        kurz = ""
        reader.MoveToContent()
        For i = 0 To reader.AttributeCount - 1
            reader.MoveToAttribute(i)
            Select Case reader.Name
                Case "mandant"
                    mandant = reader.Value
                Case "name"
                    kurz = reader.Value
            End Select
        Next
        reader.Close()
    End Sub

    ' Returns the data string of the key and its length, or -1 when there is no such tariff.
    Public Shared Function ReadXml(key As String, ByRef data As String, len As Integer) As Integer
        Dim resultSet As DbDataSet = Find(key)
        If resultSet Is Nothing Then Return -1
        ' Uses the row of the same search as FormatData, but here data gets the XML declaration,
        ' unlike the public FormatData overload.
        data = "<?xml version=""1.0"" encoding=""iso8859-1""?>" + vbNewLine + FormatData(resultSet.Rows(0))
        ' The result counts the characters of data, with the declaration and line break included.
        Return data.Length
    End Function

    ' Updates the tariff of the key from data, or inserts it when there is none; returns the
    ' length of newKey, or -1.
    Public Shared Function WriteXml(key As String, data As String, ByRef newKey As String, len As Integer) As Integer
        Dim resultSet As DbDataSet = Find(key)
        ' This is checked right after Find, so a failed select returns -1 here instead of being
        ' taken for a missing tariff and going on to insert.
        If SelectCommand.HasErrors Then Return -1
        If resultSet IsNot Nothing Then
            ParseData(data, UpdateCommand, newKey)
            ' @id is set after ParseData, since ParseData clears the command's parameters first.
            UpdateCommand.GetParameter("@id").ValueObject = resultSet.GetInteger("TAR_ID")
            UpdateCommand.Execute()
            If UpdateCommand.HasErrors Then Return -1
            ' Returns the length of newKey, declaration included, not the length of data.
            Return newKey.Length
        Else
            ' With no active row for the key, the tariff is inserted under the client and name
            ' given in data, not those in key.
            ParseData(data, InsertCommand, newKey)
            InsertCommand.Execute()
            If InsertCommand.HasErrors Then Return -1
            Return newKey.Length
        End If
    End Function

End Class
