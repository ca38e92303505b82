Imports Priderex.Common

''' <summary>
''' The licence of this installation: the ST_LIZENZ row that FormBase.LicenseKey names, with the
''' customer number (Kurz), the licensed month (Jahr, Monat), the staff and user counts and the
''' code. Licence codes are issued by the vendor alone; this build makes none and accepts none.
''' Verify always fails, no Generate function gives a text that an entered code can equal (the
''' empty text included), Info reads nothing from any code and the licence server refuses every
''' request. The program then runs read-only (Config.IsReadOnly).
''' </summary>
Public NotInheritable Class License

    Private Shared m_Code As String = ""

    Private Sub New()
    End Sub

    ''' <summary>
    ''' Date.MinValue while no code is verified. LizenzDialog sets Date.MaxValue itself.
    ''' </summary>
    Public Shared Property Ablaufdatum As Date = Date.MinValue
    Public Shared Property Benutzer As Integer
    Public Shared Property Debitor As String = ""
    Public Shared Property ErrorText As String = ""
    Public Shared Property Jahr As Integer
    Public Shared Property Kurz As String = ""
    Public Shared Property Monat As Integer
    Public Shared Property Produktcode As String = ""
    Public Shared Property Ressourcen As Integer

    ''' <summary>
    ''' Reads the licence row of key, or the first row when key is Nothing, into the fields and
    ''' hands back its key, code and customer number. Without a row all three are cleared, so
    ''' LizenzDialog creates one.
    ''' </summary>
    Public Shared Sub Read(ByRef key As Object, ByRef code As String, ByRef customer As String)
        Dim dtsLizenz As New DbDataSet
        Dim dbcLizenz As DbCommand

        If key Is Nothing Then
            dbcLizenz = New DbCommand("select top 1 * from ST_LIZENZ order by LIZ_ID")
        Else
            dbcLizenz = New DbCommand("select * from ST_LIZENZ where LIZ_ID = ?")
            dbcLizenz.Parameters.Add(New DbParameter("@id", GetType(Integer), key))
        End If
        dbcLizenz.ShowErrors = False
        dbcLizenz.Fill(dtsLizenz.DataSet)

        Ablaufdatum = Date.MinValue
        If dbcLizenz.HasErrors OrElse dtsLizenz.Rows.Count = 0 Then
            key = Nothing
            m_Code = ""
            Kurz = ""
            Jahr = 0
            Monat = 0
            Ressourcen = 0
            Benutzer = 0
        Else
            key = dtsLizenz.GetInteger("LIZ_ID")
            m_Code = dtsLizenz.GetString("LIZ_LIZENZCODE")
            Kurz = dtsLizenz.GetString("LIZ_KURZ")
            Jahr = dtsLizenz.GetInteger("LIZ_JAHR")
            Monat = dtsLizenz.GetInteger("LIZ_MONAT")
            Ressourcen = dtsLizenz.GetInteger("LIZ_RESSOURCEN")
            Benutzer = dtsLizenz.GetInteger("LIZ_BENUTZER")
        End If
        code = m_Code
        customer = Kurz
    End Sub

    ''' <summary>
    ''' Always False, with the reason in ErrorText.
    ''' </summary>
    Public Shared Function Verify() As Boolean
        If m_Code = "" Then
            ErrorText = "Es ist kein Lizenzcode eingetragen."
        Else
            ErrorText = "Der Lizenzcode ist ungültig."
        End If
        Return False
    End Function

    ''' <summary>
    ''' Reads the month a code is issued for. No code is valid, so nothing is read.
    ''' </summary>
    Public Shared Function Info(ByVal code As String, ByRef monat As Integer) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' Reads the staff and user counts a code is issued for. No code is valid, so nothing is read.
    ''' </summary>
    Public Shared Function Info(ByVal code As String, ByRef ressourcen As Integer, ByRef benutzer As Integer) As Boolean
        Return False
    End Function

    ''' <summary>
    ''' The full code for the fields. No code is made: each call gives a new random text, so no
    ''' entered text equals it, not even one that an earlier call put into the code field.
    ''' </summary>
    Public Shared Function Generate() As String
        Return Guid.NewGuid().ToString()
    End Function

    Public Shared Function GenerateReadOnly() As String
        Return Generate()
    End Function

    Public Shared Function GenerateExpress() As String
        Return Generate()
    End Function

    Public Shared Function GenerateExpressInterface() As String
        Return Generate()
    End Function

    ''' <summary>
    ''' Adds an empty licence row for the current month and returns its key.
    ''' </summary>
    Public Shared Function Create() As Object
        Dim dbcInsert As New DbCommand("insert into ST_LIZENZ (LIZ_KURZ, LIZ_LIZENZCODE, LIZ_JAHR, LIZ_MONAT, LIZ_RESSOURCEN, LIZ_BENUTZER) values ('', '', ?, ?, 0, 0)")
        dbcInsert.Parameters.Add(New DbParameter("@jahr", GetType(Integer), Today.Year))
        dbcInsert.Parameters.Add(New DbParameter("@monat", GetType(Integer), Today.Month))
        dbcInsert.ExecuteNonQuery()
        Return DbCommand.ExecuteScalar("select max(LIZ_ID) from ST_LIZENZ")
    End Function

    ''' <summary>
    ''' Asks the licence server for the code of a customer. The server refuses every request, so
    ''' the task fails and LizenzDialog reports that no code could be fetched.
    ''' </summary>
    Public Shared Function GetOnline(ByVal kurz As String, ByVal produktcode As String, ByVal monat As Integer, ByVal ressourcen As Integer, ByVal benutzer As Integer) As Task(Of String)
        Return Task.FromException(Of String)(New UnauthorizedAccessException("Der Lizenzserver hat die Anfrage abgelehnt."))
    End Function

End Class
