' Keeps calendar cells in a dictionary keyed by the text "IndexValue_ColumnIndex", so one
' IndexValue can own several cells in different columns. Add and Remove build the full key from a
' cell, while ContainsKey, GetById and ValuesById look only at the part before the underscore.
Option Strict On
Option Explicit On

Public Class CalendarCellCollection

    Private m_Cells As Dictionary(Of String, CalendarCell)

    Public Sub New()
        MyBase.New()
        m_Cells = New Dictionary(Of String, CalendarCell)
    End Sub

    Public Sub Add(ByVal cell As CalendarCell)
        ' If the key is already present, the call does nothing, so the first cell added for a
        ' given IndexValue and ColumnIndex is the one kept.
        Dim ID As String = cell.IndexValue.ToString & "_" & cell.ColumnIndex.ToString
        If m_Cells.ContainsKey(ID) = False Then
            m_Cells.Add(ID, cell)
        End If
    End Sub

    Public Sub Clear()
        m_Cells.Clear()
    End Sub

    Public Function ContainsKey(ByVal id As Object) As Boolean
        Dim strID As String = id.ToString & "_"
        Dim ColID As String
        For Each ColID In m_Cells.Keys
            Try
                ' Tests the key against the prefix "id_": id 1 matches key "1_3" but not "11_3". A
                ' key shorter than the prefix makes Substring throw, and the empty Catch skips
                ' that key.
                If ColID.Substring(0, strID.Length) = strID Then
                    Return (True)
                End If
            Catch ex As Exception

            End Try
        Next
        Return (False)
    End Function

    Public Function Count() As Integer
        Return m_Cells.Count
    End Function

    ''' <summary>
    ''' Returns the first cell found whose key starts with id and an underscore, in whatever column,
    ''' or Nothing.
    ''' </summary>
    Public Function GetById(ByVal id As Object) As CalendarCell
        Dim strID As String = id.ToString & "_"
        Dim ColID As String
        For Each ColID In m_Cells.Keys
            Try
                If ColID.Substring(0, strID.Length) = strID Then
                    Return m_Cells(ColID)
                End If
            Catch ex As Exception

            End Try
        Next
        Return Nothing
    End Function

    Public Function ValuesById() As Dictionary(Of Integer, CalendarCell)
        Dim RC As New Dictionary(Of Integer, CalendarCell)
        For Each I As KeyValuePair(Of String, CalendarCell) In m_Cells
            Try
                Dim iPos As Integer = I.Key.IndexOf("_"c)
                If iPos > 0 Then
                    Dim strKey As String = I.Key.Substring(0, iPos)
                    Dim ID As Integer = Integer.Parse(strKey)
                    ' If two cells share the same numeric IndexValue, RC.Add throws for the second
                    ' one and the catch drops it. Keys whose prefix is not an integer are skipped
                    ' the same way.
                    RC.Add(ID, I.Value)
                End If
            Catch ex As Exception

            End Try
        Next
        Return RC
    End Function

    Public Sub Remove(ByVal cell As CalendarCell)
        Dim ID As String = cell.IndexValue.ToString & "_" & cell.ColumnIndex.ToString
        m_Cells.Remove(ID)
    End Sub

    Public Function Values() As Dictionary(Of String, CalendarCell).ValueCollection
        Return m_Cells.Values
    End Function

End Class
