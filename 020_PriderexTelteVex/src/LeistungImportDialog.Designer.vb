<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LeistungImportDialog
  Inherits Priderex.Control.FormBase

  'Form überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
  <System.Diagnostics.DebuggerNonUserCode()> _
  Protected Overrides Sub Dispose(disposing As Boolean)
    If disposing AndAlso components IsNot Nothing Then
      components.Dispose()
    End If
    MyBase.Dispose(disposing)
  End Sub

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  Friend WithEvents panData As System.Windows.Forms.Panel
  Friend WithEvents lblText As System.Windows.Forms.Label
  Friend WithEvents chkPhysio As Priderex.Control.CheckBoxBase
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents chkLogo As Priderex.Control.CheckBoxBase
  Friend WithEvents chkErgo As Priderex.Control.CheckBoxBase
  Friend WithEvents dbcCreate As Priderex.Common.DbCommand
  Friend WithEvents dbpCreatePhysio As Priderex.Common.DbParameter
  Friend WithEvents dbpCreateLogo As Priderex.Common.DbParameter
  Friend WithEvents dbpCreateErgo As Priderex.Common.DbParameter
  Friend WithEvents dbpCreateBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpCreateAnmZeit As Priderex.Common.DbParameter

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LeistungImportDialog))
    Me.panData = New System.Windows.Forms.Panel()
    Me.chkErgo = New Priderex.Control.CheckBoxBase()
    Me.chkLogo = New Priderex.Control.CheckBoxBase()
    Me.btnCancel = New System.Windows.Forms.Button()
    Me.btnOK = New System.Windows.Forms.Button()
    Me.chkPhysio = New Priderex.Control.CheckBoxBase()
    Me.lblText = New System.Windows.Forms.Label()
    Me.dbcCreate = New Priderex.Common.DbCommand()
    Me.dbpCreateBenKurz = New Priderex.Common.DbParameter()
    Me.dbpCreateAnmZeit = New Priderex.Common.DbParameter()
    Me.dbpCreatePhysio = New Priderex.Common.DbParameter()
    Me.dbpCreateLogo = New Priderex.Common.DbParameter()
    Me.dbpCreateErgo = New Priderex.Common.DbParameter()
    Me.panData.SuspendLayout()
    Me.SuspendLayout()
    '
    'panData
    '
    Me.panData.Controls.Add(Me.chkErgo)
    Me.panData.Controls.Add(Me.chkLogo)
    Me.panData.Controls.Add(Me.btnCancel)
    Me.panData.Controls.Add(Me.btnOK)
    Me.panData.Controls.Add(Me.chkPhysio)
    Me.panData.Controls.Add(Me.lblText)
    Me.panData.Dock = System.Windows.Forms.DockStyle.Fill
    Me.panData.Location = New System.Drawing.Point(0, 0)
    Me.panData.Name = "panData"
    Me.panData.Size = New System.Drawing.Size(314, 150)
    Me.panData.TabIndex = 0
    '
    'chkErgo
    '
    Me.chkErgo.Location = New System.Drawing.Point(206, 82)
    Me.chkErgo.Name = "chkErgo"
    Me.chkErgo.Size = New System.Drawing.Size(88, 16)
    Me.chkErgo.TabIndex = 3
    Me.chkErgo.Text = "Ergotherapie"
    '
    'chkLogo
    '
    Me.chkLogo.Location = New System.Drawing.Point(119, 82)
    Me.chkLogo.Name = "chkLogo"
    Me.chkLogo.Size = New System.Drawing.Size(76, 16)
    Me.chkLogo.TabIndex = 2
    Me.chkLogo.Text = "Logopädie"
    '
    'btnCancel
    '
    Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
    Me.btnCancel.Location = New System.Drawing.Point(160, 118)
    Me.btnCancel.Name = "btnCancel"
    Me.btnCancel.Size = New System.Drawing.Size(80, 24)
    Me.btnCancel.TabIndex = 5
    Me.btnCancel.Text = "Abbrechen"
    '
    'btnOK
    '
    Me.btnOK.Location = New System.Drawing.Point(74, 118)
    Me.btnOK.Name = "btnOK"
    Me.btnOK.Size = New System.Drawing.Size(80, 24)
    Me.btnOK.TabIndex = 4
    Me.btnOK.Text = "OK"
    '
    'chkPhysio
    '
    Me.chkPhysio.Location = New System.Drawing.Point(12, 82)
    Me.chkPhysio.Name = "chkPhysio"
    Me.chkPhysio.Size = New System.Drawing.Size(98, 16)
    Me.chkPhysio.TabIndex = 1
    Me.chkPhysio.Text = "Physiotherapie"
    '
    'lblText
    '
    Me.lblText.Location = New System.Drawing.Point(10, 10)
    Me.lblText.Name = "lblText"
    Me.lblText.Size = New System.Drawing.Size(294, 54)
    Me.lblText.TabIndex = 0
    Me.lblText.Text = "Es sind noch keine Leistungen vorhanden. Wählen Sie einen oder mehrere der angege" &
    "benen Leistungskataloge aus und klicken Sie auf OK, um die Leistungen zu importi" &
    "eren."
    '
    'dbcCreate
    '
    Me.dbcCreate.CommandText = "PRC_CREATE_LEISTUNG"
    Me.dbcCreate.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcCreate.HasResult = False
    Me.dbcCreate.Name = "dbcCreate"
    Me.dbcCreate.Parameters.Add(Me.dbpCreateBenKurz)
    Me.dbcCreate.Parameters.Add(Me.dbpCreateAnmZeit)
    Me.dbcCreate.Parameters.Add(Me.dbpCreatePhysio)
    Me.dbcCreate.Parameters.Add(Me.dbpCreateLogo)
    Me.dbcCreate.Parameters.Add(Me.dbpCreateErgo)
    Me.dbcCreate.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dbpCreateBenKurz
    '
    Me.dbpCreateBenKurz.ParameterName = "@ben_kurz"
    '
    'dbpCreateAnmZeit
    '
    Me.dbpCreateAnmZeit.DbType = System.Data.DbType.DateTime
    Me.dbpCreateAnmZeit.ParameterName = "@anm_zeit"
    '
    'dbpCreatePhysio
    '
    Me.dbpCreatePhysio.DbType = System.Data.DbType.Boolean
    Me.dbpCreatePhysio.ParameterName = "@physio"
    '
    'dbpCreateLogo
    '
    Me.dbpCreateLogo.DbType = System.Data.DbType.Byte
    Me.dbpCreateLogo.ParameterName = "@logo"
    '
    'dbpCreateErgo
    '
    Me.dbpCreateErgo.DbType = System.Data.DbType.Boolean
    Me.dbpCreateErgo.ParameterName = "@ergo"
    '
    'LeistungImportDialog
    '
    Me.AcceptButton = Me.btnOK
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnCancel
    Me.ClientSize = New System.Drawing.Size(314, 150)
    Me.Controls.Add(Me.panData)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.Name = "LeistungImportDialog"
    Me.Text = "Leistungen importieren"
    Me.panData.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
