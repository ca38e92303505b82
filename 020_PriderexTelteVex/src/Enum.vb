''' <summary>
''' Values are fixed numbers, so reordering or inserting members changes what stored values
''' mean.
''' </summary>
Public Enum TerminAuftragsTyp
    RahmenlisteGrp = 0
    RahmenlisteTh = 1
    Rahmenplan = 2
    Kursplan = 3
    BehandlungTh = 4
    BehandlungGrp = 5
    GruppeTh = 6
End Enum

Public Enum FormularAnredeTyp
    Herr = 0
    Frau = 1
    ''' <summary>
    ''' Keine is 9, not 2, so code must not assume the values run 0 to 2.
    ''' </summary>
    Keine = 9
End Enum

Public Enum ErziehungsberechtigteTyp
    Keine = 0
    Mutter = 1
    Vater = 2
    Eltern = 3
End Enum
