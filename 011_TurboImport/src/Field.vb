''' <summary>
''' Ein Datenfeld im TurboMed-Datentransfer.
''' </summary>
Public Class Field
    Private _value As String = String.empty
    Private _FieldType As FieldTypeEnum = FieldTypeEnum.NONE
    ''' <summary>
    ''' The full line length as declared in the transfer: a 3-digit length prefix, a 4-digit type
    ''' code, the value and the trailing CR LF.
    ''' </summary>
    Private _len As Integer

    ''' <summary>
    ''' Parses a line by fixed positions: characters 1–3 are the length, 4–7 the type and the rest
    ''' the value. For example, "013" + "8000" + "6301" gives length 13, type REC_TYPE and value
    ''' "6301". The numeric parts rely on implicit conversion, which throws if they are not numeric.
    ''' </summary>
    Sub New(line As String)
        _len = Left(line, 3)
        _FieldType = Mid(line, 4, 4)
        _value = Mid(line, 8)
    End Sub

    Sub New(type As Integer, value As String)
        _FieldType = type
        _value = value
        ' The 9 covers the 3 length digits, the 4 type digits and the 2-character CR LF, so value
        ' "6301" gives 13.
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

    ''' <summary>
    ''' The patient classes match their fields against private enums instead of this one, and some
    ''' codes differ there. For example, place is 3106 here but 3113 in Patient_6100.
    ''' </summary>
    Public Enum FieldTypeEnum
        NONE = 0
        REC_TYPE = 8000
        REC_LEN = 8100
        PAT_NR = 3000
        PAT_ZUSATZ = 3100
        PAT_FAMILIENNAME = 3101
        PAT_VORNAME = 3102
        PAT_GEBURTSTAG = 3103
        PAT_TITEL = 3104
        PAT_VNR = 3105
        PAT_ORT = 3106
        PAT_ADRESSE = 3107
        PAT_GESCHLECHT = 3110
        TERM_VON_DATUM = 6200
        TERM_VON_ZEIT = 6201
        TERM_BIS_DATUM = 6202
        TERM_BIS_ZEIT = 6203
        RES_TEXT = 6228
    End Enum
End Class
