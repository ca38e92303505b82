''' <summary>
''' What one calendar column shows (filled by CalendarBase from the column table), and with
''' DateTime and Cell, the place PointToInfo was asked about.
''' </summary>
Public Structure CalendarColumnInfo
    Public [Date] As Date
    Public WeekDay As Integer
    Public Employee As Object
    Public Room As Object
    Public Device As Object
    Public Task As Object
    Public Patient As Integer
    Public TimeScale As Integer
    Public StartMinute As Integer
    Public TimeDiff As Integer
    Public Check5In2 As Boolean
    Public IsHoliday As Boolean
    Public IsVacation As Boolean
    Public DateTime As Date
    Public Cell As CalendarCell
End Structure
