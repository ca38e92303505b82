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

Namespace Database
    ''' <summary>
    ''' AUS_TYP that a designer's DbSetting writes (DbSetting.Type). The grids' "show deleted"
    ''' setting is type 1, as the designers that give the number write it, under each of the names
    ''' below; the main window's layout settings are System.
    ''' </summary>
    Public Enum DbSettingType
        [Boolean] = 1
        Bool = 1
        vBoolean = 1
        acBoolean = 1
        BooleanSetting = 1
        [String] = 1
        SystemInt = 1
        SETTING_REGISTRY = 1
        User = 1
        Benutzer = 1
        Local = 1
        System = 2
    End Enum
End Namespace
