Imports Priderex.Common

''' <summary>
''' The TelteVex → AOK direction: reads TelteVex patients changed after [lastchange] st= and hands
''' each one to UpdatePerson in the AOK database, which AOKReader.Open creates there.
''' </summary>
Public Class STPatientReader
  Inherits AOKReader

  Public Nachname As String
  Public Vorname As String
  Public Geburtsdatum As Date
  Public Geschlecht As String
  Public Strasse As String
  Public PLZ As String
  Public Ort As String
  Public Telefon As String
  Public Firma As String
  Public VNummer As String

  Public LastChange As DateTime

  Public Overrides Function Open() As Boolean
    Try
      Dim cn As SqlClient.SqlConnection = DbCommand.DefaultConnection.GetNativeConnection(DataProvider.SqlClient)
      Dim cmd As New SqlClient.SqlCommand("SELECT PAT_NACHNAME, PAT_VORNAME, PAT_GEBURTSDATUM, PAT_GESCHLECHT, PAT_VNUMMER, PAT_TIMESTAMP, " +
                                          "ADR_STRASSE, ADR_PLZ, ADR_ORT, ADR_TELEFON, ADR_FIRMA FROM ST_PATIENT " +
                                          "LEFT JOIN ST_PATIENT_ADRESSE ON PAD_PAT_ID = PAT_ID LEFT JOIN ST_ADRESSE ON PAD_ADR_ID = ADR_ID " +
                                          "WHERE PAT_STATUS = 'A' AND PAT_TIMESTAMP > @lastchange ORDER BY PAT_TIMESTAMP", cn)
      ' SQL Server datetime starts at 1753, so an unset watermark reads every patient.
      cmd.Parameters.AddWithValue("@lastchange", If(AOKImport.Settings.STLastChange < #1/1/1753#, #1/1/1753#, AOKImport.Settings.STLastChange))
      cn.Open()
      dr = cmd.ExecuteReader(CommandBehavior.CloseConnection)
    Catch ex As Exception
      LastError = ex.Message
      Return False
    End Try
    LastError = Nothing
    Return True
  End Function

  Public Overrides Function Read() As Boolean
    If dr.Read() = False Then Return False
    LastChange = DataConvert.ReadDateTime(dr("PAT_TIMESTAMP"))
    Nachname = DataConvert.ReadString(dr("PAT_NACHNAME"))
    Vorname = DataConvert.ReadString(dr("PAT_VORNAME"))
    Geburtsdatum = DataConvert.ReadDateTime(dr("PAT_GEBURTSDATUM"))
    Geschlecht = DataConvert.ReadString(dr("PAT_GESCHLECHT"))
    Strasse = DataConvert.ReadString(dr("ADR_STRASSE"))
    PLZ = DataConvert.ReadString(dr("ADR_PLZ"))
    Ort = DataConvert.ReadString(dr("ADR_ORT"))
    Telefon = DataConvert.ReadString(dr("ADR_TELEFON"))
    Firma = DataConvert.ReadString(dr("ADR_FIRMA"))
    VNummer = DataConvert.ReadString(dr("PAT_VNUMMER"))
    ' Rows come ordered by PAT_TIMESTAMP, so the watermark only rises.
    If LastChange > AOKImport.Settings.STLastChange Then AOKImport.Settings.STLastChange = LastChange
    Return True
  End Function

  Public Overrides Function Close() As Boolean
    Try
      If TestFlag = False Then AOKImport.Settings.SaveST()
      dr.Close()
    Catch ex As Exception
      LastError = ex.Message
      Return False
    End Try
    LastError = Nothing
    Return True
  End Function

  Public Shared Function InsertFromST(dr As STPatientReader) As Boolean
    ' The native connection belongs to AOKConnection, which hands it out again: closed, not disposed.
    Dim cn As SqlClient.SqlConnection = dr.AOKConnection.GetNativeConnection(DataProvider.SqlClient)
    Dim cmd As New SqlClient.SqlCommand("UpdatePerson", cn)
    cmd.CommandType = CommandType.StoredProcedure
    ' The lengths are those of the UpdatePerson parameters.
    cmd.Parameters.AddWithValue("@nachname", Helpers.Delimit(dr.Nachname, 50))
    cmd.Parameters.AddWithValue("@vorname", Helpers.Delimit(dr.Vorname, 30))
    cmd.Parameters.AddWithValue("@geburtsdatum", If(dr.Geburtsdatum < #1/1/1753#, CObj(DBNull.Value), dr.Geburtsdatum))
    cmd.Parameters.AddWithValue("@geschlecht", Helpers.Delimit(dr.Geschlecht, 1))
    cmd.Parameters.AddWithValue("@strasse", Helpers.Delimit(dr.Strasse, 50))
    cmd.Parameters.AddWithValue("@plz", Helpers.Delimit(dr.PLZ, 10))
    cmd.Parameters.AddWithValue("@ort", Helpers.Delimit(dr.Ort, 50))
    cmd.Parameters.AddWithValue("@telefon", Helpers.Delimit(dr.Telefon, 100))
    cmd.Parameters.AddWithValue("@firma", Helpers.Delimit(dr.Firma, 100))
    cmd.Parameters.AddWithValue("@vnummer", Helpers.Delimit(dr.VNummer, 12))
    ' Stamped with the AOK side's own watermark, not TelteVex's newer time: the next pass then does
    ' not read the write-back again as an AOK change.
    cmd.Parameters.AddWithValue("@lastchange", If(AOKImport.Settings.AOKLastChange < #1/1/1753#, #1/1/1753#, AOKImport.Settings.AOKLastChange))
    cn.Open()
    cmd.ExecuteNonQuery()
    cn.Close()
    Return True
  End Function

End Class
