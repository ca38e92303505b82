' Saves and restores form layout strings as settings in the "FormLayout" group, one per layout
' name. A failed load returns an empty string.
Imports System.ComponentModel

Public Class DbLayout
    Inherits Component

    Public Shared Function LoadLayout(ByVal name As String) As String
        Try
            Dim DbSetting As New DbSetting("FormLayout", name, "")
            Return DbSetting.GetString
        Catch
            Return ""
        End Try
    End Function

    Public Shared Sub SaveLayout(ByVal name As String, ByVal xml As String)
        Dim DbSetting As New DbSetting("FormLayout", name, "")
        DbSetting.SetValue(xml)
    End Sub

End Class
