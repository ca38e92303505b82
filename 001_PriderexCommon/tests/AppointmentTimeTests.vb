Imports Xunit

Public Class AppointmentTimeTests

    Private Shared Function Termin(beginn As Date, dauer As Integer) As AppointmentTime
        Dim t As New AppointmentTime
        t.Dauer = dauer
        t.Beginn = beginn
        Return t
    End Function

    <Fact>
    Public Sub KeepsBeginnEndeAndDauerInStep()
        ' Dauer is in minutes, so 10:00 plus 60 gives Ende 11:00. Moving Ende to 11:30 changes
        ' Dauer to 90 and leaves Beginn alone, and Dauer 30 brings Ende back to 10:30.
        Dim t As AppointmentTime = Termin(#3/5/2024 10:00:00 AM#, 60)
        Assert.Equal(#3/5/2024 11:00:00 AM#, t.Ende)
        t.Ende = #3/5/2024 11:30:00 AM#
        Assert.Equal(90, t.Dauer)
        t.Dauer = 30
        Assert.Equal(#3/5/2024 10:30:00 AM#, t.Ende)
        ' Setting Datum keeps both clock times and moves Beginn and Ende to the new day.
        t.Datum = #3/7/2024#
        Assert.Equal(#3/7/2024 10:00:00 AM#, t.Beginn)
        Assert.Equal(#3/7/2024 10:30:00 AM#, t.Ende)
    End Sub

    <Fact>
    Public Sub EndeBeforeBeginnMovesBeginnAndKeepsDauer()
        Dim t As AppointmentTime = Termin(#3/5/2024 10:00:00 AM#, 60)
        ' An Ende before Beginn shifts the whole appointment: Beginn goes to 8:00, so the 60
        ' minutes still end at 9:00.
        t.Ende = #3/5/2024 9:00:00 AM#
        Assert.Equal(#3/5/2024 8:00:00 AM#, t.Beginn)
        Assert.Equal(60, t.Dauer)
    End Sub

    <Fact>
    Public Sub AppointmentEndsAtMidnightAtTheLatest()
        ' From 22:30, 120 minutes would pass midnight, so Ende stops at midnight and Dauer becomes
        ' 90. A Dauer of 5000 is cut off the same way.
        Dim t As AppointmentTime = Termin(#3/5/2024 10:30:00 PM#, 120)
        Assert.Equal(#3/6/2024#, t.Ende)
        Assert.Equal(90, t.Dauer)
        t.Dauer = 5000
        Assert.Equal(#3/6/2024#, t.Ende)
        Dim ganz As AppointmentTime = Termin(#3/5/2024#, 0)
        ' An all-day appointment takes the full 1440 minutes of its day.
        ganz.Ganztaegig = True
        Assert.Equal(1440, ganz.Dauer)
        Assert.Equal(#3/6/2024#, ganz.Ende)
    End Sub

End Class
