' Keeps typed lists of DbParameter objects. The base class offers index access, adding and a
' case-insensitive name check. DbParameterCollection layers the IDataParameterCollection name
' lookups on top, matching names exactly and scanning the list in order. DbParameterConverter ties
' DbParameter to the shared component type converter.
#Region " Imports "
Imports System.ComponentModel
Imports System.Data
#End Region

#Region " Base Class "
Public Class DbParameterCollectionBase
    Inherits CollectionBase

#Region " Indexers"
    Default Public ReadOnly Property Item(ByVal index As Integer) As DbParameter
        Get
            Return CType(Me.List.Item(index), DbParameter)
        End Get
    End Property
#End Region

#Region " Methods "

#Region " Add "
    Overloads Function Add(ByVal item As DbParameter) As Integer
        Return Me.List.Add(item)
    End Function

    ''' <summary>
    ''' Wraps the pair in a DbParameter whose DbType is Object; see that constructor for how the
    ''' value is stored.
    ''' </summary>
    Overloads Function Add(ByVal parameterName As String, ByVal value As Object) As Integer
        Return Me.List.Add(New DbParameter(parameterName, value))
    End Function
#End Region

    Function Contains(ByVal parameterName As String) As Boolean
        For Each p As DbParameter In List
            ' Case is ignored by lowering both names, so "@Id" matches "@ID".
            If p.ParameterName.ToLower() = parameterName.ToLower() Then Return True
        Next
        Return False
    End Function

#End Region
End Class
#End Region

#Region " DbParameterConverter "
Public Class DbParameterConverter
    Inherits ComponentTypeConverterBase

#Region " Properties "

    Protected Overrides ReadOnly Property Type() As Type
        Get
            Return GetType(DbParameter)
        End Get
    End Property

#End Region

End Class
#End Region

#Region " DbParameterCollection "
Public NotInheritable Class DbParameterCollection
    Inherits DbParameterCollectionBase
    Implements IDataParameterCollection

#Region " Accessors "

    ''' <summary>
    ''' Exact, case-sensitive match; through a DbParameterCollection reference this hides the
    ''' case-insensitive base check with the same signature.
    ''' </summary>
    Public Overloads Function Contains(ByVal parameterName As String) As Boolean Implements IDataParameterCollection.Contains
        For Each p As IDbDataParameter In List
            If p.ParameterName = parameterName Then
                Return True
            End If
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns the position of the first parameter with exactly this name, or -1.
    ''' </summary>
    Public Function IndexOf(ByVal parameterName As String) As Integer Implements IDataParameterCollection.IndexOf
        For Each p As IDbDataParameter In List
            If p.ParameterName = parameterName Then
                Return List.IndexOf(p)
            End If
        Next

        Return -1
    End Function

    ''' <summary>
    ''' Reading returns Nothing for an unknown name. Writing ignores Nothing, and the slot replaced
    ''' is found by the new parameter's own ParameterName, not by the name passed in; a parameter
    ''' whose name is not already present throws.
    ''' </summary>
    Public Overloads Property Item(ByVal parameterName As String) As Object Implements IDataParameterCollection.Item
        Get
            Dim index As Integer = IndexOf(parameterName)
            If index >= 0 Then Return List.Item(index)
            Return Nothing
        End Get
        Set(ByVal Value As Object)
            If Value IsNot Nothing Then
                Dim index As Integer = -1

                If TypeOf Value Is IDataParameter Then
                    index = IndexOf(CType(Value, IDataParameter).ParameterName)
                Else
                    Throw New Exception("Invalid argument.")
                End If

                If index >= 0 Then
                    List.Item(index) = Value
                Else
                    Throw New Exception("Item not available.")
                End If
            End If
        End Set
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Unknown names throw instead of being ignored.
    ''' </summary>
    Public Overloads Sub RemoveAt(ByVal parameterName As String) Implements IDataParameterCollection.RemoveAt
        Dim index As Integer = IndexOf(parameterName)
        If index >= 0 Then
            List.RemoveAt(index)
        Else
            Throw New Exception("Item not avalaible.")
        End If
    End Sub

#End Region

End Class
#End Region
