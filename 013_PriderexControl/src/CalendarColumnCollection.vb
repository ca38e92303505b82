' Holds the calendar's columns, each a CalendarRowCollection with its own Left, Width and rows. It
' maps pixel positions and grid indexes to columns, rectangles and times. ResizeHeight relies on
' m_Bottom, which only column 0 sets, so column 0 has to be resized before the others.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System
Imports System.ComponentModel

Public Class CalendarColumnCollection
    Inherits CollectionBase
    ''' <summary>
    ''' Set when column 0 is resized, to its last row's Top plus Height minus 1. It is then passed
    ''' to the Resize of every other column.
    ''' </summary>
    Private m_Bottom As Integer

    Default Public ReadOnly Property Item(ByVal index As Integer) As CalendarRowCollection
        Get
            Return CType(List(index), CalendarRowCollection)
        End Get
    End Property


    Public Sub Add(ByVal col As CalendarRowCollection)
        List.Add(col)
    End Sub

    Public Function Column(ByVal x As Integer) As CalendarRowCollection
        Dim i As Integer
        For i = 0 To Me.Count - 1
            ' The span is half-open: Left 100 and Width 50 covers x from 100 to 149. Column
            ' returns the first match, while ColumnOf returns the last match, or -1.
            If x >= Me.Item(i).Left AndAlso x < Me.Item(i).Left + Me.Item(i).Width Then
                Return Me.Item(i)
            End If
        Next
        Return Nothing
    End Function

    Public Function ColumnOf(ByVal x As Integer) As Integer
        Dim i As Integer
        Dim iRC As Integer = -1
        For i = 0 To Me.Count - 1
            If x >= Me.Item(i).Left AndAlso x < Me.Item(i).Left + Me.Item(i).Width Then
                iRC = i
            End If
        Next
        Return iRC
    End Function

    Public Function Rect(ByVal indexx As Integer, ByVal indexy As Integer) As Rectangle
        ' indexx picks the column, which gives Left and Width, and indexy picks the row, which
        ' gives Top and Height.
        Return New Rectangle(Me.Item(indexx).Left, Me.Item(indexx).Item(indexy).Top, Me.Item(indexx).Width, Me.Item(indexx).Item(indexy).Height)
    End Function

    Public Sub ResizeHeight(ByVal index As Integer, ByVal totalHeight As Integer)
        If index > 0 Then
            Me.Item(index).Resize(totalHeight, m_Bottom)
        Else
            Me.Item(index).Resize(totalHeight, 0)
            m_Bottom = Me.Item(index).Item(Me.Item(index).Count - 1).Top + Me.Item(index).Item(Me.Item(index).Count - 1).Height - 1
        End If
    End Sub

    Public Sub ResizeWidth(ByVal index As Integer, ByVal left As Integer, ByVal width As Integer)
        Me.Item(index).Left = left
        Me.Item(index).Width = width
    End Sub

    Public Function TimeOfDay(ByVal indexx As Integer, ByVal indexy As Integer) As TimeSpan
        ' For example, a row Minute of 510 becomes a TimeSpan of 8 hours 30 minutes.
        Return System.TimeSpan.FromMinutes(Me.Item(indexx).Item(indexy).Minute)
    End Function
End Class
