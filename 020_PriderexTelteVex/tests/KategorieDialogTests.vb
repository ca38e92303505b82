Imports System.Drawing
Imports Priderex.Common
Imports Xunit

''' <summary>
''' Sharing the xUnit collection "Database" keeps this class from running in parallel with the other
''' classes in that collection, which all read and write the same database through DbCommand and the
''' stored procedures.
''' </summary>
<Collection("Database")>
Public Class KategorieDialogTests

    ''' <summary>A category stored with an icon, as KategorieDialog writes it (Base64 text), opens for editing with that icon.</summary>
    <Fact>
    Public Sub CategoryOpensWithItsIcon()
        ' The empty string asserted at the end requires that opening the stored category records
        ' no message box text in boxes.
        Using boxes As New MessageBoxes
            Dim icon As String
            Using bitmap As New Bitmap(16, 16)
                ' One red pixel at (3, 4) on an otherwise blank bitmap gives a value that can only
                ' come back if the stored text is really decoded into the image.
                bitmap.SetPixel(3, 4, Color.Red)
                icon = DataConvert.ImageToString(bitmap)
            End Using
            Dim id As Integer = -Serien.Procedure("PRC_INSERT_KATEGORIE", "@name", "Rücken", "@text", "", "@icon", icon, "@ik", "")
            Using dialog As New KategorieDialog With {.IndexValue = id}
                dialog.Show(False)
                Dim shown As Image = Control(Of PictureBox)(dialog, "boxIcon").Image
                Assert.NotNull(shown)
                ' ARGB values are compared instead of Color objects, because Color equality also
                ' compares the name, and the pixel read back is never the named Color.Red.
                Assert.Equal(Color.Red.ToArgb(), CType(shown, Bitmap).GetPixel(3, 4).ToArgb())
                Assert.Equal("Rücken", Control(Of TextBox)(dialog, "txtName").Text)
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class
