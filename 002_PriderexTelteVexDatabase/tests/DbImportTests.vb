Imports System.IO
Imports System.Reflection
Imports Priderex.Common
Imports Xunit

Public Class DbImportTests

    ''' <summary>
    ''' Datei → Daten übernehmen, format OSP: the appointments of the staff member named in the
    ''' header are taken over, those of 2010 and later as those before.
    ''' </summary>
    <Fact>
    Public Sub OspAppointmentsOfEveryYearAreTakenOver()
        TelteVexDatabase.Open()
        Dim mitId As Integer = TelteVexDatabase.Insert("PRC_INSERT_MITARBEITER", "@kurz", "OS", "@nachname", "Osp", "@vorname", "Olga")
        ImportOsp({"KURZNAME=OS", "2009-03-02;0830;0915;Team Besprechung Praxis,Jahresplanung;", "2015-03-02;1000;1030;Team Besprechung Praxis,Quartal;"})
        Dim termine As New DataSet
        DbCommand.Fill(termine, "select TER_BEGINN from ST_TERMIN where TER_MIT_ID = " & mitId & " order by TER_BEGINN", False)
        Assert.Equal({#3/2/2009 8:30:00 AM#, #3/2/2015 10:00:00 AM#}, termine.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CDate(r(0))))
    End Sub

    ''' <summary>
    ''' A phone number with a plus sign is taken over as written, and the rows under a header
    ''' naming no staff member are not booked to the staff member of the header before.
    ''' </summary>
    <Fact>
    Public Sub OspPhoneKeepsItsPlusAndUnknownStaffTakesNoAppointments()
        TelteVexDatabase.Open()
        Dim mitId As Integer = TelteVexDatabase.Insert("PRC_INSERT_MITARBEITER", "@kurz", "OP", "@nachname", "Osp", "@vorname", "Paul")
        ImportOsp({"KURZNAME=OP", "2016-05-02;0800;0830;Plusmann,Piet,,+49 30 1234567;", "KURZNAME=NIEMAND", "2016-05-02;0900;0930;Team Besprechung Praxis,Planung;"})
        Assert.Equal("+49 30 1234567", DataConvert.ReadString(DbCommand.ExecuteScalar("select PAT_TELEFON from ST_PATIENT where PAT_NACHNAME = 'Plusmann'", False)))
        Assert.Equal(1, DataConvert.ReadInteger(DbCommand.ExecuteScalar("select count(*) from ST_TERMIN where TER_MIT_ID = " & mitId, False)))
    End Sub

    ''' <summary>Datei → Daten übernehmen of these lines in format OSP.</summary>
    Private Shared Sub ImportOsp(lines As String())
        Dim path As String = IO.Path.GetTempFileName()
        File.WriteAllLines(path, lines)
        Try
            Using import As New DbImport(DbImport.ImportFormat.OSP)
                GetType(DbImport).GetMethod("ImportOSP", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(import, {path})
            End Using
        Finally
            File.Delete(path)
        End Try
    End Sub

End Class
