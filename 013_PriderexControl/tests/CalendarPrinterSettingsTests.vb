Imports Xunit

Public Class CalendarPrinterSettingsTests

    <Fact>
    Public Sub StoredSettingsLoadBackUnchanged()
        Dim saved As New CalendarPrinterSettings
        saved.StartHour = 8 : saved.EndHour = 20 : saved.MaxColumns = 3 : saved.Rows = 6
        saved.PrintList = True : saved.ShowFirstName = True : saved.ShowColors = True
        saved.ShowName = False : saved.ShowText = True
        ' Home contains <, & and quotes, which the XML-style string from ToString must escape and
        ' Load must restore.
        saved.Home = "<Haus & ""Hof"">" : saved.Preparation = "V"
        ' ParseFont keeps the default font's family and changes only the size, to 11 points.
        saved.ItemFont = PrintSettings.ParseFont("11 pt " & saved.ItemFont.Name)

        Dim loaded As New CalendarPrinterSettings
        ' Load reads another instance's ToString text; equal ToString output means every stored
        ' setting came through.
        loaded.Load(saved.ToString)

        Assert.Equal(saved.ToString, loaded.ToString)
        Assert.Equal(3, loaded.Columns)
        Assert.Equal("<Haus & ""Hof"">", loaded.Home)
        Assert.Equal(11.0F, loaded.ItemFont.SizeInPoints)
    End Sub

    <Fact>
    Public Sub BadValueKeepsDefaultAndLaterAttributesStillLoad()
        Dim loaded As New CalendarPrinterSettings
        ' StartHour "x" cannot be read, so the default 7 stays, and the attributes after it still
        ' load.
        loaded.Load("<CalendarPrinterSettings StartHour=""x"" EndHour=""16"" ShowTime=""True"" />")

        Assert.Equal(7, loaded.StartHour)
        Assert.Equal(16, loaded.EndHour)
        Assert.True(loaded.ShowTime)
    End Sub

    ''' <summary>The print setup shows the stored hours in "Drucken von/bis", as OK reads them back.</summary>
    <Fact>
    Public Sub PrintSetupShowsItsHours()
        Using dialog As New CalendarPrinterDialog With {.Settings = New CalendarPrinterSettings With {.StartHour = 8, .EndHour = 17}}
            dialog.Show()
            ' Find searches nested controls by name; the first match is read as a ValueListUpDown.
            Dim hour = Function(name As String) CInt(CType(dialog.Controls.Find(name, True)(0), Janus.Windows.GridEX.EditControls.ValueListUpDown).Value)
            ' EndHour 17 is expected to appear as 18 in the end field.
            Assert.Equal({8, 18}, {hour("numBeginn"), hour("numEnde")})
        End Using
    End Sub

End Class
