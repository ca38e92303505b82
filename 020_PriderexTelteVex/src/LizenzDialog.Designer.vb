Partial Class LizenzDialog
  Inherits Priderex.Control.DialogBase

  'Hinweis: Die Prozedur Dispose ist für den Windows Form-Designer erforderlich.
  'Benutzen Sie den Windows Form-Designer, um die Prozedur zu bearbeiten.
  'Bearbeiten Sie die Prozedur nicht mit dem Code-Editor.

  Protected Overrides Sub Dispose(ByVal disposing As Boolean)
    If disposing Then
      If Not components Is Nothing Then
        components.Dispose()
      End If
    End If
    MyBase.Dispose(disposing)
  End Sub

  Private components As System.ComponentModel.IContainer

  Friend WithEvents lbLizenzcode As System.Windows.Forms.Label
  Friend WithEvents lblKurz As System.Windows.Forms.Label
  Friend WithEvents txtKurz As Priderex.Control.TextBoxBase
  Friend WithEvents lblProduktcode As System.Windows.Forms.Label
  Friend WithEvents panTop As Priderex.Control.PanelBase
  Friend WithEvents panLeft As System.Windows.Forms.Panel
  Friend WithEvents panRight As Priderex.Control.PanelBase
  Friend WithEvents txtProduktcode2 As Priderex.Control.TextBoxBase
  Friend WithEvents txtProduktcode As System.Windows.Forms.Label
  Friend WithEvents txtLizenzcode As Priderex.Control.TextBoxBase
  Friend WithEvents lblMonatJahr As System.Windows.Forms.Label
  Friend WithEvents lblMitarbeiter As System.Windows.Forms.Label
  Friend WithEvents lblBenutzer As System.Windows.Forms.Label
  Friend WithEvents lblLizenzdaten As System.Windows.Forms.Label
  Friend WithEvents numMitarbeiter As Priderex.Control.IntegerUpDownBase
  Friend WithEvents numBenutzer As Priderex.Control.IntegerUpDownBase
  Friend WithEvents panLizenzdaten As System.Windows.Forms.Panel
  Friend WithEvents calMonatJahr As Priderex.Control.CalendarComboBase
  Friend WithEvents dbcLoad As Priderex.Common.DbCommand
  Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
  Friend WithEvents dtsLizenz As Priderex.Common.DbDataSet
  Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
  Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateId As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateName As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateLizenzcode As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateJahr As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateMonat As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateRessourcen As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateBenutzer As Priderex.Common.DbParameter
  Friend WithEvents dbpUpdateText As Priderex.Common.DbParameter
  Friend WithEvents btnOnline As Button
  Friend WithEvents lblAssistenz As Label
  Friend WithEvents lblAssistenz2 As Label
  Friend WithEvents lblAblauftext As Label

  'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
  'Das Bearbeiten ist mit dem Windows Form-Designer möglich.
  'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
  <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(LizenzDialog))
    Me.lblKurz = New System.Windows.Forms.Label()
    Me.txtKurz = New Priderex.Control.TextBoxBase()
    Me.lblProduktcode = New System.Windows.Forms.Label()
    Me.txtProduktcode2 = New Priderex.Control.TextBoxBase()
    Me.txtProduktcode = New System.Windows.Forms.Label()
    Me.lbLizenzcode = New System.Windows.Forms.Label()
    Me.txtLizenzcode = New Priderex.Control.TextBoxBase()
    Me.lblMonatJahr = New System.Windows.Forms.Label()
    Me.lblMitarbeiter = New System.Windows.Forms.Label()
    Me.lblBenutzer = New System.Windows.Forms.Label()
    Me.panTop = New Priderex.Control.PanelBase()
    Me.panRight = New Priderex.Control.PanelBase()
    Me.panLizenzdaten = New System.Windows.Forms.Panel()
    Me.numBenutzer = New Priderex.Control.IntegerUpDownBase()
    Me.numMitarbeiter = New Priderex.Control.IntegerUpDownBase()
    Me.calMonatJahr = New Priderex.Control.CalendarComboBase()
    Me.panLeft = New System.Windows.Forms.Panel()
    Me.lblLizenzdaten = New System.Windows.Forms.Label()
    Me.dbcLoad = New Priderex.Common.DbCommand()
    Me.dbpLoadId = New Priderex.Common.DbParameter()
    Me.dtsLizenz = New Priderex.Common.DbDataSet()
    Me.dbcUpdate = New Priderex.Common.DbCommand()
    Me.dbpUpdateBenKurz = New Priderex.Common.DbParameter()
    Me.dbpUpdateAnmZeit = New Priderex.Common.DbParameter()
    Me.dbpUpdateId = New Priderex.Common.DbParameter()
    Me.dbpUpdateKurz = New Priderex.Common.DbParameter()
    Me.dbpUpdateName = New Priderex.Common.DbParameter()
    Me.dbpUpdateLizenzcode = New Priderex.Common.DbParameter()
    Me.dbpUpdateJahr = New Priderex.Common.DbParameter()
    Me.dbpUpdateMonat = New Priderex.Common.DbParameter()
    Me.dbpUpdateRessourcen = New Priderex.Common.DbParameter()
    Me.dbpUpdateBenutzer = New Priderex.Common.DbParameter()
    Me.dbpUpdateText = New Priderex.Common.DbParameter()
    Me.lblAblauftext = New System.Windows.Forms.Label()
    Me.btnOnline = New System.Windows.Forms.Button()
    Me.lblAssistenz = New System.Windows.Forms.Label()
    Me.lblAssistenz2 = New System.Windows.Forms.Label()
    Me.panTop.SuspendLayout()
    Me.panRight.SuspendLayout()
    Me.panLizenzdaten.SuspendLayout()
    Me.panLeft.SuspendLayout()
    Me.SuspendLayout()
    '
    'barCommand
    '
    Me.barCommand.Size = New System.Drawing.Size(332, 26)
    Me.barCommand.TabIndex = 0
    '
    'imlCommand
    '
    Me.imlCommand.ImageStream = CType(resources.GetObject("imlCommand.ImageStream"), System.Windows.Forms.ImageListStreamer)
    Me.imlCommand.Images.SetKeyName(0, "Speichern.ico")
    Me.imlCommand.Images.SetKeyName(1, "Loeschen.ico")
    Me.imlCommand.Images.SetKeyName(2, "Frage.ico")
    '
    'lblKurz
    '
    Me.lblKurz.Location = New System.Drawing.Point(10, 10)
    Me.lblKurz.Name = "lblKurz"
    Me.lblKurz.Size = New System.Drawing.Size(100, 13)
    Me.lblKurz.TabIndex = 0
    Me.lblKurz.Text = "Kunden-Nr."
    '
    'txtKurz
    '
    Me.txtKurz.BackColor = System.Drawing.SystemColors.Info
    Me.txtKurz.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.txtKurz.Location = New System.Drawing.Point(10, 6)
    Me.txtKurz.MaxLength = 20
    Me.txtKurz.Name = "txtKurz"
    Me.txtKurz.Required = True
    Me.txtKurz.Size = New System.Drawing.Size(120, 20)
    Me.txtKurz.TabIndex = 0
    Me.txtKurz.ValidateName = "Kunden-Nr."
    '
    'lblProduktcode
    '
    Me.lblProduktcode.Location = New System.Drawing.Point(10, 40)
    Me.lblProduktcode.Name = "lblProduktcode"
    Me.lblProduktcode.Size = New System.Drawing.Size(100, 13)
    Me.lblProduktcode.TabIndex = 1
    Me.lblProduktcode.Text = "Produktcode"
    '
    'txtProduktcode2
    '
    Me.txtProduktcode2.BackColor = System.Drawing.SystemColors.Window
    Me.txtProduktcode2.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.txtProduktcode2.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtProduktcode2.Location = New System.Drawing.Point(10, 36)
    Me.txtProduktcode2.MaxLength = 8
    Me.txtProduktcode2.Name = "txtProduktcode2"
    Me.txtProduktcode2.Size = New System.Drawing.Size(120, 22)
    Me.txtProduktcode2.TabIndex = 2
    Me.txtProduktcode2.ValidateName = "Produktcode2"
    Me.txtProduktcode2.Visible = False
    '
    'txtProduktcode
    '
    Me.txtProduktcode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.txtProduktcode.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtProduktcode.Location = New System.Drawing.Point(10, 36)
    Me.txtProduktcode.Name = "txtProduktcode"
    Me.txtProduktcode.Size = New System.Drawing.Size(120, 20)
    Me.txtProduktcode.TabIndex = 1
    Me.txtProduktcode.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lbLizenzcode
    '
    Me.lbLizenzcode.Location = New System.Drawing.Point(10, 180)
    Me.lbLizenzcode.Name = "lbLizenzcode"
    Me.lbLizenzcode.Size = New System.Drawing.Size(100, 13)
    Me.lbLizenzcode.TabIndex = 3
    Me.lbLizenzcode.Text = "Lizenzcode"
    '
    'txtLizenzcode
    '
    Me.txtLizenzcode.BackColor = System.Drawing.SystemColors.Info
    Me.txtLizenzcode.CharacterCasing = System.Windows.Forms.CharacterCasing.Upper
    Me.txtLizenzcode.Font = New System.Drawing.Font("Courier New", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.txtLizenzcode.Location = New System.Drawing.Point(10, 176)
    Me.txtLizenzcode.MaxLength = 8
    Me.txtLizenzcode.Name = "txtLizenzcode"
    Me.txtLizenzcode.Required = True
    Me.txtLizenzcode.Size = New System.Drawing.Size(120, 22)
    Me.txtLizenzcode.TabIndex = 4
    Me.txtLizenzcode.ValidateName = "Lizenzcode"
    '
    'lblMonatJahr
    '
    Me.lblMonatJahr.Location = New System.Drawing.Point(10, 12)
    Me.lblMonatJahr.Name = "lblMonatJahr"
    Me.lblMonatJahr.Size = New System.Drawing.Size(70, 13)
    Me.lblMonatJahr.TabIndex = 0
    Me.lblMonatJahr.Text = "Monat, Jahr"
    '
    'lblMitarbeiter
    '
    Me.lblMitarbeiter.Location = New System.Drawing.Point(10, 42)
    Me.lblMitarbeiter.Name = "lblMitarbeiter"
    Me.lblMitarbeiter.Size = New System.Drawing.Size(70, 13)
    Me.lblMitarbeiter.TabIndex = 2
    Me.lblMitarbeiter.Text = "Mitarbeiter"
    '
    'lblBenutzer
    '
    Me.lblBenutzer.Location = New System.Drawing.Point(10, 72)
    Me.lblBenutzer.Name = "lblBenutzer"
    Me.lblBenutzer.Size = New System.Drawing.Size(70, 13)
    Me.lblBenutzer.TabIndex = 4
    Me.lblBenutzer.Text = "Netzwerk"
    '
    'panTop
    '
    Me.panTop.Controls.Add(Me.panRight)
    Me.panTop.Controls.Add(Me.panLeft)
    Me.panTop.Dock = System.Windows.Forms.DockStyle.Top
    Me.panTop.Location = New System.Drawing.Point(0, 26)
    Me.panTop.Name = "panTop"
    Me.panTop.Size = New System.Drawing.Size(332, 208)
    Me.panTop.TabIndex = 36
    Me.panTop.ValidateName = "Top"
    '
    'panRight
    '
    Me.panRight.Controls.Add(Me.panLizenzdaten)
    Me.panRight.Controls.Add(Me.txtKurz)
    Me.panRight.Controls.Add(Me.txtProduktcode)
    Me.panRight.Controls.Add(Me.txtProduktcode2)
    Me.panRight.Controls.Add(Me.txtLizenzcode)
    Me.panRight.Dock = System.Windows.Forms.DockStyle.Fill
    Me.panRight.Location = New System.Drawing.Point(120, 0)
    Me.panRight.Name = "panRight"
    Me.panRight.Size = New System.Drawing.Size(212, 208)
    Me.panRight.TabIndex = 1
    Me.panRight.ValidateName = "Right"
    '
    'panLizenzdaten
    '
    Me.panLizenzdaten.BackColor = System.Drawing.SystemColors.ControlLightLight
    Me.panLizenzdaten.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.panLizenzdaten.Controls.Add(Me.numBenutzer)
    Me.panLizenzdaten.Controls.Add(Me.numMitarbeiter)
    Me.panLizenzdaten.Controls.Add(Me.calMonatJahr)
    Me.panLizenzdaten.Controls.Add(Me.lblMonatJahr)
    Me.panLizenzdaten.Controls.Add(Me.lblMitarbeiter)
    Me.panLizenzdaten.Controls.Add(Me.lblBenutzer)
    Me.panLizenzdaten.Location = New System.Drawing.Point(10, 66)
    Me.panLizenzdaten.Name = "panLizenzdaten"
    Me.panLizenzdaten.Size = New System.Drawing.Size(192, 100)
    Me.panLizenzdaten.TabIndex = 3
    '
    'numBenutzer
    '
    Me.numBenutzer.AutoScrollMargin = New System.Drawing.Size(0, 0)
    Me.numBenutzer.AutoScrollMinSize = New System.Drawing.Size(0, 0)
    Me.numBenutzer.Location = New System.Drawing.Point(90, 68)
    Me.numBenutzer.Maximum = 999
    Me.numBenutzer.Name = "numBenutzer"
    Me.numBenutzer.Size = New System.Drawing.Size(60, 20)
    Me.numBenutzer.TabIndex = 5
    Me.numBenutzer.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
    Me.numBenutzer.ValidateName = "Benutzer"
    '
    'numMitarbeiter
    '
    Me.numMitarbeiter.AutoScrollMargin = New System.Drawing.Size(0, 0)
    Me.numMitarbeiter.AutoScrollMinSize = New System.Drawing.Size(0, 0)
    Me.numMitarbeiter.Location = New System.Drawing.Point(90, 38)
    Me.numMitarbeiter.Maximum = 999
    Me.numMitarbeiter.Name = "numMitarbeiter"
    Me.numMitarbeiter.NullBehavior = Janus.Windows.GridEX.NumericEditNullBehavior.Zero
    Me.numMitarbeiter.Size = New System.Drawing.Size(60, 20)
    Me.numMitarbeiter.TabIndex = 3
    Me.numMitarbeiter.TextAlignment = Janus.Windows.GridEX.TextAlignment.Far
    Me.numMitarbeiter.ValidateName = "Mitarbeiter"
    '
    'calMonatJahr
    '
    Me.calMonatJahr.CustomFormat = "MM.yyyy"
    Me.calMonatJahr.DateFormat = Janus.Windows.CalendarCombo.DateFormat.CustomFormat
    Me.calMonatJahr.DropDownCalendar.FirstMonth = New Date(2018, 11, 1, 0, 0, 0, 0)
    Me.calMonatJahr.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
    Me.calMonatJahr.DropDownCalendar.Name = ""
    Me.calMonatJahr.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
    Me.calMonatJahr.DropDownCalendar.TabIndex = 0
    Me.calMonatJahr.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
    Me.calMonatJahr.IsNullDate = True
    Me.calMonatJahr.Location = New System.Drawing.Point(90, 8)
    Me.calMonatJahr.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
    Me.calMonatJahr.MaxValue = New Date(CType(0, Long))
    Me.calMonatJahr.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
    Me.calMonatJahr.MinValue = New Date(CType(0, Long))
    Me.calMonatJahr.Name = "calMonatJahr"
    Me.calMonatJahr.Nullable = True
    Me.calMonatJahr.NullButtonText = "Kein"
    Me.calMonatJahr.ShowDropDown = False
    Me.calMonatJahr.ShowUpDown = True
    Me.calMonatJahr.Size = New System.Drawing.Size(84, 20)
    Me.calMonatJahr.TabIndex = 1
    Me.calMonatJahr.TodayButtonText = "Heute"
    Me.calMonatJahr.ValidateName = "CalendarComboBase1"
    Me.calMonatJahr.ValueFixed = False
    '
    'panLeft
    '
    Me.panLeft.Controls.Add(Me.lblLizenzdaten)
    Me.panLeft.Controls.Add(Me.lblKurz)
    Me.panLeft.Controls.Add(Me.lblProduktcode)
    Me.panLeft.Controls.Add(Me.lbLizenzcode)
    Me.panLeft.Dock = System.Windows.Forms.DockStyle.Left
    Me.panLeft.Location = New System.Drawing.Point(0, 0)
    Me.panLeft.Name = "panLeft"
    Me.panLeft.Size = New System.Drawing.Size(120, 208)
    Me.panLeft.TabIndex = 0
    '
    'lblLizenzdaten
    '
    Me.lblLizenzdaten.Location = New System.Drawing.Point(10, 70)
    Me.lblLizenzdaten.Name = "lblLizenzdaten"
    Me.lblLizenzdaten.Size = New System.Drawing.Size(100, 13)
    Me.lblLizenzdaten.TabIndex = 2
    Me.lblLizenzdaten.Text = "Lizenzdaten"
    '
    'dbcLoad
    '
    Me.dbcLoad.CommandText = "select * from ST_LIZENZ where LIZ_ID = ?"
    Me.dbcLoad.Name = "dbcLoad"
    Me.dbcLoad.Parameters.Add(Me.dbpLoadId)
    Me.dbcLoad.PrimaryKey = "LIZ_ID"
    Me.dbcLoad.TableName = "ST_LIZENZ"
    Me.dbcLoad.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dbpLoadId
    '
    Me.dbpLoadId.DbType = System.Data.DbType.Int32
    Me.dbpLoadId.ParameterName = "@id"
    '
    'dtsLizenz
    '
    Me.dtsLizenz.IndexValue = Nothing
    Me.dtsLizenz.Name = "dtsLizenz"
    '
    'dbcUpdate
    '
    Me.dbcUpdate.CommandText = "PRC_UPDATE_LIZENZ"
    Me.dbcUpdate.CommandType = System.Data.CommandType.StoredProcedure
    Me.dbcUpdate.HasResult = False
    Me.dbcUpdate.Name = "dbcUpdate"
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenKurz)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateAnmZeit)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateId)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateKurz)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateName)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateLizenzcode)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateJahr)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateMonat)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateRessourcen)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateBenutzer)
    Me.dbcUpdate.Parameters.Add(Me.dbpUpdateText)
    Me.dbcUpdate.UpdatedRowSource = System.Data.UpdateRowSource.None
    '
    'dbpUpdateBenKurz
    '
    Me.dbpUpdateBenKurz.ParameterName = "@ben_kurz"
    '
    'dbpUpdateAnmZeit
    '
    Me.dbpUpdateAnmZeit.DbType = System.Data.DbType.DateTime
    Me.dbpUpdateAnmZeit.ParameterName = "@anm_zeit"
    '
    'dbpUpdateId
    '
    Me.dbpUpdateId.DbType = System.Data.DbType.Int32
    Me.dbpUpdateId.ParameterName = "@id"
    '
    'dbpUpdateKurz
    '
    Me.dbpUpdateKurz.ParameterName = "@kurz"
    '
    'dbpUpdateName
    '
    Me.dbpUpdateName.ParameterName = "@name"
    '
    'dbpUpdateLizenzcode
    '
    Me.dbpUpdateLizenzcode.ParameterName = "@lizenzcode"
    '
    'dbpUpdateJahr
    '
    Me.dbpUpdateJahr.DbType = System.Data.DbType.Int32
    Me.dbpUpdateJahr.ParameterName = "@jahr"
    '
    'dbpUpdateMonat
    '
    Me.dbpUpdateMonat.DbType = System.Data.DbType.Int32
    Me.dbpUpdateMonat.ParameterName = "@monat"
    '
    'dbpUpdateRessourcen
    '
    Me.dbpUpdateRessourcen.DbType = System.Data.DbType.Int32
    Me.dbpUpdateRessourcen.ParameterName = "@ressourcen"
    '
    'dbpUpdateBenutzer
    '
    Me.dbpUpdateBenutzer.DbType = System.Data.DbType.Int32
    Me.dbpUpdateBenutzer.ParameterName = "@benutzer"
    '
    'dbpUpdateText
    '
    Me.dbpUpdateText.ParameterName = "@text"
    '
    'lblAblauftext
    '
    Me.lblAblauftext.BackColor = System.Drawing.SystemColors.Control
    Me.lblAblauftext.Location = New System.Drawing.Point(10, 238)
    Me.lblAblauftext.Name = "lblAblauftext"
    Me.lblAblauftext.Size = New System.Drawing.Size(312, 13)
    Me.lblAblauftext.TabIndex = 37
    '
    'btnOnline
    '
    Me.btnOnline.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnOnline.Location = New System.Drawing.Point(8, 299)
    Me.btnOnline.Name = "btnOnline"
    Me.btnOnline.Size = New System.Drawing.Size(180, 24)
    Me.btnOnline.TabIndex = 38
    Me.btnOnline.Text = "Lizenzcode automatisch einlesen"
    '
    'lblAssistenz
    '
    Me.lblAssistenz.BackColor = System.Drawing.SystemColors.Control
    Me.lblAssistenz.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblAssistenz.Location = New System.Drawing.Point(10, 257)
    Me.lblAssistenz.Name = "lblAssistenz"
    Me.lblAssistenz.Size = New System.Drawing.Size(312, 13)
    Me.lblAssistenz.TabIndex = 39
    Me.lblAssistenz.Text = "Bei Lizenzfragen oder Problemen melden Sie sich bitte bei"
    '
    'lblAssistenz2
    '
    Me.lblAssistenz2.BackColor = System.Drawing.SystemColors.Control
    Me.lblAssistenz2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.lblAssistenz2.Location = New System.Drawing.Point(10, 276)
    Me.lblAssistenz2.Name = "lblAssistenz2"
    Me.lblAssistenz2.Size = New System.Drawing.Size(312, 13)
    Me.lblAssistenz2.TabIndex = 40
    Me.lblAssistenz2.Text = "unserer Vertriebsassistenz unter: 0800 5550123."
    '
    'LizenzDialog
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.ClientSize = New System.Drawing.Size(332, 331)
    Me.Controls.Add(Me.lblAssistenz2)
    Me.Controls.Add(Me.lblAssistenz)
    Me.Controls.Add(Me.btnOnline)
    Me.Controls.Add(Me.lblAblauftext)
    Me.Controls.Add(Me.panTop)
    Me.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
    Me.MinimumSize = New System.Drawing.Size(348, 335)
    Me.Name = "LizenzDialog"
    Me.Text = "Lizenzierung"
    Me.Controls.SetChildIndex(Me.barCommand, 0)
    Me.Controls.SetChildIndex(Me.panTop, 0)
    Me.Controls.SetChildIndex(Me.lblAblauftext, 0)
    Me.Controls.SetChildIndex(Me.btnOnline, 0)
    Me.Controls.SetChildIndex(Me.lblAssistenz, 0)
    Me.Controls.SetChildIndex(Me.lblAssistenz2, 0)
    Me.panTop.ResumeLayout(False)
    Me.panRight.ResumeLayout(False)
    Me.panRight.PerformLayout()
    Me.panLizenzdaten.ResumeLayout(False)
    Me.panLeft.ResumeLayout(False)
    Me.ResumeLayout(False)

  End Sub

End Class
