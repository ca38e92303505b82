Imports Priderex.Common
Imports Priderex.TelteVex.Database
Imports Serilog

Partial Public Class GruppeDialog
    Inherits Priderex.Control.DialogBase

    'Wird vom Windows Form-Designer benötigt.
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Every field here is declared WithEvents so that handlers in other parts of this partial
    ''' class can bind to it with a Handles clause. Renaming or removing a field breaks each Handles
    ''' clause that names it, and dropping WithEvents makes those clauses fail to compile.
    ''' </summary>
    Friend WithEvents panData As Priderex.Control.PanelBase
    ''' <summary>
    ''' panLeft is a plain WinForms Panel, while panData, panRight, panTop and panBottom are
    ''' PanelBase, so members that PanelBase adds cannot be used on panLeft.
    ''' </summary>
    Friend WithEvents panLeft As System.Windows.Forms.Panel
    Friend WithEvents panRight As Priderex.Control.PanelBase
    ''' <summary>
    ''' dbcLoad takes only dbpLoadId and is followed by dtsGruppe, not by a data set named after it,
    ''' so a command's DbDataSet cannot be found by matching suffixes alone.
    ''' </summary>
    Friend WithEvents dbcLoad As Priderex.Common.DbCommand
    Friend WithEvents dbpLoadId As Priderex.Common.DbParameter
    Friend WithEvents dtsGruppe As Priderex.Common.DbDataSet
    Friend WithEvents dbcPatient As Priderex.Common.DbCommand
    Friend WithEvents dbpPatientId As Priderex.Common.DbParameter
    Friend WithEvents dtsPatient As Priderex.Common.DbDataSet
    ''' <summary>
    ''' The BenKurz and AnmZeit parameter pair appears on most commands here, including
    ''' dbcGruppePatient, dbcTermin, dbcUpdate, dbcDelete, dbcInsert, dbcCheck and dbcClear. It does
    ''' not appear on dbcLoad, dbcPatient, dbcLeistung or dbcLeistungsgruppe, which each have a
    ''' single Id parameter field.
    ''' </summary>
    Friend WithEvents dbcGruppePatient As Priderex.Common.DbCommand
    Friend WithEvents dbpGruppePatientBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppePatientAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppePatientPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppePatientGruId As Priderex.Common.DbParameter
    Friend WithEvents dtsGruppePatient As Priderex.Common.DbDataSet
    ''' <summary>
    ''' dbcTermin has a fourth parameter, dbpTerminDeleted, which is declared much further down next
    ''' to setShowDeleted rather than with this block.
    ''' </summary>
    Friend WithEvents dbcTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpTerminBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpTerminAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpTerminGruId As Priderex.Common.DbParameter
    Friend WithEvents dtsTermin As Priderex.Common.DbDataSet
    ''' <summary>
    ''' Both dbcUpdate and dbcInsert take Name and Text parameters, whose names match txtName and
    ''' txtText below. They also take Minimum and Maximum parameters, which are declared beside
    ''' numMinimum and numMaximum.
    ''' </summary>
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateName As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateText As Priderex.Common.DbParameter
    ''' <summary>
    ''' dbcDelete is the only command with TableName and Prefix parameters. Its BenKurz and AnmZeit
    ''' parameters are declared apart from these three, after the update Id block.
    ''' </summary>
    Friend WithEvents dbcDelete As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteTableName As Priderex.Common.DbParameter
    Friend WithEvents dbpDeletePrefix As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsert As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertName As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertText As Priderex.Common.DbParameter
    ''' <summary>
    ''' dbpUpdateId, dbpUpdateBenKurz and dbpUpdateAnmZeit belong with dbcUpdate by name, but they
    ''' are declared after the insert fields. Parameters are not always listed next to their
    ''' command, so search by the dbp name prefix when changing a command's parameters.
    ''' </summary>
    Friend WithEvents dbpUpdateId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteAnmZeit As Priderex.Common.DbParameter
    ''' <summary>
    ''' These two complete dbcInsert's parameter fields. Together with the Name/Text pair and the
    ''' Minimum/Maximum pair, the insert parameters sit in three separate places in the
    ''' declarations.
    ''' </summary>
    Friend WithEvents dbpInsertBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents txtName As Priderex.Control.TextBoxBase
    Friend WithEvents lblText As System.Windows.Forms.Label
    Friend WithEvents txtText As Priderex.Control.TextBoxBase
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents panTop As Priderex.Control.PanelBase
    Friend WithEvents panBottom As Priderex.Control.PanelBase
    ''' <summary>
    ''' dbcCheck and dbcClear take the same parameter set of BenKurz, AnmZeit and Id. Neither has a
    ''' DbDataSet field named after it.
    ''' </summary>
    Friend WithEvents dbcCheck As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckId As Priderex.Common.DbParameter
    Friend WithEvents dbcClear As Priderex.Common.DbCommand
    Friend WithEvents dbpClearBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpClearAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpClearId As Priderex.Common.DbParameter
    ''' <summary>
    ''' dbcInsertPatient has the same four parameter kinds as dbcGruppePatient: BenKurz, AnmZeit,
    ''' PatId and GruId. Each command still needs its own parameter fields.
    ''' </summary>
    Friend WithEvents dbcInsertPatient As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertPatientBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientGruId As Priderex.Common.DbParameter
    ''' <summary>
    ''' The declaration order of the tab page fields has no effect on the order in which pages show
    ''' in tabGruppe. WinForms takes that order from the TabControl's TabPages collection.
    ''' </summary>
    Friend WithEvents grdTermin As Priderex.Control.GridExBase
    Friend WithEvents tabTermine As System.Windows.Forms.TabPage
    Friend WithEvents tabLeistungen As System.Windows.Forms.TabPage
    Friend WithEvents tabPatienten As System.Windows.Forms.TabPage
    Friend WithEvents btnRemovePatient As System.Windows.Forms.Button
    Friend WithEvents btnAddPatient As System.Windows.Forms.Button
    Friend WithEvents grdPatient As Priderex.Control.GridExBase
    Friend WithEvents tabGruppe As System.Windows.Forms.TabControl
    ''' <summary>
    ''' dbcCheckGruppeTermin takes both a GruId and a PatId. dbcUpdateGruppeTermin, declared below,
    ''' takes a single Id besides its BenKurz and AnmZeit pair.
    ''' </summary>
    Friend WithEvents dbcCheckGruppeTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckGruppeTerminBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckGruppeTerminAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckGruppeTerminGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckGruppeTerminPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpTerminDeleted As Priderex.Common.DbParameter
    ''' <summary>
    ''' setShowDeleted is the only field whose type comes from Priderex.TelteVex.Database. Because
    ''' that namespace is imported at the top, the full type name here is optional.
    ''' </summary>
    Friend WithEvents setShowDeleted As Priderex.TelteVex.Database.DbSetting
    ''' <summary>
    ''' Minimum and Maximum each have a label, a CheckBoxBase and an IntegerUpDownBase. The update
    ''' and insert commands have Minimum and Maximum parameter fields declared right after these six
    ''' controls.
    ''' </summary>
    Friend WithEvents lblMinimum As System.Windows.Forms.Label
    Friend WithEvents numMinimum As Priderex.Control.IntegerUpDownBase
    Friend WithEvents chkMinimum As Priderex.Control.CheckBoxBase
    Friend WithEvents lblMaximum As System.Windows.Forms.Label
    Friend WithEvents chkMaximum As Priderex.Control.CheckBoxBase
    Friend WithEvents numMaximum As Priderex.Control.IntegerUpDownBase
    Friend WithEvents dbpUpdateMinimum As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateMaximum As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertMinimum As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertMaximum As Priderex.Common.DbParameter
    ''' <summary>
    ''' menContext and menContext2 use the classic ContextMenu and MenuItem types, not
    ''' ContextMenuStrip. Their handlers must use MenuItem events, and MenuItem1 and menBreak sit in
    ''' the same item lists as the named entries.
    ''' </summary>
    Friend WithEvents menContext As System.Windows.Forms.ContextMenu
    Friend WithEvents menAddPatient As System.Windows.Forms.MenuItem
    Friend WithEvents menRemovePatient As System.Windows.Forms.MenuItem
    Friend WithEvents menBreak As System.Windows.Forms.MenuItem
    Friend WithEvents dbcUpdateGruppeTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateGruppeTerminBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateGruppeTerminAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateGruppeTerminId As Priderex.Common.DbParameter
    ''' <summary>
    ''' panLeistungen is a plain Panel like panLeft. btnAddLeistungsgruppe, btnAddLeistung and
    ''' btnRemoveLeistung have menu item fields with the same names apart from the prefix, declared
    ''' after menContext2.
    ''' </summary>
    Friend WithEvents btnAddLeistungsgruppe As System.Windows.Forms.Button
    Friend WithEvents btnAddLeistung As System.Windows.Forms.Button
    Friend WithEvents panLeistungen As System.Windows.Forms.Panel
    Friend WithEvents grdLeistung As Priderex.Control.GridExBase
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    ''' <summary>
    ''' dbcGruppeLeistung and dbcCheckGruppeLeistung both take GruId with the BenKurz and AnmZeit
    ''' pair. The check command also takes LeiId.
    ''' </summary>
    Friend WithEvents dbcGruppeLeistung As Priderex.Common.DbCommand
    Friend WithEvents dbpGruppeLeistungBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeLeistungAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpGruppeLeistungGruId As Priderex.Common.DbParameter
    Friend WithEvents dtsGruppeLeistung As Priderex.Common.DbDataSet
    Friend WithEvents btnRemoveLeistung As System.Windows.Forms.Button
    Friend WithEvents menContext2 As System.Windows.Forms.ContextMenu
    Friend WithEvents menAddLeistungsgruppe As System.Windows.Forms.MenuItem
    Friend WithEvents menAddLeistung As System.Windows.Forms.MenuItem
    Friend WithEvents MenuItem1 As System.Windows.Forms.MenuItem
    Friend WithEvents menRemoveLeistung As System.Windows.Forms.MenuItem
    Friend WithEvents dtsLeistung As Priderex.Common.DbDataSet
    Friend WithEvents dbcLeistung As Priderex.Common.DbCommand
    Friend WithEvents dbpLeistungId As Priderex.Common.DbParameter
    Friend WithEvents dbcCheckGruppeLeistung As Priderex.Common.DbCommand
    Friend WithEvents dbpCheckGruppeLeistungBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckGruppeLeistungAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckGruppeLeistungGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpCheckGruppeLeistungLeiId As Priderex.Common.DbParameter
    Friend WithEvents dtsLeistungsgruppe As Priderex.Common.DbDataSet
    Friend WithEvents dbcLeistungsgruppe As Priderex.Common.DbCommand
    Friend WithEvents dbpLeistungsgruppeId As Priderex.Common.DbParameter
    ''' <summary>
    ''' dtsLeistungsgruppeLeistung is declared between dbcLeistungsgruppeLeistung and that command's
    ''' parameters. Those parameters take LgrId rather than GruId.
    ''' </summary>
    Friend WithEvents dbcLeistungsgruppeLeistung As Priderex.Common.DbCommand
    Friend WithEvents dtsLeistungsgruppeLeistung As Priderex.Common.DbDataSet
    Friend WithEvents dbpLeistungsgruppeLeistungBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpLeistungsgruppeLeistungAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpLeistungsgruppeLeistungLgrId As Priderex.Common.DbParameter
    ''' <summary>
    ''' dbcInsertLeistung is the only command with a Typ parameter. It takes GruId but no LeiId,
    ''' unlike dbcCheckGruppeLeistung.
    ''' </summary>
    Friend WithEvents dbcInsertLeistung As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertLeistungBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeistungAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeistungGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeistungTyp As Priderex.Common.DbParameter

#Region "Variablen"
    ''' <summary>
    ''' This holds 0 until assigned, like every Integer field.
    ''' </summary>
    Private m_MandantCount As Integer
    ''' <summary>
    ''' This field is only declared here, so it is Nothing until code assigns a GridEXFormatStyle.
    ''' Any use before that assignment must handle Nothing.
    ''' </summary>
    Private m_DeletedStyle As Janus.Windows.GridEX.GridEXFormatStyle
#End Region

End Class
