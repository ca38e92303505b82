' Exposes the SMS settings as typed properties. Each property creates a fresh DbSetting in group
' "Global" with an empty default, so every get reads the database and every set goes through
' DbSetting.SetValue. The shared functions decide whether a patient should get a
' single-appointment reminder. SMSEinzeltermin first checks that credentials are configured, then
' loads the patient's opt-in flag and phone number, and finally hands the number to IsValid for a
' format check.
Option Explicit On
Option Strict On

Imports Priderex.Common

''' <summary>
''' Klasse zur Beschaffung der SMS-Einstellungen
''' </summary>
Public Class DbShortMessageSettings

#Region "Eigenschaften"

    ''' <summary>
    ''' True only when user, password and customer number are all non-empty. Because And does not
    ''' short-circuit, all three settings are read on every call.
    ''' </summary>
    Public ReadOnly Property Aktiv() As Boolean
        Get
            Return Me.Benutzer > String.Empty _
                  And Me.Passwort > String.Empty _
                  And Me.Kundennummer > String.Empty
        End Get
    End Property

    ''' <summary>
    ''' Benutzername für SMS
    ''' </summary>
    Public Property Benutzer() As String
        Get
            Return GetString("SMSBenutzer")
        End Get
        Set(ByVal Value As String)
            SetValue("SMSBenutzer", Value)
        End Set
    End Property

    ''' <summary>
    ''' Passwort für SMS
    ''' </summary>
    Public Property Passwort() As String
        Get
            Return GetString("SMSPasswort")
        End Get
        Set(ByVal Value As String)
            SetValue("SMSPasswort", Value)
        End Set
    End Property


    ''' <summary>
    ''' Kundennummer für SMS
    ''' </summary>
    Public Property Kundennummer() As String
        Get
            Return GetString("SMSKundennummer")
        End Get
        Set(ByVal Value As String)
            SetValue("SMSKundennummer", Value)
        End Set
    End Property

    ''' <summary>
    ''' Flag für Funktion: SMS-Erinnerung bei Einzelterminen
    ''' </summary>
    Public Property Einzeltermin() As Boolean
        Get
            Return GetBoolean("SMSEinzeltermin")
        End Get
        Set(ByVal Value As Boolean)
            SetValue("SMSEinzeltermin", value)
        End Set
    End Property

    ''' <summary>
    ''' Flag für Funktion: SMS-Erinnerung bei Gruppenterminen
    ''' </summary>
    Public Property Gruppentermin() As Boolean
        Get
            Return GetBoolean("SMSGruppentermin")
        End Get
        Set(ByVal Value As Boolean)
            SetValue("SMSGruppentermin", value)
        End Set
    End Property

    ''' <summary>
    ''' Flag für Funktion: SMS-Erinnerung bei Serien-Terminen
    ''' </summary>
    Public Property Serien() As Boolean
        Get
            Return GetBoolean("SMSSerien")
        End Get
        Set(ByVal Value As Boolean)
            SetValue("SMSSerien", value)
        End Set
    End Property

    ''' <summary>
    ''' Absender
    ''' </summary>
    Public Property Absender() As String
        Get
            Return GetString("SMSAbsender")
        End Get
        Set(ByVal Value As String)
            SetValue("SMSAbsender", value)
        End Set
    End Property

    ''' <summary>
    ''' Inhalt
    ''' </summary>
    Public Property Inhalt() As String
        Get
            Return GetString("SMSInhalt")
        End Get
        Set(ByVal Value As String)
            SetValue("SMSInhalt", value)
        End Set
    End Property

    ''' <summary>
    ''' Vorlauf bei Terminerinnerung in Tagen
    ''' </summary>
    Public Property Vorlauf() As Integer
        Get
            Return GetInteger("SMSVOrlauf")
        End Get
        Set(ByVal Value As Integer)
            SetValue("SMSVOrlauf", value)
        End Set
    End Property

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Returns True only when SMS is active, the query succeeds with at least one row,
    ''' PAT_SMSEINZEL is true and the number passes IsValid.
    ''' </summary>
    Public Shared Function SMSEinzeltermin(patientId As Integer) As Boolean

        If Not (New DbShortMessageSettings).Aktiv Then
            Return False
        End If

        ' The CASE prefers a non-empty mobile number and otherwise uses the landline. The left
        ' joins keep a patient who has no address, in which case MOBIL is null.
        Dim cmd = New DbCommand("SELECT PAT_SMSEINZEL, CASE WHEN ADR_MOBIL > '' THEN ADR_MOBIL ELSE ADR_TELEFON END AS MOBIL FROM ST_PATIENT LEFT JOIN ST_PATIENT_ADRESSE ON PAT_ID = PAD_PAT_ID LEFT JOIN ST_ADRESSE ON PAD_ADR_ID = ADR_ID WHERE PAT_ID = " + patientId.ToString)
        Dim ds As New DbDataSet

        cmd.Fill(ds.DataSet)
        If cmd.HasErrors OrElse ds.Rows.Count = 0 Then
            Return False
        End If

        Dim mobil = ds.GetString("MOBIL")

        If Not ds.GetBoolean("PAT_SMSEINZEL") Then
            Return False
        End If

        If Not DbShortMessageSettings.IsValid(mobil) Then
            Return False
        End If

        Return True
    End Function


    ''' <summary>
    ''' Checks for a German mobile number. Example: "+49 170 1234567" becomes "0 170 1234567", whose
    ''' digits "01701234567" start with "01" and have 11 characters, so it is valid.
    ''' </summary>
    Public Shared Function IsValid(ByVal mobil As String) As Boolean
        Dim Fixed As String = ""
        Dim Ausland As Boolean = False

        ' Each international prefix is replaced by a single "0" and flagged, so the step below can
        ' handle a number that also kept its own leading zero.
        If mobil.StartsWith("0049") Then
            mobil = "0" & mobil.Substring(4)
            Ausland = True
        End If

        If mobil.StartsWith("+49") Then
            mobil = "0" & mobil.Substring(3)
            Ausland = True
        End If

        ' Spaces, slashes, dashes and other non-digits are dropped here, after the prefix checks.
        For Each ch As Char In mobil.ToCharArray
            If ch >= "0"c AndAlso ch <= "9"c Then
                Fixed += CStr(ch)
            End If
        Next

        ' For example, "+49 0170 1234567" yields "001701234567", and one zero is removed to give
        ' "01701234567".
        If Ausland AndAlso Fixed.StartsWith("00") Then
            Fixed = Fixed.Substring(1)
        End If

        If Not Fixed.StartsWith("01") Then
            Return False
        End If

        ' Ten digits such as "0170123456" are rejected.
        If Fixed.Length < 11 Then
            Return False
        End If

        Return True
    End Function

    ''' <summary>
    ''' The empty default means an unset key reads as DBNull before DataConvert turns it into the
    ''' return type.
    ''' </summary>
    Private Function GetString(ByVal key As String) As String
        Dim Setting As New DbSetting("Global", key, "")

        Return Setting.GetString
    End Function
    Private Function GetBoolean(ByVal key As String) As Boolean
        Dim Setting As New DbSetting("Global", key, "")

        Return Setting.GetBoolean
    End Function

    Private Function GetInteger(ByVal key As String) As Integer
        Dim Setting As New DbSetting("Global", key, "")

        Return Setting.GetInteger
    End Function

    ''' <summary>
    ''' A fresh DbSetting has a Nothing cache, so any non-null value is written every time. A
    ''' Nothing value only clears the local cache and stores nothing.
    ''' </summary>
    Private Sub SetValue(ByVal key As String, ByVal value As Object)
        Dim Setting As New DbSetting("Global", key, "")
        Setting.SetValue(value)
    End Sub

#End Region
End Class
