' Declares the controls of an ActiveReports report as WithEvents fields of a partial class, so
' that event handlers written in another part of the same class can attach to them with Handles
' clauses. The fields cover a SQL data source, a report info field, labels, text boxes, a line, a
' shape, a page break and a data initialization object. Nothing here sets their layout, data
' bindings or queries; only their types are fixed.
Partial Class AdressenReport
  Inherits DataDynamics.ActiveReports.ActiveReport

  Private WithEvents dstReport As DataDynamics.ActiveReports.DataSources.SqlDBDataSource
	Private WithEvents rptInfo1 As DataDynamics.ActiveReports.ReportInfo
	Private WithEvents Label5 As DataDynamics.ActiveReports.Label
	Private WithEvents TextBox2 As DataDynamics.ActiveReports.TextBox
	Private WithEvents Label11 As DataDynamics.ActiveReports.Label
	Private WithEvents TextBox5 As DataDynamics.ActiveReports.TextBox
	Private WithEvents Line1 As DataDynamics.ActiveReports.Line
	Private WithEvents pagebreak As DataDynamics.ActiveReports.PageBreak
	Private WithEvents Shape2 As DataDynamics.ActiveReports.Shape
	Private WithEvents Label1 As DataDynamics.ActiveReports.Label
	Private WithEvents TextBox1 As DataDynamics.ActiveReports.TextBox
	Private WithEvents Label2 As DataDynamics.ActiveReports.Label
	Private WithEvents TextBox3 As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtKind As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtKindVW As DataDynamics.ActiveReports.TextBox
	Private WithEvents TextBox4 As DataDynamics.ActiveReports.TextBox
	Private WithEvents TextBox6 As DataDynamics.ActiveReports.TextBox
	Private WithEvents TextBox7 As DataDynamics.ActiveReports.TextBox
	Private WithEvents txtKindGeb As DataDynamics.ActiveReports.TextBox
	Private WithEvents TextBox9 As DataDynamics.ActiveReports.TextBox
	Private WithEvents TextBox11 As DataDynamics.ActiveReports.TextBox
	Private WithEvents DataInitialize1 As DataDynamics.ActiveReports.DataInitialize
End Class
