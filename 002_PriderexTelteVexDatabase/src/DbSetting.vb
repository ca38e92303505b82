' Represents one stored setting, identified by a group and a name, and reads and writes its value
' through two stored procedures on ST_AUSWAHL. The value is cached in m_Value: GetValue calls Read
' only while that cache is Nothing, and each typed Get function converts whatever GetValue returns
' through DataConvert. Read starts from DefaultValue (or DBNull) and replaces it only when the
' database returns a row. SetValue writes only when the text form of the value changes, and Write
' and WriteExplicit fill the shared update command with the current user and login time. Both
' commands are built once and shared by every instance, so each call overwrites the parameter
' values left by the previous one.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Drawing

Imports Priderex.Common

''' <summary>
''' Einstellungen just-in-case
''' </summary>
Public Class DbSetting
    Inherits Component

#Region "Deklaration"

    Private m_DefaultValue As String
    Private m_Group As String
    Private m_SettingName As String
    Private m_Type As Integer
    ''' <summary>
    ''' Nothing means "not read yet" and makes GetValue call Read; DBNull means read with no value,
    ''' or explicitly cleared.
    ''' </summary>
    Private m_Value As Object = Nothing


    ''' <summary>
    ''' Created lazily by the SelectCommand and UpdateCommand properties and then reused by all
    ''' instances.
    ''' </summary>
    Private Shared m_SelectCommand As DbCommand = Nothing
    Private Shared m_UpdateCommand As DbCommand = Nothing

#End Region

#Region "Initialisierung"

    ''' <summary>
    ''' Leerer Konstruktor
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Konstruktor mit Index auf die Einstellung
    ''' </summary>
    Public Sub New(ByVal group As String, ByVal settingName As String, ByVal defaultValue As String)
        Me.Group = group
        Me.SettingName = settingName
        Me.DefaultValue = defaultValue
    End Sub

#End Region

