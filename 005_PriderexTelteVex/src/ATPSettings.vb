' Loads config.ini from the startup folder when constructed. The connection section holds the ATP
' server, the timer interval and the mandant list, the validity section holds dates per key, the
' import section adds status entries, and the teltevex section sets the default DbCommand
' connection. A missing file shows a message and leaves the defaults. If no mandant is configured,
' the first active one is read from the database. Save writes the validity dates back through the
' Win32 profile API.
Imports Priderex.Common

Public Class ATPSettings
	Public ATPDataSource As String
	Public ATPInitialCatalog As String
	Public ATPPassword As String
	Public ATPUserId As String
	Public Autostart As Integer
	Public IniFileName As String
	Public Mandanten As New ArrayList
	Public Status As New Hashtable
	Public TimerInterval As Integer = 30
	Public Validity As New Hashtable

	Public Sub New()
		Dim defaultConnection As New DbConnection
		' Trimming avoids a doubled backslash when the startup path ends in one.
		IniFileName = Windows.Forms.Application.StartupPath.TrimEnd("\"c) + "\config.ini"
		Try
			Dim ini As IniReader = New IniReader(IniFileName)
			Try
			While ini.Read
				' Section and key names match in any case, but the keys stored in the Hashtables
				' keep their written case and are looked up case-sensitively.
				Select Case ini.Section.ToLower
					Case "connection"
						Select Case ini.Name.ToLower
							Case "autostart" : Autostart = Integer.Parse(ini.Value)
							Case "server", "datasource" : ATPDataSource = ini.Value
							Case "database", "initialcatalog" : ATPInitialCatalog = ini.Value
							Case "user", "userid" : ATPUserId = ini.Value
							Case "pass", "password" : ATPPassword = ini.Value
							' The key may repeat, and each occurrence adds one mandant.
							Case "mandant" : Mandanten.Add(ini.Value)
							Case "timer" : TimerInterval = Integer.Parse(ini.Value)
						End Select
					Case "validity"
						' Empty values are skipped, and a later line with the same key overwrites
						' an earlier one.
						If ini.Value > "" Then
							If Validity.ContainsKey(ini.Name) Then
								Validity(ini.Name) = Date.Parse(ini.Value)
							Else
								Validity.Add(ini.Name, Date.Parse(ini.Value))
							End If
						End If
					Case "import"
                        Status.Add(ini.Name, ini.Value)
                        ' A key seen in the import section gets Date.MinValue only if no validity
                        ' line has set it yet. A validity line that comes later overwrites that
                        ' default.
                        If Not Validity.ContainsKey(ini.Name) Then
                            Validity.Add(ini.Name, Date.MinValue)
                        End If
                    Case "teltevex"
						Select Case ini.Name.ToLower
                            Case "server", "datasource" : defaultConnection.DataSource = ini.Value
							Case "database", "initialcatalog" : defaultConnection.InitialCatalog = ini.Value
							Case "user", "userid" : defaultConnection.UserId = ini.Value
							Case "pass", "password" : defaultConnection.Password = ini.Value
						End Select
				End Select
			End While
			Finally
				ini.Close()
			End Try
		Catch ex As IO.FileNotFoundException
			MessageBox.Show("Datei " + IniFileName + " nicht gefunden.", "ATPImport", MessageBoxButtons.OK, MessageBoxIcon.Information)
		End Try
		' Assigned even when the file is missing, because the mandant query below relies on it.
		DbCommand.DefaultConnection = defaultConnection
		If Mandanten.Count = 0 Then
			Mandanten.Add(DataConvert.ReadString(DbCommand.ExecuteScalar("select top 1 MAN_IK from ST_MANDANT where MAN_STATUS = 'A' order by MAN_ID", True)))
		End If
	End Sub

	Sub Save()
		For Each entry As DictionaryEntry In Validity
			' MinValue is written as an empty value, which the constructor skips on reload, so the
			' key comes back only through the import section.
			If (CDate(entry.Value) = Date.MinValue) Then
				WritePrivateProfileString("Validity", entry.Key.ToString(), "", IniFileName)
			Else
				' Only the date is written, formatted by the current thread's culture, so the time
				' of day is lost.
				WritePrivateProfileString("Validity", entry.Key.ToString(), CDate(entry.Value).ToShortDateString(), IniFileName)
			End If
		Next
	End Sub

	Private Declare Function WritePrivateProfileString _
	Lib "kernel32" Alias "WritePrivateProfileStringA" _
	(ByVal lpApplicationName As String, _
	ByVal lpKeyName As String, _
	ByVal lpString As String, _
	ByVal lpFileName As String) As Integer

End Class
