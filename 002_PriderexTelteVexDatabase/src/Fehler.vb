''' <summary>
''' Assigns fixed integer codes to login, appointment, waitlist, frequency, conflict, drag-and-drop
''' booking and database outcomes, grouped in numeric bands (1, 2–45, 80, 88–89, 101–109, 120–151,
''' 900–902) with gaps between them. Because each value is set explicitly, a member keeps its number
''' if members are reordered, and a new code must avoid numbers already taken. FehlerFrist,
''' FehlerHausbesuchFrist and WarningTermin take their values from other members, so they equal 124,
''' 132 and 125. Enum.ToString on such a value may return either of the two names that share it.
''' </summary>
Public Enum Fehler
    InvalidLoginError = 1

    ' termin
    InsertPastAppointmentError = 2
    UpdatePastAppointmentError = 3
    AppointmentOverlapWarning = 4
    AppointmentNoFreeEmployeeError = 5
    AppointmentNoFreeEmployeeWarning = 6
    AppointmentNoFreeRoomError = 7
    AppointmentNoFreeRoomWarning = 8
    AppointmentNoFreeDeviceError = 9
    AppointmentNoFreeDeviceWarning = 10
    AppointmentNoEmployeeError = 11
    AppointmentNoRoomError = 12
    AppointmentNoDeviceError = 13
    AppointmentNoEmployeeNeededWarning = 14
    AppointmentNoRoomNeededWarning = 15
    AppointmentNoDeviceNeededWarning = 16
    AppointmentNoFutureCheckError = 17
    AppointmentNoCheckModifyDeleteError = 18
    AppointmentOrderCompleteError = 19
    AppointmentAvailabilityError = 39
    AppointmentGroupPatientExists = 40
    AppointmentGroupFullError = 41
    AppointmentGroupInvalidOrderError = 42
    AppointmentGroupCompleteError = 43
    AppointmentOnlyPreparation = 44
    AppointmentGroupNoPositionsWarning = 45


    ' waitlist
    AppointmentGroupWaitlistFull = 80


    'frequencies
    AppointmentFrequencyWarning = 88
    AppointmentOverlapFrequencyWarning = 89

    ' definitive planning
    ConflictPatientWarning = 101
    ConflictHolidayWarning = 102
    ConflictLeaveWarning = 103
    ConflictEmployeeBusyWarning = 104
    ConflictRoomBusyWarning = 105
    ConflictDeviceBusyWarning = 106
    ConflictEmployeeAbsentWarning = 107
    ConflictRoomAbsentWarning = 108
    ConflictDeviceAbsentWarning = 109


    ' general termin 

    AppointmentEmployeeManual = 120
    AppointmentRoomManual = 121
    AppointmentDeviceManual = 122
    AppointmentMaximumError = 123

    AppointmentBeginTooLateWarning = 124
    AppointmentBeginAfterDateWarning = 125
    AppointmentMultiplePrimaryTasks = 131

    AppointmentUrgentBeginTooLateWarning = 132

    ' booking by drag and drop
    KeinVerfuegbaresGAP = 140
    BedarfEntsprichtKeinerZeit = 141
    KeinGeeignetesGeraetSteht = 142
    SpeicherungFehlgeschlagen = 143
    AbsolutFruehsterErInnerhalbReservierung = 144
    KeinGeeignetesGeraetIsBelegt = 145
    ''' <summary>
    ''' The three warnings a user may overrule (124, 132 and 125), as the other insert dialogs
    ''' handle them.
    ''' </summary>
    FehlerFrist = AppointmentBeginTooLateWarning
    FehlerHausbesuchFrist = AppointmentUrgentBeginTooLateWarning
    WarningTermin = AppointmentBeginAfterDateWarning
    KeinQualifizierterMitarbeiterVerfuegbar = 146
    KeinRaumVefuegbar = 147
    KeinGeraetVerfuegbar = 148
    TerminNichtMehrVerfuegbar = 149
    NichtVollstaendig = 150
    EsIstKeinMitarbeiterEingeplant = 151

    ' database
    SQL_ERROR = 900
    SQL_OBJECT_LOCKED = 901
    SQL_SESSION_KILLED = 902

End Enum
