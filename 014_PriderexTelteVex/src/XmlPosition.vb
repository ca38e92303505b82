' Maps rows of the ST_POSITION table to and from XML strings for a caller that identifies each
' record by a small key element of the form <position nummer="..." />. ParseKey pulls the nummer
' out of such a key, and SelectCommand looks up the matching row for DeleteXml, ReadXml and
' WriteXml. FillXml instead writes every key to a file, and ParseData turns a full position
' element into parameters for the insert or update procedure. All five commands are shared, lazily
' built statics, so each call overwrites the parameter values left by the previous one.
' SwapConnection moves all of them onto another connection.
Imports Priderex.Common
Imports System.IO
Imports System.Text
Imports System.Xml

<System.Runtime.InteropServices.ComVisible(False)> _
Public Class XmlPosition

	#Region " Public Methods "

	''' <summary>
	''' Reading each property builds its command on first use, so after this call all five commands
	''' exist and share cn.
	''' </summary>
	Public Shared Sub SwapConnection(ByVal cn As DbConnection)
		DeleteCommand.Connection = cn
		FillCommand.Connection = cn
		InsertCommand.Connection = cn
		SelectCommand.Connection = cn
		UpdateCommand.Connection = cn
	End Sub

	''' <summary>
	''' Returns 0 only when a row with the key's nummer was found and the delete procedure ran
	''' without errors; returns -1 if the lookup fails, no row matches or the delete reports errors.
	''' </summary>
	Public Shared Function DeleteXml(ByVal key As String) As Integer
		Dim nummer As String = String.Empty

		ParseKey(key, nummer)

		Dim [set] As New DbDataSet

		' For the key <position nummer="12345" /> ParseKey yields "12345", and the select then
		' matches rows with POS_NUMMER = '12345'.
		SelectCommand.GetParameter("@nummer").Value = nummer
		SelectCommand.Fill([set].DataSet)

		If SelectCommand.HasErrors = False AndAlso [set].Rows.Count > 0 Then
			DeleteCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
			DeleteCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
			' The row is deleted by its POS_ID, taken from the looked-up row, not by the nummer
			' itself.
			DeleteCommand.GetParameter("@id").ValueObject = [set].GetInteger("POS_ID")
			DeleteCommand.Execute()

			If DeleteCommand.HasErrors = False Then Return 0
		End If

		Return -1
	End Function

	''' <summary>
	''' Returns -1 if the fill procedure reports errors, otherwise the size in bytes of the written
	''' file.
	''' </summary>
	Public Shared Function FillXml(ByVal path As String) As Long
		Dim [set] As New DbDataSet

		FillCommand.GetParameter("@ben_kurz").Value = XmlInterface.UserName
		FillCommand.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime
		FillCommand.Fill([set].DataSet)
		If FillCommand.HasErrors Then Return -1

		' The header below declares iso8859-1, and this writer uses the same encoding.
		Dim writer As New StreamWriter(path, False, Encoding.GetEncoding("iso-8859-1"))

		' The file holds the header, a <keys> root and one indented key element per row on its own
		' CRLF-terminated line; an empty result still gives a valid file with an empty <keys>
		' element.
		writer.Write("<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf)
		writer.Write("<keys>" & vbCrLf)

		For Each dr As DataRow In [set].Rows
			writer.Write("  " & FormatKey(dr) & vbCrLf)
		Next

		writer.Write("</keys>")
		writer.Close()
		Dim file As New FileInfo(path)

		' The file is re-read after Close so the returned length includes everything flushed; with
		' iso-8859-1 each character is one byte, so this equals the number of characters written.
		Return file.Length

	End Function

	''' <summary>
	''' Builds the same key shape that ParseKey reads back, so a key returned by WriteXml can be
	''' passed straight to ReadXml or DeleteXml.
	''' </summary>
	Public Shared Function FormatKey(ByVal nummer As String) As String
		Return "<position nummer=" & DataConvert.Quote(nummer) & " />"
	End Function

	''' <summary>
	''' Only the first matching row is formatted. The result is the header line plus one position
	''' element, and the return value is its length in characters; -1 means the lookup failed or
	''' found nothing.
	''' </summary>
	Public Shared Function ReadXml(ByVal key As String, ByRef data As String, ByVal len As Integer) As Integer
		Dim nummer As String = String.Empty

		ParseKey(key, nummer)

		Dim [set] As New DbDataSet

		SelectCommand.GetParameter("@nummer").Value = nummer
		SelectCommand.Fill([set].DataSet)

		If SelectCommand.HasErrors = False AndAlso [set].Rows.Count > 0 Then
			data = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & FormatData([set].Rows(0))

			Return data.Length
		Else
			Return -1
		End If
	End Function

	''' <summary>
	''' An existing nummer leads to an update, an unknown one to an insert. The return value is the
	''' length of newKey on success, 0 when an insert is skipped, and -1 on any error.
	''' </summary>
	Public Shared Function WriteXml(ByVal key As String, ByVal data As String, ByRef newKey As String, ByVal len As Integer) As Integer
		Dim nummer As String = String.Empty

		ParseKey(key, nummer)

		Dim [set] As New DbDataSet

		SelectCommand.GetParameter("@nummer").Value = nummer
		SelectCommand.Fill([set].DataSet)
		If SelectCommand.HasErrors Then Return -1

		If SelectCommand.HasErrors = False AndAlso [set].Rows.Count > 0 Then
			' ParseData clears the command's parameters before filling them from data, so @id is
			' assigned only after it returns.
			ParseData(data, UpdateCommand, newKey)
			' The update targets the found row's POS_ID, so a new nummer in data renumbers that
			' row, and newKey then carries the new nummer.
			UpdateCommand.GetParameter("@id").ValueObject = [set].GetInteger("POS_ID")
			UpdateCommand.Execute()

			If UpdateCommand.HasErrors = False Then
				Return newKey.Length
			End If
		Else
			' No row matches the key's nummer, so the data becomes a new row.
			ParseData(data, InsertCommand, newKey)

			' An insert happens only when data supplied a non-empty kurz attribute; otherwise
			' nothing is written and 0 is returned.
			If InsertCommand.GetParameter("@kurz").Value > "" Then
				InsertCommand.Execute()

				If InsertCommand.HasErrors = False Then
					Return newKey.Length
				End If
			Else
				Return 0
			End If
		End If

		Return -1
	End Function
	#End Region

	#Region " Private Methods "

	''' <summary>
	''' Every attribute is read from a fixed column of the row, so a column missing from ST_POSITION
	''' makes this throw. The element has no bg attribute, although ParseData accepts one.
	''' </summary>
	Private Shared Function FormatData(ByVal dr As DataRow) As String
		Return _
		 "<position" & _
		  " nummer=" & DataConvert.Quote(dr("POS_NUMMER")) & _
		  " name=" & DataConvert.Quote(dr("POS_NAME")) & _
		  " kurz=" & DataConvert.Quote(dr("POS_KURZ")) & _
		  " gruppe=" & DataConvert.Quote(dr("POS_GRUPPE")) & _
		  " zuzahlung=" & DataConvert.Quote(dr("POS_ZUZAHLUNG")) & _
		  " befund=" & DataConvert.Quote(dr("POS_BEFUND")) & _
		  " einmalig=" & DataConvert.Quote(dr("POS_EINMALIG")) & _
		  " hausbesuch=" & DataConvert.Quote(dr("POS_HAUSBESUCH")) & _
		  " wegepauschale=" & DataConvert.Quote(dr("POS_WEGEPAUSCHALE")) & _
		  " kilometergeld=" & DataConvert.Quote(dr("POS_KILOMETERGELD")) & _
		  " text=" & DataConvert.Quote(dr("POS_TEXT")) & _
		  " blanko=" & DataConvert.Quote(dr("POS_BLANKO")) & _
		  " blanko_intervalle=" & DataConvert.Quote(dr("POS_BLANKO_INTERVALLE")) & _
		 " />"
	End Function

	Private Shared Function FormatKey(ByVal dr As DataRow) As String
		Return "<position nummer=" & DataConvert.Quote(dr("POS_NUMMER")) & " />"
	End Function

	''' <summary>
	''' Only the attributes of the first element in data are read, so the element's name is not
	''' checked. Attributes that are absent leave their parameters as ClearParameters left them.
	''' newKey is set only when a nummer attribute is present.
	''' </summary>
	Private Shared Sub ParseData(ByVal data As String, ByVal command As DbCommand, ByRef newKey As String)
		command.ClearParameters()
		command.GetParameter("@ben_kurz").Value = XmlInterface.UserName
		command.GetParameter("@anm_zeit").ValueObject = XmlInterface.LoginTime

		' The string is parsed as an element fragment, and MoveToContent positions the reader on
		' its first element so that its attributes can be walked by index.
		Dim reader As New XmlTextReader(data, XmlNodeType.Element, Nothing)
		reader.MoveToContent()

		For i As Integer = 0 To reader.AttributeCount - 1
			reader.MoveToAttribute(i)

			Select Case reader.Name
				Case "nummer"
					' newKey is the header line plus a key element, for example <position
					' nummer="12345" /> for nummer="12345".
					newKey = "<?xml version=""1.0"" encoding=""iso8859-1""?>" & vbCrLf & FormatKey(reader.Value)
					command.GetParameter("@nummer").Value = reader.Value
					Continue For
				Case "name"
					command.GetParameter("@name").Value = reader.Value
					Continue For
				Case "kurz"
					command.GetParameter("@kurz").Value = reader.Value
					Continue For
				Case "gruppe"
					command.GetParameter("@gruppe").Value = reader.Value
					Continue For
				Case "bg"
					command.GetParameter("@bg").Value = reader.Value
					Continue For
				' Flag attributes map "1" to True and any other value, such as "0", "true" or "",
				' to False; the other flags below follow the same rule.
				Case "zuzahlung"
					If reader.Value = "1" Then
						command.GetParameter("@zuzahlung").ValueObject = True
					Else
						command.GetParameter("@zuzahlung").ValueObject = False
					End If
					Continue For
				Case "befund"
					If reader.Value = "1" Then
						command.GetParameter("@befund").ValueObject = True
					Else
						command.GetParameter("@befund").ValueObject = False
					End If
					Continue For
				Case "einmalig"
					If reader.Value = "1" Then
						command.GetParameter("@einmalig").ValueObject = True
					Else
						command.GetParameter("@einmalig").ValueObject = False
					End If
					Continue For
				Case "hausbesuch"
					If reader.Value = "1" Then
						command.GetParameter("@hausbesuch").ValueObject = True
					Else
						command.GetParameter("@hausbesuch").ValueObject = False
					End If
					Continue For
				Case "wegepauschale"
					If reader.Value = "1" Then
						command.GetParameter("@wegepauschale").ValueObject = True
					Else
						command.GetParameter("@wegepauschale").ValueObject = False
					End If
					Continue For
				Case "kilometergeld"
					If reader.Value = "1" Then
						command.GetParameter("@kilometergeld").ValueObject = True
					Else
						command.GetParameter("@kilometergeld").ValueObject = False
					End If
					Continue For
				Case "text"
					command.GetParameter("@text").Value = reader.Value
					Continue For
				Case "blanko"
					If reader.Value = "1" Then
						command.GetParameter("@blanko").ValueObject = True
					Else
						command.GetParameter("@blanko").ValueObject = False
					End If
					Continue For
				' No type conversion happens here, although the insert and update commands declare
				' this parameter as Int32.
				Case "blanko_intervalle"
					command.GetParameter("@blanko_intervalle").Value = reader.Value
			End Select
		Next

		reader.Close()
	End Sub

	''' <summary>
	''' nummer is reset to empty first, so a key without a nummer attribute yields "", and the
	''' lookup then searches for POS_NUMMER = ''. If the attribute appears more than once, the last
	''' value wins.
	''' </summary>
	Private Shared Sub ParseKey(ByVal key As String, ByRef nummer As String)
		Dim reader As New XmlTextReader(key, XmlNodeType.Element, Nothing)
		nummer = ""

		reader.MoveToContent()

		For i As Integer = 0 To reader.AttributeCount - 1
			reader.MoveToAttribute(i)

			Select Case reader.Name
				Case "nummer"
					nummer = reader.Value
			End Select
		Next

		reader.Close()
	End Sub

	#End Region

	#Region " Private Properties "

	Private Shared ReadOnly Property DeleteCommand() As DbCommand
		Get
			If m_DeleteCommand Is Nothing Then
				m_DeleteCommand = New DbCommand(CommandType.StoredProcedure, "PRC_DELETE")
				m_DeleteCommand.HasResult = False
				m_DeleteCommand.ShowErrors = False
				m_DeleteCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
				m_DeleteCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
				m_DeleteCommand.Parameters.Add(New DbParameter("@tablename", "ST_POSITION"))
				m_DeleteCommand.Parameters.Add(New DbParameter("@prefix", "POS"))
				m_DeleteCommand.Parameters.Add(New DbParameter("@id", GetType(Int32)))
			End If

			Return m_DeleteCommand
		End Get
	End Property

	Private Shared ReadOnly Property FillCommand() As DbCommand
		Get
			If m_FillCommand Is Nothing Then
				m_FillCommand = New DbCommand(CommandType.StoredProcedure, "PRC_FILL_POSITION")
				m_FillCommand.HasResult = False
				m_FillCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
				m_FillCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
				m_FillCommand.Parameters.Add(New DbParameter("@deleted", False))
				m_FillCommand.TableName = "ST_POSITION"
				m_FillCommand.PrimaryKey = "POS_ID"
			End If

			Return m_FillCommand
		End Get
	End Property

	Private Shared ReadOnly Property InsertCommand() As DbCommand
		Get
			If m_InsertCommand Is Nothing Then
				m_InsertCommand = New DbCommand(CommandType.StoredProcedure, "PRC_INSERT_POSITION")
				m_InsertCommand.HasResult = False
				m_InsertCommand.ShowErrors = False
				m_InsertCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
				m_InsertCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
				m_InsertCommand.Parameters.Add(New DbParameter("@kurz", GetType(String)))
				m_InsertCommand.Parameters.Add(New DbParameter("@gruppe", GetType(String)))
				m_InsertCommand.Parameters.Add(New DbParameter("@bg", GetType(String)))
				m_InsertCommand.Parameters.Add(New DbParameter("@name", GetType(String)))
				m_InsertCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
				m_InsertCommand.Parameters.Add(New DbParameter("@zuzahlung", GetType(Boolean)))
				m_InsertCommand.Parameters.Add(New DbParameter("@befund", GetType(Boolean)))
				m_InsertCommand.Parameters.Add(New DbParameter("@einmalig", GetType(Boolean)))
				m_InsertCommand.Parameters.Add(New DbParameter("@hausbesuch", GetType(Boolean)))
				m_InsertCommand.Parameters.Add(New DbParameter("@wegepauschale", GetType(Boolean)))
				m_InsertCommand.Parameters.Add(New DbParameter("@kilometergeld", GetType(Boolean)))
				m_InsertCommand.Parameters.Add(New DbParameter("@text", GetType(String)))
				m_InsertCommand.Parameters.Add(New DbParameter("@blanko", GetType(Boolean)))
				m_InsertCommand.Parameters.Add(New DbParameter("@blanko_intervalle", GetType(Int32)))
			End If

			Return m_InsertCommand
		End Get
	End Property

	Private Shared ReadOnly Property SelectCommand() As DbCommand
		Get
			If m_SelectCommand Is Nothing Then
				' OleDb uses a positional ? placeholder and SqlClient the named @nummer. The
				' parameter below is still named @nummer, so GetParameter("@nummer") works with
				' either provider.
				Select Case DbConnection.Provider
					Case DataProvider.OleDb
						m_SelectCommand = New DbCommand("select * from ST_POSITION where POS_NUMMER = ?")

					Case DataProvider.SqlClient
						m_SelectCommand = New DbCommand("select * from ST_POSITION where POS_NUMMER = @nummer")

				End Select

				m_SelectCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
				m_SelectCommand.TableName = "ST_POSITION"
				m_SelectCommand.PrimaryKey = "POS_ID"
			End If

			Return m_SelectCommand
		End Get
	End Property

	Private Shared ReadOnly Property UpdateCommand() As DbCommand
		Get
			If m_UpdateCommand Is Nothing Then
				m_UpdateCommand = New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_POSITION")
				m_UpdateCommand.HasResult = False
				m_UpdateCommand.ShowErrors = False
				m_UpdateCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@id", GetType(Int32)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@kurz", GetType(String)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@gruppe", GetType(String)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@bg", GetType(String)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@name", GetType(String)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@nummer", GetType(String)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@zuzahlung", GetType(Boolean)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@befund", GetType(Boolean)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@einmalig", GetType(Boolean)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@hausbesuch", GetType(Boolean)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@wegepauschale", GetType(Boolean)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@kilometergeld", GetType(Boolean)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@text", GetType(String)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@blanko", GetType(Boolean)))
				m_UpdateCommand.Parameters.Add(New DbParameter("@blanko_intervalle", GetType(Int32)))
			End If

			Return m_UpdateCommand
		End Get
	End Property

	''' <summary>
	''' Backing fields for the lazily built commands; they stay Nothing until the matching property
	''' is first read.
	''' </summary>
	Private Shared m_DeleteCommand As DbCommand = Nothing
	Private Shared m_FillCommand As DbCommand = Nothing
	Private Shared m_InsertCommand As DbCommand = Nothing
	Private Shared m_SelectCommand As DbCommand = Nothing
	Private Shared m_UpdateCommand As DbCommand = Nothing

	#End Region

End Class
