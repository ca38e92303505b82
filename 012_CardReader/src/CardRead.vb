Imports System.Threading

''' <summary>
''' CardRead.exe "&lt;ini&gt;": reads the insurance card in the terminal that the request ini names
''' ([Versichertenkarte] CT-API, Modus, Schnittstelle) and writes the card's data into the same
''' section of that ini for the program that started it. frmProcess shows the steps while the
''' read runs on its own thread.
''' </summary>
Friend Module CardRead

    ''' <summary>
    ''' The request keys (CT-API, Modus, Schnittstelle) and the answer keys share this one section,
    ''' so the answer is written beside the request.
    ''' </summary>
    Private Const Sektion As String = "Versichertenkarte"

    <STAThread()> _
    Public Sub Main(ByVal args As String())
        ' Without an ini path there is nowhere to write an answer, so the program only shows its
        ' usage and ends.
        If args.Length = 0 Then
            MsgBox("Aufruf: CardRead.exe ""<ini-Datei>""", MsgBoxStyle.Information, "Chipkarte einlesen")
            Return
        End If
        Application.EnableVisualStyles()
        Dim ini As New INIDatei
        ini.Pfad = args(0)
        Dim form As New frmProcess
        ' The read runs off the UI thread so the form stays responsive and can report Canceled
        ' while the insert loop polls.
        Dim reader As New Thread(Sub() Lesen(ini, form))
        ' A background thread does not keep the process alive once Application.Run returns after
        ' the form closes.
        reader.IsBackground = True
        ' Starting on Shown makes sure the form is on screen before Lesen sends its first
        ' ShowMessage.
        AddHandler form.Shown, Sub() reader.Start()
        Application.Run(form)
    End Sub

    ''' <summary>
    ''' Reset, request the card, select the eGK (else the KVK), read its data, write it to the ini
    ''' and give the card back. Code is 0 when the card was read, else the step's error code, and
    ''' Fehler the message.
    ''' </summary>
    Friend Sub Lesen(ByVal ini As INIDatei, ByVal form As frmProcess)
        Dim card As New Card
        Dim terminal As CardTerminal = Nothing
        ' code holds the error code of the step in progress, so the Catch writes the code of
        ' whichever step failed. It starts at INIT_ERROR because loading the library, reading the
        ' keys and InitReader can all fail here.
        Dim code As Int32 = CardTerminal_ct8751.INIT_ERROR
        Try
            form.ShowMessage("Kartenleser wird initialisiert ...")
            Dim reader As New CardTerminal(ini.WertLesen(Sektion, "CT-API"))
            ' Val turns an empty or non-numeric Schnittstelle into 0.
            reader.Port = Val(ini.WertLesen(Sektion, "Schnittstelle"))
            If ini.WertLesen(Sektion, "Modus") > "" Then
                ' An unknown Modus makes Enum.Parse throw, which the Catch reports with
                ' INIT_ERROR.
                reader.Modus = [Enum].Parse(GetType(CardTerminal.enMode), ini.WertLesen(Sektion, "Modus"), True)
            End If
            If reader.InitReader() <> 0 Then
                Throw New Exception("Es ist ein Fehler beim Initialisieren des Kartenlesers aufgetreten.")
            End If
            ' Closed again on an error only once it is open.
            terminal = reader

            code = CardTerminal_ct8751.RESET_ERROR
            form.ShowMessage("Kartenleser wird zurückgesetzt ...")
            Pruefen(terminal.Request(CommandCollection.CommandListEnumeration.ResetCT), "Der Kartenleser konnte nicht zurückgesetzt werden.")

            ' From here until the data is written, every failure is answered with Code 1,
            ' including a cancel or a card that is neither eGK nor KVK.
            code = 1
            form.ShowMessage("Bitte stecken Sie die Karte ein ...")
            Dim antwort As Int32
            Do
                ' Polls until SW1 is &H90. For example, a reply ending &H90 &H01 gives &H9001, and
                ' &H9001 \ 256 = &H90 ends the loop. Any other status keeps polling, so only a
                ' short reply or a cancel ends the wait early.
                antwort = Status(terminal.Request(CommandCollection.CommandListEnumeration.InsertCard))
                If antwort = -1 Then Throw New Exception("Der Kartenleser antwortet nicht.")
                If form.Canceled Then Throw New Exception("Das Einlesen wurde abgebrochen.")
            Loop Until antwort \ 256 = &H90

            form.ShowMessage("Karte wird ausgewählt ...")
            ' Only the exact status &H9000 counts as a selected eGK; anything else falls back to
            ' the KVK.
            If Status(terminal.Request(CommandCollection.CommandListEnumeration.SelectEGK)) = &H9000 Then
                form.ShowMessage("Persönliche Versichertendaten werden gelesen ...")
                EGKTools.Fill(card, terminal.Request(CommandCollection.CommandListEnumeration.ReadEGK1))
                form.ShowMessage("Versicherungsdaten werden gelesen ...")
                EGKTools.Fill(card, terminal.Request(CommandCollection.CommandListEnumeration.ReadEGK2))
            Else
                Pruefen(terminal.Request(CommandCollection.CommandListEnumeration.SelectKVK), "Die Karte ist weder eine eGK noch eine KVK.")
                form.ShowMessage("Versichertendaten werden gelesen ...")
                KVKTools.Fill(card, terminal.Request(CommandCollection.CommandListEnumeration.ReadKVK))
            End If
            ' A cancel during the read still stops before anything is written, so no partial data
            ' reaches the ini.
            If form.Canceled Then Throw New Exception("Das Einlesen wurde abgebrochen.")

            form.ShowMessage("Daten werden gespeichert ...")
            ' The data goes in before Code, so a caller that waits for Code finds the fields
            ' already in place.
            Schreiben(ini, card)
            ini.WertSchreiben(Sektion, "Code", "0")
            ini.WertSchreiben(Sektion, "Fehler", "")

            form.ShowMessage("Karte wird ausgegeben ...")
            If terminal.Modus = CardTerminal.enMode.Mobil Then
                terminal.Request(CommandCollection.CommandListEnumeration.RemoveData)
            Else
                terminal.Request(CommandCollection.CommandListEnumeration.RemoveCard)
            End If
            ' Data and Code=0 are already written at this point; only a failing close can now
            ' overwrite Code with CLOSE_ERROR.
            code = CardTerminal_ct8751.CLOSE_ERROR
            terminal.CloseReader()
            ' Cleared so the Catch does not close the reader a second time.
            terminal = Nothing
            form.CloseForm()
        Catch ex As Exception
            If terminal IsNot Nothing Then terminal.CloseReader()
            ini.WertSchreiben(Sektion, "Code", code.ToString)
            ini.WertSchreiben(Sektion, "Fehler", ex.Message)
            ' A cancel just closes the window; any other error stays on screen for the user.
            If form.Canceled Then form.CloseForm() Else form.ShowError(ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Writes the keys the requesting program reads back.
    ''' </summary>
    Friend Sub Schreiben(ByVal ini As INIDatei, ByVal card As Card)
        ini.WertSchreiben(Sektion, "Nachname", card.Nachname)
        ini.WertSchreiben(Sektion, "Vorname", card.Vorname)
        ini.WertSchreiben(Sektion, "Namenszusatz", card.Namenszusatz)
        ini.WertSchreiben(Sektion, "Titel", card.Titel)
        ' Joins the three parts and collapses a double space. For example, "Jürgen", "" and
        ' "Mustermann" give "Jürgen  Mustermann", then "Jürgen Mustermann".
        ini.WertSchreiben(Sektion, "Name", Trim(Replace(card.Vorname & " " & card.Namenszusatz & " " & card.Nachname, "  ", " ")))
        ini.WertSchreiben(Sektion, "GebDatum", card.GebDatum)
        ini.WertSchreiben(Sektion, "Geschlecht", card.Geschlecht)
        ini.WertSchreiben(Sektion, "Strasse", card.Strasse)
        ini.WertSchreiben(Sektion, "PLZ", card.PLZ)
        ini.WertSchreiben(Sektion, "Ort", card.Ort)
        ini.WertSchreiben(Sektion, "Land", card.Land)
        ini.WertSchreiben(Sektion, "VersNummer", card.VersNummer)
        ini.WertSchreiben(Sektion, "IK", card.IK)
        ini.WertSchreiben(Sektion, "Kasse", card.Kasse)
    End Sub

    ''' <summary>
    ''' The status word comes from the last two bytes. For example, a reply ending &amp;H90 &amp;H00
    ''' gives &amp;H9000 (36864); a reply shorter than two bytes gives -1.
    ''' </summary>
    Private Function Status(ByVal reply As Byte()) As Int32
        If reply.Length < 2 Then Return -1
        Return reply(reply.Length - 2) * 256 + reply(reply.Length - 1)
    End Function

    Private Sub Pruefen(ByVal reply As Byte(), ByVal message As String)
        ' Only SW1 is checked, so any &H90xx status counts as success.
        If Status(reply) \ 256 <> &H90 Then Throw New Exception(message)
    End Sub

End Module
