''' <summary>
''' Ein Datensatz im TurboMed-Datentransfer.
''' </summary>
Public MustInherit Class Record

    ''' <summary>
    ''' Receives every field line after the record's 8000 line, in file order.
    ''' </summary>
    Public MustOverride Sub AddField(field As Field)

    Public MustOverride Sub ToFile(filename As String)

    Public MustOverride Sub ToDatabase(Optional mandant As String = "")

End Class
