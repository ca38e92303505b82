#Region "Imports"

Imports System.ComponentModel
Imports Priderex.Common
Imports Priderex.Control

#End Region

Partial Class MitarbeiterDeactivateDialog
    Inherits FormBase

    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.

    <DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.txtDeactivate = New Priderex.Control.TextBoxBase()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnDeactivate = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.dbpLoginKurz = New Priderex.Common.DbParameter()
        Me.dbpLoginPasswort = New Priderex.Common.DbParameter()
        Me.dbpLoginId = New Priderex.Common.DbParameter()
        Me.dbpLoginBenId = New Priderex.Common.DbParameter()
        Me.dbpLoginBenKurz = New Priderex.Common.DbParameter()
        Me.dbpLoginAnmZeit = New Priderex.Common.DbParameter()
        Me.dbpPasswortBenKurz = New Priderex.Common.DbParameter()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.panBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtDeactivate
        '
        Me.txtDeactivate.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtDeactivate.BackColor = System.Drawing.SystemColors.Info
        Me.txtDeactivate.Location = New System.Drawing.Point(15, 165)
        Me.txtDeactivate.MaxLength = 20
        Me.txtDeactivate.Name = "txtDeactivate"
        Me.txtDeactivate.Required = True
        Me.txtDeactivate.Size = New System.Drawing.Size(145, 20)
        Me.txtDeactivate.TabIndex = 1
        Me.txtDeactivate.ValidateName = "Löschen bestätigen"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnDeactivate)
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 190)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(467, 40)
        Me.panBottom.TabIndex = 0
        '
        'btnDeactivate
        '
        Me.btnDeactivate.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDeactivate.Location = New System.Drawing.Point(293, 8)
        Me.btnDeactivate.Name = "btnDeactivate"
        Me.btnDeactivate.Size = New System.Drawing.Size(80, 24)
        Me.btnDeactivate.TabIndex = 1
        Me.btnDeactivate.Text = "Deaktivieren"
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
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(447, 35)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "Sie sind im Begriff {0} zu deaktivieren, obwohl noch {1} Termine mit {2} Patiente" & _
    "n in der Zukunft geplant sind."
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 148)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(119, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "Deaktivieren bestätigen"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.Location = New System.Drawing.Point(12, 57)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(447, 35)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "Diese Aktion kann nicht rückgängig gemacht werden und alle zukünftigen Termine de" & _
    "s Mitarbeiters werden gelöscht!"
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.Location = New System.Drawing.Point(12, 101)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(447, 32)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "Bitte bestätigen Sie diese Aktion, indem Sie ""DEAKTIVIEREN"" in Großbuchstaben in " & _
    "das folgende Feld eintragen."
        '
        'MitarbeiterDeactivateDialog
        '
        Me.AcceptButton = Me.btnCancel
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(467, 230)
        Me.ControlBox = False
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtDeactivate)
        Me.Controls.Add(Me.panBottom)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Margin = New System.Windows.Forms.Padding(6)
        Me.Name = "MitarbeiterDeactivateDialog"
        Me.StartControl = Me.txtDeactivate
        Me.Text = "Mitarbeiter deaktivieren"
        Me.panBottom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents panBottom As Panel
    Friend WithEvents btnCancel As Button
    Friend WithEvents btnDeactivate As Button
    Friend WithEvents txtDeactivate As TextBoxBase
    Friend WithEvents dbpPasswortBenKurz As DbParameter
    Friend WithEvents dbpLoginKurz As DbParameter
    Friend WithEvents dbpLoginPasswort As DbParameter
    Friend WithEvents dbpLoginBenKurz As DbParameter
    Friend WithEvents dbpLoginId As DbParameter
    Friend WithEvents dbpLoginBenId As DbParameter
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents dbpLoginAnmZeit As DbParameter
End Class
