Imports System.Text
Imports System.IO
Public Class RecordList
    Inherits ArrayList

    ''' <summary>
    ''' Splits a transfer file into records. Each record ends when its summed line lengths equal its
    ''' 8100 value.
    ''' </summary>
    Public Sub New(filename As String)
        'Zeichensatz sind 1-Byte-Characters
        Dim sr As New StreamReader(filename, System.Text.Encoding.Default)
        Dim lines As New ArrayList

        'einlesen
        Do While sr.Peek > 0
            lines.Add(sr.ReadLine)
        Loop
        sr.Close()

        'um die Record-Eigenschaft verschiedene Ausprägungen zu ermöglichen
        Dim actRecord As Record = Nothing 'enthält das aktuelle Objekt (6301 etc.)
        'Temporäre Variablen, um den letzten Record zu identifizieren
        Dim len As Integer = 0
        Dim lenx As Integer = 0

        For Each line As String In lines
            Dim currentField As New Field(line)

            ' Records
            Select Case currentField.FieldType
                Case Field.FieldTypeEnum.REC_TYPE
                    'Neuer Datensatz wird auch gelesen
                    Select Case currentField.Value
                        Case "6301"
                            actRecord = New Patient_6301
                        Case "6103"
                            actRecord = New Patient_6103
                        Case "6100"
                            actRecord = New Patient_6100

                        Case "6302"
                            actRecord = New Request_6302
                        Case "6310"
                            actRecord = New Response_6310
                    End Select
                Case Field.FieldTypeEnum.REC_LEN
                    len = currentField.Value

                Case Else
                    'Das Feld gehört zum letzten Record
                    If Not actRecord Is Nothing Then actRecord.AddField(currentField)
            End Select
            ' Sums the declared prefix lengths, which include the CRLF that ReadLine strips. The
            ' 8000 and 8100 lines count too.
            lenx += currentField.Length
            'aktueller Datensatz fertig?
            If lenx = len And len > 0 Then
                If Not actRecord Is Nothing Then
                    Me.Add(actRecord)
                    actRecord = Nothing
                End If
                len = 0
                lenx = 0
            End If
        Next

    End Sub

End Class
