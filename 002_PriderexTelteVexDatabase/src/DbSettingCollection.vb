' A typed DbSetting list on CollectionBase with index access, Add, and lookup by group and name.
Option Explicit On
Option Strict On

''' <summary>
''' Summary of DbSettingCollection.
''' </summary>
Public Class DbSettingCollection
    Inherits CollectionBase

    Public Sub New()
        MyBase.New()
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As DbSetting
        Get
            Return CType(Me.List(index), DbSetting)
        End Get
    End Property

    Public Function Add(ByVal item As DbSetting) As Integer
        Return Me.List.Add(item)
    End Function

    ''' <summary>
    ''' Searches in list order and returns the first match's value, which may trigger a database
    ''' read. It returns Nothing, not DBNull, when no entry matches.
    ''' </summary>
    Public Function GetValue(
      ByVal group As String,
      ByVal settingName As String) As Object

        For Each dbs As DbSetting In Me.List
            If (dbs.Group = group) AndAlso (dbs.SettingName = settingName) Then
                Return dbs.GetValue
            End If
        Next

        Return Nothing
    End Function
End Class
