Option Explicit On 

Imports Priderex.Common
Imports Priderex.TelteVex.Database

Partial Public Class PatientDialog
    Inherits Control.DialogBase

#Region "PatientMandant"

    ' Felder

#End Region

#Region "Fields"

#Region "Form Controls"

    ''' <summary>
    ''' Declared WithEvents, like every Friend field below, so methods of this class can handle its
    ''' events with a Handles clause naming the field; reassigning the field moves those handlers to
    ''' the new object.
    ''' </summary>
    Friend WithEvents dbcTarif As Common.DbCommand

    ''' <summary>
    ''' Parameter fields are typed as Common.DbParameter; nothing in these declarations ties them to
    ''' a command, so the link has to be made where they are set up.
    ''' </summary>
    Friend WithEvents dbpTarifBenKurz As Common.DbParameter
    Friend WithEvents dbpTarifAnmZeit As Common.DbParameter
    Friend WithEvents dbpTarifDeleted As Common.DbParameter

    ''' <summary>
    ''' The update and insert groups declare the same four fields in the same order, so a new field
    ''' added to one group usually needs a twin in the other.
    ''' </summary>
    Friend WithEvents dbpUpdateTitel As Common.DbParameter
    Friend WithEvents dbpUpdateNamenszusatz As Common.DbParameter
    Friend WithEvents dbpUpdateTelefon As Common.DbParameter
    Friend WithEvents dbpUpdateTarId As Common.DbParameter

    Friend WithEvents dbpInsertTitel As Common.DbParameter
    Friend WithEvents dbpInsertNamenszusatz As Common.DbParameter
    Friend WithEvents dbpInsertTelefon As Common.DbParameter
    Friend WithEvents dbpInsertTarId As Common.DbParameter

    ''' <summary>
    ''' The left container is a plain Windows Forms Panel, while the right one uses the project's
    ''' own Control.PanelBase.
    ''' </summary>
    Friend WithEvents panAdresseLeft As System.Windows.Forms.Panel
    Friend WithEvents panAdresseRight As Control.PanelBase
    Friend WithEvents lblAnredeKurz As System.Windows.Forms.Label
    Friend WithEvents lblAnredeLang As System.Windows.Forms.Label
    Friend WithEvents lblName As System.Windows.Forms.Label
    Friend WithEvents lblZusatz As System.Windows.Forms.Label
    Friend WithEvents lblStrasse As System.Windows.Forms.Label
    Friend WithEvents lblOrt As System.Windows.Forms.Label
    Friend WithEvents lblFax As System.Windows.Forms.Label
    Friend WithEvents lblEmail As System.Windows.Forms.Label
    Friend WithEvents lblWeb As System.Windows.Forms.Label
    ''' <summary>
    ''' The two DbMultiColumnCombo fields are the only combo boxes here; the other address inputs
    ''' use Control.TextBoxBase.
    ''' </summary>
    Friend WithEvents cboAnredeKurz As Control.DbMultiColumnCombo

    Friend WithEvents dbcAnredeKurz As Common.DbCommand

    Friend WithEvents dbpAnredeKurzBenKurz As Common.DbParameter
    Friend WithEvents dbpAnredeKurzAnmZeit As Common.DbParameter
    Friend WithEvents dbpAnredeKurzGruppe As Common.DbParameter

    Friend WithEvents lblLandPlz As System.Windows.Forms.Label
    Friend WithEvents txtAnredeLang As Control.TextBoxBase
    Friend WithEvents txtName As Control.TextBoxBase
    Friend WithEvents txtZusatz As Control.TextBoxBase
    Friend WithEvents txtStrasse As Control.TextBoxBase
    Friend WithEvents txtLand As Control.TextBoxBase
    Friend WithEvents cboPlz As Control.DbMultiColumnCombo
    Friend WithEvents txtOrt As Control.TextBoxBase
    Friend WithEvents txtFax As Control.TextBoxBase
    Friend WithEvents txtEmail As Control.TextBoxBase
    Friend WithEvents txtWeb As Control.TextBoxBase

    Friend WithEvents dbcGetAdresse As Common.DbCommand

    Friend WithEvents dbpGetAdresseBenKurz As Common.DbParameter
    Friend WithEvents dbpGetAdresseAnmZeit As Common.DbParameter
    Friend WithEvents dbpGetAdressePatId As Common.DbParameter

    ''' <summary>
    ''' Holds address data as a Common.DbDataSet rather than in separate variables.
    ''' </summary>
    Friend WithEvents dtsAdresse As Common.DbDataSet

    Friend WithEvents dbcUpdateAdresse As Common.DbCommand

    Friend WithEvents dbpUpdateAdresseBenKurz As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseAnmZeit As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseId As Common.DbParameter

    ''' <summary>
    ''' Declares fifteen value parameters, one more than the fourteen address controls, so some of
    ''' them have no matching input field.
    ''' </summary>
    Friend WithEvents dbpUpdateAdresseAnredeKurz As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseAnredeLang As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseName As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseZusatz As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseStrasse As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseLand As Common.DbParameter
    Friend WithEvents dbpUpdateAdressePlz As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseOrt As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseTelefon As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseFirma As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseMobil As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseFax As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseEmail As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseWeb As Common.DbParameter
    Friend WithEvents dbpUpdateAdresseText As Common.DbParameter

    ''' <summary>
    ''' Typed as DbPlz, a class this dialog uses through the imported namespaces.
    ''' </summary>
    Friend WithEvents plzPatient As DbPlz
    Friend WithEvents dbcPlz As Common.DbCommand
    Friend WithEvents dbpPlzLand As Common.DbParameter

    Friend WithEvents tabTermine As System.Windows.Forms.TabPage
    Friend WithEvents panTermin As System.Windows.Forms.Panel

#End Region

#End Region

#Region "Fields"

    ''' <summary>
    ''' Unlike the fields above, this one is Private and not WithEvents, so it raises no handled
    ''' events and stays inside this class.
    ''' </summary>
    Private m_DeletedStyle As Janus.Windows.GridEX.GridEXFormatStyle

#End Region

#Region "Data Members"

#Region "Versicherung"

#End Region

#Region "Components"
    ''' <summary>
    ''' An IContainer holds components so they can be disposed together when the container itself is
    ''' disposed.
    ''' </summary>
    Private components As System.ComponentModel.IContainer
#End Region

#Region "Warteliste"

#End Region

#Region "Termindauerservice"
#End Region

#Region "PatientMandant"

    ' SQL

#End Region

#Region "PatientKategorie"

#End Region

#Region "Termine"

#End Region

#End Region

End Class
