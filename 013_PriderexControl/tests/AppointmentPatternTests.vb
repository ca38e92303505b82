Imports Xunit

Public Class AppointmentPatternTests

    <Fact>
    Public Sub PatternReadBackWithoutPreparationTimesIsWrittenAsRead()
        Const weekly As String = "0845,60,TERMINIERT,0;W,2,1010000,20050704;2,10,20050704"
        Const monthly As String = "0000,1440,,1;M,1,15,20240115;3,0,20241215"
        Using pattern As New AppointmentPattern
            ' With 15 and 5 passed in, the test expects the 08:45 start to read back as Beginn
            ' 09:00 and the 60 as Dauer 40, while GetValues still writes the original string
            ' unchanged.
            pattern.SetValues(weekly, 15, 5)
            Assert.Equal(New Date(2005, 7, 4, 9, 0, 0), pattern.Beginn)
            Assert.Equal(40, pattern.Dauer)
            Assert.Equal(weekly, pattern.GetValues())

            pattern.SetValues(monthly)
            Assert.Equal(monthly, pattern.GetValues())
        End Using
    End Sub

End Class
