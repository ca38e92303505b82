' Reorders a LeistungSTCollection by reading each item's LEI_VORBEREITUNG and LEI_NACHBEREITUNG
' flags from ST_LEISTUNG. Flagged preparation items go first, unflagged items in the middle and
' follow-up items last.
Imports Priderex
Imports Priderex.Common


Public Class VornachSort

    Public Shared Function GetSortedLeistungen(ByVal leistungen As LeistungSTCollection) As LeistungSTCollection
        Dim vorLei As New LeistungSTCollection
        Dim nachLei As New LeistungSTCollection
        Dim normLei As New LeistungSTCollection
        Dim sortedLei As New LeistungSTCollection
        ' One command and dataset are reused for every item, rebinding only the "@lei_id" value.
        Dim cmd As DbCommand = New DbCommand("select LEI_VORBEREITUNG, LEI_NACHBEREITUNG from ST_LEISTUNG where LEI_ID = ?")
        Dim ds As New DbDataSet()
        cmd.Parameters.Add(New DbParameter("@lei_id", GetType(Integer)))
        ' ---------------------------------------------------------------------
        ' Alle Leistungen auf Vor/Nachbereitung prüfen und in entsprechende
        ' Collections einordnen
        '
        For i As Integer = 0 To leistungen.Count - 1
            ' Clearing keeps the previous item's row from breaking the single-row check.
            ds.Clear()
            cmd.GetParameter("@lei_id").Value = leistungen.Item(i).Id.ToString
            cmd.Fill(ds.DataSet)
            ' Zero or several rows, or a query error, throws and aborts the whole sort, so no
            ' partial result is returned.
            If Not cmd.HasErrors AndAlso ds.Rows.Count = 1 Then
                ' Preparation is tested first, so an item with both flags counts as preparation.
                If ds.GetBoolean("LEI_VORBEREITUNG") Then
                    vorLei.Add(leistungen.Item(i))
                ElseIf ds.GetBoolean("LEI_NACHBEREITUNG") Then
                    nachLei.Add(leistungen.Item(i))
                Else
                    normLei.Add(leistungen.Item(i))
                End If
            Else
                Throw New Exception("Leistung wurde nicht gefunden.")
            End If
        Next
        ' ---------------------------------------------------------------------
        ' Leistungen sortieren: 
        ' Vorbereitung vorn
        ' Normal in der Mitte
        ' Nachbereitung hinten
        '
        Dim lei As LeistungST
        ' Each group keeps its input order: A(normal), B(prep), C(follow-up), D(prep) becomes B,
        ' D, A, C.
        If vorLei.Count > 0 Then
            For Each lei In vorLei
                sortedLei.Add(lei)
            Next
        End If
        If normLei.Count > 0 Then
            For Each lei In normLei
                sortedLei.Add(lei)
            Next
        End If
        If nachLei.Count > 0 Then
            For Each lei In nachLei
                sortedLei.Add(lei)
            Next
        End If

        Return sortedLei
    End Function

End Class
