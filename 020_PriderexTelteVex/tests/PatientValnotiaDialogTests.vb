Imports System.Reflection
Imports Priderex.Control
Imports Xunit

''' <summary>
''' The Database collection keeps this test from running in parallel with the other tests in that
''' collection.
''' </summary>
<Collection("Database")>
Public Class PatientValnotiaDialogTests
    Inherits Hauptfenster

    ''' <summary>
    ''' The party (service "P" of a room group) booked in the Geburtstagsbuchung at a time its room is
    ''' free, as the calendar's initialisation (PRC_INIT) finds it, is booked in that room; the
    ''' booking's Bogenschießen count reopens as entered.
    ''' </summary>
    <Fact>
    Public Sub PartyIsBookedInItsRoomAndKeepsTheArcheryCount()
        Using boxes As New MessageBoxes
            Dim tag As Date = Today.AddDays(7)
            Dim rgr As Integer = -Serien.Procedure("PRC_INSERT_RAUMGRUPPE", "@kurz", "PARTY", "@name", "Partyräume")
            Dim rau As Integer = -Serien.Procedure("PRC_INSERT_RAUM", "@kurz", "R-PARTY", "@name", "Partyraum")
            Serien.Procedure("PRC_INSERT_RAUM_RAUMGRUPPE", "@rau_id", rau, "@rgr_id", rgr)
            Serien.Procedure("PRC_INSERT_LEISTUNG", "@kurz", "P", "@name", "Partybox", "@dauer", 240, "@rgr_id", rgr)
            ' Maps DayOfWeek (Sunday 0 … Saturday 6) to Monday 1 … Sunday 7: Monday gives (1+6)
            ' Mod 7 + 1 = 1, and Sunday gives (0+6) Mod 7 + 1 = 7. The room is free from 15:00 to
            ' 19:00, exactly the 240 minutes of service P.
            Serien.Procedure("PRC_INSERT_PLAN", "@typ", 1, "@wochentag", CInt(tag.DayOfWeek + 6) Mod 7 + 1, "@beginn", tag.AddHours(15),
                             "@ende", tag.AddHours(19), "@rau_id", rau, "@wert", 301, "@status", "VERFUEGBAR")
            ' Run only for this room, before the dialog looks for a free time.
            Serien.Procedure("PRC_INIT", "@rau_id", rau)
            Dim patient As Integer = GruppeTerminTests.Patient("Valnotia")
            Using dialog As New PatientValnotiaDialog With {.Patient = patient}
                dialog.Show()
                Control(Of TextBoxBase)(dialog, "txtVorname").Text = "Mia"
                Control(Of CalendarComboBase)(dialog, "calGeburtstag").Value = tag
                Control(Of CalendarComboBase)(dialog, "calDatum").Value = tag
                Control(Of IntegerUpDownBase)(dialog, "numKinder").Value = 6
                Control(Of IntegerUpDownBase)(dialog, "numBogenschiessen").Value = 2
                Control(Of DbComboBox)(dialog, "cboPaket").Text = "Bronze"
                ' Update is non-public, so it is invoked by reflection. If it fails, the message
                ' boxes' text becomes the failure message.
                Assert.True(CBool(GetType(PatientValnotiaDialog).GetMethod("Update", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(dialog, Nothing)), boxes.ToString())
            End Using
            ' Exactly one appointment of the patient, and it is in the party room.
            Assert.Equal({rau}, CalendarFormTests.Werte(Of Integer)("select TER_RAU_ID from ST_TERMIN where TER_PAT_ID = " & patient))
            ' A new dialog for the same patient reads the booking back from the database.
            Using dialog As New PatientValnotiaDialog With {.Patient = patient}
                dialog.Show()
                Assert.Equal(2, CInt(Control(Of IntegerUpDownBase)(dialog, "numBogenschiessen").Value))
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
