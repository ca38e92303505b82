''' <summary>
''' Ein Datenfeld im TurboMed-Datentransfer.
''' </summary>
Public Class Field
    Private _value As String = String.empty
    Private _FieldType As FieldTypeEnum = FieldTypeEnum.NONE
    Private _len As Integer

    ''' <summary>
    ''' Parses one transfer line: a three-digit line length, a four-digit field code, then the
    ''' value, e.g. "0143101Meier". A non-numeric length or code throws.
    ''' </summary>
    Sub New(line As String)
        _len = Left(line, 3)
        _FieldType = Mid(line, 4, 4)
        _value = Mid(line, 8)
    End Sub

    Sub New(type As Integer, value As String)
        _FieldType = type
        _value = value
        ' The nine counts the length prefix, the field code and the trailing CRLF.
        _len = value.Length + 9
    End Sub

    Public ReadOnly Property FieldType As FieldTypeEnum
        Get
            Return _FieldType
        End Get
    End Property

    Public ReadOnly Property Value As String
        Get
            Return _value
        End Get
    End Property

    Public ReadOnly Property Length As Integer
        Get
            Return _len
        End Get
    End Property

    Public Enum FieldTypeEnum
        NONE = 0
        REC_TYPE = 8000
        REC_LEN = 8100
    End Enum
End Class
