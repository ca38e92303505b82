Partial Class AuslastungForm
   Inherits System.Windows.Forms.Form

#Region " Windows Form-Designer generierter Code "

   Protected Overrides Sub Dispose(ByVal disposing As Boolean)
      If disposing AndAlso components IsNot Nothing Then
         components.Dispose()
      End If
      MyBase.Dispose(disposing)
   End Sub

   Private components As System.ComponentModel.IContainer

   'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
   'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
   'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
   Friend WithEvents grdAuslastung As DevExpress.XtraPivotGrid.PivotGridControl
   Friend WithEvents dbcSelect As Priderex.Common.DbCommand
   Friend WithEvents dbpSelectBeginn As Priderex.Common.DbParameter
   Friend WithEvents dbpSelectEnde As Priderex.Common.DbParameter
   Friend WithEvents dtsAuslastung As Priderex.Common.DbDataSet
    Friend WithEvents calEnde As Priderex.Control.CalendarComboBase
    Friend WithEvents lblEnde As System.Windows.Forms.Label
    Friend WithEvents calBeginn As Priderex.Control.CalendarComboBase
    Friend WithEvents lblBeginn As System.Windows.Forms.Label
    Friend WithEvents btnRefresh As Janus.Windows.EditControls.UIButton
    Friend WithEvents grpEinheit As Janus.Windows.EditControls.UIGroupBox
    Friend WithEvents radMinuten As Janus.Windows.EditControls.UIRadioButton
    Friend WithEvents radStunden As Janus.Windows.EditControls.UIRadioButton
   Friend WithEvents fldRessource As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldKurzname As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldName As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldJahr As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldQuartal As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldMonat As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldWoche As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldDatum As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents radTage As Janus.Windows.EditControls.UIRadioButton
   Friend WithEvents fldUhrzeit As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldTerminart As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldTerminstatus As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldPlan As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldIst As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldAuslastung As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents fldBeginn As DevExpress.XtraPivotGrid.PivotGridField
   Friend WithEvents btnPrint As System.Windows.Forms.Button
   Friend WithEvents btnClose As System.Windows.Forms.Button
   Friend WithEvents PrintableComponentLink1 As DevExpress.XtraPrinting.PrintableComponentLink
   Friend WithEvents prsAuslastung As DevExpress.XtraPrinting.PrintingSystem
   'Hinweis: Die folgende Prozedur ist für den Windows Form-Designer erforderlich.
   'Das Bearbeiten ist mit dem Windows Form-Designer möglich.  
   'Das Bearbeiten mit dem Code-Editor ist nicht möglich.
   <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
      Me.components = New System.ComponentModel.Container
      Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(AuslastungForm))
      Me.fldTerminart = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldTerminstatus = New DevExpress.XtraPivotGrid.PivotGridField
      Me.grdAuslastung = New DevExpress.XtraPivotGrid.PivotGridControl
      Me.fldRessource = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldKurzname = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldName = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldJahr = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldQuartal = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldMonat = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldWoche = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldDatum = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldUhrzeit = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldBeginn = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldPlan = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldIst = New DevExpress.XtraPivotGrid.PivotGridField
      Me.fldAuslastung = New DevExpress.XtraPivotGrid.PivotGridField
      Me.dbcSelect = New Priderex.Common.DbCommand
      Me.dbpSelectBeginn = New Priderex.Common.DbParameter
      Me.dbpSelectEnde = New Priderex.Common.DbParameter
      Me.dtsAuslastung = New Priderex.Common.DbDataSet
      Me.calEnde = New Priderex.Control.CalendarComboBase
      Me.lblEnde = New System.Windows.Forms.Label
      Me.calBeginn = New Priderex.Control.CalendarComboBase
      Me.lblBeginn = New System.Windows.Forms.Label
      Me.btnRefresh = New Janus.Windows.EditControls.UIButton
      Me.grpEinheit = New Janus.Windows.EditControls.UIGroupBox
      Me.radTage = New Janus.Windows.EditControls.UIRadioButton
      Me.radStunden = New Janus.Windows.EditControls.UIRadioButton
      Me.radMinuten = New Janus.Windows.EditControls.UIRadioButton
      Me.btnPrint = New System.Windows.Forms.Button
      Me.btnClose = New System.Windows.Forms.Button
      Me.prsAuslastung = New DevExpress.XtraPrinting.PrintingSystem(Me.components)
      Me.PrintableComponentLink1 = New DevExpress.XtraPrinting.PrintableComponentLink(Me.components)
      CType(Me.grdAuslastung, System.ComponentModel.ISupportInitialize).BeginInit()
      CType(Me.grpEinheit, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.grpEinheit.SuspendLayout()
      CType(Me.prsAuslastung, System.ComponentModel.ISupportInitialize).BeginInit()
      Me.SuspendLayout()
      '
      'fldTerminart
      '
      Me.fldTerminart.Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
      Me.fldTerminart.AreaIndex = 0
      Me.fldTerminart.Caption = "Terminart"
      Me.fldTerminart.FieldName = "TYP"
      Me.fldTerminart.Name = "fldTerminart"
      '
      'fldTerminstatus
      '
      Me.fldTerminstatus.Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
      Me.fldTerminstatus.AreaIndex = 1
      Me.fldTerminstatus.Caption = "Terminstatus"
      Me.fldTerminstatus.FieldName = "STATUS"
      Me.fldTerminstatus.Name = "fldTerminstatus"
      '
      'grdAuslastung
      '
      Me.grdAuslastung.Anchor = _
         CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
         Or System.Windows.Forms.AnchorStyles.Left) _
         Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
      Me.grdAuslastung.Cursor = System.Windows.Forms.Cursors.Default
      Me.grdAuslastung.DataMember = "AUSLASTUNG"
      Me.grdAuslastung.Fields.AddRange(New DevExpress.XtraPivotGrid.PivotGridField() {Me.fldRessource, Me.fldKurzname, Me.fldName, Me.fldJahr, Me.fldQuartal, Me.fldMonat, Me.fldWoche, Me.fldDatum, Me.fldUhrzeit, Me.fldBeginn, Me.fldTerminart, Me.fldTerminstatus, Me.fldPlan, Me.fldIst, Me.fldAuslastung})
      Me.grdAuslastung.Location = New System.Drawing.Point(4, 32)
      Me.grdAuslastung.Name = "grdAuslastung"
      Me.grdAuslastung.OptionsDataField.AreaIndex = 0
      Me.grdAuslastung.Size = New System.Drawing.Size(584, 494)
      Me.grdAuslastung.TabIndex = 6
      '
      'fldRessource
      '
      Me.fldRessource.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
      Me.fldRessource.AreaIndex = 0
      Me.fldRessource.Caption = "Ressource"
      Me.fldRessource.FieldName = "ART"
      Me.fldRessource.Name = "fldRessource"
      '
      'fldKurzname
      '
      Me.fldKurzname.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
      Me.fldKurzname.AreaIndex = 1
      Me.fldKurzname.Caption = "Kurzname"
      Me.fldKurzname.FieldName = "KURZ"
      Me.fldKurzname.Name = "fldKurzname"
      Me.fldKurzname.Visible = False
      '
      'fldName
      '
      Me.fldName.Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
      Me.fldName.AreaIndex = 1
      Me.fldName.Caption = "Name"
      Me.fldName.FieldName = "NAME"
      Me.fldName.Name = "fldName"
      '
      'fldJahr
      '
      Me.fldJahr.Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
      Me.fldJahr.AreaIndex = 0
      Me.fldJahr.Caption = "Jahr"
      Me.fldJahr.FieldName = "JAHR"
      Me.fldJahr.Name = "fldJahr"
      Me.fldJahr.Visible = False
      '
      'fldQuartal
      '
      Me.fldQuartal.Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
      Me.fldQuartal.AreaIndex = 0
      Me.fldQuartal.Caption = "Quartal"
      Me.fldQuartal.FieldName = "QUARTAL"
      Me.fldQuartal.Name = "fldQuartal"
      Me.fldQuartal.Visible = False
      '
      'fldMonat
      '
      Me.fldMonat.Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
      Me.fldMonat.AreaIndex = 0
      Me.fldMonat.Caption = "Monat"
      Me.fldMonat.FieldName = "MONAT"
      Me.fldMonat.Name = "fldMonat"
      Me.fldMonat.Visible = False
      '
      'fldWoche
      '
      Me.fldWoche.Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
      Me.fldWoche.AreaIndex = 0
      Me.fldWoche.Caption = "Woche"
      Me.fldWoche.FieldName = "WOCHE"
      Me.fldWoche.Name = "fldWoche"
      Me.fldWoche.Visible = False
      '
      'fldDatum
      '
      Me.fldDatum.Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
      Me.fldDatum.AreaIndex = 0
      Me.fldDatum.Caption = "Datum"
      Me.fldDatum.FieldName = "DATUM"
      Me.fldDatum.Name = "fldDatum"
      Me.fldDatum.ValueFormat.FormatString = "dd.MM.yyyy"
      Me.fldDatum.Visible = False
      '
      'fldUhrzeit
      '
      Me.fldUhrzeit.Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
      Me.fldUhrzeit.AreaIndex = 0
      Me.fldUhrzeit.Caption = "Uhrzeit"
      Me.fldUhrzeit.CellFormat.FormatString = "HH:mm"
      Me.fldUhrzeit.FieldName = "UHRZEIT"
      Me.fldUhrzeit.Name = "fldUhrzeit"
      Me.fldUhrzeit.ValueFormat.FormatString = "HH:mm"
      Me.fldUhrzeit.Visible = False
      '
      'fldBeginn
      '
      Me.fldBeginn.Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
      Me.fldBeginn.AreaIndex = 0
      Me.fldBeginn.Caption = "Beginn"
      Me.fldBeginn.CellFormat.FormatString = "d"
      Me.fldBeginn.FieldName = "BEGINN"
      Me.fldBeginn.Name = "fldBeginn"
      Me.fldBeginn.Visible = False
      '
      'fldPlan
      '
      Me.fldPlan.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
      Me.fldPlan.AreaIndex = 0
      Me.fldPlan.Caption = "Plan"
      Me.fldPlan.FieldName = "PLAN"
      Me.fldPlan.Name = "fldPlan"
      '
      'fldIst
      '
      Me.fldIst.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
      Me.fldIst.AreaIndex = 1
      Me.fldIst.Caption = "Ist"
      Me.fldIst.FieldName = "IST"
      Me.fldIst.Name = "fldIst"
      '
      'fldAuslastung
      '
      Me.fldAuslastung.Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
      Me.fldAuslastung.AreaIndex = 2
      Me.fldAuslastung.Caption = "Auslastung"
      Me.fldAuslastung.FieldName = "AUSLASTUNG"
      Me.fldAuslastung.Name = "fldAuslastung"
      '
      'dbcSelect
      '
      Me.dbcSelect.CommandText = "set datefirst 1; select * from dbo.UDF_GET_AUSLASTUNG(?, ?)"
      Me.dbcSelect.CommandTimeout = 0
      Me.dbcSelect.Name = "dbcSelect"
      Me.dbcSelect.Parameters.Add(Me.dbpSelectBeginn)
      Me.dbcSelect.Parameters.Add(Me.dbpSelectEnde)
      Me.dbcSelect.TableName = "AUSLASTUNG"
      Me.dbcSelect.UpdatedRowSource = System.Data.UpdateRowSource.None
      '
      'dbpSelectBeginn
      '
      Me.dbpSelectBeginn.DbType = System.Data.DbType.DateTime
      Me.dbpSelectBeginn.ParameterName = "@beginn"
      '
      'dbpSelectEnde
      '
      Me.dbpSelectEnde.DbType = System.Data.DbType.DateTime
      Me.dbpSelectEnde.ParameterName = "@ende"
      '
      'dtsAuslastung
      '
      Me.dtsAuslastung.IndexValue = Nothing
      Me.dtsAuslastung.Name = "dtsAuslastung"
      '
      'calEnde
      '
      Me.calEnde.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
      Me.calEnde.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
      Me.calEnde.DropDownCalendar.Name = ""
      Me.calEnde.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
      Me.calEnde.DropDownCalendar.TabIndex = 0
      Me.calEnde.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
      Me.calEnde.EditStyle = Janus.Windows.CalendarCombo.EditStyle.Combo
      Me.calEnde.IsNullDate = True
      Me.calEnde.Location = New System.Drawing.Point(182, 6)
      Me.calEnde.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
      Me.calEnde.MaxValue = New Date(CType(0, Long))
      Me.calEnde.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
      Me.calEnde.MinValue = New Date(CType(0, Long))
      Me.calEnde.Name = "calEnde"
      Me.calEnde.Nullable = True
      Me.calEnde.NullButtonText = "Kein"
      Me.calEnde.Size = New System.Drawing.Size(80, 20)
      Me.calEnde.TabIndex = 3
      Me.calEnde.TodayButtonText = "Heute"
      Me.calEnde.ValidateName = "Ende"
      Me.calEnde.ValueFixed = False
      '
      'lblEnde
      '
      Me.lblEnde.Location = New System.Drawing.Point(156, 10)
      Me.lblEnde.Name = "lblEnde"
      Me.lblEnde.Size = New System.Drawing.Size(20, 13)
      Me.lblEnde.TabIndex = 2
      Me.lblEnde.Text = "bis"
      '
      'calBeginn
      '
      Me.calBeginn.DropDownCalendar.FirstMonth = New Date(2007, 6, 1, 0, 0, 0, 0)
      Me.calBeginn.DropDownCalendar.Location = New System.Drawing.Point(0, 0)
      Me.calBeginn.DropDownCalendar.Name = ""
      Me.calBeginn.DropDownCalendar.Size = New System.Drawing.Size(164, 167)
      Me.calBeginn.DropDownCalendar.TabIndex = 0
      Me.calBeginn.DropDownCalendar.VisualStyle = Janus.Windows.CalendarCombo.VisualStyle.Office2003
      Me.calBeginn.EditStyle = Janus.Windows.CalendarCombo.EditStyle.Combo
      Me.calBeginn.IsNullDate = True
      Me.calBeginn.Location = New System.Drawing.Point(70, 6)
      Me.calBeginn.MaxDate = New Date(2099, 12, 31, 0, 0, 0, 0)
      Me.calBeginn.MaxValue = New Date(CType(0, Long))
      Me.calBeginn.MinDate = New Date(1, 2, 1, 0, 0, 0, 0)
      Me.calBeginn.MinValue = New Date(CType(0, Long))
      Me.calBeginn.Name = "calBeginn"
      Me.calBeginn.Nullable = True
      Me.calBeginn.NullButtonText = "Kein"
      Me.calBeginn.Size = New System.Drawing.Size(80, 20)
      Me.calBeginn.TabIndex = 1
      Me.calBeginn.TodayButtonText = "Heute"
      Me.calBeginn.ValidateName = "Beginn"
      Me.calBeginn.ValueFixed = False
      '
      'lblBeginn
      '
      Me.lblBeginn.Location = New System.Drawing.Point(10, 10)
      Me.lblBeginn.Name = "lblBeginn"
      Me.lblBeginn.Size = New System.Drawing.Size(50, 13)
      Me.lblBeginn.TabIndex = 0
      Me.lblBeginn.Text = "Zeitraum"
      '
      'btnRefresh
      '
      Me.btnRefresh.Location = New System.Drawing.Point(272, 4)
      Me.btnRefresh.Name = "btnRefresh"
      Me.btnRefresh.Size = New System.Drawing.Size(75, 23)
      Me.btnRefresh.TabIndex = 4
      Me.btnRefresh.Text = "Aktualisieren"
      '
      'grpEinheit
      '
      Me.grpEinheit.Controls.Add(Me.radTage)
      Me.grpEinheit.Controls.Add(Me.radStunden)
      Me.grpEinheit.Controls.Add(Me.radMinuten)
      Me.grpEinheit.Location = New System.Drawing.Point(356, -4)
      Me.grpEinheit.Name = "grpEinheit"
      Me.grpEinheit.Size = New System.Drawing.Size(212, 34)
      Me.grpEinheit.TabIndex = 5
      '
      'radTage
      '
      Me.radTage.Location = New System.Drawing.Point(154, 12)
      Me.radTage.Name = "radTage"
      Me.radTage.Size = New System.Drawing.Size(52, 16)
      Me.radTage.TabIndex = 2
      Me.radTage.TabStop = False
      Me.radTage.Text = "Tage"
      '
      'radStunden
      '
      Me.radStunden.Checked = True
      Me.radStunden.Location = New System.Drawing.Point(80, 12)
      Me.radStunden.Name = "radStunden"
      Me.radStunden.Size = New System.Drawing.Size(64, 16)
      Me.radStunden.TabIndex = 1
      Me.radStunden.Text = "Stunden"
      '
      'radMinuten
      '
      Me.radMinuten.Location = New System.Drawing.Point(10, 12)
      Me.radMinuten.Name = "radMinuten"
      Me.radMinuten.Size = New System.Drawing.Size(64, 16)
      Me.radMinuten.TabIndex = 0
      Me.radMinuten.TabStop = False
      Me.radMinuten.Text = "Minuten"
      '
      'btnPrint
      '
      Me.btnPrint.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.btnPrint.Location = New System.Drawing.Point(420, 534)
      Me.btnPrint.Name = "btnPrint"
      Me.btnPrint.Size = New System.Drawing.Size(80, 24)
      Me.btnPrint.TabIndex = 7
      Me.btnPrint.Text = "&Drucken"
      '
      'btnClose
      '
      Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
      Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
      Me.btnClose.Location = New System.Drawing.Point(508, 534)
      Me.btnClose.Name = "btnClose"
      Me.btnClose.Size = New System.Drawing.Size(80, 24)
      Me.btnClose.TabIndex = 8
      Me.btnClose.Text = "Schließen"
      '
      'prsAuslastung
      '
      Me.prsAuslastung.ExportOptions.XlsNativeFormat = True
      Me.prsAuslastung.Links.AddRange(New Object() {Me.PrintableComponentLink1})
      '
      'PrintableComponentLink1
      '
      Me.PrintableComponentLink1.Component = Me.grdAuslastung
      Me.PrintableComponentLink1.ImageStream = CType(resources.GetObject("PrintableComponentLink1.ImageStream"), DevExpress.Utils.ImageCollectionStreamer)
      Me.PrintableComponentLink1.PaperKind = System.Drawing.Printing.PaperKind.A4
      Me.PrintableComponentLink1.PrintingSystem = Me.prsAuslastung
      '
      'AuslastungForm
      '
      Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
      Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
      Me.ClientSize = New System.Drawing.Size(592, 566)
      Me.Controls.Add(Me.btnClose)
      Me.Controls.Add(Me.btnPrint)
      Me.Controls.Add(Me.grpEinheit)
      Me.Controls.Add(Me.btnRefresh)
      Me.Controls.Add(Me.lblBeginn)
      Me.Controls.Add(Me.calEnde)
      Me.Controls.Add(Me.lblEnde)
      Me.Controls.Add(Me.calBeginn)
      Me.Controls.Add(Me.grdAuslastung)
      Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
      Me.MinimumSize = New System.Drawing.Size(600, 360)
      Me.Name = "AuslastungForm"
      Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
      Me.Text = "Auslastung"
      CType(Me.grdAuslastung, System.ComponentModel.ISupportInitialize).EndInit()
      CType(Me.grpEinheit, System.ComponentModel.ISupportInitialize).EndInit()
      Me.grpEinheit.ResumeLayout(False)
      CType(Me.prsAuslastung, System.ComponentModel.ISupportInitialize).EndInit()
      Me.ResumeLayout(False)

   End Sub

#End Region

End Class
