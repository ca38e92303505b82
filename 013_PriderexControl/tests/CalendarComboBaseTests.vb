Imports System.Globalization
Imports System.Threading
Imports Xunit

Public Class CalendarComboBaseTests

    ''' <summary>Types text into the field as a user would and leaves it.</summary>
    Private Class DatumCombo
        Inherits CalendarComboBase
        ''' <summary>
        ''' Setting Text parses nothing by itself; the date is read when OnLeave runs, so each call
        ''' acts like typing and then tabbing away, and returns the resulting Value.
        ''' </summary>
        Public Function Enter(ByVal text As String) As Date
            Me.Text = text
            OnLeave(EventArgs.Empty)
            Return Me.Value
        End Function
    End Class

    Private Shared Function Typed(ParamArray texts As String()) As Date()
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture
        ' de-DE fixes the day-before-month order and the dot separator whatever culture the
        ' machine uses; Finally restores the thread's culture even when an assertion fails.
        Thread.CurrentThread.CurrentCulture = New CultureInfo("de-DE")
        Try
            Using form As New Form, combo As New DatumCombo
                form.Controls.Add(combo)
                form.Show()
                ' ToArray runs the query inside the Using block, so every Enter happens on the
                ' live, shown combo; a deferred query would run only after disposal.
                Return (From t In texts Select combo.Enter(t)).ToArray
            End Using
        Finally
            Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Function

    <Fact>
    Public Sub TypedDigitsBecomeTheDate()
        Assert.Equal(New Date(2024, 3, 1), Typed("01032024")(0))
    End Sub

    <Fact>
    Public Sub ShortAndPartialInputFollowsTheDateRules()
        Dim today As Date = Date.Today
        ' The last text is six years ahead: in 2025 it is 010331, which must become 1931 rather
        ' than 2031.
        Dim results As Date() = Typed("h", "15", "15.3", "1/3/24", "010399", "0103" & (today.Year Mod 100 + 6).ToString("00"))
        Assert.Equal(today, results(0))
        Assert.Equal(New Date(today.Year, today.Month, 15), results(1))
        Assert.Equal(New Date(today.Year, 3, 15), results(2))
        Assert.Equal(New Date(2024, 3, 1), results(3))
        Assert.Equal(New Date(1999, 3, 1), results(4))
        ' More than five years ahead goes to the 1900s.
        Assert.Equal(1900 + today.Year Mod 100 + 6, results(5).Year)
    End Sub

    <Fact>
    Public Sub UnreadableInputEmptiesTheField()
        ' An impossible day, a malformed text, a year out of range and letters each leave Value at
        ' Nothing, the default Date.
        For Each value As Date In Typed("31.02.2024", "1..3", "01.03.1700", "abc")
            Assert.Equal(Nothing, value)
        Next
    End Sub

End Class
