Partial Class PasswortDialog
    Inherits Priderex.Control.FormBase

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtPasswort2 As Priderex.Control.TextBoxBase
    Friend WithEvents lblPasswort2 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lblPasswort As System.Windows.Forms.Label
    Friend WithEvents txtPasswort As Priderex.Control.TextBoxBase
    Friend WithEvents dbcUpdatePasswortNeu As Priderex.Common.DbCommand
    Friend WithEvents dbpPasswortNeuId As Priderex.Common.DbParameter
    Friend WithEvents dbpPasswortNeuPasswort As Priderex.Common.DbParameter

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(PasswortDialog))
        Me.panTop = New Priderex.Control.PanelBase
        Me.panRight = New Priderex.Control.PanelBase
        Me.txtPasswort = New Priderex.Control.TextBoxBase
        Me.txtPasswort2 = New Priderex.Control.TextBoxBase
        Me.panLeft = New System.Windows.Forms.Panel
        Me.lblPasswort2 = New System.Windows.Forms.Label
        Me.lblPasswort = New System.Windows.Forms.Label
        Me.panBottom = New System.Windows.Forms.Panel
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.dbcUpdatePasswortNeu = New Priderex.Common.DbCommand
        Me.dbpPasswortNeuId = New Priderex.Common.DbParameter
        Me.dbpPasswortNeuPasswort = New Priderex.Common.DbParameter
        Me.panTop.SuspendLayout()
        Me.panRight.SuspendLayout()
        Me.panLeft.SuspendLayout()
        Me.panBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.panRight)
        Me.panTop.Controls.Add(Me.panLeft)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(340, 64)
        Me.panTop.TabIndex = 0
        Me.panTop.ValidateName = "Top"
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.txtPasswort)
        Me.panRight.Controls.Add(Me.txtPasswort2)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(120, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(220, 64)
        Me.panRight.TabIndex = 1
        Me.panRight.ValidateName = "Right"
        '
        'txtPasswort
        '
        Me.txtPasswort.BackColor = System.Drawing.SystemColors.Info
        Me.txtPasswort.Location = New System.Drawing.Point(10, 6)
        Me.txtPasswort.MaxLength = 100
        Me.txtPasswort.Name = "txtPasswort"
        Me.txtPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswort.Required = True
        Me.txtPasswort.Size = New System.Drawing.Size(200, 20)
        Me.txtPasswort.TabIndex = 0
        Me.txtPasswort.Text = ""
        Me.txtPasswort.ValidateName = "Neues Passwort"
        '
        'txtPasswort2
        '
        Me.txtPasswort2.BackColor = System.Drawing.SystemColors.Info
        Me.txtPasswort2.Location = New System.Drawing.Point(10, 36)
        Me.txtPasswort2.MaxLength = 100
        Me.txtPasswort2.Name = "txtPasswort2"
        Me.txtPasswort2.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswort2.Required = True
        Me.txtPasswort2.Size = New System.Drawing.Size(200, 20)
        Me.txtPasswort2.TabIndex = 1
        Me.txtPasswort2.Text = ""
        Me.txtPasswort2.ValidateName = "Passwort bestätigen"
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblPasswort2)
        Me.panLeft.Controls.Add(Me.lblPasswort)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(120, 64)
        Me.panLeft.TabIndex = 0
        '
        'lblPasswort2
        '
        Me.lblPasswort2.Location = New System.Drawing.Point(10, 40)
        Me.lblPasswort2.Name = "lblPasswort2"
        Me.lblPasswort2.Size = New System.Drawing.Size(106, 13)
        Me.lblPasswort2.TabIndex = 1
        Me.lblPasswort2.Text = "Passwort bestätigen"
        '
        'lblPasswort
        '
        Me.lblPasswort.Location = New System.Drawing.Point(10, 10)
        Me.lblPasswort.Name = "lblPasswort"
        Me.lblPasswort.Size = New System.Drawing.Size(100, 13)
        Me.lblPasswort.TabIndex = 0
        Me.lblPasswort.Text = "Neues Passwort"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnOK)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 64)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(340, 36)
        Me.panBottom.TabIndex = 0
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(252, 8)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(166, 8)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(80, 24)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "OK"
        '
        'dbcUpdatePasswortNeu
        '
        Me.dbcUpdatePasswortNeu.CommandText = "PRC_UPDATE_BENUTZER_PASSWORT_NEU"
        Me.dbcUpdatePasswortNeu.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdatePasswortNeu.HasResult = False
        Me.dbcUpdatePasswortNeu.Name = "dbcUpdatePasswortNeu"
        Me.dbcUpdatePasswortNeu.Parameters.Add(Me.dbpPasswortNeuId)
        Me.dbcUpdatePasswortNeu.Parameters.Add(Me.dbpPasswortNeuPasswort)
        '
        'dbpPasswortNeuId
        '
        Me.dbpPasswortNeuId.DbType = System.Data.DbType.Int32
        Me.dbpPasswortNeuId.ParameterName = "@id"
        Me.dbpPasswortNeuId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpPasswortNeuId.ValueObject = CType(resources.GetObject("dbpPasswortNeuId.ValueObject"), Object)
        '
        'dbpPasswortNeuPasswort
        '
        Me.dbpPasswortNeuPasswort.ParameterName = "@passwort"
        Me.dbpPasswortNeuPasswort.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpPasswortNeuPasswort.ValueObject = CType(resources.GetObject("dbpPasswortNeuPasswort.ValueObject"), Object)
        '
        'PasswortDialog
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(340, 100)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.panTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "PasswortDialog"
        Me.StartControl = Me.txtPasswort
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "Passwort ändern"
        Me.panTop.ResumeLayout(False)
        Me.panRight.ResumeLayout(False)
        Me.panLeft.ResumeLayout(False)
        Me.panBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
