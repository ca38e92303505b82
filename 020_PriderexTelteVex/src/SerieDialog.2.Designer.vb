Partial Class SerieDialog
    Inherits Priderex.Control.FormBase

    Friend WithEvents menAddTeilnehmer As MenuItem
    Friend WithEvents menBreak3 As MenuItem
    Friend WithEvents menRemoveTeilnehmer As MenuItem
    Friend WithEvents dbpInsertSerieForce As Priderex.Common.DbParameter
    Friend WithEvents txtSerie As TextBox
    Friend WithEvents dbcUpdateSerieText As Priderex.Common.DbCommand
    Friend WithEvents dbpUpdateSerieTextText As Priderex.Common.DbParameter
    Friend WithEvents dbpUpdateSerieTextId As Priderex.Common.DbParameter
    Friend WithEvents tabText As TabPage
    Friend WithEvents dbpInsertSerieBetreff As Priderex.Common.DbParameter
    Friend WithEvents dbcGetSerieNTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpGetSerieNTerminId As Priderex.Common.DbParameter
    Friend WithEvents dbpGetSerieNTerminAnzahl As Priderex.Common.DbParameter
    Friend WithEvents dbcGetSerieLastTermin As Priderex.Common.DbCommand
    Friend WithEvents dbpGetSerieLastTerminId As Priderex.Common.DbParameter
    Friend WithEvents dbpGetSerieLastTerminDeleted As Priderex.Common.DbParameter
    Friend WithEvents dbcInsertSerieDefinition As Priderex.Common.DbCommand
    Friend WithEvents dbpInsertSerieDefinitionBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionTyp As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionMuster As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionFarbe As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionBeginn As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionDauer As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionEnde As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionStatus As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionHausbesuch As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionWegegeld As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionBetreff As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionText As Priderex.Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionForce As Priderex.Common.DbParameter
    Friend WithEvents dbpRestoreBenKurz As Priderex.Common.DbParameter
    Friend WithEvents dbpRestoreAnmZeit As Priderex.Common.DbParameter
    Friend WithEvents dbpRestoreId As Priderex.Common.DbParameter
    Friend WithEvents btnForce As Button
    Friend WithEvents dbcUpdateSerieRessource As Common.DbCommand
    Friend WithEvents dbpUpdateSerieRessourceSerId As Common.DbParameter
    Friend WithEvents dbpUpdateSerieRessourceBeginn As Common.DbParameter
    Friend WithEvents dbpUpdateSerieRessourceMitId As Common.DbParameter
    Friend WithEvents dbpUpdateSerieRessourceRauId As Common.DbParameter
    Friend WithEvents dbpInsertSerieDefinitionSms As Common.DbParameter
    Friend WithEvents setWegezeit As Database.DbSetting
    Friend WithEvents dbpUpdateSerieTextBenKurz As Common.DbParameter
    Friend WithEvents dbpUpdateSerieKurzAnmZeit As Common.DbParameter
    Friend WithEvents dbpUpdateSerieRessourceGerId As Common.DbParameter

End Class
