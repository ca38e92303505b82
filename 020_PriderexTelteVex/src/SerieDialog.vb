' Option Infer Off makes locals in this file need an explicit As clause, or they become Object.
' The class declares the designer-created controls and database command objects for a dialog form
' based on FormBase. The form has a data panel holding an appointment pattern control, OK, Cancel
' and Delete buttons, and a tab strip. Each DbCommand comes with its own DbParameter fields.
' Fields declared WithEvents let other parts of this partial class attach handlers with Handles
' clauses. A few private fields hold dialog state between those handlers.
Option Infer Off

Imports Priderex.Common
Imports Priderex.Control
Imports Priderex.TelteVex.Database
Imports Janus.Windows.CalendarCombo
Imports Janus.Windows.GridEX
Imports Janus.Windows.GridEX.EditControls


Partial Public Class SerieDialog
  Inherits Priderex.Control.FormBase

  'Wird vom Windows Form-Designer benötigt.
  Private components As System.ComponentModel.IContainer

  Friend WithEvents panData As Priderex.Control.PanelBase
  Friend WithEvents patSerie As Priderex.Control.AppointmentPattern
  ''' <summary>
  ''' The status command has three parameters: BenKurz, AnmZeit and Gruppe.
  ''' </summary>
  Friend WithEvents dbcStatus As Priderex.Common.DbCommand
  Friend WithEvents dbpStatusBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpStatusAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents dbpStatusGruppe As Priderex.Common.DbParameter
  Friend WithEvents btnOK As System.Windows.Forms.Button
  Friend WithEvents btnCancel As System.Windows.Forms.Button
  Friend WithEvents btnDelete As System.Windows.Forms.Button
  ''' <summary>
  ''' The load command takes a single parameter, dbpLoadId.
  ''' </summary>
  Friend WithEvents dbcLoad As Priderex.Common.DbCommand
  Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
  Friend WithEvents dtsSerie As Priderex.Common.DbDataSet
  ''' <summary>
  ''' The delete command has five parameters: BenKurz, AnmZeit, Id, Abgesetzt and Terminprotokoll.
  ''' </summary>
  Friend WithEvents dbcDelete As Priderex.Common.DbCommand
  Friend WithEvents dbpDeleteBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpDeleteAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents dbpDeleteId As Priderex.Common.DbParameter
  Friend WithEvents dbpDeleteAbgesetzt As Priderex.Common.DbParameter
  Friend WithEvents dbpDeleteTerminprotokoll As Priderex.Common.DbParameter
  ''' <summary>
  ''' The series insert has ten parameters, from BenKurz and AnmZeit through Typ, Muster, Beginn,
  ''' Dauer, Status, Hausbesuch, Wegegeld and Text.
  ''' </summary>
  Friend WithEvents dbcInsertSerie As Priderex.Common.DbCommand
  Friend WithEvents dbpInsertSerieBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertSerieAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertSerieTyp As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertSerieMuster As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertSerieBeginn As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertSerieDauer As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertSerieStatus As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertSerieHausbesuch As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertSerieWegegeld As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertSerieText As Priderex.Common.DbParameter
  ''' <summary>
  ''' The parameter delete and the parameter insert share the BenKurz, AnmZeit and Bereich
  ''' parameters, and the insert adds Folge, Name and Wert.
  ''' </summary>
  Friend WithEvents dbcDeleteParameter As Priderex.Common.DbCommand
  Friend WithEvents dbpDeleteParameterBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpDeleteParameterAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents dbpDeleteParameterBereich As Priderex.Common.DbParameter
  Friend WithEvents dbcInsertParameter As Priderex.Common.DbCommand
  Friend WithEvents dbpInsertParameterBenKurz As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertParameterAnmZeit As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertParameterBereich As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertParameterFolge As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertParameterName As Priderex.Common.DbParameter
  Friend WithEvents dbpInsertParameterWert As Priderex.Common.DbParameter
  ''' <summary>
  ''' No DbParameter fields are declared for the restore command.
  ''' </summary>
  Friend WithEvents dbcRestore As Priderex.Common.DbCommand
  ''' <summary>
  ''' The tab strip has four pages: Leistungen with a GridEX grid, Ressourcen, Hausbesuch and
  ''' Patienten.
  ''' </summary>
  Friend WithEvents tabBottom As Priderex.Control.TabControlBase
  Friend WithEvents tabLeistungen As System.Windows.Forms.TabPage
  Friend WithEvents panLeistungen As System.Windows.Forms.Panel
  Friend WithEvents grdLeistung As Priderex.Control.GridExBase
  Friend WithEvents tabRessourcen As System.Windows.Forms.TabPage
  Friend WithEvents panRessourcenRight As Priderex.Control.PanelBase
  ''' <summary>
  ''' On the Ressourcen page, each DbMultiColumnCombo for device, room and staff is paired with a
  ''' FormLink button and a label.
  ''' </summary>
  Friend WithEvents btnGeraet As Priderex.Control.FormLink
  Friend WithEvents btnRaum As Priderex.Control.FormLink
  Friend WithEvents cboGeraet As Priderex.Control.DbMultiColumnCombo
  Friend WithEvents cboRaum As Priderex.Control.DbMultiColumnCombo
  Friend WithEvents cboMitarbeiter As Priderex.Control.DbMultiColumnCombo
  Friend WithEvents btnMitarbeiter As Priderex.Control.FormLink
  Friend WithEvents panRessourcenLeft As System.Windows.Forms.Panel
  Friend WithEvents lblGeraet As System.Windows.Forms.Label
  Friend WithEvents lblRaum As System.Windows.Forms.Label
  Friend WithEvents lblMitarbeiter As System.Windows.Forms.Label
  Friend WithEvents tabHausbesuch As System.Windows.Forms.TabPage
  Friend WithEvents tabPatienten As System.Windows.Forms.TabPage
  Friend WithEvents btnAddAuftrag As System.Windows.Forms.Button

#Region "Member"

  ''' <summary>
  ''' Has no initializer, so it starts as False.
  ''' </summary>
  Private m_InsertMode As Boolean

  Private m_SaveHausbesuch As Boolean
  Private m_SaveValues As String

  Private m_Typ As TerminTyp

#End Region

#Region "Elements"

  ''' <summary>
  ''' A nullable Boolean, so it has three states and is Nothing until assigned.
  ''' </summary>
  Private _Sms As Boolean?

  ''' <summary>
  ''' Has no initializer, so it stays Nothing until code assigns a GridEXFormatStyle.
  ''' </summary>
  Private m_DeletedStyle As GridEXFormatStyle
  ''' <summary>
  ''' A DateTime field defaults to DateTime.MinValue until assigned.
  ''' </summary>
  Private m_SaveBeginn As DateTime

#End Region
End Class
