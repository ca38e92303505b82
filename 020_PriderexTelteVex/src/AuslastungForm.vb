' Shows resource utilisation for a chosen date range in a pivot grid and prints it through a
' preview window. OnLoad checks the user's rights and then calls Fill, which passes both calendar
' dates as query parameters and binds the result to the grid; the refresh button repeats this. The
' unit radio buttons set m_Einheit, which CustomCellDisplayText reads on every repaint to rescale
' minute values and format the utilisation percentage. The two calendar handlers share the saved
' dates so that moving one date past the other shifts the other one and keeps the previous span.
Imports Priderex.Common
Imports Priderex.Control
Imports DevExpress.XtraPivotGrid
Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPrinting.Preview
Imports DevExpress.XtraBars.Localization
Imports DevExpress.XtraPrinting.Localization
Imports DevExpress.XtraPivotGrid.Localization
Imports System.ComponentModel

Public Class AuslastungForm

   ''' <summary>
   ''' Each value is the number of minutes in one unit and is used as the divisor for minute values,
   ''' so Tage at 480 counts a day as 8 hours of 60 minutes.
   ''' </summary>
   Private Enum Einheit As Integer
      Minuten = 1
      Stunden = 60
      Tage = 480
   End Enum

   ''' <summary>
   ''' Last dates accepted by the calendar handlers, used to measure the current span and to spot
   ''' when a change was made by the handlers themselves.
   ''' </summary>
   Private m_SaveBeginn As Date, m_SaveEnde As Date
   Private m_Einheit As Einheit = Einheit.Stunden

   'Das Windows Form-Designer erfordert diesen Aufruf.
   Public Sub New()
      MyBase.New()

      'Dieser Aufruf ist für den Windows Form-Designer erforderlich.
      InitializeComponent()

      ' The localizer is assigned through a static property, so it applies to every pivot grid in
      ' the process, not only this form's.
      DevExpress.XtraPivotGrid.Localization.PivotGridLocalizer.Active = New Priderex.Control.GermanPivotGridLocalizer

      ' The default range is the current month, e.g. 1 Feb to 28 Feb in a non-leap year (1 Feb
      ' plus one month is 1 Mar, minus one day is 28 Feb); setting these values already runs the
      ' calendar ValueChanged handlers.
      calBeginn.Value = New Date(Today.Year, Today.Month, 1)
      calEnde.Value = New Date(Today.Year, Today.Month, 1).AddMonths(+1).AddDays(-1)

      'Felder einschränken
      With fldRessource
         .Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
         .AreaIndex = 0
      End With
      With fldKurzname
         .Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
         .AreaIndex = 1
         .Visible = False
      End With
      With fldName
         .Area = DevExpress.XtraPivotGrid.PivotArea.RowArea
         .AreaIndex = 1
      End With
      With fldJahr
         .Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
         .AreaIndex = 0
         .Visible = False
      End With
      With fldQuartal
         .Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
         .AreaIndex = 0
         .Visible = False
      End With
      With fldMonat
         .Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
         .AreaIndex = 0
         .Visible = False
      End With
      With fldWoche
         .Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
         .AreaIndex = 0
         .Visible = False
      End With
      With fldDatum
         .Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
         .AreaIndex = 0
         .Visible = False
      End With
      With fldUhrzeit
         .Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
         .AreaIndex = 0
         .Visible = False
      End With
      With fldBeginn
         .Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
         .AreaIndex = 0
         .Visible = False
      End With
      With fldTerminart
         .Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
         .AreaIndex = 1
      End With
      With fldTerminstatus
         .Area = DevExpress.XtraPivotGrid.PivotArea.FilterArea
         .AreaIndex = 2
      End With
      With fldPlan
         .Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
         .AreaIndex = 0
      End With
      With fldIst
         .Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
         .AreaIndex = 1
      End With
      With fldAuslastung
         .Area = DevExpress.XtraPivotGrid.PivotArea.DataArea
         .AreaIndex = 2
      End With

   End Sub

   ''' <summary>
   ''' A fresh data set is built on every call; if the command reports errors the grid keeps
   ''' whatever data source it had before.
   ''' </summary>
   Public Sub Fill()
      dtsAuslastung = New DbDataSet
      dbcSelect.GetParameter("@beginn").ValueObject = calBeginn.Value
      dbcSelect.GetParameter("@ende").ValueObject = calEnde.Value
      dbcSelect.Fill(dtsAuslastung.DataSet)
      If Not dbcSelect.HasErrors Then
         grdAuslastung.DataSource = dtsAuslastung.DataSet
      End If
   End Sub

   Private WithEvents m_PreviewForm As PrintPreviewFormEx

   Protected Overrides Sub OnLoad(ByVal e As System.EventArgs)
      MyBase.OnLoad(e)

      ' Anyone whose rights text is empty, or has neither "*" nor "A", gets a message and the form
      ' closes; Return keeps Fill from querying the database for them.
      If DbConnection.UserRights <= "" OrElse (DbConnection.UserRights.IndexOf("*") < 0 AndAlso DbConnection.UserRights.IndexOf("A") < 0) Then
         MessageBox.Show("Sie verfügen nicht über die Berechtigung, diese Funktion auszuführen.", "Sicherheitshinweis", MessageBoxButtons.OK, MessageBoxIcon.Information)
         Close()
         Return
      End If

      Fill()
   End Sub

   Private Sub btnRefresh_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
      Fill()
      ' RefreshData makes the pivot grid re-aggregate the newly bound data, and Refresh repaints
      ' it so the display text is computed again.
      grdAuslastung.RefreshData()
      grdAuslastung.Refresh()
   End Sub

   Private Sub PrintHeader(ByVal sender As Object, ByVal e As CreateAreaEventArgs) Handles PrintableComponentLink1.CreateReportHeaderArea
      ' The report header spans the full page width in a 50-unit-high band and repeats the
      ' selected period in day.month.year form.
      Dim strHeader As String = "Auswertung der Auslastung" & vbCrLf _
                              & "Zeitraum: " & calBeginn.Value.ToString("dd.MM.yyyy") & " - " & calEnde.Value.ToString("dd.MM.yyyy")
      e.Graph.StringFormat = New BrickStringFormat(System.Drawing.StringAlignment.Center)
      e.Graph.Font = New Font("Arial", 12)
      Dim rectF As New RectangleF(0, 0, e.Graph.ClientPageSize.Width, 50)
      e.Graph.DrawString(strHeader, Color.Black, rectF, BorderSide.None)
   End Sub

   Private Sub grdAuslastung_CustomCellDisplayText(ByVal sender As Object, ByVal e As DevExpress.XtraPivotGrid.PivotCellDisplayTextEventArgs) Handles grdAuslastung.CustomCellDisplayText
      ' Utilisation is computed from the plan and actual cells rather than shown as the raw
      ' aggregate, e.g. plan 480 and actual 360 give 360*100/480 = 75,00%; a plan of zero or less
      ' shows nothing, which also avoids dividing by zero.
      If e.DataField Is grdAuslastung.Fields("AUSLASTUNG") Then
         Dim intPlan As Integer = DataConvert.ReadInteger(e.GetCellValue(grdAuslastung.Fields("PLAN")))
         If intPlan > 0 Then
            Dim decFaktor As Decimal = CDec(DataConvert.ReadInteger(e.GetCellValue(grdAuslastung.Fields("IST")))) * 100 / intPlan
            e.DisplayText = decFaktor.ToString("0.00").Replace(".", ",") & "%"
         Else
            e.DisplayText = ""
         End If
      Else
         ' Other data cells hold minutes and are divided by the unit, e.g. 90 minutes shown in
         ' Stunden becomes 1,50; text that cannot be parsed as a number stays as it is.
         If m_Einheit <> Einheit.Minuten Then
            Try
               Dim decFaktor As Decimal = Decimal.Parse(e.DisplayText) / m_Einheit
               e.DisplayText = decFaktor.ToString("0.00").Replace(".", ",")
            Catch
            End Try
         End If
      End If
   End Sub

   ''' <summary>
   ''' CheckedChanged fires for both the button being unchecked and the one being checked, so each
   ''' handler acts only when its own button turns on and the unit really changes; a repaint is
   ''' enough because only display text depends on the unit.
   ''' </summary>
   Private Sub radMinuten_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radMinuten.CheckedChanged
      If radMinuten.Checked AndAlso m_Einheit <> Einheit.Minuten Then
         m_Einheit = Einheit.Minuten
         grdAuslastung.Refresh()
      End If
   End Sub

   Private Sub radStunden_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radStunden.CheckedChanged
      If radStunden.Checked AndAlso m_Einheit <> Einheit.Stunden Then
         m_Einheit = Einheit.Stunden
         grdAuslastung.Refresh()
      End If
   End Sub

   Private Sub radTage_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles radTage.CheckedChanged
      If radTage.Checked AndAlso m_Einheit <> Einheit.Tage Then
         m_Einheit = Einheit.Tage
         grdAuslastung.Refresh()
      End If
   End Sub

   Private Sub btnPrint_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPrint.Click
      ' Each click builds a new printing system owned by the form's components container, attaches
      ' the grid link to it and switches the preview and toolbar texts to German process-wide.
      prsAuslastung = New DevExpress.XtraPrinting.PrintingSystem(components)
      CType(prsAuslastung, System.ComponentModel.ISupportInitialize).BeginInit()
      prsAuslastung.ExportOptions.XlsNativeFormat = True
      prsAuslastung.Links.AddRange(New Object() {Me.PrintableComponentLink1})
      Me.PrintableComponentLink1.PrintingSystem = prsAuslastung
      BarLocalizer.Active = New GermanBarLocalizer
      PreviewLocalizer.Active = New GermanPreviewLocalizer
      ' Hides each of the listed preview commands; only the one set to All just above the end
      ' stays visible.
      prsAuslastung.SetCommandVisibility(CType(48, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(3, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(1, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(7, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(27, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(24, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(28, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(30, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(26, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(18, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(2, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(35, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(32, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(36, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(38, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(37, PrintingSystemCommand), CommandVisibility.All)
      prsAuslastung.SetCommandVisibility(CType(34, PrintingSystemCommand), CommandVisibility.None)
      prsAuslastung.SetCommandVisibility(CType(21, PrintingSystemCommand), CommandVisibility.None)
      ' The preview form must be assigned to the WithEvents field before ShowPreview so that
      ' PreviewLoadHandler is attached when the window loads.
      m_PreviewForm = prsAuslastung.PreviewFormEx
      prsAuslastung.Links(0).ShowPreview()
   End Sub

   Private Sub PreviewLoadHandler(ByVal sender As Object, ByVal e As EventArgs) Handles m_PreviewForm.Load
      ' Locks the preview toolbars against user changes and keeps their layout from being stored
      ' in the registry.
      CType(sender, PrintPreviewFormEx).PrintBarManager.AllowCustomization = False
      CType(sender, PrintPreviewFormEx).PrintBarManager.AllowMoveBarOnToolbar = False
      CType(sender, PrintPreviewFormEx).PrintBarManager.AllowQuickCustomization = False
      CType(sender, PrintPreviewFormEx).PrintBarManager.AutoSaveInRegistry = False
   End Sub

   Private Sub calBeginnValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles calBeginn.ValueChanged
      If calBeginn.Value <> m_SaveBeginn Then
         ' The span is measured from the saved dates before they are updated, e.g. a saved range
         ' of 1.3 to 31.3 is 30 days; moving the beginning to 10.4 past the end sets the end to
         ' 10.5.
         Dim decDiff As Double = m_SaveEnde.Subtract(m_SaveBeginn).TotalDays
         m_SaveBeginn = calBeginn.Value
         If calBeginn.Value > calEnde.Value Then
            ' The saved end is updated before the control is set, so the end handler that this
            ' assignment triggers sees no difference and does nothing.
            m_SaveEnde = m_SaveBeginn.AddDays(decDiff)
            calEnde.Value = m_SaveEnde
         End If
      End If
   End Sub

   Private Sub calEndeValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles calEnde.ValueChanged
      If calEnde.Value <> m_SaveEnde Then
         ' Mirrors the beginning handler: if the end moves before the beginning, the beginning is
         ' moved back by the previous span, and the saved value is set first so the triggered
         ' handler returns at once.
         Dim decDiff As Double = m_SaveEnde.Subtract(m_SaveBeginn).TotalDays
         m_SaveEnde = calEnde.Value
         If calEnde.Value < calBeginn.Value Then
            m_SaveBeginn = m_SaveEnde.AddDays(-decDiff)
            calBeginn.Value = m_SaveBeginn
         End If
      End If
   End Sub


End Class
