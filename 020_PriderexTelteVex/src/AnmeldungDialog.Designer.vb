Partial Class AnmeldungDialog
    Inherits Priderex.Control.FormBase

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents lblBenutzer As System.Windows.Forms.Label
    Friend WithEvents lblPasswort As System.Windows.Forms.Label
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents btnLogin As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtBenutzer As Priderex.Control.TextBoxBase
    Friend WithEvents txtPasswort As System.Windows.Forms.TextBox
    Friend WithEvents dbcLogin As Priderex.Common.DbCommand
    Friend WithEvents dtsLogin As Priderex.Common.DbDataSet
    Friend WithEvents dbpPasswortBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbcBenutzer As Priderex.Common.DbCommand
    Friend WithEvents dtsBenutzer As Priderex.Common.DbDataSet
    Friend WithEvents dbpLoginKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpLoginPasswort As Priderex.Common.DbParameter
    Friend WithEvents dbpLoginBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpLoginId As Priderex.Common.DbParameter
    Friend WithEvents dbpLoginBenId As Priderex.Common.DbParameter
    Friend WithEvents dbpLoginAnmZeit As Priderex.Common.DbParameter
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(AnmeldungDialog))
        Me.panTop = New Priderex.Control.PanelBase()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.txtPasswort = New System.Windows.Forms.TextBox()
        Me.txtBenutzer = New Priderex.Control.TextBoxBase()
        Me.panLeft = New System.Windows.Forms.Panel()
        Me.lblBenutzer = New System.Windows.Forms.Label()
        Me.lblPasswort = New System.Windows.Forms.Label()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnLogin = New System.Windows.Forms.Button()
        Me.dbcLogin = New Priderex.Common.DbCommand()
        Me.dbpLoginKurz = New Priderex.Common.DbParameter()
        Me.dbpLoginPasswort = New Priderex.Common.DbParameter()
        Me.dbpLoginId = New Priderex.Common.DbParameter()
        Me.dbpLoginBenId = New Priderex.Common.DbParameter()
        Me.dbpLoginBenKurz = New Priderex.Common.DbParameter()
        Me.dbpLoginAnmZeit = New Priderex.Common.DbParameter()
        Me.dtsLogin = New Priderex.Common.DbDataSet()
        Me.dbcBenutzer = New Priderex.Common.DbCommand()
        Me.dbpPasswortBenKurz = New Priderex.Common.DbParameter()
        Me.dtsBenutzer = New Priderex.Common.DbDataSet()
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
        Me.panTop.Size = New System.Drawing.Size(340, 94)
        Me.panTop.TabIndex = 0
        Me.panTop.ValidateName = "Top"
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.txtPasswort)
        Me.panRight.Controls.Add(Me.txtBenutzer)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(120, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(220, 94)
        Me.panRight.TabIndex = 1
        Me.panRight.ValidateName = "Right"
        '
        'txtPasswort
        '
        Me.txtPasswort.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtPasswort.Location = New System.Drawing.Point(10, 36)
        Me.txtPasswort.MaxLength = 100
        Me.txtPasswort.Name = "txtPasswort"
        Me.txtPasswort.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswort.Size = New System.Drawing.Size(200, 20)
        Me.txtPasswort.TabIndex = 2
        Me.txtPasswort.Text = ""
        '
        'txtBenutzer
        '
        Me.txtBenutzer.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBenutzer.BackColor = System.Drawing.SystemColors.Info
        Me.txtBenutzer.Location = New System.Drawing.Point(10, 6)
        Me.txtBenutzer.MaxLength = 20
        Me.txtBenutzer.Name = "txtBenutzer"
        Me.txtBenutzer.Required = true
        Me.txtBenutzer.Size = New System.Drawing.Size(200, 20)
        Me.txtBenutzer.TabIndex = 1
        Me.txtBenutzer.Text = ""
        Me.txtBenutzer.ValidateName = "Benutzer"
        '
        'panLeft
        '
        Me.panLeft.Controls.Add(Me.lblBenutzer)
        Me.panLeft.Controls.Add(Me.lblPasswort)
        Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
        Me.panLeft.Location = New System.Drawing.Point(0, 0)
        Me.panLeft.Name = "panLeft"
        Me.panLeft.Size = New System.Drawing.Size(120, 94)
        Me.panLeft.TabIndex = 0
        '
        'lblBenutzer
        '
        Me.lblBenutzer.Location = New System.Drawing.Point(10, 10)
        Me.lblBenutzer.Name = "lblBenutzer"
        Me.lblBenutzer.Size = New System.Drawing.Size(100, 13)
        Me.lblBenutzer.TabIndex = 1
        Me.lblBenutzer.Text = "Benutzer"
        '
        'lblPasswort
        '
        Me.lblPasswort.Location = New System.Drawing.Point(10, 40)
        Me.lblPasswort.Name = "lblPasswort"
        Me.lblPasswort.Size = New System.Drawing.Size(100, 13)
        Me.lblPasswort.TabIndex = 2
        Me.lblPasswort.Text = "Passwort"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnLogin)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 60)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(340, 40)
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
        'btnLogin
        '
        Me.btnLogin.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnLogin.Location = New System.Drawing.Point(166, 8)
        Me.btnLogin.Name = "btnLogin"
        Me.btnLogin.Size = New System.Drawing.Size(80, 24)
        Me.btnLogin.TabIndex = 0
        Me.btnLogin.Text = "&Anmelden"
        '
        'dbcLogin
        '
        Me.dbcLogin.CommandText = "PRC_INSERT_ANMELDUNG"
        Me.dbcLogin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcLogin.HasResult = false
        Me.dbcLogin.Name = "dbcLogin"
        Me.dbcLogin.Parameters.Add(Me.dbpLoginKurz)
        Me.dbcLogin.Parameters.Add(Me.dbpLoginPasswort)
        Me.dbcLogin.Parameters.Add(Me.dbpLoginId)
        Me.dbcLogin.Parameters.Add(Me.dbpLoginBenId)
        Me.dbcLogin.Parameters.Add(Me.dbpLoginBenKurz)
        Me.dbcLogin.Parameters.Add(Me.dbpLoginAnmZeit)
        Me.dbcLogin.ShowErrors = false
        Me.dbcLogin.TableName = "ST_ANMELDUNG"
        Me.dbcLogin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpLoginKurz
        '
        Me.dbpLoginKurz.ParameterName = "@kurz"
        Me.dbpLoginKurz.SourceVersion = System.Data.DataRowVersion.[Default]
        '
        'dbpLoginPasswort
        '
        Me.dbpLoginPasswort.ParameterName = "@passwort"
        Me.dbpLoginPasswort.SourceVersion = System.Data.DataRowVersion.[Default]
        '
        'dbpLoginId
        '
        Me.dbpLoginId.DbType = System.Data.DbType.Int32
        Me.dbpLoginId.Direction = System.Data.ParameterDirection.Output
        Me.dbpLoginId.ParameterName = "@id"
        Me.dbpLoginId.SourceVersion = System.Data.DataRowVersion.[Default]
        '
        'dbpLoginBenId
        '
        Me.dbpLoginBenId.DbType = System.Data.DbType.Int32
        Me.dbpLoginBenId.Direction = System.Data.ParameterDirection.Output
        Me.dbpLoginBenId.ParameterName = "@ben_id"
        Me.dbpLoginBenId.SourceVersion = System.Data.DataRowVersion.[Default]
        '
        'dbpLoginBenKurz
        '
        Me.dbpLoginBenKurz.Direction = System.Data.ParameterDirection.Output
        Me.dbpLoginBenKurz.ParameterName = "@ben_kurz"
        Me.dbpLoginBenKurz.Size = 20
        Me.dbpLoginBenKurz.SourceVersion = System.Data.DataRowVersion.[Default]
        '
        'dbpLoginAnmZeit
        '
        Me.dbpLoginAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpLoginAnmZeit.Direction = System.Data.ParameterDirection.Output
        Me.dbpLoginAnmZeit.ParameterName = "@anm_zeit"
        Me.dbpLoginAnmZeit.SourceVersion = System.Data.DataRowVersion.[Default]
        '
        'dtsLogin
        '
        Me.dtsLogin.IndexValue = Nothing
        Me.dtsLogin.Name = "dtsLogin"
        '
        'dbcBenutzer
        '
        Me.dbcBenutzer.CommandText = "select BEN_ID, BEN_KURZ, BEN_MIT_ID, BEN_PASSWORT, BEN_RECHTE from ST_BENUTZER wh" & _
            "ere BEN_KURZ = ? and BEN_STATUS = 'A'"
        Me.dbcBenutzer.Name = "dbcBenutzer"
        Me.dbcBenutzer.Parameters.Add(Me.dbpPasswortBenKurz)
        Me.dbcBenutzer.PrimaryKey = "BEN_ID"
        Me.dbcBenutzer.ShowErrors = false
        Me.dbcBenutzer.TableName = "ST_BENUTZER"
        Me.dbcBenutzer.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpPasswortBenKurz
        '
        Me.dbpPasswortBenKurz.ParameterName = "@ben_kurz"
        Me.dbpPasswortBenKurz.SourceVersion = System.Data.DataRowVersion.[Default]
        '
        'dtsBenutzer
        '
        Me.dtsBenutzer.IndexValue = Nothing
        Me.dtsBenutzer.Name = "dtsBenutzer"
        '
        'AnmeldungDialog
        '
        Me.AcceptButton = Me.btnLogin
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6!, 13!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(340, 100)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.panTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "AnmeldungDialog"
        Me.StartControl = Me.txtBenutzer
        Me.Text = "Anmeldung"
        Me.panTop.ResumeLayout(false)
        Me.panRight.ResumeLayout(false)
        Me.panLeft.ResumeLayout(false)
        Me.panBottom.ResumeLayout(false)
        Me.ResumeLayout(false)

    End Sub
End Class
