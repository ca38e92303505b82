''' <summary>
''' Builds German address names and letter salutations from person data. Adressname joins the name
''' parts, AnredeKurz picks "Herrn" or "Frau" only for adults or an unknown birth date by asking
''' Volljaehrig, and AnredeLang turns such a short form (or "Familie") into a full greeting with a
''' shortened academic title.
''' </summary>
Public Module Format

    Public Function Adressname(nachname As String,
                               vorname As String,
                               titel As String,
                               namenszusatz As String) As String

        Adressname = ""
        ' Empty or Nothing parts fail `> ""` and are skipped, so no double spaces appear;
        ' ("Meier", "Anna", "Dr.", "von") gives "Dr. Anna von Meier".
        If titel > "" Then Adressname += titel + " "
        If vorname > "" Then Adressname += vorname + " "
        If namenszusatz > "" Then Adressname += namenszusatz + " "
        Adressname += nachname

    End Function

    Public Function AnredeKurz(geschlecht As String, geburtsdatum As DateTime) As String

        AnredeKurz = ""

        ' DateTime.MinValue counts as an unknown birth date and is treated as adult; minors get
        ' "".
        If geburtsdatum = DateTime.MinValue OrElse Volljaehrig(geburtsdatum) Then

            Select Case geschlecht
                Case "M"
                    AnredeKurz = "Herrn"
                Case "W"
                    AnredeKurz = "Frau"
                Case "D"
                    AnredeKurz = ""
            End Select

        End If

    End Function

    Public Function AnredeLang(nachname As String,
                               titel As String,
                               anredekurz As String,
                               geschlecht As String) As String

        Dim AnredeErg = "Sehr geehrte"

        If titel > "" Then
            ' PROF is tested first, so "Prof. Dr." becomes "Professor"; titles with neither are
            ' dropped.
            If titel.ToUpper.IndexOf("PROF") >= 0 Then
                titel = "Professor"
            ElseIf titel.ToUpper.IndexOf("DR") >= 0 Then
                titel = "Dr."
            Else
                titel = ""
            End If
        End If

        Select Case anredekurz
            Case "Frau"
                AnredeErg += " Frau"
            Case "Herrn"
                AnredeErg += "r Herr"
            Case "Familie"
                AnredeErg += " Familie"
                titel = ""
            ' Any other short form returns at once without name or title: "" when the gender
            ' starts with "D", otherwise the generic greeting.
            Case Else
                If geschlecht > "" AndAlso geschlecht.Substring(0, 1) = "D" Then
                    AnredeErg = ""
                Else
                    AnredeErg += " Damen und Herren"
                End If
                Return AnredeErg
        End Select

        If titel > "" Then AnredeErg += " " + titel
        AnredeErg += " " + nachname

        Return AnredeErg

    End Function

    Public Function Volljaehrig(geburtsdatum As DateTime) As Boolean

        Dim heute As Date = Today.Date

        ' Only a year difference of exactly 18 needs the month and day check; adulthood begins on
        ' the birthday itself.
        If heute.Year - geburtsdatum.Year <= 17 Then
            Return False
        ElseIf heute.Year - geburtsdatum.Year > 18 Then
            Return True
        Else
            Return heute.Month > geburtsdatum.Month OrElse
                   (heute.Month = geburtsdatum.Month AndAlso heute.Day >= geburtsdatum.Day)
        End If

    End Function

End Module
