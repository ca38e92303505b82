' Caps a Hashtable's size and evicts entries in insertion order. A queue records keys as Add
' stores them. When the table is full, Add removes the oldest keys and raises RemoveValue for each
' evicted value, and Remove and Clear keep the queue in step.
#Region " Imports "
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Collections
#End Region

Public Class LimitedHashtable
    Inherits Hashtable

#Region " Variables "

    Private m_Queue As New Queue
    Private m_Size As Integer

#End Region

#Region " Konstruktor "

    Public Sub New(ByVal size As Integer)
        Me.Size = size
    End Sub

#End Region

#Region " Eigenschaften "

    Public Property Size() As Integer
        Get
            Return m_Size
        End Get
        Set(ByVal Value As Integer)
            m_Size = Value
        End Set
    End Property

#End Region

#Region " Methoden "

#Region " Add "
    Public Overrides Sub Add(ByVal key As [Object], ByVal value As [Object])
        ' An existing key keeps its value; the new value is discarded without an error.
        If Contains(key) Then Exit Sub

        ' Maximale Anzahl erreicht? Queue leeren
        If Count >= Size Then
            ' Removes enough of the oldest keys to leave room for one more: with Size 3 and Count
            ' 3 one key goes, and after Size drops from 5 to 3 with Count 5, three go.
            For i As Integer = 1 To Count - Size + 1
                Dim removeKey As Object = m_Queue.Dequeue
                If removeKey IsNot Nothing Then
                    Dim removeValue As Object = Item(removeKey)
                    MyBase.Remove(removeKey)
                    RaiseEvent RemoveValue(removeValue)
                End If
            Next
        End If

        MyBase.Add(key, value)
        m_Queue.Enqueue(key)
    End Sub
#End Region

#Region " Clear "
    Public Overrides Sub Clear()
        m_Queue.Clear()
        MyBase.Clear()
    End Sub
#End Region

#Region " Remove "
    Public Overrides Sub Remove(ByVal key As [Object])
        MyBase.Remove(key)

        If m_Queue.Contains(key) Then
            ' Queue has no removal by key, so it is rebuilt without every occurrence of the key,
            ' keeping the order of the rest.
            Dim queue As New Queue
            For i As Integer = 1 To m_Queue.Count
                Dim [object] As Object = m_Queue.Dequeue
                If Not Object.Equals([object], key) Then queue.Enqueue([object])
            Next
            m_Queue = queue
        End If
    End Sub
#End Region

#End Region

#Region " Events "
    Public Delegate Sub RemoveValueEventHandler(ByVal value As Object)

    Public Event RemoveValue As RemoveValueEventHandler
#End Region

End Class
