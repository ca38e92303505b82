' Declares the fields of PatientTerminSearchDialog, a dialog derived from
' Priderex.Control.DialogBase: its panels, labels, combo boxes and links, four DbCommand objects,
' two DbDataSet objects and many DbParameter objects, plus a set of private working state. Because
' the class is Partial, every field here is one instance-level store that all other parts of the
' class read and write. The DbParameter fields are named in groups by a shared prefix, and many
' groups repeat a BenKurz and AnmZeit pair. The private fields below the controls hold lookup
' dictionaries, saved Object values, a counter, a flag, a TaskList and an ArrayList.
Imports DevExpress.XtraPivotGrid
Imports Priderex.Common
Imports SmsDb

Partial Public Class PatientTerminSearchDialog
    Inherits Priderex.Control.DialogBase


#Region " Windows Form Designer generated code "

    ''' <summary>
    ''' Holds components added to it so that disposing the container also disposes them; it stays
    ''' Nothing until something assigns it.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Each control and database object below is declared WithEvents, so Handles clauses elsewhere
    ''' in the class bind to whatever instance the field holds, and assigning a new instance moves
    ''' those handlers to it.
    ''' </summary>
    Friend WithEvents panData As Priderex.Control.PanelBase
    Friend WithEvents lblPatient As System.Windows.Forms.Label
    Friend WithEvents cboPatient As Priderex.Control.DbMultiColumnCombo
    ''' <summary>
    ''' Parameters are grouped by name prefix, for example every dbpInsertTerminGruppe field, so a
    ''' change to one group's values should be checked against the other fields sharing that prefix.
    ''' </summary>
    Friend WithEvents dbpInsertTerminGruppeBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminGruppeAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminGruppeTerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminGruppeGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminGruppePatId As Priderex.Common.DbParameter
    Friend WithEvents dbpAuftragLeistungBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpAuftragLeistungAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpAuftragLeistungAufId As Priderex.Common.DbParameter
    ''' <summary>
    ''' Only four DbCommand fields are declared here (Leistung, Leistungsgruppe, Auftrag and
    ''' Mitarbeiter), while many more parameter groups exist.
    ''' </summary>
    Friend WithEvents dbcLeistung As Priderex.Common.DbCommand
    ''' <summary>
    ''' Only two DbDataSet fields are declared, one for Leistung and one for Leistungsgruppe.
    ''' </summary>
    Friend WithEvents dtsLeistung As Priderex.Common.DbDataSet
    Friend WithEvents menAddLeistung As System.Windows.Forms.MenuItem
    Friend WithEvents menAddLeistungsgruppe As System.Windows.Forms.MenuItem
    Friend WithEvents dbpLeistungsgruppeId As Priderex.Common.DbParameter
    Friend WithEvents dbcLeistungsgruppe As Priderex.Common.DbCommand
    Friend WithEvents dtsLeistungsgruppe As Priderex.Common.DbDataSet
    Friend WithEvents dbpLeistungsgruppeLeistungBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpLeistungsgruppeLeistungAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpLeistungsgruppeLeistungLgrId As Priderex.Common.DbParameter
    ''' <summary>
    ''' The dbpInsert parameters are spread over several places in this list, here and in the later
    ''' runs from dbpInsertDauer, dbpInsertInit, dbpInsertNewMitId and dbpInsertGruMinimum, so a
    ''' change to that parameter set has to cover every one of them.
    ''' </summary>
    Friend WithEvents dbpInsertBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTyp As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertBeginn As Priderex.Common.DbParameter
    Friend WithEvents btnPatientNeu As Priderex.Control.FormLink
    Friend WithEvents tipTool As System.Windows.Forms.ToolTip
    Friend WithEvents lblAuftrag As System.Windows.Forms.Label
    Friend WithEvents cboAuftrag As Priderex.Control.DbMultiColumnCombo
    Friend WithEvents dbcAuftrag As Priderex.Common.DbCommand
    Friend WithEvents dbpAuftragBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpAuftragAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpAuftragDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpAuftragClosed As Priderex.Common.DbParameter
    Friend WithEvents dbpAuftragPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpStatusBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpStatusAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpStatusGruppe As Priderex.Common.DbParameter
    Friend WithEvents dbcMitarbeiter As Priderex.Common.DbCommand
    Friend WithEvents dbpMitarbeiterBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterBerId As Priderex.Common.DbParameter
    Friend WithEvents dbpMitarbeiterQuaId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertDauer As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAufId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLgrId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeiId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertVorbereitung As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertHausbesuch As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertWegegeld As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertText As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertStatus As Priderex.Common.DbParameter
    Friend WithEvents dbpRaumBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpRaumAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpRaumDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpRaumRgrId As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpGeraetGgrId As Priderex.Common.DbParameter
    Friend WithEvents btnAuftragSuche As Priderex.Control.FormLink
    Friend WithEvents btnPatientSuche As Priderex.TelteVex.Database.PatientLink
    Friend WithEvents panPatient As Priderex.Control.PanelBase
    Friend WithEvents panPatientRight As Priderex.Control.PanelBase
    Friend WithEvents panPatientLeft As System.Windows.Forms.Panel
    Friend WithEvents dbpInsertInit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertCheckPast As Priderex.Common.DbParameter
    Friend WithEvents dbpFillPatientLeistungPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieMuster As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDauer As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteTablename As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteId As Priderex.Common.DbParameter
    Friend WithEvents dbpDeletePrefix As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteSerieBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteSerieAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteSerieTablename As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteSeriePrefix As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteSerieId As Priderex.Common.DbParameter
    ''' <summary>
    ''' These dbpInsertNew fields are separate objects from dbpInsertMitId, dbpInsertRauId and
    ''' dbpInsertGerId, so each pair can carry different values.
    ''' </summary>
    Friend WithEvents dbpInsertNewMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertNewRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertNewGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertNachbereitung As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppePatientBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppePatientAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppePatientGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppePatientPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGruMinimum As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertGruMaximum As Priderex.Common.DbParameter
    ''' <summary>
    ''' The dbpLoad fields, together with dbpLoadPatientManIk below, form one group even though they
    ''' are not declared next to each other.
    ''' </summary>
    Friend WithEvents dbpLoadPatientId As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadAuftragId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminGruppeAufId As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckAuftragGruppeBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckAuftragGruppeAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckAuftragGruppeAufId As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckAuftragGruppeLeiId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerminGruppeBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerminGruppeAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerminGruppeId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerminGruppeGruMinimum As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateTerminGruppeGruMaximum As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeLeistungBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeLeistungAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeLeistungGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpPatientBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpPatientAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpPatientDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbpPatientUnique As Priderex.Common.DbParameter
    Friend WithEvents dbpLoadPatientManIk As Priderex.Common.DbParameter
    ''' <summary>
    ''' An Integer field, so it starts at 0 until code in the class assigns it.
    ''' </summary>
    Private m_AleOffen As Integer
    ''' <summary>
    ''' Typed Object, so it can hold Nothing, DBNull or any value, and readers must check or cast it
    ''' before using it.
    ''' </summary>
    Private m_AuftragLeistung As Object
    ''' <summary>
    ''' Maps a String key to an Integer, and any lookup of a key that is not present throws, so
    ''' callers need ContainsKey or TryGetValue. It stays Nothing until the class creates it.
    ''' </summary>
    Private m_LeistungId As Dictionary(Of String, Integer)
    ''' <summary>
    ''' Its Integer keys match the value type of m_LeistungId, so a String key can be taken through
    ''' both dictionaries to reach a Guid.
    ''' </summary>
    Private m_LeistungGuid As Dictionary(Of Integer, System.Guid)
    ''' <summary>
    ''' Keyed by String like m_LeistungId, and its Integer values match the key type of
    ''' m_LeistungsgruppeGuid on the next line.
    ''' </summary>
    Private m_LeistungsgruppeId As Dictionary(Of String, Integer)
    Private m_LeistungsgruppeGuid As Dictionary(Of Integer, System.Guid)
    ''' <summary>
    ''' A Boolean field, so it starts as False.
    ''' </summary>
    Private m_NewPatient As Boolean
    ''' <summary>
    ''' Typed Object like m_SavePatient below, so either can hold Nothing or any value, and each
    ''' needs a cast before use.
    ''' </summary>
    Private m_SaveAuftrag As Object
    Private m_SavePatient As Object
    ''' <summary>
    ''' Stays Nothing until the class assigns a TaskList instance.
    ''' </summary>
    Private m_TaskList As TaskList
    ''' <summary>
    ''' An untyped ArrayList, so it accepts elements of any type, and every element read from it
    ''' needs a cast. It stays Nothing until the class creates it.
    ''' </summary>
    Private TrefferCollection As System.Collections.ArrayList
#End Region

End Class
