Partial Class PatientDeleteDialog
    Inherits Control.FormBase

    'Das Formular überschreibt den Löschvorgang der Komponentenliste.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents txtDeleteText As Priderex.Control.TextBoxBase
    Friend WithEvents dbpPasswortBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpLoginKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpLoginPasswort As Priderex.Common.DbParameter
    Friend WithEvents dbpLoginBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpLoginId As Priderex.Common.DbParameter
    Friend WithEvents dbpLoginBenId As Priderex.Common.DbParameter
    Friend WithEvents txtShortName As Priderex.Control.TextBoxBase
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dbpLoginAnmZeit As Priderex.Common.DbParameter
    'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
    'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
    'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtDeleteText = New Priderex.Control.TextBoxBase()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnDelete = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.dbpLoginKurz = New Priderex.Common.DbParameter()
        Me.dbpLoginPasswort = New Priderex.Common.DbParameter()
        Me.dbpLoginId = New Priderex.Common.DbParameter()
        Me.dbpLoginBenId = New Priderex.Common.DbParameter()
        Me.dbpLoginBenKurz = New Priderex.Common.DbParameter()
        Me.dbpLoginAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpPasswortBenKurz = New Priderex.Common.DbParameter()
        Me.txtShortName = New Priderex.Control.TextBoxBase()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.panBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDeleteText
        '
        Me.txtDeleteText.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDeleteText.BackColor = System.Drawing.SystemColors.Info
        Me.txtDeleteText.Location = New System.Drawing.Point(15, 69)
        Me.txtDeleteText.MaxLength = 20
        Me.txtDeleteText.Name = "txtDeleteText"
        Me.txtDeleteText.Required = True
        Me.txtDeleteText.Size = New System.Drawing.Size(145, 20)
        Me.txtDeleteText.TabIndex = 1
        Me.txtDeleteText.ValidateName = "Löschen bestätigen"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnDelete)
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 109)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(467, 40)
        Me.panBottom.TabIndex = 0
        '
        'btnDelete
        '
        Me.btnDelete.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDelete.Location = New System.Drawing.Point(293, 8)
        Me.btnDelete.Name = "btnDelete"
        Me.btnDelete.Size = New System.Drawing.Size(80, 24)
        Me.btnDelete.TabIndex = 1
        Me.btnDelete.Text = "Löschen"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(379, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 0
        Me.btnCancel.Text = "Abbrechen"
        '
        'dbpLoginKurz
        '
        Me.dbpLoginKurz.ParameterName = "@kurz"
        '
        'dbpLoginPasswort
        '
        Me.dbpLoginPasswort.ParameterName = "@passwort"
        '
        'dbpLoginId
        '
        Me.dbpLoginId.DbType = System.Data.DbType.Int32
        Me.dbpLoginId.Direction = System.Data.ParameterDirection.Output
        Me.dbpLoginId.ParameterName = "@id"
        '
        'dbpLoginBenId
        '
        Me.dbpLoginBenId.DbType = System.Data.DbType.Int32
        Me.dbpLoginBenId.Direction = System.Data.ParameterDirection.Output
        Me.dbpLoginBenId.ParameterName = "@ben_id"
        '
        'dbpLoginBenKurz
        '
        Me.dbpLoginBenKurz.Direction = System.Data.ParameterDirection.Output
        Me.dbpLoginBenKurz.ParameterName = "@ben_kurz"
        Me.dbpLoginBenKurz.Size = 20
        '
        'dbpLoginAnmZeit
        '
        Me.dbpLoginAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpLoginAnmZeit.Direction = System.Data.ParameterDirection.Output
        Me.dbpLoginAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpPasswortBenKurz
        '
        Me.dbpPasswortBenKurz.ParameterName = "@ben_kurz"
        '
        'txtShortName
        '
        Me.txtShortName.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtShortName.BackColor = System.Drawing.SystemColors.Info
        Me.txtShortName.Location = New System.Drawing.Point(166, 69)
        Me.txtShortName.MaxLength = 20
        Me.txtShortName.Name = "txtShortName"
        Me.txtShortName.Required = True
        Me.txtShortName.Size = New System.Drawing.Size(103, 20)
        Me.txtShortName.TabIndex = 2
        Me.txtShortName.ValidateName = "Kürzel"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(447, 35)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Um {0} mit allen Daten endgültig zu löschen geben Sie bitte das Wort ""LÖSCHEN"" in" &
    " Großbuchstaben und Ihr Kürzel ein."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 52)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Löschen bestätigen"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(163, 52)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(36, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Benutzer"
        '
        'PatientDeleteDialog
        '
        Me.AcceptButton = Me.btnCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(467, 149)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDeleteText)
        Me.Controls.Add(Me.txtShortName)
        Me.Controls.Add(Me.panBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "PatientDeleteDialog"
        Me.StartControl = Me.txtDeleteText
        Me.Text = "Patient löschen"
        Me.panBottom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
