Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class TerminDialogTests

    ''' <summary>
    ''' Unset, the type follows the group, else the order, else the patient the caller hands over.
    ''' </summary>
    <Fact>
    Public Sub TypeFollowsGroupOrderOrPatient()
        ' MessageBoxes gathers the text of the message boxes the dialogs raise, and the check at
        ' the end that this text is empty asserts that none came up.
        Using boxes As New MessageBoxes
            ' Group takes precedence over order: with both Gruppe and Auftrag set to 1, the type
            ' comes out as GRUPPE and not AUFTRAG.
            Assert.Equal(TerminTyp.GRUPPE, TypOf(New TerminInsertDialog With {.Gruppe = 1, .Auftrag = 1}))
            Assert.Equal(TerminTyp.AUFTRAG, TypOf(New TerminInsertDialog With {.Auftrag = 1}))
            ' With neither group nor order given, the type falls back to PATIENT.
            Assert.Equal(TerminTyp.PATIENT, TypOf(New TerminInsertDialog))
            ' A Typ the caller sets is kept even though Gruppe is also set, so VERWALTUNG is not
            ' replaced by GRUPPE.
            Assert.Equal(TerminTyp.VERWALTUNG, TypOf(New TerminInsertDialog With {.Gruppe = 1, .Typ = TerminTyp.VERWALTUNG}))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Takes ownership of the dialog: the Using disposes it after Typ has been read, even though
    ''' Return leaves from inside the block. Typ is read only after Show(False), so the value
    ''' checked is the one the shown dialog holds.
    ''' </summary>
    Private Shared Function TypOf(dialog As TerminInsertDialog) As TerminTyp
        Using dialog
            dialog.Show(False)
            Return dialog.Typ
        End Using
    End Function

    <Fact>
    Public Sub BookedAppointmentIsStored()
        Using boxes As New MessageBoxes
            ' Book gives back the stored appointment's id. An id of 0 or less fails here, with the
            ' collected box texts as the reason.
            Dim id As Integer = Book("Teambesprechung")
            Assert.True(id > 0, boxes.ToString())
            Dim row As DataRow = CalendarFormTests.Gespeichert(id)
            ' The stored row carries what Book entered: type VERWALTUNG, 5 March 2030 at 9:30, and
            ' 45 minutes.
            Assert.Equal(CInt(TerminTyp.VERWALTUNG), CInt(row("TER_TYP")))
            Assert.Equal(New Date(2030, 3, 5, 9, 30, 0), CDate(row("TER_BEGINN")))
            Assert.Equal(45, CInt(row("TER_DAUER")))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    <Fact>
    Public Sub ChangedAppointmentIsSavedAndDeletedOneIsMarked()
        Using boxes As New MessageBoxes
            Dim id As Integer = Book("Besprechung")
            ' PromptOnDelete = False lets Delete run without a confirmation question, which would
            ' otherwise need an answer.
            Using dialog As New TerminDialog With {.IndexValue = id, .PromptOnDelete = False}
                dialog.Show(False)
                Control(Of TextBoxBase)(dialog, "txtText").Text = "Besprechung verschoben"
                Control(Of NumericUpDown)(dialog, "numDauer").Value = 60
                ' Update stores the new text and duration before Delete. Afterwards Gespeichert
                ' still finds the row, with the changed values and the status GELOESCHT.
                Assert.True(dialog.Update())
                Assert.True(dialog.Delete())
            End Using
            Dim row As DataRow = CalendarFormTests.Gespeichert(id)
            Assert.Equal("Besprechung verschoben", CStr(row("TER_TEXT")))
            Assert.Equal(60, CInt(row("TER_DAUER")))
            ' The status is stored as the enum member's name, so the comparison uses ToString.
            Assert.Equal(TerminStatus.GELOESCHT.ToString, CStr(row("TER_STATUS")))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' With the appointment log on (the feature Terminprotokoll, as MainModule reads it), a change
    ''' saved in the dialog is logged with what changed: here the duration.
    ''' </summary>
    <Fact>
    Public Sub ChangeIsLoggedWithWhatChanged()
        Using boxes As New MessageBoxes
            Dim id As Integer = Book("Protokoll")
            ' Logging is switched on only around the update and is reset in Finally, so other
            ' tests in the collection never log.
            Database.Database.TerminprotokollActive = True
            Try
                Using dialog As New TerminDialog With {.IndexValue = id}
                    dialog.Show(False)
                    Control(Of NumericUpDown)(dialog, "numDauer").Value = 60
                    Assert.True(dialog.Update())
                End Using
            Finally
                Database.Database.TerminprotokollActive = False
            End Try
            ' Exactly one log entry is expected, of type DAUER, because only the duration changed
            ' from 45 to 60.
            Assert.Equal({CInt(TerminProtokollTyp.DAUER)}, CalendarFormTests.Werte(Of Integer)("select TPR_TYP from ST_TERMIN_PROTOKOLL where TER_ID = " & id))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' A meeting (Besprechung) is offered among the types and booked as a meeting of the staff
    ''' member chosen.
    ''' </summary>
    <Fact>
    Public Sub MeetingIsOfferedAndBooked()
        Using boxes As New MessageBoxes
            Dim mit As Integer = CalendarFormTests.Mitarbeiter("BS")
            Dim id As Integer
            Using dialog As New TerminInsertDialog With {.Datum = New Date(2030, 3, 6), .Beginn = New Date(2030, 3, 6, 14, 0, 0)}
                dialog.Show(False)
                Dim typ As ComboBox = Control(Of ComboBox)(dialog, "cboTyp")
                ' The type is chosen by its shown text. If "Besprechung" were not offered, IndexOf
                ' would give -1 and the stored type would not be BESPRECHUNG.
                typ.SelectedIndex = typ.Items.IndexOf("Besprechung")
                Control(Of DbComboBox)(dialog, "cboMitarbeiter").SelectedValue = mit
                dialog.Dirty = True
                dialog.Accept()
                id = DataConvert.ReadInteger(dialog.IndexValue)
            End Using
            Dim row As DataRow = CalendarFormTests.Gespeichert(id)
            ' Type and staff member are compared together, so a failure shows both stored values.
            Assert.Equal({CInt(TerminTyp.BESPRECHUNG), mit}, {CInt(row("TER_TYP")), CInt(row("TER_MIT_ID"))})
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>An administrative entry on 5 March 2030, 9:30, 45 minutes, booked as OK books it.</summary>
    Private Shared Function Book(text As String) As Integer
        ' Typ is set up front, so it is not derived from group, order or patient as the first test
        ' shows.
        Using dialog As New TerminInsertDialog With {.Typ = TerminTyp.VERWALTUNG, .Datum = New Date(2030, 3, 5), .Beginn = New Date(2030, 3, 5, 9, 30, 0)}
            dialog.Show(False)
            Control(Of NumericUpDown)(dialog, "numDauer").Value = 45
            Control(Of TextBoxBase)(dialog, "txtText").Text = text
            dialog.Dirty = True
            dialog.Accept()
            Return DataConvert.ReadInteger(dialog.IndexValue)
        End Using
    End Function

End Class
