Imports Xunit

Public Class DataSetFactoryTests

    <Fact>
    Public Sub SetSharesTheDataSetAndFlagsTheOtherUsers()
        Dim calls As Integer = 0
        ' Handlers are registered per data set name. Each Set on Kunden calls them once, so calls
        ' counts the replacements.
        DataSetFactory.AddHandler("Kunden", Sub() calls += 1)
        Dim ds As New DataSet
        DataSetFactory.Set("Kunden", "anna", ds)
        Assert.Same(ds, DataSetFactory.Get("Kunden"))
        Assert.Equal(1, calls)
        ' Set flags the data set as changed for every user except the one who set it. Get with a
        ' user name returns the shared instance and clears that user's flag.
        Assert.False(DataSetFactory.HasChanges("Kunden", "anna"))
        Assert.True(DataSetFactory.HasChanges("Kunden", "bert"))
        Assert.Same(ds, DataSetFactory.Get("Kunden", "bert"))
        Assert.False(DataSetFactory.HasChanges("Kunden", "bert"))

        DataSetFactory.Set("Kunden", "anna", New DataSet)
        ' A second Set flags the other user again and leaves the setting user clear.
        Assert.True(DataSetFactory.HasChanges("Kunden", "bert"))
        Assert.False(DataSetFactory.HasChanges("Kunden", "anna"))
        Assert.Equal(2, calls)
    End Sub

    <Fact>
    Public Sub ReadingAMissingDataSetLeavesTheUserFlagged()
        ' Get on a name that holds no data set returns Nothing and leaves the user flagged.
        Assert.Null(DataSetFactory.Get("Fehlt", "anna"))
        Assert.True(DataSetFactory.HasChanges("Fehlt", "anna"))
    End Sub

    <Fact>
    Public Sub RemovedHandlerIsNoLongerCalled()
        Dim calls As Integer = 0
        Dim handler As DataSetFactory.DataSetFactoryChangeHandler = Sub() calls += 1
        DataSetFactory.AddHandler("Termine", handler)
        ' RemoveHandler needs the same delegate instance, so the handler is kept in a variable
        ' rather than written as two separate lambdas.
        DataSetFactory.RemoveHandler("Termine", handler)
        DataSetFactory.Set("Termine", "anna", New DataSet)
        Assert.Equal(0, calls)
    End Sub

End Class
