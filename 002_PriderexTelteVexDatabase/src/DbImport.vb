Imports Priderex.Common
Imports System.Data.SqlClient
Imports Priderex.TelteVex.Config
Imports System.Windows.Forms

''' <summary>
''' Component that imports appointments from a text export, reusing one set of database commands for
''' every line of the file.
''' </summary>
Public Class DbImport
    Inherits System.ComponentModel.Component

#Region "enums"
    ''' <summary>
    ''' Import formats that Import can run. OSP is the only member and the only value with a branch
    ''' in Import, so any other integer cast to this type makes Import return False.
    ''' </summary>
    Public Enum ImportFormat As Integer
        OSP = 1
    End Enum
#End Region

#Region "Components"
    ''' <summary>
    ''' Parameter objects that InitializeComponent adds to the four commands below. Each one lives
    ''' as long as the component and is shared by every row of an import, so a value set for one row
    ''' stays until it is overwritten.
    ''' </summary>
    Friend WithEvents dbpInsertPatientBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientNummer As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientNachname As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientVorname As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientGeburtsdatum As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientGeschlecht As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientTitel As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientNamenszusatz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientTelefon As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientKatId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientTarId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientText As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientIK As Priderex.Common.DbParameter
    ''' <summary>
    ''' Calls PRC_INSERT_PATIENT once per row whose patient lookup finds no match. The new patient's
    ''' id is read from the ResultId column of the filled result.
    ''' </summary>
    Friend WithEvents dbcInsertPatient As Priderex.Common.DbCommand
    Friend WithEvents dbcInsertKategorie As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertKategorieBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertKategorieAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertKategorieName As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertKategorieText As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertKategorieIcon As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertKategorieIK As Priderex.Common.DbParameter
    Friend WithEvents dbpGetPatientImportNachname As Priderex.Common.DbParameter
    Friend WithEvents dbpGetPatientImportVorname As Priderex.Common.DbParameter
    Friend WithEvents dbpGetPatientImportGeburtsdatum As Priderex.Common.DbParameter
    ''' <summary>
    ''' Calls PRC_GET_PATIENT_IMPORT with surname, first name and birthdate. Its PAT_ID column gives
    ''' the id of an existing patient.
    ''' </summary>
    Friend WithEvents dbcGetPatientImport As Priderex.Common.DbCommand
    ''' <summary>
    ''' Plain SQL query with a positional "?" placeholder and a single parameter, so the parameter's
    ''' name does not have to match the text. It returns the ST_MITARBEITER rows for one short name.
    ''' </summary>
    Friend WithEvents dbcGetMitarbeiter As Priderex.Common.DbCommand
    Friend WithEvents dbpGetMitarbeiterKurz As Priderex.Common.DbParameter
    ''' <summary>
    ''' Calls PRC_INSERT_TERMIN once per accepted row through Execute. All of its parameters are
    ''' reused between rows.
    ''' </summary>
    Friend WithEvents dbcInsertTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertTerminBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminTyp As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminDauer As Priderex.Common.DbParameter
    ''' <summary>
    ''' InputOutput parameter. ImportOSP neither sets it nor reads it back.
    ''' </summary>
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
    ''' <summary>
    ''' This and the next two are InputOutput parameters. ImportOSP neither sets them nor reads them
    ''' back.
    ''' </summary>
    Friend WithEvents dbpInsertTerminNewMitId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminNewRauId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminNewGerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminSerId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminVorbereitung As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminNachbereitung As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminHausbesuch As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminWegegeld As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminText As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminStatus As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminInit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminCheckPast As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminBookAll As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminStrict As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientSmsEinzel As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientSmsGruppe As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientVNummer As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientVStatus As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientKasIK As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientKasName As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminGesamtdauer As Priderex.Common.DbParameter
#End Region

#Region "Variables"
    ''' <summary>
    ''' Backing store for Format. It is set by the constructor and may be changed before any call to
    ''' Import.
    ''' </summary>
    Private m_Format As ImportFormat
#End Region

#Region "Constructor"
    ''' <summary>
    ''' InitializeComponent runs first, so every command and parameter exists before Import can be
    ''' called. Setting Format only stores the value and touches no command.
    ''' </summary>
    Public Sub New(ByVal selectedFormat As ImportFormat)
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        ' Only stores the format. No file is read and no database call is made until Import is
        ' called.
        Me.Format = selectedFormat
    End Sub
#End Region

