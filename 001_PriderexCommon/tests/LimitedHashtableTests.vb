Imports Xunit

Public Class LimitedHashtableTests

    <Fact>
    Public Sub EvictsTheOldestEntryAndReportsItsValue()
        ' With capacity 2, the key that would be the third one evicts the oldest key, and
        ' RemoveValue is raised with the evicted value.
        Dim table As New LimitedHashtable(2)
        Dim removed As New List(Of Integer)
        AddHandler table.RemoveValue, Sub(v) removed.Add(CInt(v))
        table.Add("a", 1)
        table.Add("b", 2)
        ' Adding "a" again does not make it newest: "a" stays the oldest key, is evicted by "c"
        ' and is reported with value 1.
        table.Add("a", 9)
        table.Add("c", 3)
        Assert.Equal({"b", "c"}, table.Keys.Cast(Of String).OrderBy(Function(k) k))
        Assert.Equal({1}, removed)
        Assert.Equal(2, table("b"))
    End Sub

    <Fact>
    Public Sub RemovedAndClearedKeysLeaveTheEvictionOrder()
        Dim table As New LimitedHashtable(2)
        Dim removed As New List(Of Integer)
        AddHandler table.RemoveValue, Sub(v) removed.Add(CInt(v))
        table.Add("a", 1)
        table.Add("b", 2)
        ' A removed key leaves the eviction order, so "c" fits without an eviction, and "d" then
        ' evicts "b" with value 2.
        table.Remove("a")
        table.Add("c", 3)
        table.Add("d", 4)
        Assert.Equal({2}, removed)
        Assert.Equal({"c", "d"}, table.Keys.Cast(Of String).OrderBy(Function(k) k))
        ' Clear empties the order as well: "e" and "f" fit, and "g" evicts "e", the oldest key
        ' after the clear.
        table.Clear()
        table.Add("e", 5)
        table.Add("f", 6)
        table.Add("g", 7)
        Assert.Equal({2, 5}, removed)
    End Sub

End Class
