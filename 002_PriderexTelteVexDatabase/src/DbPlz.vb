' Looks up the place name for a postal code and country through a stored procedure, and saves a
' code-to-place pair through a second one. The country comes from a global setting when the object
' is constructed and can be overwritten afterwards. Callers set Plz, and also Ort when writing,
' before calling Read or Write. Both commands are built once and cached in shared fields, so every
' instance fills the same parameter objects before each call.
Imports System.ComponentModel
Imports Priderex.Common

Public Class DbPlz
    Inherits Component

    ''' <summary>
    ''' Shared across all instances and built lazily on first use; the login key parameter is
    ''' captured at that moment and is not refreshed afterwards.
    ''' </summary>
    Private Shared m_SelectCommand As DbCommand = Nothing
    Private Shared m_UpdateCommand As DbCommand = Nothing

    Private m_Land As String


    Public Sub New()
        MyBase.New()

        ' If GetString throws, the exception is swallowed and m_Land stays Nothing.
        Dim land As New DbSetting("Global", "Land", "D")

        Try
            m_Land = land.GetString()
        Catch
        End Try
    End Sub


    Private Shared ReadOnly Property SelectCommand() As DbCommand
        Get
            If m_SelectCommand Is Nothing Then
                m_SelectCommand = New DbCommand(CommandType.StoredProcedure, "PRC_GET_ORT")
                m_SelectCommand.HasResult = False
                m_SelectCommand.TableName = "ST_PLZ"
                m_SelectCommand.Parameters.Add(New DbParameter("@anm_id", DbConnection.LoginKey))
                m_SelectCommand.Parameters.Add(New DbParameter("@land", GetType(String)))
                m_SelectCommand.Parameters.Add(New DbParameter("@plz", GetType(String)))
                ' This is the only output parameter, and its size of 50 caps the returned place
                ' name; Read copies its value after Fill.
                m_SelectCommand.Parameters.Add(New DbParameter("@ort", GetType(String), ParameterDirection.Output, 50))
            End If

            Return m_SelectCommand
        End Get
    End Property




    Private Shared ReadOnly Property UpdateCommand() As DbCommand
        Get
            If m_UpdateCommand Is Nothing Then
                m_UpdateCommand = New DbCommand(CommandType.StoredProcedure, "PRC_PUT_PLZ")
                m_UpdateCommand.HasResult = False
                m_UpdateCommand.Parameters.Add(New DbParameter("@anm_id", DbConnection.LoginKey))
                m_UpdateCommand.Parameters.Add(New DbParameter("@land", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@plz", GetType(String)))
                m_UpdateCommand.Parameters.Add(New DbParameter("@ort", GetType(String)))
            End If

            Return m_UpdateCommand
        End Get
    End Property


    <Browsable(False), DefaultValue(CStr(Nothing))> _
    Public Property Land() As String
        Get
            Return m_Land
        End Get
        Set(ByVal value As String)
            m_Land = value
        End Set
    End Property

    Public Sub Clear()
        Land = ""
        Plz = ""
        Ort = ""
    End Sub

    <Browsable(False), DefaultValue(CStr(Nothing))> _
    Public Property Ort() As String

    <Browsable(False), DefaultValue(CStr(Nothing))> _
    Public Property Plz() As String


    Public Function Read() As String
        Dim dataSet As DataSet

        ' Cleared first, so an empty postal code or a failed query returns an empty string instead
        ' of a previous result.
        Ort = ""

        If Not String.IsNullOrEmpty(Plz) Then
            SelectCommand.GetParameter("@land").Value = Land
            SelectCommand.GetParameter("@plz").Value = Plz
            dataSet = New DataSet()

            SelectCommand.Fill(dataSet)

            If (Not SelectCommand.HasErrors) Then
                Ort = SelectCommand.GetParameter("@ort").Value
            End If
        End If

        Return (Ort)
    End Function


    Public Sub Write()
        ' A string comparison with "" is true only for non-empty values, so nothing is saved
        ' unless both the code and the place are filled in.
        If (Plz > "" AndAlso Ort > "") Then
            UpdateCommand.GetParameter("@land").Value = Land
            UpdateCommand.GetParameter("@plz").Value = Plz
            UpdateCommand.GetParameter("@ort").Value = Ort
            UpdateCommand.Execute()
        End If
    End Sub
End Class
