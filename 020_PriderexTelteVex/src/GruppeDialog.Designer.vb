Partial Public Class GruppeDialog
    Inherits Priderex.Control.DialogBase

    Friend WithEvents dbpInsertLeistungRefId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeistungFolge As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeistungDauer As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertLeistungLgrId As Priderex.Common.DbParameter
    Friend WithEvents dbcDeleteTerminPatient As Priderex.Common.DbCommand
    Friend WithEvents dbpDeleteTerminPatientBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteTerminPatientAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteTerminPatientPatId As Priderex.Common.DbParameter
    Friend WithEvents dbpDeleteTerminPatientGruId As Priderex.Common.DbParameter
    Friend WithEvents dbcInsertTerminPatient As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertTerminPatientBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminPatientAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminPatientGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminPatientPatId As Priderex.Common.DbParameter
    Friend WithEvents panLeistungenBottom As System.Windows.Forms.Panel
    Friend WithEvents dbpInsertPatientIk As Priderex.Common.DbParameter
    Friend WithEvents dbpPatientIk As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminPatientManId As Priderex.Common.DbParameter
    Friend WithEvents lblWarteliste As System.Windows.Forms.Label
    Friend WithEvents numWarteliste As Priderex.Control.IntegerUpDownBase
    Friend WithEvents dbpUpdateWarteliste As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminPatientBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminPatientEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertTerminPatientAnzahl As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertPatientAnzahl As Priderex.Common.DbParameter
    Friend WithEvents dbcCountTermine As Priderex.Common.DbCommand
    Friend WithEvents dbpCountTermineGruId As Priderex.Common.DbParameter
    Friend WithEvents dbpCountTerminePatId As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertWarteliste As Priderex.Common.DbParameter

End Class
