Partial Class CalendarCellPanel
    Inherits Priderex.Control.DrawingPanel

    'Klasse überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(CalendarCellPanel))
        Me.imgCell = New System.Windows.Forms.ImageList(Me.components)
        '
        'imgCell
        '
        Me.imgCell.ImageSize = New System.Drawing.Size(18, 18)
        Me.imgCell.ImageStream = CType(resources.GetObject("imgCell.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.imgCell.TransparentColor = System.Drawing.Color.Transparent
        '
        'CalendarCellPanel
        '
        Me.BackColor = System.Drawing.Color.Transparent

    End Sub

    Friend WithEvents imgCell As System.Windows.Forms.ImageList

End Class
