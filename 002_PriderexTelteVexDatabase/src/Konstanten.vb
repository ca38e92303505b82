Public Module DbVersion

    Public Const RequiredDbVersion As Integer = 1406

End Module


Public Enum TerminTyp

    PATIENT = 1
    AUFTRAG = 2
    VERWALTUNG = 3
    GRUPPE = 4
    BESPRECHUNG = 5
    URLAUB = 6
    FEIERTAG = 7
    ' Types only the calendar, series and list code tell apart; they follow the SER_TYP values 8
    ' and 9 of ETelteVexSerienTyp.
    Abwesenheit = 10
    Privat = 11
    HausbesuchVorher = 12
    HausbesuchNachher = 13
    Raum = 14
    Geraet = 15
    Mitarbeiter = 16
    Meeting = 17
    Programmhinweis = 18
    Memo = 19
    SERIENTERMIN = 20
    WARTETERMIN = 21
    Blocker = 22
    GeraeteBlocker = 23
    RaumBlocker = 24
    MitarbeiterBlocker = 25
    Anwesenheit = 26
    Pause = 27
    VERHINDERUNG = 28
    HINWEIS = 29
    AUFGABE = 30

End Enum


Public Enum TerminStatus
    ''' <summary>
    ''' FEHLER is 0, the value an unassigned variable of this enum holds, so a status never set
    ''' reads as FEHLER.
    ''' </summary>
    FEHLER = 0
    INITIALISIERT = 701
    RESERVIERT = 702
    TERMINIERT = 703
    ABGESAGT = 704
    WAHRGENOMMEN = 705
    AUSGEFALLEN = 706
    GELOESCHT = 707
    ARCHIVIERBAR = 708
    FREI = 709
    ANGEMELDET = 710
    KOPIERT = 711
    GEBLOCKT = 712
    O = 713
    Kostenvoranschlag41 = 714
    Verfügbar = 715
End Enum


Public Enum MandantPlanStatus
    FEHLER = 0
    GEOEFFNET = 101
    GESCHLOSSEN = 102
    RESERVE = 103
End Enum

Public Enum AuftragTyp
    KASSE = 1
    PRIVAT = 2
    BARVERKAUF = 3
    KARTE = 4
    BG = 5
End Enum

Public Enum MitarbeiterPlanStatus
    FEHLER = 0
    ''' <summary>
    ''' GESCHLOSSEN is 102 in every plan-status enum, while their other members use separate hundred
    ''' blocks.
    ''' </summary>
    GESCHLOSSEN = 102
    ARBEITSZEIT = 201
    PAUSE = 202
    BEREITSCHAFT = 203
    ABWESEND = 204
End Enum

Public Enum RaumPlanStatus
    FEHLER = 0
    GESCHLOSSEN = 102
    VERFUEGBAR = 301
    NICHTVERFUEGBAR = 302
End Enum

Public Enum GeraetPlanStatus
    FEHLER = 0
    GESCHLOSSEN = 102
    VERFUEGBAR = 401
    NICHTVERFUEGBAR = 402
End Enum

Public Enum TerminProtokollTyp
    ''' <summary>
    ''' Each value is a single bit, so changes combine with Or, e.g. DATUM Or UHRZEIT is 24.
    ''' </summary>
    ANGELEGT = 1
    STATUS = 2
    SERIEGELOESCHT = 4
    DATUM = 8
    UHRZEIT = 16
    DAUER = 32
    MITARBEITER = 64
    RAUM = 128
    GERAET = 256
    HAUSBESUCH = 512
    VERORDNUNG = 1024
    LEISTUNG = 2048
    PATIENT = 4096
End Enum

Public Enum KonfliktTyp
    KEIN = 0
    PATIENT = 1
    FEIERTAG = 2
    URLAUB = 3
    MITARBEITERTERMIN = 4
    RAUMTERMIN = 5
    GERAETTERMIN = 6
    MITARBEITERZEIT = 7
    RAUMZEIT = 8
    GERAETZEIT = 9
End Enum

''' <summary>
''' DAUER_TYP of a series (UDF_SERIE_INFO). INTERVALL is the series with a number of dates, the
''' one CalendarForm and SerieDialog offer to complete when some of its dates are missing (2).
''' </summary>
Public Enum ETelteVexSerienDauerTyp
    INTERVALL = 2
End Enum

''' <summary>
''' SER_TYP values of the series whose appointments carry a text of their own, after the
''' TerminTyp values that SER_TYP otherwise holds.
''' </summary>
Public Enum ETelteVexSerienTyp
    GEBURTSTAG = 8
    TERMINZUSATZ = 9
End Enum