#Region "Component Designer generated code"

    'NOTE: The following procedure is required by the Component Designer
    'It can be modified using the Component Designer.  Do not modify it
    'using the code editor.
    Private Sub InitializeComponent()
        Me.dbcInsertPatient = New Common.DbCommand
        Me.dbpInsertPatientBenKurz = New Common.DbParameter
        Me.dbpInsertPatientAnmZeit = New Common.DbParameter
        Me.dbpInsertPatientNummer = New Common.DbParameter
        Me.dbpInsertPatientNachname = New Common.DbParameter
        Me.dbpInsertPatientVorname = New Common.DbParameter
        Me.dbpInsertPatientGeburtsdatum = New Common.DbParameter
        Me.dbpInsertPatientGeschlecht = New Common.DbParameter
        Me.dbpInsertPatientTitel = New Common.DbParameter
        Me.dbpInsertPatientNamenszusatz = New Common.DbParameter
        Me.dbpInsertPatientTelefon = New Common.DbParameter
        Me.dbpInsertPatientKatId = New Common.DbParameter
        Me.dbpInsertPatientTarId = New Common.DbParameter
        Me.dbpInsertPatientText = New Common.DbParameter
        Me.dbpInsertPatientIK = New Common.DbParameter
        Me.dbpInsertPatientSmsEinzel = New Common.DbParameter
        Me.dbpInsertPatientSmsGruppe = New Common.DbParameter
        Me.dbpInsertPatientVNummer = New Common.DbParameter
        Me.dbpInsertPatientVStatus = New Common.DbParameter
        Me.dbpInsertPatientKasIK = New Common.DbParameter
        Me.dbpInsertPatientKasName = New Common.DbParameter
        Me.dbcInsertKategorie = New Common.DbCommand
        Me.dbpInsertKategorieBenKurz = New Common.DbParameter
        Me.dbpInsertKategorieAnmZeit = New Common.DbParameter
        Me.dbpInsertKategorieName = New Common.DbParameter
        Me.dbpInsertKategorieText = New Common.DbParameter
        Me.dbpInsertKategorieIcon = New Common.DbParameter
        Me.dbpInsertKategorieIK = New Common.DbParameter
        Me.dbcGetPatientImport = New Common.DbCommand
        Me.dbpGetPatientImportNachname = New Common.DbParameter
        Me.dbpGetPatientImportVorname = New Common.DbParameter
        Me.dbpGetPatientImportGeburtsdatum = New Common.DbParameter
        Me.dbcGetMitarbeiter = New Common.DbCommand
        Me.dbpGetMitarbeiterKurz = New Common.DbParameter
        Me.dbcInsertTermin = New Common.DbCommand
        Me.dbpInsertTerminBenKurz = New Common.DbParameter
        Me.dbpInsertTerminAnmZeit = New Common.DbParameter
        Me.dbpInsertTerminTyp = New Common.DbParameter
        Me.dbpInsertTerminBeginn = New Common.DbParameter
        Me.dbpInsertTerminEnde = New Common.DbParameter
        Me.dbpInsertTerminDauer = New Common.DbParameter
        Me.dbpInsertTerminGesamtdauer = New Common.DbParameter
        Me.dbpInsertTerminAufId = New Common.DbParameter
        Me.dbpInsertTerminPatId = New Common.DbParameter
        Me.dbpInsertTerminGruId = New Common.DbParameter
        Me.dbpInsertTerminGruMinimum = New Common.DbParameter
        Me.dbpInsertTerminGruMaximum = New Common.DbParameter
        Me.dbpInsertTerminKatId = New Common.DbParameter
        Me.dbpInsertTerminLgrId = New Common.DbParameter
        Me.dbpInsertTerminLeiId = New Common.DbParameter
        Me.dbpInsertTerminMitId = New Common.DbParameter
        Me.dbpInsertTerminRauId = New Common.DbParameter
        Me.dbpInsertTerminGerId = New Common.DbParameter
        Me.dbpInsertTerminNewMitId = New Common.DbParameter
        Me.dbpInsertTerminNewRauId = New Common.DbParameter
        Me.dbpInsertTerminNewGerId = New Common.DbParameter
        Me.dbpInsertTerminSerId = New Common.DbParameter
        Me.dbpInsertTerminVorbereitung = New Common.DbParameter
        Me.dbpInsertTerminNachbereitung = New Common.DbParameter
        Me.dbpInsertTerminHausbesuch = New Common.DbParameter
        Me.dbpInsertTerminWegegeld = New Common.DbParameter
        Me.dbpInsertTerminText = New Common.DbParameter
        Me.dbpInsertTerminStatus = New Common.DbParameter
        Me.dbpInsertTerminInit = New Common.DbParameter
        Me.dbpInsertTerminCheckPast = New Common.DbParameter
        Me.dbpInsertTerminBookAll = New Common.DbParameter
        Me.dbpInsertTerminStrict = New Common.DbParameter
        '
        'dbcInsertPatient
        '
        Me.dbcInsertPatient.CommandText = "PRC_INSERT_PATIENT"
        Me.dbcInsertPatient.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertPatient.HasResult = False
        Me.dbcInsertPatient.Name = "dbcInsertPatient"
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientBenKurz)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientAnmZeit)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientNummer)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientNachname)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientVorname)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientGeburtsdatum)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientGeschlecht)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientTitel)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientNamenszusatz)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientTelefon)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientKatId)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientTarId)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientText)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientIK)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientSmsEinzel)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientSmsGruppe)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientVNummer)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientVStatus)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientKasIK)
        Me.dbcInsertPatient.Parameters.Add(Me.dbpInsertPatientKasName)
        Me.dbcInsertPatient.ShowErrors = False
        Me.dbcInsertPatient.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertPatientBenKurz
        '
        Me.dbpInsertPatientBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertPatientAnmZeit
        '
        Me.dbpInsertPatientAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertPatientAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertPatientNummer
        '
        Me.dbpInsertPatientNummer.ParameterName = "@nummer"
        '
        'dbpInsertPatientNachname
        '
        Me.dbpInsertPatientNachname.ParameterName = "@nachname"
        '
        'dbpInsertPatientVorname
        '
        Me.dbpInsertPatientVorname.ParameterName = "@vorname"
        '
        'dbpInsertPatientGeburtsdatum
        '
        Me.dbpInsertPatientGeburtsdatum.DbType = System.Data.DbType.DateTime
        Me.dbpInsertPatientGeburtsdatum.ParameterName = "@geburtsdatum"
        '
        'dbpInsertPatientGeschlecht
        '
        Me.dbpInsertPatientGeschlecht.ParameterName = "@geschlecht"
        '
        'dbpInsertPatientTitel
        '
        Me.dbpInsertPatientTitel.ParameterName = "@titel"
        '
        'dbpInsertPatientNamenszusatz
        '
        Me.dbpInsertPatientNamenszusatz.ParameterName = "@namenszusatz"
        '
        'dbpInsertPatientTelefon
        '
        Me.dbpInsertPatientTelefon.ParameterName = "@telefon"
        '
        'dbpInsertPatientKatId
        '
        Me.dbpInsertPatientKatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertPatientKatId.ParameterName = "@kat_id"
        '
        'dbpInsertPatientTarId
        '
        Me.dbpInsertPatientTarId.DbType = System.Data.DbType.Int32
        Me.dbpInsertPatientTarId.ParameterName = "@tar_id"
        '
        'dbpInsertPatientText
        '
        Me.dbpInsertPatientText.ParameterName = "@text"
        '
        'dbpInsertPatientIK
        '
        Me.dbpInsertPatientIK.ParameterName = "@ik"
        '
        'dbpInsertPatientSmsEinzel
        '
        Me.dbpInsertPatientSmsEinzel.DbType = System.Data.DbType.Boolean
        Me.dbpInsertPatientSmsEinzel.ParameterName = "@smseinzel"
        '
        'dbpInsertPatientSmsGruppe
        '
        Me.dbpInsertPatientSmsGruppe.DbType = System.Data.DbType.Boolean
        Me.dbpInsertPatientSmsGruppe.ParameterName = "@smsgruppe"
        '
        'dbpInsertPatientVNummer
        '
        Me.dbpInsertPatientVNummer.ParameterName = "@vnummer"
        '
        'dbpInsertPatientVStatus
        '
        Me.dbpInsertPatientVStatus.ParameterName = "@vstatus"
        '
        'dbpInsertPatientKasIK
        '
        Me.dbpInsertPatientKasIK.ParameterName = "@kas_ik"
        '
        'dbpInsertPatientKasName
        '
        Me.dbpInsertPatientKasName.ParameterName = "@kas_name"
        '
        'dbcInsertKategorie
        '
        Me.dbcInsertKategorie.CommandText = "PRC_INSERT_KATEGORIE"
        Me.dbcInsertKategorie.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertKategorie.HasResult = False
        Me.dbcInsertKategorie.Name = "dbcInsertKategorie"
        Me.dbcInsertKategorie.Parameters.Add(Me.dbpInsertKategorieBenKurz)
        Me.dbcInsertKategorie.Parameters.Add(Me.dbpInsertKategorieAnmZeit)
        Me.dbcInsertKategorie.Parameters.Add(Me.dbpInsertKategorieName)
        Me.dbcInsertKategorie.Parameters.Add(Me.dbpInsertKategorieText)
        Me.dbcInsertKategorie.Parameters.Add(Me.dbpInsertKategorieIcon)
        Me.dbcInsertKategorie.Parameters.Add(Me.dbpInsertKategorieIK)
        Me.dbcInsertKategorie.ShowErrors = False
        Me.dbcInsertKategorie.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertKategorieBenKurz
        '
        Me.dbpInsertKategorieBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertKategorieAnmZeit
        '
        Me.dbpInsertKategorieAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertKategorieAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertKategorieName
        '
        Me.dbpInsertKategorieName.ParameterName = "@name"
        '
        'dbpInsertKategorieText
        '
        Me.dbpInsertKategorieText.ParameterName = "@text"
        '
        'dbpInsertKategorieIcon
        '
        Me.dbpInsertKategorieIcon.BinaryText = True
        Me.dbpInsertKategorieIcon.ParameterName = "@icon"
        '
        'dbpInsertKategorieIK
        '
        Me.dbpInsertKategorieIK.ParameterName = "@ik"
        '
        'dbcGetPatientImport
        '
        Me.dbcGetPatientImport.CommandText = "PRC_GET_PATIENT_IMPORT"
        Me.dbcGetPatientImport.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcGetPatientImport.HasResult = False
        Me.dbcGetPatientImport.Name = "dbcGetPatientImport"
        Me.dbcGetPatientImport.Parameters.Add(Me.dbpGetPatientImportNachname)
        Me.dbcGetPatientImport.Parameters.Add(Me.dbpGetPatientImportVorname)
        Me.dbcGetPatientImport.Parameters.Add(Me.dbpGetPatientImportGeburtsdatum)
        Me.dbcGetPatientImport.PrimaryKey = "PAT_ID"
        Me.dbcGetPatientImport.ShowErrors = False
        Me.dbcGetPatientImport.TableName = "ST_PATIENT"
        Me.dbcGetPatientImport.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGetPatientImportNachname
        '
        Me.dbpGetPatientImportNachname.ParameterName = "@nachname"
        '
        'dbpGetPatientImportVorname
        '
        Me.dbpGetPatientImportVorname.ParameterName = "@vorname"
        '
        'dbpGetPatientImportGeburtsdatum
        '
        Me.dbpGetPatientImportGeburtsdatum.DbType = System.Data.DbType.DateTime
        Me.dbpGetPatientImportGeburtsdatum.ParameterName = "@geburtsdatum"
        '
        'dbcGetMitarbeiter
        '
        Me.dbcGetMitarbeiter.CommandText = "select * from ST_MITARBEITER where MIT_KURZ = ?"
        Me.dbcGetMitarbeiter.Name = "dbcGetMitarbeiter"
        Me.dbcGetMitarbeiter.Parameters.Add(Me.dbpGetMitarbeiterKurz)
        Me.dbcGetMitarbeiter.PrimaryKey = "MIT_ID"
        Me.dbcGetMitarbeiter.ShowErrors = False
        Me.dbcGetMitarbeiter.TableName = "ST_MITARBEITER"
        Me.dbcGetMitarbeiter.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpGetMitarbeiterKurz
        '
        Me.dbpGetMitarbeiterKurz.ParameterName = "@kurz"
        '
        'dbcInsertTermin
        '
        Me.dbcInsertTermin.CommandText = "PRC_INSERT_TERMIN"
        Me.dbcInsertTermin.CommandType = System.Data.CommandType.StoredProcedure
        Me.dbcInsertTermin.HasResult = False
        Me.dbcInsertTermin.Name = "dbcInsertTermin"
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminBenKurz)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminAnmZeit)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminTyp)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminBeginn)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminEnde)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminDauer)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminGesamtdauer)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminAufId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminPatId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminGruId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminGruMinimum)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminGruMaximum)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminKatId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminLgrId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminLeiId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminMitId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminRauId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminGerId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminNewMitId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminNewRauId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminNewGerId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminSerId)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminVorbereitung)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminNachbereitung)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminHausbesuch)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminWegegeld)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminText)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminStatus)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminInit)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminCheckPast)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminBookAll)
        Me.dbcInsertTermin.Parameters.Add(Me.dbpInsertTerminStrict)
        Me.dbcInsertTermin.ShowErrors = False
        Me.dbcInsertTermin.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpInsertTerminBenKurz
        '
        Me.dbpInsertTerminBenKurz.ParameterName = "@ben_kurz"
        '
        'dbpInsertTerminAnmZeit
        '
        Me.dbpInsertTerminAnmZeit.DbType = System.Data.DbType.DateTime
        Me.dbpInsertTerminAnmZeit.ParameterName = "@anm_zeit"
        '
        'dbpInsertTerminTyp
        '
        Me.dbpInsertTerminTyp.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminTyp.ParameterName = "@typ"
        '
        'dbpInsertTerminBeginn
        '
        Me.dbpInsertTerminBeginn.DbType = System.Data.DbType.DateTime
        Me.dbpInsertTerminBeginn.ParameterName = "@beginn"
        '
        'dbpInsertTerminEnde
        '
        Me.dbpInsertTerminEnde.DbType = System.Data.DbType.DateTime
        Me.dbpInsertTerminEnde.ParameterName = "@ende"
        '
        'dbpInsertTerminDauer
        '
        Me.dbpInsertTerminDauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminDauer.ParameterName = "@dauer"
        '
        'dbpInsertTerminGesamtdauer
        '
        Me.dbpInsertTerminGesamtdauer.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGesamtdauer.ParameterName = "@gesamtdauer"
        '
        'dbpInsertTerminAufId
        '
        Me.dbpInsertTerminAufId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminAufId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertTerminAufId.ParameterName = "@auf_id"
        '
        'dbpInsertTerminPatId
        '
        Me.dbpInsertTerminPatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminPatId.ParameterName = "@pat_id"
        '
        'dbpInsertTerminGruId
        '
        Me.dbpInsertTerminGruId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGruId.ParameterName = "@gru_id"
        '
        'dbpInsertTerminGruMinimum
        '
        Me.dbpInsertTerminGruMinimum.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGruMinimum.ParameterName = "@gru_minimum"
        '
        'dbpInsertTerminGruMaximum
        '
        Me.dbpInsertTerminGruMaximum.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGruMaximum.ParameterName = "@gru_maximum"
        '
        'dbpInsertTerminKatId
        '
        Me.dbpInsertTerminKatId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminKatId.ParameterName = "@kat_id"
        '
        'dbpInsertTerminLgrId
        '
        Me.dbpInsertTerminLgrId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminLgrId.ParameterName = "@lgr_id"
        '
        'dbpInsertTerminLeiId
        '
        Me.dbpInsertTerminLeiId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminLeiId.ParameterName = "@lei_id"
        '
        'dbpInsertTerminMitId
        '
        Me.dbpInsertTerminMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminMitId.ParameterName = "@mit_id"
        '
        'dbpInsertTerminRauId
        '
        Me.dbpInsertTerminRauId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminRauId.ParameterName = "@rau_id"
        '
        'dbpInsertTerminGerId
        '
        Me.dbpInsertTerminGerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminGerId.ParameterName = "@ger_id"
        '
        'dbpInsertTerminNewMitId
        '
        Me.dbpInsertTerminNewMitId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminNewMitId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertTerminNewMitId.ParameterName = "@new_mit_id"
        '
        'dbpInsertTerminNewRauId
        '
        Me.dbpInsertTerminNewRauId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminNewRauId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertTerminNewRauId.ParameterName = "@new_rau_id"
        '
        'dbpInsertTerminNewGerId
        '
        Me.dbpInsertTerminNewGerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminNewGerId.Direction = System.Data.ParameterDirection.InputOutput
        Me.dbpInsertTerminNewGerId.ParameterName = "@new_ger_id"
        '
        'dbpInsertTerminSerId
        '
        Me.dbpInsertTerminSerId.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminSerId.ParameterName = "@ser_id"
        '
        'dbpInsertTerminVorbereitung
        '
        Me.dbpInsertTerminVorbereitung.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminVorbereitung.ParameterName = "@vorbereitung"
        '
        'dbpInsertTerminNachbereitung
        '
        Me.dbpInsertTerminNachbereitung.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminNachbereitung.ParameterName = "@nachbereitung"
        '
        'dbpInsertTerminHausbesuch
        '
        Me.dbpInsertTerminHausbesuch.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminHausbesuch.ParameterName = "@hausbesuch"
        '
        'dbpInsertTerminWegegeld
        '
        Me.dbpInsertTerminWegegeld.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminWegegeld.ParameterName = "@wegegeld"
        '
        'dbpInsertTerminText
        '
        Me.dbpInsertTerminText.ParameterName = "@text"
        '
        'dbpInsertTerminStatus
        '
        Me.dbpInsertTerminStatus.ParameterName = "@status"
        '
        'dbpInsertTerminInit
        '
        Me.dbpInsertTerminInit.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminInit.ParameterName = "@init"
        Me.dbpInsertTerminInit.Value = "False"
        '
        'dbpInsertTerminCheckPast
        '
        Me.dbpInsertTerminCheckPast.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminCheckPast.ParameterName = "@checkpast"
        Me.dbpInsertTerminCheckPast.Value = "False"
        '
        'dbpInsertTerminBookAll
        '
        Me.dbpInsertTerminBookAll.DbType = System.Data.DbType.Int32
        Me.dbpInsertTerminBookAll.ParameterName = "@bookall"
        '
        'dbpInsertTerminStrict
        '
        Me.dbpInsertTerminStrict.DbType = System.Data.DbType.Boolean
        Me.dbpInsertTerminStrict.ParameterName = "@strict"
        Me.dbpInsertTerminStrict.Value = "False"

    End Sub

