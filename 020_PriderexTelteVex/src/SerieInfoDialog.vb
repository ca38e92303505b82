' Shows a series-completion result table in a Janus GridEX grid. The table can be assigned at any
' time, because both the SerienDaten setter and ShowDialog bind the grid through Fill.
Option Explicit On

Imports Priderex.Common
Imports Janus.Windows.GridEX
Imports Priderex.Control
Imports System.Data

''' <summary>
''' Dialog, um das Ergebnis der Serien-Vervollständigung anzuzeigen.
''' </summary>
Public Class SerieInfoDialog
	Inherits FormBase

	''' <summary>
	''' Stays Nothing until SerienDaten is set, and until then Fill leaves the grid unbound.
	''' </summary>
	Private m_SerienDaten As DataTable

	Sub New()
		' Dieser Aufruf ist für den Windows Form-Designer erforderlich.
		InitializeComponent()

		' Users cannot add rows to the result grid.
		Me.grdTermin.AllowAddNew = Janus.Windows.GridEX.InheritableBoolean.False
	End Sub

#Region " Dialog-Texte "

	Public Property DialogText() As String
		Get
			Return Me.lblPrompt.Text
		End Get
		Set(ByVal Value As String)
			Me.lblPrompt.Text = Value
		End Set
	End Property

#End Region

#Region " Serientermin aus Datenbank laden "

	Public WriteOnly Property SerienDaten() As DataTable
		Set(ByVal Value As DataTable)
			Me.m_SerienDaten = Value
			Me.Fill()
		End Set
	End Property

	Public Overrides Sub Fill()
		If Me.m_SerienDaten IsNot Nothing Then
			Me.grdTermin.DataSource = m_SerienDaten
			' Uses the table's own name as DataMember to select that table as the grid's source.
			Me.grdTermin.DataMember = m_SerienDaten.TableName
		End If
	End Sub

#End Region

	Public Overrides Function ShowDialog() As System.Windows.Forms.DialogResult
		Me.Fill()
		Return MyBase.ShowDialog()
	End Function

	Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
		MainWindow.RefreshKalender()
		Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
