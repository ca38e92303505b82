' Base reader over the ATP SQL Server database. The constructor copies the current validity dates
' and builds the connection from the settings. Open runs CommandText into a data reader, Read
' advances it, and Close copies NewValidity back into the shared settings and saves them unless
' TestFlag is set.
Imports System.Data.SqlClient
Imports Priderex.Common

Public Class ATPReader

	Public CommandText As String
	Public ATPConnection As DbConnection
	Public LastError As String
	Public NewValidity As New Hashtable
	Public TestFlag As Boolean = False
	Protected dr As SqlDataReader

	Public Sub New(commandText As String)
		' A copy, so that updates made by subclasses reach the settings only when Close runs.
		For Each item As DictionaryEntry In ATPImport.Settings.Validity
			NewValidity.Add(item.Key, item.Value)
		Next
		ATPConnection = New DbConnection()
		ATPConnection.DataSource = ATPImport.Settings.ATPDataSource
		ATPConnection.InitialCatalog = ATPImport.Settings.ATPInitialCatalog
		ATPConnection.UserId = ATPImport.Settings.ATPUserId
		ATPConnection.Password = ATPImport.Settings.ATPPassword
		Me.CommandText = commandText
		' Sets the culture of the calling thread, which governs later date parsing and formatting
		' on that thread.
		Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.CreateSpecificCulture("de-DE")
	End Sub

	Default ReadOnly Property Item(ByVal name As String) As Object
		Get
			Return dr(name)
		End Get
	End Property

	Overridable Function Open() As Boolean
		Dim cnn As SqlClient.SqlConnection = Nothing, cmd As SqlCommand

		Try
			cnn = ATPConnection.GetNativeConnection(DataProvider.SqlClient)
			cnn.Open()
			cmd = New SqlCommand(CommandText, cnn)
			' CloseConnection makes closing the reader also close the connection. On failure the
			' connection is disposed, and the error is recorded and reported as False.
			dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
		Catch ex As Exception
			If cnn IsNot Nothing Then cnn.Dispose()
			LastError = ex.Message
			Return False
		End Try
		LastError = Nothing
		Return True
	End Function

	Overridable Function Close() As Boolean
		Try
			If (Not TestFlag) Then
				' The settings are replaced and saved before the reader closes. If saving throws,
				' the reader is left open and False is returned.
				ATPImport.Settings.Validity.Clear()
				For Each item As DictionaryEntry In NewValidity
					ATPImport.Settings.Validity.Add(item.Key, item.Value)
				Next
				ATPImport.Settings.Save()
			End If
			dr.Close()
		Catch ex As Exception
			LastError = ex.Message
			Return False
		End Try
		LastError = Nothing
		Return True
	End Function

	Overridable Function Read() As Boolean
		Return dr.Read()
	End Function

End Class