#End Region

#Region "Properties"
    ''' <summary>
    ''' Read at each call to Import, so the format can be switched between imports on the same
    ''' instance.
    ''' </summary>
    Public Property Format() As ImportFormat
        Get
            Return m_Format
        End Get
        Set(ByVal Value As ImportFormat)
            m_Format = Value
        End Set
    End Property
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' Shows a file dialog for the selected format and runs the matching import. Cancelling the
    ''' dialog, or a format with no branch here, returns False.
    ''' </summary>
    Public Function Import() As Boolean
        ' Picks the file dialog and the parser by format. A format with no Case here falls through
        ' to the False at the end.
        Select Case Me.Format
            Case ImportFormat.OSP
                ' Each call builds its own dialog, so settings such as the last folder are not
                ' kept between imports by this code.
                Dim dlg As New OpenFileDialog
                dlg.CheckFileExists = True
                dlg.CheckPathExists = True
                dlg.DefaultExt = "txt"
                dlg.Filter = "Textdateien|*.txt|Alle Dateien(*.*)|*.*"
                ' The dialog opens in the application's start folder rather than in the last
                ' folder used.
                dlg.InitialDirectory = Application.StartupPath
                dlg.Multiselect = False
                dlg.Title = "Importdatei auswählen..."
                ' Exit Function returns the default Boolean, False, so a cancelled dialog and an
                ' unhandled format give the same result.
                If dlg.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Function
                ' The result of ImportOSP is passed through unchanged.
                Return ImportOSP(dlg.FileName)
        End Select
        Return False
    End Function
