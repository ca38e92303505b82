Imports Priderex.Common
Imports Priderex.TelteVex.Database

Partial Public Class PatientValnotiaDialog
    Inherits Priderex.Control.FormBase

    ''' <summary>
    ''' Container used by the Windows Forms designer pattern, so that components registered with it
    ''' are disposed together with the form.
    ''' </summary>
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Fields are declared WithEvents so handlers in other parts of this partial class can attach
    ''' through Handles clauses. Removing WithEvents from a field breaks any such handler at compile
    ''' time.
    ''' </summary>
    Friend WithEvents panTop As Priderex.Control.PanelBase
    ''' <summary>
    ''' Friend access lets any code in the same assembly reach these controls, not only this form.
    ''' Handlers in other assemblies cannot attach to them by Handles.
    ''' </summary>
    Friend WithEvents panBottom As System.Windows.Forms.Panel
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    ''' <summary>
    ''' Commands and their parameters are separate fields. The name prefix (Select, Insert, Update,
    ''' InsertTermin) is the only link between them in these declarations.
    ''' </summary>
    Friend WithEvents dbcSelect As Priderex.Common.DbCommand
    ''' <summary>
    ''' The Select command has only this one parameter, so a read is keyed on PatId alone. The
    ''' Insert, Update and InsertTermin groups each declare their own PatId parameter field, so each
    ''' one is set separately.
    ''' </summary>
    Friend WithEvents dbpSelectPatId As Priderex.Common.DbParameter
    ''' <summary>
    ''' The Insert group has just three parameters: BenKurz, AnmZeit and PatId. Every other value a
    ''' command sends is in the Update or InsertTermin groups, and both of those also repeat these
    ''' three names.
    ''' </summary>
    Friend WithEvents dbcInsert As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatId As Priderex.Common.DbParameter
    ''' <summary>
    ''' The Update group holds 33 parameters. Most are declared just below, but dbpUpdateDatum,
    ''' dbpUpdatePreis and dbpUpdateText are declared further down. Search by the dbpUpdate prefix,
    ''' not by position, when adding or removing one.
    ''' </summary>
    Friend WithEvents dbcUpdate As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdatePatId As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateVorname As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateGeburtsdatum As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateKinder As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateErwachsene As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateZeitwunsch As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdatePaket As Priderex.Common.DbParameter
    ''' <summary>
    ''' The six Option parameters (Hs, Kl, Fu, Bo, Sh, Jb) and the five Zeit parameters below (Es,
    ''' Hs, Kl, Fu, Bo) share only four suffixes. Sh and Jb have no Zeit partner, and Es has no
    ''' Option partner.
    ''' </summary>
    Friend WithEvents dbpUpdateOptionHs As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateOptionKl As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateOptionFu As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateOptionBo As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateOptionSh As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateOptionJb As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateZeitEs As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateZeitHs As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateZeitKl As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateZeitFu As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateZeitBo As Priderex.Common.DbParameter
    ''' <summary>
    ''' The ten Essen parameters are numbered 1 to 10. They match the ten numEssen controls and
    ''' lblEssen labels of the same numbers.
    ''' </summary>
    Friend WithEvents dbpUpdateEssen1 As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateEssen2 As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateEssen3 As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateEssen4 As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateEssen5 As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateEssen6 As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateEssen7 As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateEssen8 As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateEssen9 As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateEssen10 As Priderex.Common.DbParameter
    Friend WithEvents dtsPatientValnotia As Priderex.Common.DbDataSet
    Friend WithEvents dbpUpdateDatum As Priderex.Common.DbParameter
    Friend WithEvents lblVorname As System.Windows.Forms.Label
    Friend WithEvents txtVorname As Priderex.Control.TextBoxBase
    Friend WithEvents lblGeburtstag As System.Windows.Forms.Label
    ''' <summary>
    ''' Seven controls share the CalendarComboBase type: calGeburtstag, calDatum, calKlettern,
    ''' calHochseilgarten, calEssen, calFussball and calBogenschiessen. A change to that base type
    ''' affects all of them.
    ''' </summary>
    Friend WithEvents calGeburtstag As Priderex.Control.CalendarComboBase
    Friend WithEvents lblAlter As System.Windows.Forms.Label
    Friend WithEvents lblDatum2 As System.Windows.Forms.Label
    Friend WithEvents calDatum As Priderex.Control.CalendarComboBase
    Friend WithEvents lblDatum As System.Windows.Forms.Label
    Friend WithEvents lblErwachsene As System.Windows.Forms.Label
    ''' <summary>
    ''' numErwachsene and numKinder share suffixes with the Update parameters dbpUpdateErwachsene
    ''' and dbpUpdateKinder.
    ''' </summary>
    Friend WithEvents numErwachsene As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblKinder2 As System.Windows.Forms.Label
    Friend WithEvents numKinder As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblKinder As System.Windows.Forms.Label
    Friend WithEvents lblZeitwunsch As System.Windows.Forms.Label
    ''' <summary>
    ''' cboZeitwunsch and cboPaket are DbComboBox controls. Their suffixes match the Update
    ''' parameters dbpUpdateZeitwunsch and dbpUpdatePaket.
    ''' </summary>
    Friend WithEvents cboZeitwunsch As Priderex.Control.DbComboBox
    Friend WithEvents cboPaket As Priderex.Control.DbComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkKlettern As Priderex.Control.CheckBoxBase
    Friend WithEvents calKlettern As Priderex.Control.CalendarComboBase
    Friend WithEvents lblKlettern As System.Windows.Forms.Label
    Friend WithEvents calHochseilgarten As Priderex.Control.CalendarComboBase
    Friend WithEvents lblHochseilgarten As System.Windows.Forms.Label
    Friend WithEvents chkHochseilgarten As Priderex.Control.CheckBoxBase
    Friend WithEvents calEssen As Priderex.Control.CalendarComboBase
    Friend WithEvents lblEssenZeit As System.Windows.Forms.Label
    Friend WithEvents lblEssen As System.Windows.Forms.Label
    Friend WithEvents chkBetreuer As Priderex.Control.CheckBoxBase
    Friend WithEvents chkShuttle As Priderex.Control.CheckBoxBase
    ''' <summary>
    ''' The Essen controls are declared out of numeric order (10, 5, 9, 4 and so on down to 1). In
    ''' Windows Forms, field order does not set position or tab order. Those come from properties
    ''' such as Location and TabIndex and from the order controls are added to a parent's Controls
    ''' collection.
    ''' </summary>
    Friend WithEvents numEssen10 As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblEssen10 As System.Windows.Forms.Label
    Friend WithEvents numEssen5 As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblEssen5 As System.Windows.Forms.Label
    Friend WithEvents numEssen9 As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblEssen9 As System.Windows.Forms.Label
    Friend WithEvents numEssen4 As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblEssen4 As System.Windows.Forms.Label
    Friend WithEvents numEssen8 As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblEssen8 As System.Windows.Forms.Label
    Friend WithEvents numEssen3 As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblEssen3 As System.Windows.Forms.Label
    Friend WithEvents numEssen7 As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblEssen7 As System.Windows.Forms.Label
    Friend WithEvents numEssen2 As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblEssen2 As System.Windows.Forms.Label
    Friend WithEvents numEssen6 As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblEssen6 As System.Windows.Forms.Label
    Friend WithEvents numEssen1 As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblEssen1 As System.Windows.Forms.Label
    Friend WithEvents numBogenschiessen As Priderex.Control.IntegerUpDownBase
    Friend WithEvents lblBogenschiessen As System.Windows.Forms.Label
    Friend WithEvents btnCalc As System.Windows.Forms.Button
    Friend WithEvents lblBogenschiessen2 As System.Windows.Forms.Label
    Friend WithEvents lblFussball As System.Windows.Forms.Label
    Friend WithEvents calFussball As Priderex.Control.CalendarComboBase
    Friend WithEvents chkFussball As Priderex.Control.CheckBoxBase
    Friend WithEvents calBogenschiessen As Priderex.Control.CalendarComboBase
    Friend WithEvents lblBogenschiessen3 As System.Windows.Forms.Label
    Friend WithEvents btnPrint As System.Windows.Forms.Button
    Friend WithEvents dbpUpdatePreis As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateText As Priderex.Common.DbParameter
    ''' <summary>
    ''' txtText and txtPreis are plain System.Windows.Forms.TextBox controls, unlike txtVorname,
    ''' which is a Priderex.Control.TextBoxBase. Any behaviour that base type adds does not apply to
    ''' these two fields.
    ''' </summary>
    Friend WithEvents txtText As System.Windows.Forms.TextBox
    Friend WithEvents lblPreis2 As System.Windows.Forms.Label
    Friend WithEvents txtPreis As System.Windows.Forms.TextBox
    Friend WithEvents lblPreis As System.Windows.Forms.Label
    ''' <summary>
    ''' There is one setting field for each of the four activities, matching the four per-activity
    ''' groups of fields below.
    ''' </summary>
    Friend WithEvents setValnotiaPartybox As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setValnotiaHochseilgarten As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setValnotiaKlettern As Priderex.TelteVex.Database.DbSetting
    Friend WithEvents setValnotiaFussball As Priderex.TelteVex.Database.DbSetting
    ''' <summary>
    ''' numAlter uses the same IntegerUpDownBase type as the count and Essen controls. The Update
    ''' group carries a Geburtsdatum parameter, but no parameter with an Alter suffix is declared.
    ''' </summary>
    Friend WithEvents numAlter As Priderex.Control.IntegerUpDownBase
    ''' <summary>
    ''' The InsertTermin group holds 26 parameters. Three IDs come in pairs: MitId with NewMitId,
    ''' RauId with NewRauId, and GerId with NewGerId. Setting one member of a pair leaves the other
    ''' field untouched.
    ''' </summary>
    Friend WithEvents dbpInsertTerminBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminTyp As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminDauer As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminGesamtdauer As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminAufId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminGruMinimum As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminGruMaximum As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminKatId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminLgrId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminLeiId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminNewMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminNewRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminNewGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminSerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminVorbereitung As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminNachbereitung As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminHausbesuch As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminWegegeld As Priderex.Common.DbParameter

#Region " Attributes "

    ''' <summary>
    ''' Only the Partybox keeps both a start and an end time. The other three activities keep a
    ''' single time each.
    ''' </summary>
    Dim BeginnPartybox As Date
    ''' <summary>
    ''' Dim on a class-level field gives Private access. These fields are readable only inside
    ''' PatientValnotiaDialog, including its other partial parts, and not by code that merely holds
    ''' a reference to the form.
    ''' </summary>
    Dim EndePartybox As Date

    ''' <summary>
    ''' Until assigned, these Date fields read as Date.MinValue, which is midnight on 1 January of
    ''' year 1.
    ''' </summary>
    Dim ZeitHochseilgarten As Date
    ''' <summary>
    ''' ZeitHochseilgarten, ZeitKlettern and ZeitFussball share their suffixes with the setValnotia
    ''' settings and with the calHochseilgarten, calKlettern and calFussball controls.
    ''' </summary>
    Dim ZeitKlettern As Date
    Dim ZeitFussball As Date

#End Region

End Class
