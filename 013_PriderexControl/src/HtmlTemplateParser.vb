Imports System.Text.RegularExpressions
''' <summary>
''' Fills an HTML template from a stencil of named command texts: ParseTemplate turns the stencil
''' into a key table, ParseData first expands repeat blocks through ParseTableData and
''' RowRegReplace, then replaces each single placeholder with the scalar result of its command.
''' </summary>
Public Class HtmlTemplateParser
    Inherits System.ComponentModel.Component

#Region " Component Designer generierter Code "

    Friend WithEvents ofdVorlage As System.Windows.Forms.OpenFileDialog


    Friend WithEvents dbcCustom As Priderex.Common.DbCommand
    Private m_ter_id As Integer = 0
    Friend WithEvents dbpCustomTerId As Priderex.Common.DbParameter

    Public Sub New(ByVal ter_id As Integer)
        'Dieser Aufruf ist für den Designer erforderlich.
        InitializeComponent()

        'Fügen Sie Initialisierungen nach dem InitializeComponent()-Aufruf hinzu.
        m_ter_id = ter_id
    End Sub

    'Für die Erzeugung der Komponente ist der Component Designer erforderlich.
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(HtmlTemplateParser))
        Me.ofdVorlage = New System.Windows.Forms.OpenFileDialog()
        Me.dbcCustom = New Priderex.Common.DbCommand()
        Me.dbpCustomTerId = New Priderex.Common.DbParameter()
        '
        'dbcCustom
        '
        Me.dbcCustom.CommandTimeout = 0
        Me.dbcCustom.Name = "dbcCustom"
        Me.dbcCustom.Parameters.Add(Me.dbpCustomTerId)
        Me.dbcCustom.UpdatedRowSource = System.Data.UpdateRowSource.None
        '
        'dbpCustomTerId
        '
        Me.dbpCustomTerId.DbType = System.Data.DbType.Int32
        Me.dbpCustomTerId.ParameterName = "@ter_id"
        Me.dbpCustomTerId.SourceVersion = System.Data.DataRowVersion.[Default]
        Me.dbpCustomTerId.ValueObject = resources.GetObject("dbpCustomTerId.ValueObject")

    End Sub

#End Region

    ''' <summary>
    ''' Each %%NAME%% whose NAME is a key runs that key's command and is replaced by the scalar
    ''' result; placeholders without a key become empty strings.
    ''' </summary>
    Private Function ParseData(ByVal text As String, ByVal data As Hashtable) As String

        'zunächst die tabellen bearbeiten
        Dim strReturn As String = Me.ParseTableData(text, data)

        ' The lazy group keeps adjacent placeholders apart: "%%A%% und %%B%%" yields two matches
        ' rather than one spanning both.
        Dim RegExpr As String = "%%(.*?)%%"
        Dim MatchRegExpr As New Regex(RegExpr)

        Dim ms As MatchCollection = Regex.Matches(text, RegExpr, RegexOptions.ExplicitCapture)

        For Each m As Match In ms
            Dim ueberschrift As String = m.Value.ToString
            ' Strips every percent sign, so "%%BEGIN%%" becomes the key "BEGIN".
            ueberschrift = ueberschrift.Replace("%", "")
            Dim value As String = ""

            'Sonderfall BEGIN_TIME_SHORT, der nur bei ganztägigen terminen leer sein darf
            If data.ContainsKey(ueberschrift) Then
                dbcCustom.CommandText = data(ueberschrift).ToString()
                dbcCustom.GetParameter("@ter_id").ValueObject = Me.m_ter_id
                value = Priderex.Common.DataConvert.ReadString(dbcCustom.ExecuteScalar)
                ' An empty BEGIN_TIME_SHORT discards the whole template and returns an empty
                ' string at once, skipping the remaining placeholders.
                If value = "" AndAlso ueberschrift = "BEGIN_TIME_SHORT" Then
                    strReturn = ""
                    Return strReturn

                End If
            End If

            ' Replace changes every occurrence of the placeholder, so repeated placeholders need
            ' only one query.
            strReturn = strReturn.Replace(m.Value, value)

        Next

        Return strReturn
    End Function


    ''' <summary>
    ''' Expands a block like "%%%REPEAT_BEGIN:ROWS%%%&lt;tr&gt;...&lt;/tr&gt;%%%REPEAT_END%%%" by
    ''' running the command stored under ROWS and emitting the inner HTML once per result row; it
    ''' recurses while a pass changes the text and "%%%" remains after position 0.
    ''' </summary>
    Private Function ParseTableData(ByVal text As String, ByVal data As Hashtable) As String

        'Zunächst checken, ob wir überhaupt wdh-daten und reihen vorliegen haben
        Dim strReturn As String = text
        Dim idxWdh As Integer = text.IndexOf("%%%REPEAT_BEGIN")
        Dim idxEndWdh As Integer = text.IndexOf("%%%REPEAT_END")
        ' Searching from three past the start of "%%%REPEAT_END" skips its opening percent signs
        ' and finds the closing "%%%" that ends the block.
        Dim idxEndTable As Integer = text.IndexOf("%%%", idxEndWdh + 3)

        If idxWdh >= 0 AndAlso idxEndWdh > idxWdh Then

            ' Hier beginnt die kleine sonderbehandlung für die wdh_block.
            Dim strWdhblock As String = text.Substring(idxWdh, idxEndTable - idxWdh + 3)
            Dim idxEndFirstValue As Integer = strWdhblock.IndexOf("%%%", 3)
            ' "%%%REPEAT_BEGIN" is 15 characters, so offset 16 skips it plus one separator; in the
            ' example above the block name is "ROWS".
            Dim Value As String = strWdhblock.Substring(16, idxEndFirstValue - 16)


            Dim idxEndWdhSelect As Integer = strWdhblock.IndexOf("%%%REPEAT_END")
            Dim htmlSelect As String = strWdhblock.Substring(idxEndFirstValue + 3, idxEndWdhSelect - idxEndFirstValue - 3)


            'jetzt sollten wir einen unsafe wert haben. unsafe, weil auch params ersetzt werden.
            'ley jetzt den re-spalt rein.
            If data.ContainsKey(Value) Then
                dbcCustom.CommandText = data(Value).ToString()
                dbcCustom.GetParameter("@ter_id").ValueObject = Me.m_ter_id
                Dim ds As New DataSet
                dbcCustom.Fill(ds)
                If Not dbcCustom.HasErrors AndAlso Not ds.Tables(0).Rows Is Nothing Then
                    Dim strToChange As String = String.Empty
                    Dim strOrg As String = strWdhblock
                    For Each row As DataRow In ds.Tables(0).Rows
                        strToChange += Me.RowRegReplace(htmlSelect, row, Value)
                    Next
                    ' The whole block, markers included, is replaced by the concatenated row HTML;
                    ' with zero rows it disappears.
                    strReturn = text.Replace(strOrg, strToChange)
                End If
            End If
        End If


        If text <> strReturn AndAlso strReturn.IndexOf("%%%") > 0 Then
            'Wenn es strukturanteile gibt, die ersetzt werden können, ersetze sie.
            strReturn = Me.ParseTableData(strReturn, data)

        End If
        Return strReturn
    End Function

    ''' <summary>
    ''' Each stencil line is "KEY=command"; lines without "=" (including the empty ones between CR
    ''' and LF) are skipped, and a duplicate key makes Hashtable.Add throw.
    ''' </summary>
    Public Function ParseTemplate(ByVal template As String, ByVal stencil As String) As String
        Dim arStencil As String() = stencil.Split(Chr(13), Chr(13), Chr(10))
        Dim ht As New Hashtable
        For Each s As String In arStencil
            Dim arPair As String() = s.Split("=")
            If arPair.Length < 2 Then Continue For
            Dim key As String = arPair(0)
            Dim Value As String = arPair(1)
            'falls der wert eines Parameters ebenfalls ein = enthält darf erst ab Index 2 hinzugefügt werden.
            For i As Integer = 2 To arPair.Length - 1
                ' Rejoins the parts split off by later "=" signs, e.g. "A=SELECT x WHERE
                ' y=@ter_id" keeps "SELECT x WHERE y=@ter_id" as the value.
                Value += "=" & arPair(i)
            Next
            ht.Add(key, Value)
        Next

        Return Me.ParseData(template, ht)
    End Function

    ''' <summary>
    ''' Column values are keyed as "%%name.Column%%", so with name "ROWS" and column "Ort" = "Raum
    ''' 1", "%%ROWS.Ort%%" becomes "Raum 1"; DBNull columns and any other %%...%% in the row HTML
    ''' become empty.
    ''' </summary>
    Private Function RowRegReplace(ByVal s As String, ByVal data As DataRow, ByVal name As String) As String
        Dim h As New Hashtable
        For i As Integer = 0 To data.Table.Columns.Count - 1
            If Not data(i) Is Nothing AndAlso data(i) IsNot DBNull.Value Then
                Dim key As String = "%%" & name & "." & data.Table.Columns(i).ColumnName & "%%"
                Dim value As String = data(i).ToString()
                h.Add(key, value)
            End If
        Next

        Dim RegExpr As String = "%%(.*?)%%"
        Dim MatchRegExpr As New Regex(RegExpr)

        Dim ms As MatchCollection = MatchRegExpr.Matches(s)

        For Each m As Match In ms
            Dim key = m.Value
            Dim Value As String = ""
            If h.ContainsKey(m.Value) Then
                Value = h(m.Value).ToString()
            End If

            s = s.Replace(key, Value)

        Next

        Return s
    End Function
End Class
