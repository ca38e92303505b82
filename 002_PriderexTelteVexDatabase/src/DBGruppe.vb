Public Class DBGruppe
    ''' <summary>
    ''' Gibt die Vorbereitungsminuten zurück, welche der erste Termin opfern muss. Dann wird der nächste Termin ect durchlaufen
    ''' </summary>
    ''' <param name="gru_id">ID der Gruppe</param>
    Public Shared Function getGruppenOffset(gru_id As Integer) As Integer
        ' The setting defaults to True. When it is True, no offset is applied and the function
        ' returns 0.
        Dim s As New DbSetting("Termin", "Vorbereitung", "True")

        If Not s.GetBoolean Then
            ' Unlike orders, every preparation service of the group counts, whatever its
            ' position.
            getGruppenOffset = CInt(Priderex.Common.DbCommand.ExecuteScalar("select ISNULL(SUM(GRL_DAUER),0) From ST_GRUPPE_LEISTUNG WHERE GRL_GRU_ID = " &
                                                      gru_id.ToString & " AND GRL_LEI_VORBEREITUNG=1", True))
        Else
            Return 0
        End If
    End Function
End Class
