Partial Class CalendarHeaderCell
    Inherits CalendarCell

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents panBack As System.Windows.Forms.Panel
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblText = New System.Windows.Forms.Label()
        Me.panBack = New System.Windows.Forms.Panel()
        Me.panBack.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblText
        '
        Me.lblText.BackColor = System.Drawing.Color.Transparent
        Me.lblText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblText.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblText.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.0!)
        Me.lblText.Location = New System.Drawing.Point(0, 0)
        Me.lblText.Name = "lblText"
        Me.lblText.Size = New System.Drawing.Size(100, 25)
        Me.lblText.TabIndex = 1
        Me.lblText.Text = "Ereignis"
        Me.lblText.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'panBack
        '
        Me.panBack.BackColor = System.Drawing.SystemColors.Window
        Me.panBack.Controls.Add(Me.lblText)
        Me.panBack.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panBack.Location = New System.Drawing.Point(0, 0)
        Me.panBack.Name = "panBack"
        Me.panBack.Size = New System.Drawing.Size(100, 25)
        Me.panBack.TabIndex = 2
        '
        'CalendarHeaderCell
        '
        Me.BackColor = System.Drawing.SystemColors.Window
        Me.Controls.Add(Me.panBack)
        Me.Name = "CalendarHeaderCell"
        Me.Size = New System.Drawing.Size(100, 25)
        Me.panBack.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