#End Region

#Region "Private Methods"
    ''' <summary>
    ''' Reads the file line by line. Staff header lines set the staff member for the rows that
    ''' follow, and rows starting with a year "20.." become appointments. Errors are reported per line and
    ''' reading continues.
    ''' </summary>
    Private Function ImportOSP(ByVal path As String) As Boolean
        ' Reused for the staff lookup, the patient lookup and the patient insert. Each use assigns
        ' a new DbDataSet first, so rows from an earlier call cannot be read again.
        Dim ds As DbDataSet
        ' Counts every line read, including headers, blank lines and skipped lines. The number in
        ' an error message therefore matches the line's position in the file.
        Dim lineCount As Integer = 0

        ' User name and login time are the same for every row, so they are set once on all three
        ' commands before the loop.
        dbcInsertKategorie.GetParameter("@ben_kurz").Value = DbConnection.UserName
        ' Throughout this method, strings go through Value and dates and integers through
        ' ValueObject. An empty string given to Value is how the code passes "no value".
        dbcInsertKategorie.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        dbcInsertPatient.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertPatient.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        dbcInsertTermin.GetParameter("@ben_kurz").Value = DbConnection.UserName
        dbcInsertTermin.GetParameter("@anm_zeit").ValueObject = DbConnection.LoginTime

        ' Encoding.Default reads the file in the system's ANSI code page, so non-ASCII letters in
        ' names depend on that page matching the exporting program.
        Dim reader As New System.IO.StreamReader(path, System.Text.Encoding.Default)
        Dim line As String
        ' Zero means no staff member is active. It stays zero until a header's short name is
        ' found, and it is reset at each new header.
        Dim MitId As Integer = 0
        Dim mitName As String = ""
        ' ReadLine returns Nothing only at the end of the file, which is the loop's only exit.
        While True
            line = reader.ReadLine
            If line Is Nothing Then Exit While
            lineCount += 1
            Try
                ' A line shorter than 9 characters throws here. The empty Catch swallows it, so
                ' short lines still reach the appointment checks below.
                If line.Substring(0, 9).ToUpper = "KURZNAME=" Then
                    ' A new data set for each header, so a row from an earlier lookup cannot be
                    ' mistaken for a hit.
                    ds = New DbDataSet
                    mitName = line.Substring(9).Trim
                    ' Reset before the lookup. A header whose short name is not found therefore
                    ' stops all appointments until a later header matches, even though @mit_id
                    ' still holds the previous id.
                    MitId = 0
                    dbcGetMitarbeiter.GetParameter("@kurz").Value = mitName
                    ' Any error is read from HasErrors below. With ShowErrors off, the lookup
                    ' reports nothing to the user itself.
                    dbcGetMitarbeiter.Fill(ds.DataSet)
                    If Not dbcGetMitarbeiter.HasErrors AndAlso ds.Rows.Count > 0 Then
                        ' MitId and @mit_id carry over to every following row until the next
                        ' staff header.
                        MitId = ds.GetInteger("MIT_ID")
                        dbcInsertTermin.GetParameter("@mit_id").ValueObject = MitId
                    End If
                End If
            Catch
            End Try

            ' A string compares less than or equal to "" only when it is empty, so this skips
            ' blank lines. The GoTo jumps to the end of the loop body and the next line is read.
            If line <= "" Then GoTo LoopStart
            ' Only lines that begin with a year of this century ("20") are read as appointment
            ' rows. All other lines, including headers, are skipped.
            If line.Length < 2 OrElse line.Substring(0, 2) <> "20" Then GoTo LoopStart

            Try
                ' At least five semicolon fields are needed (date, from, to, patient, status). A
                ' shorter row throws on a missing index, and the Catch below reports it.
                Dim parts As String() = line.Split(";"c)
                ' Parsed with the current culture, so the date format in the file must match the
                ' machine's regional settings or the row fails.
                Dim datum As DateTime = DateTime.Parse(parts(0))
                ' Times come as four characters, hours then minutes, e.g. "0830" becomes "08:30".
                ' A time field of "----" becomes "--:--", which the check before the insert treats
                ' as no time.
                Dim zeit_von As String = parts(1).Substring(0, 2) & ":" & parts(1).Substring(2, 2)
                ' A time field shorter than four characters throws in Substring, and the row is
                ' reported like any other failure.
                Dim zeit_bis As String = parts(2).Substring(0, 2) & ":" & parts(2).Substring(2, 2)
                ' The comma fields are not trimmed here. Only the surname, first name and phone
                ' are trimmed later, and only on the patient path.
                Dim patientDaten As String() = parts(3).Split(","c)
                Dim index As Integer
                Dim patientenNummer As Integer = 0
                Dim nachname As String = ""
                Dim vorname As String = ""
                Dim geschlecht As String = ""
                Dim telefon As String = ""
                ' MinValue stands for "no birthdate" in every check below.
                Dim geburtsdatum As DateTime = DateTime.MinValue
                Dim verwaltungName As String = ""
                Dim verwaltungText As String = ""
                ' Comma fields of the patient part: 3 fields ignore the third. With 4 fields, a
                ' date in the fourth is the birthdate and the third is the phone; otherwise the
                ' fourth is the phone. With 5 fields, the fourth is the phone and the fifth the
                ' birthdate. Any other count leaves the surname empty.
                Select Case patientDaten.GetLength(0)
                    Case 1
                        nachname = patientDaten(0)
                    Case 2
                        nachname = patientDaten(0)
                        vorname = patientDaten(1)
                    Case 3
                        nachname = patientDaten(0)
                        vorname = patientDaten(1)
                    Case 4
                        nachname = patientDaten(0)
                        vorname = patientDaten(1)
                        ' IsDate is checked first so that a phone number in the fourth field is
                        ' not treated as a failed date.
                        If IsDate(patientDaten(3)) Then
                            Try
                                geburtsdatum = DateTime.Parse(patientDaten(3))
                                ' The phone is assigned after the parse, so a failed parse leaves
                                ' both the birthdate and the phone unset.
                                telefon = patientDaten(2)
                            Catch
                            End Try
                        Else
                            ' A fourth field that is not a date becomes the phone, and the third
                            ' field is dropped.
                            telefon = patientDaten(3)
                        End If
                    Case 5
                        nachname = patientDaten(0)
                        vorname = patientDaten(1)
                        telefon = patientDaten(3)
                        Try
                            ' If the fifth field is not a date, the birthdate stays MinValue and
                            ' the row goes on without one.
                            geburtsdatum = DateTime.Parse(patientDaten(4))
                        Catch
                        End Try
                End Select

                ' One field gives a status only, two give a status and a category. Any other count
                ' leaves both empty, and the status then maps to TERMINIERT.
                Dim terminStatusDaten As String() = parts(4).Split(","c)
                Dim terminStatus As String = ""
                Dim terminKategorie As String = ""
                Dim terminKategorieId As Integer = 0

                Select Case terminStatusDaten.GetLength(0)
                    Case 1
                        terminStatus = terminStatusDaten(0)
                    Case 2
                        terminStatus = terminStatusDaten(0)
                        terminKategorie = terminStatusDaten(1)
                End Select

                ' Maps the export's status words to this program's statuses. Any other value,
                ' including an empty one, becomes TERMINIERT.
                Select Case terminStatus.ToUpper
                    Case "ANGERUFEN" : terminStatus = "RESERVIERT"
                    Case "ERSCHIENEN" : terminStatus = "WAHRGENOMMEN"
                    Case "KRANK" : terminStatus = "ABGESAGT"
                    Case "NICHT ERSCHIENEN" : terminStatus = "AUSGEFALLEN"
                    Case Else : terminStatus = "TERMINIERT"
                End Select

                ' The category id is read from ResultId of PRC_INSERT_KATEGORIE. It is used for
                ' the appointment, and for the patient only if the patient is created on this row.
                If terminKategorie > "" Then
                    ' A new data set for each category call, so the ResultId read below always
                    ' comes from this call.
                    Dim dsKat As New DbDataSet
                    ' Runs for every row that names a category. This code does not check
                    ' beforehand whether a category of that name already exists.
                    dbcInsertKategorie.GetParameter("@name").Value = terminKategorie
                    dbcInsertKategorie.Fill(dsKat.DataSet)
                    ' On an error the id stays 0. Neither the patient nor the appointment then
                    ' gets a category, and an empty @kat_id is passed instead.
                    If Not dbcInsertKategorie.HasErrors Then
                        terminKategorieId = dsKat.GetInteger("ResultId")
                    End If
                End If

                ' Trimmed before the space test, so leading or trailing spaces cannot turn a
                ' one-word surname into an admin entry.
                nachname = nachname.Trim
                index = nachname.IndexOf(" ")
                ' A surname with two or more spaces makes this an admin entry. "Team Besprechung
                ' Praxis" goes to the text with the first-name field, while "van Beek" (one space)
                ' stays a patient.
                If index >= 0 Then
                    ' The same first and last index means exactly one space. Two or more spaces
                    ' give different indexes.
                    Dim last As Integer = nachname.LastIndexOf(" ")
                    If index <> last Then
                        verwaltungName = nachname
                        verwaltungText = vorname
                        nachname = ""
                        vorname = ""
                    End If
                End If

                ' An empty surname, from an admin entry or a missing patient field, skips the
                ' lookup and leaves patientenNummer at 0.
                If nachname > "" Then
                    ' Cuts the first name at "(". "Frau (neu)" becomes gender W with an empty
                    ' first name, and "Anna (Tochter)" becomes "Anna".
                    index = vorname.IndexOf("(")
                    If index >= 0 Then
                        vorname = vorname.Substring(0, index).Trim
                        ' Compared in upper case, so "herr" and "HERR" also set the gender. Any
                        ' other text before "(" stays the first name with the gender left empty.
                        If vorname.ToUpper = "HERR" Then
                            geschlecht = "M"
                            vorname = ""
                        ElseIf vorname.ToUpper = "FRAU" Then
                            geschlecht = "W"
                            vorname = ""
                        End If
                    End If
                    ' A phone value is kept only if it holds at least one digit.
                    Dim _isPhone As Boolean = False
                    ' Stops at the first digit. For example "k.A." has none and is cleared, while
                    ' "0171 / 12" is kept and later trimmed.
                    For i As Integer = 0 To telefon.Length - 1
                        If Char.IsDigit(telefon.Chars(i)) Then
                            _isPhone = True
                            Exit For
                        End If
                    Next
                    If Not _isPhone Then telefon = ""
                    vorname = vorname.Trim
                    telefon = telefon.Trim
                    ' Years 2 to 1752 are reset to "no birthdate", because SQL Server datetime
                    ' starts at 1753. Year 1 is already MinValue.
                    If geburtsdatum.Year > 1 AndAlso geburtsdatum.Year < 1753 Then geburtsdatum = DateTime.MinValue
                    ' New data set so that an old PAT_ID cannot survive a lookup that returns no
                    ' rows.
                    ds = New DbDataSet
                    dbcGetPatientImport.GetParameter("@nachname").Value = nachname
                    dbcGetPatientImport.GetParameter("@vorname").Value = vorname
                    ' No birthdate is passed as an empty value, not as MinValue. The insert below
                    ' follows the same rule.
                    If geburtsdatum = DateTime.MinValue Then
                        dbcGetPatientImport.GetParameter("@geburtsdatum").Value = ""
                    Else
                        dbcGetPatientImport.GetParameter("@geburtsdatum").ValueObject = geburtsdatum
                    End If
                    ' Errors are read from HasErrors. With ShowErrors off, a failed lookup is
                    ' treated the same as "not found" and leads to an insert.
                    dbcGetPatientImport.Fill(ds.DataSet)
                    ' A patient is matched on surname, first name and birthdate. A new patient is
                    ' inserted when the lookup returns no row or has errors.
                    If Not dbcGetPatientImport.HasErrors AndAlso ds.Rows.Count > 0 Then
                        ' The first row's PAT_ID is taken, even if several patients match.
                        patientenNummer = ds.GetInteger("PAT_ID")
                    Else
                        ' The splash screen, when one is shown, names each patient being created,
                        ' so progress is visible during long imports.
                        If Database.Splash IsNot Nothing Then Database.Splash.InfoText = "Patient: " & nachname & ", " & vorname
                        ds = New DbDataSet
                        dbcInsertPatient.GetParameter("@nachname").Value = nachname
                        dbcInsertPatient.GetParameter("@vorname").Value = vorname
                        If geburtsdatum = DateTime.MinValue Then
                            dbcInsertPatient.GetParameter("@geburtsdatum").Value = ""
                        Else
                            dbcInsertPatient.GetParameter("@geburtsdatum").ValueObject = geburtsdatum
                        End If
                        ' Empty unless the first name held "Herr" or "Frau" before a "(".
                        dbcInsertPatient.GetParameter("@geschlecht").Value = geschlecht
                        dbcInsertPatient.GetParameter("@telefon").Value = telefon
                        ' The category id is sent only when the category call above returned a
                        ' positive id. Otherwise an empty value is sent, so no category is kept
                        ' from an earlier row.
                        If terminKategorieId > 0 Then
                            dbcInsertPatient.GetParameter("@kat_id").ValueObject = terminKategorieId
                        Else
                            dbcInsertPatient.GetParameter("@kat_id").Value = ""
                        End If
                        ' If the insert fails, patientenNummer stays 0 and the row gets no
                        ' appointment, because admin entries need an empty surname.
                        dbcInsertPatient.Fill(ds.DataSet)
                        If Not dbcInsertPatient.HasErrors Then
                            ' The id of the new patient comes from the procedure's ResultId
                            ' column.
                            patientenNummer = ds.GetInteger("ResultId")
                        End If
                    End If
                End If

                ' Appointments are written only after a staff header has matched (MitId > 0), when
                ' both times are present and when the row names a patient or an admin entry.
                If (MitId > 0) AndAlso (zeit_von <> "--:--") AndAlso (zeit_bis <> "--:--") AndAlso (patientenNummer > 0 OrElse verwaltungName > "") Then
                    ' The date has no time part when the field holds only a date, so adding the
                    ' time of day gives the real start. For example midnight plus "08:30" gives
                    ' 08:30 on that day.
                    Dim terminBeginn As DateTime = datum.Add(DateTime.Parse(zeit_von).TimeOfDay)
                    Dim terminEnde As DateTime = datum.Add(DateTime.Parse(zeit_bis).TimeOfDay)
                    ' The splash text shows the date of the appointment being written.
                    If Database.Splash IsNot Nothing Then Database.Splash.InfoText = "Termin: " & terminBeginn.ToShortDateString
                    dbcInsertTermin.GetParameter("@beginn").ValueObject = terminBeginn
                    dbcInsertTermin.GetParameter("@ende").ValueObject = terminEnde
                    ' Duration in minutes, e.g. 08:30 to 09:15 gives 45. An end before the start
                    ' gives a negative value.
                    dbcInsertTermin.GetParameter("@dauer").ValueObject = CInt(terminEnde.Subtract(terminBeginn).TotalMinutes)
                    ' The command's parameters keep their values between rows, so each branch sets
                    ' @typ, @pat_id, @kat_id and @text itself.
                    If nachname > "" AndAlso patientenNummer > 0 Then
                        ' Patient appointment. The typ value comes from TerminTyp, which is not
                        ' declared in this class.
                        dbcInsertTermin.GetParameter("@typ").ValueObject = TerminTyp.PATIENT
                        dbcInsertTermin.GetParameter("@pat_id").ValueObject = patientenNummer
                        If terminKategorieId > 0 Then
                            dbcInsertTermin.GetParameter("@kat_id").ValueObject = terminKategorieId
                        Else
                            dbcInsertTermin.GetParameter("@kat_id").Value = ""
                        End If
                        dbcInsertTermin.GetParameter("@text").Value = ""
                    ElseIf verwaltungName > "" Then
                        ' Admin entry. @pat_id and @kat_id are cleared so that values from an
                        ' earlier patient row are not sent with it.
                        dbcInsertTermin.GetParameter("@typ").ValueObject = TerminTyp.VERWALTUNG
                        dbcInsertTermin.GetParameter("@pat_id").Value = ""
                        dbcInsertTermin.GetParameter("@kat_id").Value = ""
                        ' The admin text is the surname field and the first-name field on two
                        ' lines.
                        dbcInsertTermin.GetParameter("@text").Value = verwaltungName & vbCrLf & verwaltungText
                    End If
                    ' Always set, because every row reaching this point has a mapped status.
                    dbcInsertTermin.GetParameter("@status").Value = terminStatus

                    ' Execute rather than Fill, because no result of the insert is read here.
                    ' @mit_id holds the id from the most recent matching header.
                    dbcInsertTermin.Execute()
                End If

            Catch ex As Exception
                ' One message box per failing line, giving the line number counted from 1. The
                ' loop then goes on with the next line.
                MessageBox.Show("Fehler bei Zeile " & lineCount.ToString & ": " & ex.Message, "Daten übernehmen", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End Try

' Target of the skip jumps. It is the last statement of the loop body, so control returns to read
' the next line.
LoopStart:
        End While
        ' Closed only after the loop ends normally. Errors inside a row are caught per row and do
        ' not leave the loop.
        reader.Close()

        ' True whenever the end of the file is reached, even if some or all rows failed and were
        ' reported one by one.
        Return True

    End Function
#End Region

End Class
