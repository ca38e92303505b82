' Declares the controls, database commands, parameters and datasets of a dialog built on
' Control.DialogBase, plus four private fields that hold its state; because the class is partial,
' all of these members belong to one class.
Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Janus.Windows.GridEX
Imports System.ComponentModel
Imports System.Data.SqlTypes
Imports Serilog

Partial Public Class AuftragDialog
#Region " Designer "
    Inherits Control.DialogBase

    ' Für die Verwaltung in Windows Form-Designer erforderlich.
    Private components As IContainer

    ''' <summary>
    ''' Each field here is declared WithEvents, so any method whose Handles clause names it is
    ''' attached to that object's events when the field is assigned, and detached again if the field
    ''' is reassigned.
    ''' </summary>
    Friend WithEvents panData As Control.PanelBase
    Friend WithEvents panMandant As Control.PanelBase
    Friend WithEvents panTop As Control.PanelBase
    Friend WithEvents panTopLeft As Panel
    Friend WithEvents panTopRight As Control.PanelBase
    Friend WithEvents lblNummer As Label
    Friend WithEvents txtNummer As Control.TextBoxBase
    Friend WithEvents lblDatum As Label
    Friend WithEvents calDatum As Control.CalendarComboBase
    Friend WithEvents lblPatient As Label
    Friend WithEvents cboPatient As Control.DbMultiColumnCombo
    Friend WithEvents dbcPatient As DbCommand
    Friend WithEvents lblTarif As Label
    Friend WithEvents cboTarif As Control.DbMultiColumnCombo
    Friend WithEvents dbcTarif As DbCommand
    Friend WithEvents dbpTarifBenKurz As DbParameter
    Friend WithEvents dbpTarifAnmZeit As DbParameter
    Friend WithEvents lblAnzahl As Label
    Friend WithEvents numAnzahl As Control.IntegerUpDownBase
    Friend WithEvents panLeistungen As Panel
    Friend WithEvents panBottom As Panel
    Friend WithEvents btnRemove As Button
    Friend WithEvents grdLeistung As Control.GridExBase
    Friend WithEvents btnDown As Button
    Friend WithEvents btnUp As Button
    Friend WithEvents dbcAuftragLeistung As DbCommand
    Friend WithEvents menContext As ContextMenu
    Friend WithEvents menRemove As MenuItem
    Friend WithEvents dbcLoad As DbCommand
    Friend WithEvents dbcLoadId As DbParameter
    ''' <summary>
    ''' dtsAuftrag is declared with the qualified name Common.DbDataSet, while the next two datasets
    ''' use DbDataSet unqualified through the imported namespaces.
    ''' </summary>
    Friend WithEvents dtsAuftrag As Common.DbDataSet
    Friend WithEvents dtsAuftragLeistung As DbDataSet
    Friend WithEvents dbpAuftragLeistungBenKurz As DbParameter
    Friend WithEvents dbpAuftragLeistungAnmZeit As DbParameter
    Friend WithEvents dbpAuftragLeistungAufId As DbParameter
    Friend WithEvents dbcLeistung As DbCommand
    Friend WithEvents dtsLeistung As DbDataSet
    Friend WithEvents btnAddLeistung As Button
    Friend WithEvents menAddLeistung As MenuItem
    Friend WithEvents menAddLeistungsgruppe As MenuItem

#End Region

    ''' <summary>
    ''' Until assigned, m_Beginn holds the Date default of midnight on 1 January 0001, and the three
    ''' reference fields below it hold Nothing, so code reading them must not assume a value has
    ''' been set.
    ''' </summary>
    Private m_Beginn As Date
    Private m_DeletedStyle As GridEXFormatStyle
    Private m_Frequenzart As String
    Private m_SaveLeistungen As DataTable

End Class
