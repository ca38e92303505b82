Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class AuswahlListenTests

    ''' <summary>
    ''' A patient stored as a woman with a title shows "W" and the title in PatientDialog's lists
    ''' (ST_AUSWAHL Geschlecht, Titel, Namenszusatz, AnredeKurz), keeps them when saved, and the
    ''' series list offers its status filter (Serienstatus).
    ''' </summary>
    <Fact>
    Public Sub PatientKeepsSexAndTitleChosenFromTheLists()
        Using boxes As New MessageBoxes
            Dim id As Integer = TelteVexDatabase.Insert("PRC_INSERT_PATIENT", "@nachname", "Auswahl", "@vorname", "Alma",
                                                        "@geschlecht", "W", "@titel", "Dr.", "@namenszusatz", "von")
            Using dialog As New PatientDialog With {.IndexValue = New Object() {id, ""}}
                dialog.Show(False)
                Assert.Equal("W", Control(Of DbMultiColumnCombo)(dialog, "cboGeschlecht").Value)
                Assert.Equal("W", Control(Of DbMultiColumnCombo)(dialog, "cboGeschlecht").Text)
                ' Three choices each, and the empty row of a nullable list.
                For Each combo As String In {"cboGeschlecht", "cboTitel", "cboNamenszusatz", "cboAnredeKurz"}
                    Assert.Equal(4, Control(Of DbMultiColumnCombo)(dialog, combo).Count)
                Next
                Assert.True(dialog.Update())
            End Using
            Assert.Equal({"W", "Dr.", "von"}, DbCommand.ExecuteScalar("select PAT_GESCHLECHT || '|' || PAT_TITEL || '|' || PAT_NAMENSZUSATZ from ST_PATIENT where PAT_ID = " & id, False).ToString().Split("|"c))
            Using grid As New SerieGrid
                Assert.Equal(4, Control(Of DbMultiColumnCombo)(grid, "cboStatus").Count)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Geschlecht chosen for a new patient sets the short salutation to its entry (Herrn), and the
    ''' long one follows as when that entry is picked by hand.
    ''' </summary>
    <Fact>
    Public Sub ChosenSexSetsBothSalutations()
        Using boxes As New MessageBoxes
            Using dialog As New PatientDialog With {.InsertMode = True}
                dialog.Show(False)
                Control(Of TextBoxBase)(dialog, "txtNachname").Text = "Anrede"
                Control(Of DbMultiColumnCombo)(dialog, "cboGeschlecht").Value = "M"
                Assert.Equal({"Herrn", "Sehr geehrter Herr Anrede"}, {Control(Of DbMultiColumnCombo)(dialog, "cboAnredeKurz").Value, Control(Of TextBoxBase)(dialog, "txtAnredeLang").Text})
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' A short salutation typed for an employee (MitarbeiterDialog) stays when Geschlecht is chosen.
    ''' </summary>
    <Fact>
    Public Sub TypedSalutationOfAnEmployeeStaysWhenSexIsChosen()
        Using boxes As New MessageBoxes
            Using dialog As New MitarbeiterDialog With {.InsertMode = True}
                dialog.Show(False)
                Control(Of DbMultiColumnCombo)(dialog, "cboAnredeKurz").Text = "Liebe"
                Control(Of DbMultiColumnCombo)(dialog, "cboGeschlecht").Value = "W"
                Assert.Equal("Liebe", Control(Of DbMultiColumnCombo)(dialog, "cboAnredeKurz").Text)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
