<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class SicherungDialog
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
    Friend WithEvents panRight As Priderex.Control.PanelBase
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtOrdner As Priderex.Control.TextBoxBase
    Friend WithEvents lblPath As System.Windows.Forms.Label
    Friend WithEvents btnNo As System.Windows.Forms.Button
    Friend WithEvents lblPrompt As System.Windows.Forms.Label
    Friend WithEvents dbcUpdatePasswortNeu As Priderex.Common.DbCommand
    Friend WithEvents dbpPasswortNeuId As Priderex.Common.DbParameter
    Friend WithEvents btnYes As System.Windows.Forms.Button
    Friend WithEvents btnDatei As Janus.Windows.EditControls.UIButton
    Friend WithEvents picQuestion As System.Windows.Forms.PictureBox
    Friend WithEvents dlgFolder As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents setBackupFolder As DbSetting
    Friend WithEvents barProgress As System.Windows.Forms.ProgressBar
    Friend WithEvents lblProzent As System.Windows.Forms.Label
    Friend WithEvents dbpPasswortNeuPasswort As Priderex.Common.DbParameter

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code edit.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(SicherungDialog))
        Me.panTop = New Priderex.Control.PanelBase()
        Me.panRight = New Priderex.Control.PanelBase()
        Me.lblProzent = New System.Windows.Forms.Label()
        Me.barProgress = New System.Windows.Forms.ProgressBar()
        Me.picQuestion = New System.Windows.Forms.PictureBox()
        Me.btnDatei = New Janus.Windows.EditControls.UIButton()
        Me.lblPath = New System.Windows.Forms.Label()
        Me.lblPrompt = New System.Windows.Forms.Label()
        Me.txtOrdner = New Priderex.Control.TextBoxBase()
        Me.panBottom = New System.Windows.Forms.Panel()
        Me.btnYes = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnNo = New System.Windows.Forms.Button()
        Me.dbcUpdatePasswortNeu = New Priderex.Common.DbCommand()
        Me.dbpPasswortNeuId = New Priderex.Common.DbParameter()
        Me.dbpPasswortNeuPasswort = New Priderex.Common.DbParameter()
        Me.dlgFolder = New System.Windows.Forms.FolderBrowserDialog()
        Me.setBackupFolder = New Priderex.TelteVex.Database.DbSetting()
        Me.panTop.SuspendLayout()
        Me.panRight.SuspendLayout()
        CType(Me.picQuestion, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'panTop
        '
        Me.panTop.Controls.Add(Me.panRight)
        Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
        Me.panTop.Location = New System.Drawing.Point(0, 0)
        Me.panTop.Name = "panTop"
        Me.panTop.Size = New System.Drawing.Size(434, 94)
        Me.panTop.TabIndex = 0
        Me.panTop.ValidateName = "Top"
        '
        'panRight
        '
        Me.panRight.Controls.Add(Me.lblProzent)
        Me.panRight.Controls.Add(Me.barProgress)
        Me.panRight.Controls.Add(Me.picQuestion)
        Me.panRight.Controls.Add(Me.btnDatei)
        Me.panRight.Controls.Add(Me.lblPath)
        Me.panRight.Controls.Add(Me.lblPrompt)
        Me.panRight.Controls.Add(Me.txtOrdner)
        Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panRight.Location = New System.Drawing.Point(0, 0)
        Me.panRight.Name = "panRight"
        Me.panRight.Size = New System.Drawing.Size(434, 94)
        Me.panRight.TabIndex = 0
        Me.panRight.ValidateName = "Right"
        '
        'lblProzent
        '
        Me.lblProzent.AutoSize = True
        Me.lblProzent.Location = New System.Drawing.Point(342, 79)
        Me.lblProzent.Name = "lblProzent"
        Me.lblProzent.Size = New System.Drawing.Size(24, 13)
        Me.lblProzent.TabIndex = 5
        Me.lblProzent.Text = "0 %"
        Me.lblProzent.Visible = False
        '
        'barProgress
        '
        Me.barProgress.Location = New System.Drawing.Point(56, 78)
        Me.barProgress.Name = "barProgress"
        Me.barProgress.Size = New System.Drawing.Size(280, 14)
        Me.barProgress.Style = System.Windows.Forms.ProgressBarStyle.Continuous
        Me.barProgress.TabIndex = 4
        Me.barProgress.Visible = False
        '
        'picQuestion
        '
        Me.picQuestion.Image = CType(resources.GetObject("picQuestion.Image"), System.Drawing.Image)
        Me.picQuestion.InitialImage = Nothing
        Me.picQuestion.Location = New System.Drawing.Point(9, 7)
        Me.picQuestion.Name = "picQuestion"
        Me.picQuestion.Size = New System.Drawing.Size(40, 40)
        Me.picQuestion.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.picQuestion.TabIndex = 3
        Me.picQuestion.TabStop = False
        '
        'btnDatei
        '
        Me.btnDatei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDatei.Appearance = Janus.Windows.UI.Appearance.FlatBorderless
        Me.btnDatei.Location = New System.Drawing.Point(342, 52)
        Me.btnDatei.Name = "btnDatei"
        Me.btnDatei.Size = New System.Drawing.Size(80, 20)
        Me.btnDatei.TabIndex = 3
        Me.btnDatei.Text = "Auswählen..."
        '
        'lblPath
        '
        Me.lblPath.Location = New System.Drawing.Point(10, 55)
        Me.lblPath.Name = "lblPath"
        Me.lblPath.Size = New System.Drawing.Size(40, 13)
        Me.lblPath.TabIndex = 1
        Me.lblPath.Text = "Ordner"
        '
        'lblPrompt
        '
        Me.lblPrompt.Location = New System.Drawing.Point(55, 19)
        Me.lblPrompt.Name = "lblPrompt"
        Me.lblPrompt.Size = New System.Drawing.Size(322, 13)
        Me.lblPrompt.TabIndex = 0
        Me.lblPrompt.Text = "Wollen Sie eine Datensicherung durchführen?"
        '
        'txtOrdner
        '
        Me.txtOrdner.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtOrdner.BackColor = System.Drawing.SystemColors.Info
        Me.txtOrdner.Location = New System.Drawing.Point(56, 52)
        Me.txtOrdner.MaxLength = 260
        Me.txtOrdner.Name = "txtOrdner"
        Me.txtOrdner.Required = True
        Me.txtOrdner.Size = New System.Drawing.Size(280, 20)
        Me.txtOrdner.TabIndex = 2
        Me.txtOrdner.ValidateName = "Ordner"
        '
        'panBottom
        '
        Me.panBottom.Controls.Add(Me.btnYes)
        Me.panBottom.Controls.Add(Me.btnCancel)
        Me.panBottom.Controls.Add(Me.btnNo)
        Me.panBottom.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.panBottom.Location = New System.Drawing.Point(0, 94)
        Me.panBottom.Name = "panBottom"
        Me.panBottom.Size = New System.Drawing.Size(434, 36)
        Me.panBottom.TabIndex = 0
        '
        'btnYes
        '
        Me.btnYes.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnYes.Location = New System.Drawing.Point(85, 6)
        Me.btnYes.Name = "btnYes"
        Me.btnYes.Size = New System.Drawing.Size(80, 24)
        Me.btnYes.TabIndex = 0
        Me.btnYes.Text = "&Ja"
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(257, 6)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "Abbrechen"
        '
        'btnNo
        '
        Me.btnNo.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNo.Location = New System.Drawing.Point(171, 6)
        Me.btnNo.Name = "btnNo"
        Me.btnNo.Size = New System.Drawing.Size(80, 24)
        Me.btnNo.TabIndex = 1
        Me.btnNo.Text = "&Nein"
        '
        'dbcUpdatePasswortNeu
        '
        Me.dbcUpdatePasswortNeu.CommandText = "PRC_UPDATE_BENUTZER_PASSWORT_NEU"
        Me.dbcUpdatePasswortNeu.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcUpdatePasswortNeu.HasResult = False
        Me.dbcUpdatePasswortNeu.Name = "dbcUpdatePasswortNeu"
        Me.dbcUpdatePasswortNeu.Parameters.Add(Me.dbpPasswortNeuId)
        Me.dbcUpdatePasswortNeu.Parameters.Add(Me.dbpPasswortNeuPasswort)
        Me.dbcUpdatePasswortNeu.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpPasswortNeuId
        '
        Me.dbpPasswortNeuId.DbType = System.Data.DbType.Int32
        Me.dbpPasswortNeuId.ParameterName = "@id"
        '
        'dbpPasswortNeuPasswort
        '
        Me.dbpPasswortNeuPasswort.ParameterName = "@passwort"
        '
        'setBackupFolder
        '
        Me.setBackupFolder.Group = "Global"
        Me.setBackupFolder.SettingName = "BackupFolder"
        '
        'SicherungDialog
        '
        Me.AcceptButton = Me.btnYes
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(434, 130)
        Me.Controls.Add(Me.panBottom)
        Me.Controls.Add(Me.panTop)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "SicherungDialog"
        Me.Text = "Datensicherung"
        Me.panTop.ResumeLayout(False)
        Me.panRight.ResumeLayout(False)
        Me.panRight.PerformLayout()
        CType(Me.picQuestion, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panBottom.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
