Imports System.IO
Imports System.Reflection
Imports Priderex.Common
Imports Xunit

<Collection("Database")>
Public Class ReadCardTests

    ''' <summary>
    ''' "Karte lesen" (MainForm.ReadCard) with the card reader set as Einstellungen sets it: it starts
    ''' CardRead.exe from the program's folder on the card terminal stand-in and stores the card's
    ''' patient. A new patient is filled from the card (eGK and KVK); the card of a known patient
    ''' finds that patient (the question to overwrite names it; No stores nothing).
    ''' </summary>
    <Fact>
    Public Sub KarteLesenStoresTheCardsPatientAndFindsAKnownOne()
        Dim tests As String = Path.GetDirectoryName(GetType(ReadCardTests).Assembly.Location)
        Dim program As String = Path.GetFullPath(Path.Combine(tests, "..", "..", "..", "src", "bin", "Debug"))
        Dim cards As String = Path.GetFullPath(Path.Combine(tests, "..", "..", "..", "..", "stubs", "CardTerminal", "cards"))
        ' The program's folder here is the test runner's: what 012's build gives CardRead.exe is taken
        ' from the program's build folder and put beside the runner.
        Dim reader As String = Path.GetFullPath(Path.Combine(tests, "..", "..", "..", "..", "012_CardReader", "src", "bin", "Debug"))
        Dim copied As New List(Of String)
        For Each name As String In Directory.GetFiles(reader).Select(AddressOf Path.GetFileName).Where(Function(n) Not n.EndsWith(".pdb"))
            Dim target As String = Path.Combine(Application.StartupPath, name)
            If Not File.Exists(target) Then File.Copy(Path.Combine(program, name), target) : copied.Add(target)
        Next
        Dim connect As String = Priderex.TelteVex.Database.Database.GetConnectionFile
        Dim settings As String = File.ReadAllText(connect)
        Try
            ' As Einstellungen saves the reader (btnKartenleser, port 1).
            EinstellungenDialog.WritePrivateProfileString("Versichertenkarte", "CT-API", Path.Combine(program, "libctapi.so"), connect)
            EinstellungenDialog.WritePrivateProfileString("Versichertenkarte", "Schnittstelle", "1", connect)
            ' As the program's start hands the practice software's interface to the database layer.
            Database.XmlDll = StarkePraxis.XmlDllFactory.GetDll("dll", False, "")
            Using window As New MainForm
                Dim read As MethodInfo = GetType(MainForm).GetMethod("ReadCard", BindingFlags.NonPublic Or BindingFlags.Instance)
                Using boxes As New MessageBoxes
                    For Each card As String In {"egk", "kvk"}
                        Environment.SetEnvironmentVariable("CTAPI_CARD", Path.Combine(cards, card))
                        read.Invoke(window, Nothing)
                    Next
                    Assert.Equal("", boxes.ToString())
                End Using
                Dim expected As String = "Mustermann|Jürgen|12.08.1964|Hauptstraße 7, 10115 Berlin|109999999 Musterkasse Berlin A123456789" & vbLf &
                                         "Schröder|Erika|24.03.1958|Lindenallee 3, 50667 Köln|108310400 AOK Musterstadt 123456789"
                Assert.Equal(expected, Patients())

                ' The known patient is asked for by name; Yes writes the card over her stored data.
                DbCommand.ExecuteNonQuery("update ST_PATIENT set PAT_KAS_NAME = 'Alte Kasse' where PAT_NACHNAME = 'Schröder'", False)
                DbCommand.ExecuteNonQuery("update ST_ADRESSE set ADR_STRASSE = 'Alter Weg 1' where ADR_STRASSE = 'Lindenallee 3'", False)
                Dim asked As String = ""
                Using yes As New Timer With {.Interval = 200}
                    AddHandler yes.Tick, Sub()
                                             For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                                                 asked &= CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box))
                                                 box.Controls.OfType(Of Button).First(Function(b) b.Text = "Yes").PerformClick()
                                             Next
                                         End Sub
                    yes.Start()
                    read.Invoke(window, Nothing)
                End Using
                Assert.Equal("Der Patient Schröder, Erika (24.03.1958) ist bereits vorhanden. Wollen Sie die Daten mit den Angaben der Karte überschreiben?", asked)
                Assert.Equal(expected, Patients())
            End Using
        Finally
            File.WriteAllText(connect, settings)
            Environment.SetEnvironmentVariable("CTAPI_CARD", Nothing)
            copied.ForEach(AddressOf File.Delete)
        End Try
    End Sub

    Private Shared Function Patients() As String
        Dim data As New DataSet
        DbCommand.Fill(data, "select p.PAT_NACHNAME, p.PAT_VORNAME, p.PAT_GEBURTSDATUM, a.ADR_STRASSE, a.ADR_PLZ, a.ADR_ORT, p.PAT_KAS_IK, p.PAT_KAS_NAME, p.PAT_VNUMMER from ST_PATIENT p " &
                       "left join ST_PATIENT_ADRESSE pa on pa.PAD_PAT_ID = p.PAT_ID left join ST_ADRESSE a on a.ADR_ID = pa.PAD_ADR_ID where p.PAT_NACHNAME in ('Mustermann', 'Schröder') order by p.PAT_ID", False)
        Return String.Join(vbLf, data.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Format("{0}|{1}|{2:dd.MM.yyyy}|{3}, {4} {5}|{6} {7} {8}", r.ItemArray)))
    End Function

End Class