#Region "Commands"

    ''' <summary>
    ''' Read sets the parameters by name, so the names added here must match the ones used there.
    ''' </summary>
    Private Shared ReadOnly Property SelectCommand() As DbCommand
        Get
            If m_SelectCommand Is Nothing Then
                m_SelectCommand = New DbCommand(CommandType.StoredProcedure, "PRC_GET_AUSWAHL")
                m_SelectCommand.HasResult = False
                m_SelectCommand.TableName = "ST_AUSWAHL"
                m_SelectCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_SelectCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                m_SelectCommand.Parameters.Add(New DbParameter("@gruppe", GetType(String)))
                m_SelectCommand.Parameters.Add(New DbParameter("@name", GetType(String)))
            End If
            Return m_SelectCommand
        End Get
    End Property

    Private Shared ReadOnly Property UpdateCommand() As DbCommand
        Get
            If m_UpdateCommand Is Nothing Then
                m_UpdateCommand = New DbCommand(CommandType.StoredProcedure, "PRC_UPDATE_AUSWAHL")
                m_UpdateCommand.HasResult = False
                m_UpdateCommand.Parameters.Add(New DbParameter("@ben_kurz", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@anm_zeit", GetType(DateTime)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@typ", GetType(Integer)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@gruppe", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@name", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@wert", GetType(String)))
                Dim Param As DbParameter = New DbParameter("@text", GetType(String))
                Param.BinaryText = True
                m_UpdateCommand.Parameters.Add(Param)
            End If
            Return m_UpdateCommand
        End Get
    End Property

#End Region

#Region "Eigenschaften"

    <DefaultValue(CStr(Nothing))> _
    Public Property DefaultValue() As String
        Get
            Return m_DefaultValue
        End Get
        Set(ByVal Value As String)
            m_DefaultValue = Value
        End Set
    End Property

    <DefaultValue(CStr(Nothing))> _
    Public Property [Group]() As String
        Get
            Return m_Group
        End Get
        Set(ByVal Value As String)
            m_Group = Value
        End Set
    End Property

    <DefaultValue(CStr(Nothing))> _
    Public Property SettingName() As String
        Get
            Return m_SettingName
        End Get
        Set(ByVal Value As String)
            m_SettingName = Value
        End Set
    End Property

    <DefaultValue(GetType(Integer), "0")> _
    Public Property Type() As Integer
        Get
            Return m_Type
        End Get
        Set(ByVal Value As Integer)
            m_Type = Value
        End Set
    End Property

#End Region

#Region "Methoden"

    ''' <summary>
    ''' Löschen der Einstellung
    ''' </summary>
    Public Sub Delete()
        ' Deletes every row with this group and name, whatever the user, with plain SQL. It leaves
        ' m_Value as it is, so GetValue keeps returning the cached value afterwards.
        DbCommand.ExecuteNonQuery("DELETE FROM ST_AUSWAHL WHERE AUS_GRUPPE = " + DataConvert.Write(Me.Group) + " AND AUS_NAME = " + DataConvert.Write(Me.SettingName), False)
    End Sub

    ''' <summary>
    ''' Funktion GetBoolean
    ''' </summary>
    Public Function GetBoolean() As Boolean
        Return DataConvert.ReadBoolean(GetValue)
    End Function

    ''' <summary>
    ''' Funktion GetColor
    ''' </summary>
    Public Function GetColor() As Color
        ' The stored text is treated as a color name. A name that Color.FromName does not know
        ' gives a color that is not a known color, not an exception.
        Return Color.FromName(DataConvert.ReadString(GetValue))
    End Function

    ''' <summary>
    ''' Funktion GetDateTime
    ''' </summary>
    Public Function GetDateTime() As DateTime
        Return DataConvert.ReadDateTime(GetValue)
    End Function

    ''' <summary>
    ''' Funktion GetDecimal
    ''' </summary>
    Public Function GetDecimal() As Decimal
        Return DataConvert.ReadDecimal(GetValue)
    End Function

    ''' <summary>
    ''' Funktion GetGuid
    ''' </summary>
    Public Function GetGuid() As Guid
        Return DataConvert.ReadGuid(GetValue)
    End Function

    ''' <summary>
    ''' Funktion GetInteger
    ''' </summary>
    Public Function GetInteger() As Integer
        Return DataConvert.ReadInteger(GetValue)
    End Function

    ''' <summary>
    ''' Funktion GetLong
    ''' </summary>
    Public Function GetLong() As Long
        Return DataConvert.ReadLong(GetValue)
    End Function

    ''' <summary>
    ''' Funktion GetString
    ''' </summary>
    Public Function GetString() As String
        Return DataConvert.ReadString(GetValue)
    End Function

    ''' <summary>
    ''' Funktion GetULong
    ''' </summary>
    <CLSCompliant(False)> _
    Public Function GetULong() As ULong
        Return DataConvert.ReadULong(GetValue)
    End Function

    ''' <summary>
    ''' Liefert den aktuellen Wert
    ''' </summary>
    Public Function GetValue() As Object
        ' Read always leaves m_Value as a string or DBNull, so the database is queried at most
        ' once per instance unless Read is called directly.
        If m_Value Is Nothing Then
            Read()
        End If
        Return m_Value
    End Function

    ''' <summary>
    ''' Lesen der Einstellung
    ''' </summary>
    Public Function Read() As Object
        ' In VB a Nothing string compares as empty, so both Nothing and "" defaults produce DBNull
        ' here.
        If DefaultValue > "" Then
            m_Value = DefaultValue
        Else
            m_Value = DBNull.Value
        End If

        ' Without a login the query is skipped, and the default from above is returned.
        If DbConnection.LoginTime = Date.MinValue Then
            Return m_Value
        End If

        SelectCommand.GetParameter("@ben_kurz").Value = DbConnection.UserName
        SelectCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        SelectCommand.GetParameter("@gruppe").Value = Me.Group
        SelectCommand.GetParameter("@name").Value = Me.SettingName

        Dim ds As DataSet = New DataSet

        SelectCommand.Fill(ds)
        ' On errors or an empty result the default set above stays in place.
        If (Not SelectCommand.HasErrors) AndAlso (ds.Tables.Count > 0) AndAlso (ds.Tables(0).Rows.Count > 0) Then
            ' A non-null AUS_TEXT wins over AUS_WERT; Write puts long values in @text for exactly
            ' this reason.
            If ds.Tables(0).Rows(0).Item("AUS_TEXT") IsNot DBNull.Value Then
                m_Value = DataConvert.ReadString(ds.Tables(0).Rows(0).Item("AUS_TEXT"))
            Else
                m_Value = DataConvert.ReadString(ds.Tables(0).Rows(0).Item("AUS_WERT"))
            End If
        End If

        Return m_Value
    End Function

    ''' <summary>
    ''' Setzen eines Wertes
    ''' </summary>
    Public Sub SetValue(ByVal value As Object)
        ' Clearing only resets the cache to DBNull. Nothing is written to the database, and the
        ' next GetValue returns DBNull without reading.
        If (value Is Nothing) OrElse (value Is DBNull.Value) Then
            m_Value = DBNull.Value
            Return
        End If

        ' The first value set on a fresh or cleared instance is always written, even when it
        ' equals what is stored.
        If (m_Value Is Nothing) OrElse (m_Value Is DBNull.Value) Then
            m_Value = value
            Write()
            Return
        End If

        ' The comparison uses ToString, so Integer 5 and String "5" count as equal and no write
        ' happens.
        If m_Value.ToString <> value.ToString Then
            m_Value = value
            Write()
        End If
    End Sub

    ''' <summary>
    ''' Schreiben der Einstellung
    ''' </summary>
    Public Sub Write()
        ' m_Value must not be Nothing here because ToString is called on it; SetValue guarantees
        ' this before calling.
        UpdateCommand.GetParameter("@ben_kurz").Value = DbConnection.UserName
        UpdateCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        UpdateCommand.GetParameter("@typ").ValueObject = Me.m_Type
        UpdateCommand.GetParameter("@gruppe").Value = Me.Group
        UpdateCommand.GetParameter("@name").Value = Me.SettingName

        ' For example, a 1500-character value goes to @text with @wert "", while a value of
        ' exactly 1000 characters goes to @wert.
        If m_Value.ToString.Length > 1000 Then
            UpdateCommand.GetParameter("@wert").Value = ""
            UpdateCommand.GetParameter("@text").Value = m_Value.ToString
        Else
            UpdateCommand.GetParameter("@wert").Value = m_Value.ToString
            UpdateCommand.GetParameter("@text").Value = ""
        End If

        UpdateCommand.Execute()
    End Sub

    ''' <summary>
    ''' Schreiben der Einstellung ohne Prüfung gegen Programm-Default
    ''' </summary>
    Public Sub WriteExplicit()
        ' Stores DefaultValue as @wert and ignores m_Value; the cache is not changed.
        UpdateCommand.GetParameter("@ben_kurz").Value = DbConnection.UserName
        UpdateCommand.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        UpdateCommand.GetParameter("@typ").ValueObject = Me.m_Type
        UpdateCommand.GetParameter("@gruppe").Value = Me.Group
        UpdateCommand.GetParameter("@name").Value = Me.SettingName
        UpdateCommand.GetParameter("@wert").Value = Me.DefaultValue
        UpdateCommand.GetParameter("@text").Value = ""
        UpdateCommand.Execute()
    End Sub

#End Region


End Class
