' Keeps a per-user quick-access button bar in step with the database. Fill loads the stored
' buttons for the current user and login time, creating defaults once if none exist, and builds
' groups and items on the bar. Add appends a button to the selected group, and Update rewrites the
' whole stored set inside a transaction. Show always reloads through Fill before displaying.
' Clicks on items and on buttons are both forwarded as the single ItemClick event, carrying key,
' tag, text and small image.
Imports Priderex.Common

Public Class ButtonBarForm

    ''' <summary>
    ''' Maps a group name to the ButtonBarGroup built for it in Fill, so rows sharing a group land
    ''' in one group; it is cleared together with the bar's groups so the two stay in step.
    ''' </summary>
    Private m_Groups As New Hashtable


    Sub New()
        InitializeComponent()
    End Sub

#Region " Methoden "

    ''' <summary>
    ''' The key is first normalized so entries whose key matches a configured P1 value map to fixed
    ''' names, then an image index is chosen from that name; an unmatched key leaves imageIndex at
    ''' 0, the same image as "Tagesansicht".
    ''' </summary>
    Public Sub Add(ByVal key As String, ByVal tag As Object, ByVal text As String)
        Dim imageIndex As Integer

        'Wenn Menüeinträge umbenannt worden sind, ändert sich der Key
        Select Case key
            Case Config.Config.Auftrag.P1
                key = "Verordnungen"

            Case Config.Config.Kategorie.P1
                key = "Kategorien"

            Case Config.Config.Patient.P1
                key = "Patienten"

        End Select

        'Bildindex anhand des Keys bestimmen
        Select Case key
            Case "Tagesansicht"
                imageIndex = 0
            Case "Kalender"
                ' Calendar buttons that carry a tag get image 19 instead of 1.
                If tag Is Nothing Then
                    imageIndex = 1
                Else
                    imageIndex = 19
                End If
            Case "Termine"
                imageIndex = 2
            Case "Serien"
                imageIndex = 15
            Case "Verordnungen"
                imageIndex = 3
            Case "Patienten"
                imageIndex = 4
            Case "Gruppen"
                imageIndex = 14
            Case "Kategorien"
                imageIndex = 16
            Case "Mitarbeiter"
                imageIndex = 5
            Case "Räume"
                imageIndex = 6
            Case "Raumgruppen"
                imageIndex = 17
            Case "Geräte"
                imageIndex = 7
            Case "Gerätegruppen"
                imageIndex = 18
            Case "Berufsgruppen"
                imageIndex = 8
            Case "Qualifikationen"
                imageIndex = 9
            Case "Leistungen"
                imageIndex = 10
            Case "Leistungsgruppen"
                imageIndex = 11
            Case "Tarife"
                imageIndex = 12
        End Select

        'Neuen Button erzeugen
        Dim item As New Janus.Windows.ButtonBar.ButtonBarItem(text, imageIndex, imageIndex)
        item.Key = key
        item.Tag = tag

        'Button hinzufügen
        Me.barSchnellzugriffsleiste.SelectedGroup.Items.Add(item)
        barSchnellzugriffsleiste.HasChanges = True
    End Sub

    ''' <summary>
    ''' Runs dbcClear for the current user and login time and reports success only as the absence of
    ''' errors; Update calls it after opening the transaction on dbcInsert, before reinserting every
    ''' item.
    ''' </summary>
    Private Function Clear() As Boolean
        dbcClear.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcClear.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcClear.Execute()
        Return Not dbcClear.HasErrors
    End Function

    'Die Procedur aus der Vaterklasse wird überschrieben.
    Public Overrides Sub Fill()

        m_Groups.Clear()
        Me.barSchnellzugriffsleiste.Groups.Clear()
        dtsButtonBar.Clear()

        dbcLoad.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcLoad.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        dbcLoad.Fill(dtsButtonBar.DataSet)

        'Wenn keine Button gefunden wurden, die Default-Button laden.
        If Not dbcLoad.HasErrors Then
            ' No rows means nothing is stored yet: dbcCreate runs and the load is repeated, and if
            ' creation fails or still yields no rows Fill exits, leaving the bar empty.
            If dtsButtonBar.Rows.Count = 0 Then

                dbcCreate.GetParameter("@ben_kurz").Value = DbConnection.UserName
                dbcCreate.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                dbcCreate.Execute()
                If dbcCreate.HasErrors Then Exit Sub

                dbcLoad.GetParameter("@ben_kurz").Value = DbConnection.UserName
                dbcLoad.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
                dbcLoad.Fill(dtsButtonBar.DataSet)
                If dbcLoad.HasErrors OrElse dtsButtonBar.Rows.Count = 0 Then Exit Sub

            End If

            For Each rowButtonBar As DataRow In dtsButtonBar.Rows

                Dim groupName As String
                ' A null BAR_GROUP falls into the default group "Schnellzugriffsleiste", whose key
                ' Update stores as an empty string.
                If rowButtonBar("BAR_GROUP") Is DBNull.Value Then
                    groupName = "Schnellzugriffsleiste"
                Else
                    groupName = CStr(rowButtonBar("BAR_GROUP"))
                End If

                Dim group As Janus.Windows.ButtonBar.ButtonBarGroup
                If m_Groups.ContainsKey(groupName) Then
                    group = CType(m_Groups(groupName), Janus.Windows.ButtonBar.ButtonBarGroup)
                Else
                    group = New Janus.Windows.ButtonBar.ButtonBarGroup(groupName)
                    group.Key = groupName
                    m_Groups.Add(groupName, group)
                    Me.barSchnellzugriffsleiste.Groups.Add(group)
                End If

                ' BAR_IMAGE serves as both the small and the large image index; Update saves only
                ' SmallImageIndex.
                Dim item As New Janus.Windows.ButtonBar.ButtonBarItem(CStr(rowButtonBar("BAR_TEXT")), CInt(rowButtonBar("BAR_IMAGE")), CInt(rowButtonBar("BAR_IMAGE")))
                item.Key = CStr(rowButtonBar("BAR_KEY"))
                If Not rowButtonBar("BAR_TAG") Is DBNull.Value Then
                    item.Tag = rowButtonBar("BAR_TAG")
                End If

                group.Items.Add(item)

            Next

        End If

    End Sub

    Public Overloads Overrides Sub Show(Optional ByVal doCustomize As Boolean = True)
        Fill()
        MyBase.Show(doCustomize)
    End Sub


    Public Function Update() As Boolean
        ' An unchanged bar returns True without touching the database.
        If Not barSchnellzugriffsleiste.HasChanges Then Return True
        dbcInsert.BeginTransaction()
        If Not Clear() Then
            dbcInsert.Rollback()
            Return False
        End If
        dbcInsert.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsert.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime
        ' Items are numbered from 1 in display order within each group, restarting per group; for
        ' example, the second item of any group is saved with @folge 2.
        For Each barGroup As Janus.Windows.ButtonBar.ButtonBarGroup In Me.barSchnellzugriffsleiste.Groups
            If barGroup.Key <> "Schnellzugriffsleiste" Then
                dbcInsert.GetParameter("@group").Value = barGroup.Key
            Else
                dbcInsert.GetParameter("@group").Value = ""
            End If
            Dim folge As Int32 = 0
            For Each barItem As Janus.Windows.ButtonBar.ButtonBarItem In barGroup.Items
                folge += 1
                dbcInsert.GetParameter("@folge").ValueObject = folge
                dbcInsert.GetParameter("@key").Value = barItem.Key
                dbcInsert.GetParameter("@tag").ValueObject = barItem.Tag
                dbcInsert.GetParameter("@image").ValueObject = barItem.SmallImageIndex
                dbcInsert.GetParameter("@text").Value = barItem.Text
                dbcInsert.Execute()
                ' A failed insert rolls back the whole transaction and returns False, leaving
                ' HasChanges set so a later Update can retry.
                If dbcInsert.HasErrors Then
                    dbcInsert.Rollback()
                    dbcInsert.ShowError(True)
                    Return False
                End If
            Next

        Next
        dbcInsert.Commit()
        barSchnellzugriffsleiste.HasChanges = False
        Return True
    End Function


    Public Event ItemClick(ByVal key As String, ByVal tag As Object, ByVal text As String, ByVal image As Image)

    Private Sub ItemClickHandler(ByVal sender As Object, ByVal e As Janus.Windows.ButtonBar.ItemEventArgs) Handles barSchnellzugriffsleiste.ItemClick
        ' This assignment changes the item's Key on the bar itself, so the replaced key is what
        ' the next Update would store.
        If e.Item.Key = "Tagesansicht" Then e.Item.Key = MainWindow.FolderForm.StandardName
        RaiseEvent ItemClick(e.Item.Key, e.Item.Tag, e.Item.Text, Me.imlSmall.Images(e.Item.SmallImageIndex))
    End Sub

    Private Sub ButtonClickHandler(ByVal item As Janus.Windows.ButtonBar.ButtonBarItem) Handles barSchnellzugriffsleiste.ButtonClick
        ' The ButtonClick path applies the same "Tagesansicht" mapping before raising the shared
        ' ItemClick event.
        If item.Key = "Tagesansicht" Then item.Key = MainWindow.FolderForm.StandardName
        RaiseEvent ItemClick(item.Key, item.Tag, item.Text, Me.imlSmall.Images(item.SmallImageIndex))
    End Sub


#End Region

End Class
