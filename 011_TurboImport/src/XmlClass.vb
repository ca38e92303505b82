' Declares entry points into the native library spxml.dll for reading, writing, inserting,
' deleting and counting XML records by key. It also declares calls to set the library's INI file
' and to insert an appointment. VB Declare statements marshal String arguments as ANSI text. Each
' StringBuilder parameter is an output buffer whose capacity the caller passes in the following
' len argument.
Imports System
Imports System.Text

Public Class XmlClass


    Public Sub New()
    End Sub


 
    Declare Function DeleteXml Lib "spxml.dll" Alias "DELETEXML" (ByVal key As String) As Int32

 
    Declare Function FillXml Lib "spxml.dll" Alias "FILLXML" (ByVal query As String, ByVal xmlFile As String) As Int32

 
    ''' <summary>
    ''' newKey receives the key of the inserted record and must be allocated with capacity of at
    ''' least len.
    ''' </summary>
    Declare Function InsertXml Lib "spxml.dll" Alias "INSERTXML" (ByVal key As String, ByVal data As String, ByVal newKey As StringBuilder, ByVal len As Int32) As Int32

 
    Declare Function MaxXml Lib "spxml.dll" Alias "MAXXML" (ByVal key As String) As Int32

 
    ''' <summary>
    ''' data is filled with the record for key, up to len characters.
    ''' </summary>
    Declare Function ReadXml Lib "spxml.dll" Alias "READXML" (ByVal key As String, ByVal data As StringBuilder, ByVal len As Int32) As Int32

 
    Declare Function UpdateXml Lib "spxml.dll" Alias "UPDATEXML" (ByVal key As String, ByVal data As String, ByVal newKey As StringBuilder, ByVal len As Int32) As Int32


 
    Declare Function SetIniFile Lib "spxml.dll" Alias "SETINIFILE" (ByVal filename As String) As Int32

 
    Declare Function InsertTermin Lib "spxml.dll" Alias "INSERTTERMIN" (ByVal pAuftrag As String, ByVal pMandant As String, ByVal pDataum As String, ByVal pMitarbeiter As String, ByVal pLeistung As String) As Int32

End Class
