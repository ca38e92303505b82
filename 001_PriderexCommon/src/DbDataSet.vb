' Wraps a DataSet as a designer component and reads, writes and reorders rows of one of its
' tables. DataMember picks the table by name and falls back to the first table when it is empty.
' IndexMember and IndexValue together pick the row that GetValue, the typed Get helpers and
' SetValue work on. OrderMember names the column by which NextRow, PreviousRow, MoveValue and
' RemoveValue sort and renumber rows. These properties are plain shared state, so callers set them
' before calling the row methods, and typed reads convert raw cells through DataConvert.
Imports System.ComponentModel
Imports System.Windows.Forms.Design

<TypeConverter("DbDataSetConverter")> _
Public Class DbDataSet : Inherits Component

  Private m_DataMember As String
  ''' <summary>
  ''' Created with the component, so DataTable and Rows can be read (returning Nothing) before any
  ''' DataSet is assigned.
  ''' </summary>
  Private m_DataSet As New DataSet
  Private m_IndexMember As String
  Private m_IndexValue As Object
  Private m_Name As String
  Private m_OrderMember As String

  Public Sub New()
    MyBase.New()
  End Sub

  Public Sub New(ByVal dataMember As String)
    MyBase.new()
    Me.DataMember = dataMember
  End Sub

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      m_DataSet = Nothing
    End If
    MyBase.Dispose(disposing)
  End Sub

  <DefaultValue(DirectCast(Nothing, String))> _
  Public Property DataMember() As String
    Get
      Return m_DataMember
    End Get
    Set(ByVal Value As String)
      m_DataMember = Value
    End Set
  End Property

  <Browsable(False)> _
  <DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)> _
  Public Overridable Property DataSet() As DataSet
    Get
      Return m_DataSet
    End Get
    Set(ByVal Value As DataSet)
      m_DataSet = Value
    End Set
  End Property

  <Browsable(False)> _
  Public ReadOnly Property DataTable() As DataTable
    Get
      ' VB string comparison treats Nothing as "", so a null or empty DataMember falls back to
      ' table 0, and an empty DataSet yields Nothing.
      If DataSet.Tables.Count > 0 Then
        If DataMember > "" Then
          Return DataSet.Tables(DataMember)
        Else
          Return DataSet.Tables(0)
        End If
      Else
        Return Nothing
      End If
    End Get
  End Property

  <DefaultValue(DirectCast(Nothing, String))> _
  Public Property IndexMember() As String
    Get
      Return m_IndexMember
    End Get
    Set(ByVal Value As String)
      m_IndexMember = Value
    End Set
  End Property

  <Browsable(False)> _
  Public Property IndexValue() As Object
    Get
      Return m_IndexValue
    End Get
    Set(ByVal Value As Object)
      m_IndexValue = Value
    End Set
  End Property

  <Browsable(False)> _
  Public Overloads Property [Name]() As String
    Get
      ' When sited, the site's name wins and is cached in m_Name; the setter pushes the name to
      ' the site so both stay in step.
      If Not Site Is Nothing Then
                  m_Name = Site.Name
              End If
              Return m_Name
    End Get
    Set(ByVal Value As String)
      m_Name = Value
      If Not Site Is Nothing Then
        Site.Name = m_Name
      End If
    End Set
  End Property

  <DefaultValue(DirectCast(Nothing, String))> _
  Public Property OrderMember() As String
    Get
      Return m_OrderMember
    End Get
    Set(ByVal Value As String)
      m_OrderMember = Value
    End Set
  End Property

  <Browsable(False)> _
  Public ReadOnly Property Rows() As DataRowCollection
    Get
      If DataSet.Tables.Count > 0 Then
        If DataMember > "" Then
          Return DataSet.Tables(DataMember).Rows
        Else
          Return DataSet.Tables(0).Rows
        End If
      Else
        Return Nothing
      End If
    End Get
  End Property

  Public Overloads Sub Add(ByVal row As DataRow)
    ' The row must come from the selected table, for example through NewRow, because
    ' DataRowCollection.Add rejects rows created by another table.
    DataTable.Rows.Add(row)
  End Sub

  Public Sub Clear()
    ' Replaces the DataSet rather than emptying it, so tables obtained earlier keep their data.
    m_DataSet = New DataSet
  End Sub

  Public Sub ClearTable(ByVal tableName As String)
    ' Relations and constraints are cleared first because a table still taking part in them cannot
    ' be removed from the collection; an unknown name is ignored.
    If (DataSet.Tables.Count > 0) AndAlso DataSet.Tables.Contains(tableName) Then
      With DataSet.Tables(tableName)
        .ParentRelations.Clear()
        .ChildRelations.Clear()
        .Constraints.Clear()
        DataSet.Tables.Remove(DataSet.Tables(tableName))
      End With
    End If
  End Sub

  Public Function CurrentRow(ByVal selectedIndex As Object) As DataRow
    ' Matches on string form, so a selectedIndex of 5 finds a cell holding "5". Returns the first
    ' match, or Nothing when IndexMember is empty or no row matches.
    If IndexMember > "" Then
      For Each row As DataRow In Rows
        If row(IndexMember).ToString = selectedIndex.ToString Then
          Return row
        End If
      Next
    End If
    Return Nothing
  End Function

  Public Function GetBoolean(ByVal columnName As String) As Boolean
    Return DataConvert.ReadBoolean(GetValue(columnName))
  End Function

  Public Function GetDateString(ByVal columnName As String) As String
          Dim value As Object = GetValue(columnName)

          ' Nothing and DBNull both give Nothing; a Date keeps only its date part, in the current
          ' culture's short format.
          If (value Is Nothing) OrElse (value Is DBNull.Value) Then
              Return Nothing
          Else
              If TypeOf (value) Is Date Then
                  Return CType(value, Date).Date.ToShortDateString
              Else
                  Return value.ToString
              End If
          End If
  End Function

  Public Function GetDateTime(ByVal columnName As String) As DateTime
    Return DataConvert.ReadDateTime(GetValue(columnName))
  End Function

  Public Function GetDecimal(ByVal columnName As String) As Decimal
    Return DataConvert.ReadDecimal(GetValue(columnName))
  End Function

  Public Function GetGuid(ByVal columnName As String) As Guid
    Return DataConvert.ReadGuid(GetValue(columnName))
  End Function

  Public Function GetInteger(ByVal columnName As String) As Integer
    Return DataConvert.ReadInteger(GetValue(columnName))
  End Function

  Public Function GetIntegerSum(ByVal columnName As String) As Integer
    Dim value As Integer = 0

    For Each row As DataRow In Rows
      ' Each cell must convert to Int32, so a DBNull cell makes CType throw, and a total beyond
      ' Integer range throws OverflowException.
      value += CType(row(columnName), Int32)
    Next

    Return value
  End Function

  Public Function GetLong(ByVal columnName As String) As Long
    Return DataConvert.ReadLong(GetValue(columnName))
  End Function

  Public Function GetMaxValue(ByVal columnName As String) As Object
    Dim values As New ArrayList

    For Each row As DataRow In Rows
      values.Add(row(columnName))
    Next

    Try
      ' Sorts with the default comparer, so for 3, 7, 5 it returns 7. Cells that cannot be ordered
      ' against each other make Sort throw, which the empty Catch turns into Nothing.
      values.Sort()
      If values.Count > 0 Then
        Return values(values.Count - 1)
      End If
    Catch
    End Try

    Return Nothing
  End Function

  Public Function GetString(ByVal columnName As String) As String
    Return DataConvert.ReadString(GetValue(columnName))
  End Function

  Public Function GetTimeString(ByVal columnName As String) As String
          Dim value As Object = GetValue(columnName)

          If (value Is Nothing) OrElse (value Is DBNull.Value) Then
              Return Nothing
          Else
              If TypeOf (value) Is Date Then
                  Return CType(value, Date).ToShortTimeString
              Else
                  Return value.ToString
              End If
          End If
  End Function

  Public Overloads Function GetValue(ByVal columnIndex As Integer) As Object
    ' Builds a DataTable.Select filter. For example, IndexMember "Id" with IndexValue 42 gives "Id
    ' = 42", and a string value is quoted with its quotes doubled. A Nothing IndexValue gives "IS
    ' NULL". Without IndexMember the first row is read, which throws when the table is empty.
    If IndexMember > "" Then
      Dim selectClause As String = IndexMember
      If (IndexValue IsNot Nothing) Then
        selectClause &= " = "
        If TypeOf (IndexValue) Is String Then
          selectClause &= "'" & CStr(IndexValue).Replace("'", "''") & "'"
        Else
          selectClause &= IndexValue.ToString()
        End If
      Else
        selectClause &= " IS NULL"
      End If

      Dim foundRows() As DataRow = DataTable.Select(selectClause)
      If foundRows.GetLength(0) > 0 Then
        Return foundRows(0)(columnIndex)
      Else
        Return Nothing
      End If
    Else
      Return Rows(0)(columnIndex)
    End If
  End Function

  Public Overloads Function GetValue(ByVal columnName As String) As Object
    If IndexMember > "" Then
      Dim selectClause As String = IndexMember
      If (IndexValue IsNot Nothing) Then
        ' Relies on DataConvert.Write to produce a literal that the Select filter syntax accepts.
        selectClause &= " = " & DataConvert.Write(IndexValue)
      Else
        selectClause &= " is null"
      End If

      Dim foundRows() As DataRow = DataTable.Select(selectClause)
      If foundRows.GetLength(0) > 0 Then
        Return foundRows(0)(columnName)
      Else
        Return Nothing
      End If
    Else
      Return Rows(0)(columnName)
    End If
  End Function

  ''' <summary>
  ''' Swaps the row at order value `value` with its neighbour in OrderMember order. Every column
  ''' except the order column is exchanged, so each row keeps its order number while the content
  ''' moves. With orders 1, 2, 3 and value 2, direction -1 swaps the contents of rows 1 and 2 and
  ''' returns 1, and +1 swaps rows 2 and 3 and returns 3. At an edge, when value is not found, or
  ''' when direction is 0, nothing changes and value is returned.
  ''' </summary>
  Public Function MoveValue(ByVal value As Object, ByVal direction As Integer) As Object
    Dim tempRow As DataRow = DataTable.NewRow
    Dim previous As DataRow = Nothing
    Dim current As DataRow = Nothing
    Dim newValue As Object = value

    Dim ordinals As New ArrayList
    Dim rowsByOrder As New Hashtable
    For Each row As DataRow In Rows
      ordinals.Add(row(OrderMember))
      ' Hashtable.Add throws on a repeated key, so order values must be unique.
      rowsByOrder.Add(row(OrderMember), row)
    Next

    ordinals.Sort()

    For Each key As Object In ordinals
      Dim row As DataRow = CType(rowsByOrder(key), DataRow)
      If direction < 0 Then
        If row(OrderMember).ToString = value.ToString Then
          current = row
          Exit For
        Else
          previous = row
          newValue = row(OrderMember)
        End If
      ElseIf direction > 0 Then
        If Not previous Is Nothing Then
          current = row
          newValue = row(OrderMember)
          Exit For
        ElseIf row(OrderMember).ToString = value.ToString Then
          previous = row
        End If
      End If
    Next

    If (previous IsNot Nothing) AndAlso (current IsNot Nothing) Then
      For i As Integer = 0 To DataTable.Columns.Count - 1
        ' tempRow is a detached scratch copy of previous, taken before previous is overwritten.
        tempRow(i) = previous(i)
      Next

      Dim ordinal As Integer = DataTable.Columns(OrderMember).Ordinal
      For i As Integer = 0 To DataTable.Columns.Count - 1
        If i <> ordinal Then
          previous(i) = current(i)
          current(i) = tempRow(i)
        End If
      Next
      Return newValue
    Else
      Return value
    End If
  End Function

  Public Function NewRow() As DataRow
    Return DataTable.NewRow
  End Function

  ''' <summary>
  ''' Sorts by OrderMember but matches by IndexMember; returns the row after the match, or Nothing
  ''' when the match is last or absent.
  ''' </summary>
  Public Function NextRow(ByVal selectedIndex As Object) As DataRow
    Dim foundIndex As Boolean = False
    Dim ordinals As New ArrayList
    Dim rowsByOrder As New Hashtable
    For Each row As DataRow In Rows
      ordinals.Add(row(OrderMember))
      rowsByOrder.Add(row(OrderMember), row)
    Next

    ordinals.Sort()

    For Each key As Object In ordinals
      Dim row As DataRow = CType(rowsByOrder(key), DataRow)
      If foundIndex Then
        Return row
      ElseIf row(IndexMember).ToString = selectedIndex.ToString Then
        foundIndex = True
      End If
    Next

    Return Nothing
  End Function

  ''' <summary>
  ''' Returns Nothing both when no row matches and when the matched row is first in order.
  ''' </summary>
  Public Function PreviousRow(ByVal selectedIndex As Object) As DataRow
    Dim previous As DataRow = Nothing
    Dim ordinals As New ArrayList
    Dim rowsByOrder As New Hashtable
    For Each row As DataRow In Rows
      ordinals.Add(row(OrderMember))
      rowsByOrder.Add(row(OrderMember), row)
    Next

    ordinals.Sort()

    For Each key As Object In ordinals
      Dim row As DataRow = CType(rowsByOrder(key), DataRow)
      If row(IndexMember).ToString = selectedIndex.ToString Then
        Return previous
      Else
        previous = row
      End If
    Next

    Return Nothing
  End Function

  ''' <summary>
  ''' Removes the rows whose column holds the given value
  ''' </summary>
  ''' <param name="columnName">Column which will be compared.</param>
  ''' <param name="value">Value of the rows which will be removed.</param>
  Public Sub RemoveValue(ByVal columnName As String, ByVal value As Object)
    ' Removes every row whose cell matches by string form, then renumbers the remaining rows 1..n
    ' by their integer order, so orders 1, 2, 3, 4 with 2 removed become 1, 2, 3.
    Dim index As New System.Collections.SortedList
    Dim removedRows As New ArrayList
    For Each row As DataRow In Rows
      If (row(columnName).ToString = value.ToString) Then
        If (columnName = OrderMember) Then
          row(columnName) = -1
        End If
        ' Rows are removed after the loop, because removing them while enumerating Rows would
        ' break the enumeration.
        removedRows.Add(row)
      ElseIf (OrderMember > "") Then
        Try
          ' A row whose order cannot be read, or whose order repeats a key already in the
          ' SortedList, is skipped by the empty Catch and keeps its old number.
          index.Add(DataConvert.ReadInteger(row(OrderMember)), row)
        Catch
        End Try
      End If
    Next

    For Each row As DataRow In removedRows
      DataTable.Rows.Remove(row)
    Next

    If (OrderMember > "") Then
      Dim count As Integer = 0

      For Each item As DictionaryEntry In index
        count += 1
        CType(item.Value, DataRow)(OrderMember) = count
      Next
    End If
  End Sub

  ''' <summary>
  ''' Writes only the first row whose IndexMember cell matches IndexValue by string form. No match
  ''' leaves the table unchanged, and IndexValue must not be Nothing.
  ''' </summary>
  Public Overloads Sub SetValue(ByVal columnIndex As Integer, ByVal value As Object)
    For Each row As DataRow In Rows
      If row(IndexMember).ToString = IndexValue.ToString Then
        row(columnIndex) = value
        Return
      End If
    Next
  End Sub

  Public Overloads Sub SetValue(ByVal columnName As String, ByVal value As Object)
    For Each row As DataRow In Rows
      If row(IndexMember).ToString = IndexValue.ToString Then
        row(columnName) = value
        Return
      End If
    Next
  End Sub

End Class
