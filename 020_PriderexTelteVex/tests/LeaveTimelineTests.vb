Imports Janus.Windows.TimeLine
Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Xunit

''' <summary>
''' The same "Database" collection as the other test classes, so these leave tests run one after
''' another with them and never alongside them.
''' </summary>
<Collection("Database")>
Public Class LeaveTimelineTests

    ''' <summary>
    ''' Extras → Urlaub, Bearbeiten on a week of leave lengthened to two weeks: the employee's
    ''' remaining leave follows (30 days less 10).
    ''' </summary>
    <Fact>
    Public Sub RemainingLeaveFollowsAnEditedLeave()
        Using boxes As New MessageBoxes
            Dim mitId As Integer = TelteVexDatabase.Insert("PRC_INSERT_MITARBEITER", "@kurz", "UT", "@nachname", "Urlaub", "@vorname", "Ute")
            ' Monday to Friday (days 1 to 5) each get an 8:00 to 12:00 working time. The 1/1/1900
            ' date only carries the time of day. These rows give the week the working days that
            ' the leave counts below rely on.
            For tag As Integer = 1 To 5
                TelteVexDatabase.Insert("PRC_INSERT_PLAN", "@typ", 1, "@wochentag", tag, "@beginn", #1/1/1900 8:00:00 AM#, "@ende", #1/1/1900 12:00:00 PM#,
                                        "@mit_id", mitId, "@wert", 201, "@status", "ARBEITSZEIT", "@timestamp", #1/1/2030#)
            Next
            ' The 2030 entitlement starts at 30 days with all 30 remaining, so each leave day
            ' taken shows up as one less in MUR_REST.
            DbCommand.ExecuteNonQuery("insert into ST_MITARBEITER_URLAUB (MUR_MIT_ID, MUR_JAHR, MUR_ANZAHL, MUR_REST) values (" & mitId & ", 2030, 30, 30)", False)
            Dim urlaub As New DbUrlaub With {.Id = mitId, .Jahr = 2030, .Text = "Urlaub"}
            ' 4 March 2030 is a Monday and 8 March a Friday, so these are five working days and
            ' the remaining leave drops from 30 to 25.
            urlaub.Insert(#3/4/2030#, #3/8/2030#)
            Assert.Equal(25, Rest(mitId))
            Using form As New UrlaubTimeLineForm
                form.Show()
                Dim timeline As TimelineBase = Control(Of TimelineBase)(form, "timUrlaub")
                ' The employee's row is selected first, because the Bearbeiten item acts on the
                ' selected timeline item.
                timeline.SelectedItems.Add(timeline.Items.Cast(Of TimeLineItem).First(Function(i) DataConvert.ReadInteger(i.GetValue("MIT_ID")) = mitId))
                ' The answer is registered before the menu click, because the dialog opens modally
                ' inside PerformClick and must already find its handler there.
                Using Modal.Answer(Of UrlaubsterminDialog)(Sub(dialog)
                                                               Control(Of CalendarComboBase)(dialog, "calBis").Value = #3/15/2030#
                                                               dialog.Dirty = True
                                                               dialog.Accept()
                                                           End Sub)
                    Control(Of MenuItem)(form, "menEdit").PerformClick()
                End Using
            End Using
            ' Monday 4 to Friday 15 March 2030 gives ten working days, so 30 − 10 = 20.
            Assert.Equal(20, Rest(mitId))
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' Extras → Urlaub, right-click in an employee's row and Neu: the new leave starts on the day
    ''' under the mouse.
    ''' </summary>
    <Fact>
    Public Sub NewLeaveStartsOnTheDayUnderTheMouse()
        Using boxes As New MessageBoxes
            Dim mitId As Integer = TelteVexDatabase.Insert("PRC_INSERT_MITARBEITER", "@kurz", "UN", "@nachname", "Urlaub", "@vorname", "Udo")
            Call New DbUrlaub With {.Id = mitId, .Jahr = 2030, .Text = "Urlaub"}.Insert(#4/1/2030#, #4/2/2030#)
            ' A fixed manual position puts the form at a known place on the screen, where the
            ' cursor can be placed over the timeline.
            Using form As New UrlaubTimeLineForm With {.StartPosition = FormStartPosition.Manual, .Location = New Point(300, 100)}
                form.Show()
                Dim timeline As TimelineBase = Control(Of TimelineBase)(form, "timUrlaub")
                timeline.SelectedItems.Add(timeline.Items.Cast(Of TimeLineItem).First(Function(i) DataConvert.ReadInteger(i.GetValue("MIT_ID")) = mitId))
                ' Integer division picks the middle of the timeline, a point inside the selected
                ' employee's row area.
                Dim punkt As New Point(timeline.Width \ 2, timeline.Height \ 2)
                ' The cursor is moved to that point in screen coordinates. The test then expects
                ' Neu to take its start from the date under the mouse, so the cursor must be set
                ' before the click.
                Cursor.Position = timeline.PointToScreen(punkt)
                Dim von As Date
                Using Modal.Answer(Of UrlaubsterminDialog)(Sub(dialog) von = dialog.Von)
                    Control(Of MenuItem)(form, "menNew").PerformClick()
                End Using
                ' The same point in client coordinates, run through GetDateTimeAt, must give
                ' exactly the date the dialog opened with.
                Assert.Equal(timeline.GetDateTimeAt(punkt), von)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

    ''' <summary>
    ''' A user without the staff right (M) opens the own employee record: the leave entitlements
    ''' offer no context menu, as their buttons are off.
    ''' </summary>
    <Fact>
    Public Sub OwnRecordWithoutStaffRightOffersNoEntitlementMenu()
        ' The employee is created while the test still has its original rights.
        Dim mitId As Integer = TelteVexDatabase.Insert("PRC_INSERT_MITARBEITER", "@kurz", "UE", "@nachname", "Urlaub", "@vorname", "Eva")
        ' The current rights and alias are kept, so the Finally block can restore them for the
        ' tests that follow in the collection, whatever the assertions do.
        Dim rights As String = DbConnection.UserRights, userAlias As Object = DbConnection.UserAlias
        Try
            ' "T" holds no M, so the user lacks the staff right.
            DbConnection.UserRights = "T"
            ' Setting the alias to the new employee's id makes the dialog below the user's own
            ' record.
            DbConnection.UserAlias = mitId
            Using boxes As New MessageBoxes, dialog As New MitarbeiterDialog With {.IndexValue = mitId}
                dialog.Show(False)
                ' A missing ContextMenu is the expected result: no menu is offered at all, rather
                ' than a menu with disabled items.
                Assert.Null(Control(Of GridExBase)(dialog, "grdUrlaubsdaten").ContextMenu)
                Assert.Equal("", boxes.ToString())
            End Using
        Finally
            DbConnection.UserRights = rights
            DbConnection.UserAlias = userAlias
        End Try
    End Sub

    ''' <summary>
    ''' Reads the remaining 2030 leave of one employee, the value that the inserts and edits above
    ''' should change.
    ''' </summary>
    Private Shared Function Rest(mitId As Integer) As Integer
        Return CInt(DbCommand.ExecuteScalar("select MUR_REST from ST_MITARBEITER_URLAUB where MUR_JAHR = 2030 and MUR_MIT_ID = " & mitId, False))
    End Function

End Class
