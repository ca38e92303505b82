' Converts between .NET types, DbType values and their text forms for DbParameter. GetDbType picks
' a DbType from a runtime type, ParseDbType turns text into a typed value and DbTypeToString turns
' it back. Both use the current culture, so a value parsed and then formatted again may not
' reproduce its input.
Imports System.Data

Public Module DbTypeFunctions

#Region " Methods "

    ''' <summary>
    ''' Formats a typed value; callers must exclude Nothing and DBNull, since Case Else calls
    ''' ToString on the value directly and the casts fail on DBNull.
    ''' </summary>
    Public Function DbTypeToString(ByVal type As DbType, ByVal value As Object) As String
        Select Case type
            Case DbType.AnsiString : Return CType(value, String)
            Case DbType.Boolean : Return CType(value, Boolean).ToString()
            Case DbType.Byte : Return CType(value, Byte).ToString()
            ' Date drops the time and Time keeps only hours and minutes, so a Time value of
            ' 14:30:45 reads back as "14:30".
            Case DbType.Date : Return CDate(value).ToShortDateString()
            Case DbType.DateTime : Return CType(value, DateTime).ToString()
            Case DbType.Decimal : Return CType(value, Decimal).ToString()
            Case DbType.Double : Return CType(value, Double).ToString()
            Case DbType.Guid : Return CType(value, Guid).ToString()
            Case DbType.Int16 : Return CType(value, Int16).ToString()
            Case DbType.Int32 : Return CType(value, Int32).ToString()
            Case DbType.Int64 : Return CType(value, Int64).ToString()
            Case DbType.SByte : Return CType(value, SByte).ToString()
            Case DbType.Single : Return CType(value, Single).ToString()
            Case DbType.Time : Return CDate(value).ToString("HH:mm")
            Case DbType.UInt16 : Return CType(value, UInt16).ToString()
            Case DbType.UInt32 : Return CType(value, UInt32).ToString()
            Case DbType.UInt64 : Return CType(value, UInt64).ToString()
            Case Else : Return value.ToString
        End Select
    End Function

    ''' <summary>
    ''' Only exact type matches count: String maps to AnsiString, DateTime never to Date or Time,
    ''' and anything else, such as a Byte array or a nullable type, gives Object.
    ''' </summary>
    Public Function GetDbType(ByVal type As Type) As DbType
        If type Is GetType(String) Then Return DbType.AnsiString
        If type Is GetType(Boolean) Then Return DbType.Boolean
        If type Is GetType(Byte) Then Return DbType.Byte
        If type Is GetType(DateTime) Then Return DbType.DateTime
        If type Is GetType(Decimal) Then Return DbType.Decimal
        If type Is GetType(Double) Then Return DbType.Double
        If type Is GetType(Guid) Then Return DbType.Guid
        If type Is GetType(Int16) Then Return DbType.Int16
        If type Is GetType(Int32) Then Return DbType.Int32
        If type Is GetType(Int64) Then Return DbType.Int64
        If type Is GetType(SByte) Then Return DbType.SByte
        If type Is GetType(Single) Then Return DbType.Single
        If type Is GetType(UInt16) Then Return DbType.UInt16
        If type Is GetType(UInt32) Then Return DbType.UInt32
        If type Is GetType(UInt64) Then Return DbType.UInt64
        Return DbType.Object
    End Function

    ''' <summary>
    ''' Parse failures throw format or overflow exceptions, which DbParameter's Value setter turns
    ''' into DBNull; unlisted types return the text unchanged.
    ''' </summary>
    Public Function ParseDbType(ByVal type As DbType, ByVal value As String) As Object
        Select Case type
            Case DbType.AnsiString : Return value
            Case DbType.Boolean : Return Boolean.Parse(value)
            Case DbType.Byte : Return Byte.Parse(value)
            Case DbType.Date : Return DateTime.Parse(value).Date
            Case DbType.DateTime : Return DateTime.Parse(value)
            Case DbType.Decimal : Return Decimal.Parse(value)
            Case DbType.Double : Return Double.Parse(value)
            Case DbType.Guid : Return New Guid(value)
            Case DbType.Int16 : Return Int16.Parse(value)
            Case DbType.Int32 : Return Int32.Parse(value)
            Case DbType.Int64 : Return Int64.Parse(value)
            Case DbType.SByte : Return SByte.Parse(value)
            Case DbType.Single : Return Single.Parse(value)
            ' Only the time of day is kept, placed on today's date, so "14:30" parsed on any day
            ' yields that day at 14:30.
            Case DbType.Time : Return Today.Date.Add(DateTime.Parse(value).TimeOfDay)
            Case DbType.UInt16 : Return UInt16.Parse(value)
            Case DbType.UInt32 : Return UInt32.Parse(value)
            Case DbType.UInt64 : Return UInt64.Parse(value)
            Case Else : Return value
        End Select
    End Function

#End Region

End Module
