' Talks to a card terminal through CT_init, CT_data and CT_close, bound statically to CT8751.dll.
' It offers the same Ctn, Port and Request members as CardTerminal but records failures in the
' Fehler property. InitReader sets Fehler to INIT_ERROR and then throws, while CloseReader never
' throws and only records CLOSE_ERROR. Request makes a single CT_data call, and WriteIni stores
' the current Fehler value in an INI file.
Imports System.Runtime.InteropServices

Public Class CardTerminal_ct8751

    Private Declare Function CT_init Lib "CT8751.dll" _
    (ByVal ctn As Int32, _
     ByVal port As Int32) As Byte


    ''' <summary>
    ''' cmd and resp are declared as single bytes passed by reference, so callers hand over cmd(0)
    ''' and result(0) and the driver works from those element addresses.
    ''' </summary>
    Private Declare Function CT_data Lib "CT8751.dll" _
    (ByVal ctn As Int32, _
     ByRef dad As Int32, _
     ByRef sad As Int32, _
     ByVal lenc As Int32, _
     ByRef cmd As Byte, _
     ByRef lenr As Int32, _
     ByRef resp As Byte) As Byte

    Private Declare Function CT_close Lib "CT8751.dll" _
    (ByVal ctn As Int32) As Byte

    Public Const INIT_ERROR As Int32 = 2
    Public Const RESET_ERROR As Int32 = 13
    Public Const CLOSE_ERROR As Int32 = 14

    ''' <summary>
    ''' Last recorded error code; it stays 0 until InitReader or CloseReader fails, and a later
    ''' successful call does not clear it.
    ''' </summary>
    Private _Fehler As Int32 = 0
    Private _ctn As Int32 = 0
    Private _port As Int32 = 0
    Private _Modus As CardTerminal.enMode = CardTerminal.enMode.Stationaer

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Declared without a type, so it holds an Object.
    ''' </summary>
    Public Property Fehler()
        Get
            Return _Fehler
        End Get
        Set(ByVal Value)
            _Fehler = Value
        End Set
    End Property

    Public Property Modus() As CardTerminal.enMode
        Get
            Return Me._Modus
        End Get
        Set(ByVal Value As CardTerminal.enMode)
            Me._Modus = Value
        End Set
    End Property

    Public Property Port() As Int32
        Get
            Return Me._port
        End Get
        Set(ByVal Value As Int32)
            Me._port = Value
        End Set
    End Property

    Public Property Ctn() As Int32
        Get
            Return Me._ctn
        End Get
        Set(ByVal Value As Int32)
            Me._ctn = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the INI path, then passes the section name Versichertenkarte and the current Fehler
    ''' value, once as it is and once as text, to INIDatei.WertSchreiben.
    ''' </summary>
    Public Sub WriteIni(ByVal pfad As String)
        Dim inidatei As New INIDatei
        inidatei.Pfad = pfad
        inidatei.WertSchreiben("Versichertenkarte", Me.Fehler, Me.Fehler.ToString)
    End Sub

    Public Sub InitReader()
        If Me.Port = 0 Then
            _Fehler = INIT_ERROR
            Throw New Exception("Es ist ein Fehler beim Initialisieren des Kartenlesers aufgetreten: Kein Port angegeben.")
        End If

        ' A nonzero return byte converts to True, so any nonzero CT_init result counts as failure.
        If CT_init(_ctn, Me.Port) Then
            _Fehler = INIT_ERROR
            Throw New Exception("Es ist ein Fehler beim Initialisieren des Kartenlesers aufgetreten.")
        End If
    End Sub

    ''' <summary>
    ''' A nonzero CT_close result or an exception sets Fehler to CLOSE_ERROR instead of reaching the
    ''' caller.
    ''' </summary>
    Public Sub CloseReader()
        Try
            If CT_close(Me._ctn) <> 0 Then
                _Fehler = CLOSE_ERROR
            End If

        Catch eError As Exception
            _Fehler = CLOSE_ERROR

        End Try
    End Sub

    Public Function Request(ByVal cmd As CardReader.CommandCollection.CommandListEnumeration) As Byte()
        Return Request(CommandCollection.Command(cmd), CommandCollection.DefaultTarget(cmd))
    End Function

    ''' <summary>
    ''' Offers the driver 1024 bytes in a 1025-byte buffer and returns a copy cut to the lr bytes
    ''' reported, or an empty array when CT_data returns nonzero. Unlike CardTerminal.Request it
    ''' does not re-send on 61 00, so a reply split into fragments comes back as its first fragment
    ''' only.
    ''' </summary>
    Public Function Request(ByVal cmd As Byte(), ByVal dest As CardReader.CommandCollection.CommandDestination) As Byte()

        Dim result() As Byte = New Byte(1024) {}
        Dim ret As Int32
        Dim lr As Int32 = 1024

        For counter As Int32 = 0 To 1024 'leeren
            result(counter) = &H0
        Next
        ret = CT_data(_ctn, dest, 2, cmd.Length, cmd(0), lr, result(0))

        If ret Then
            result = New Byte() {}
        Else
            Dim tmp(lr - 1) As Byte
            For counter As Int32 = 0 To lr - 1
                tmp(counter) = result(counter)
            Next
            result = tmp

        End If

        Return result

    End Function

End Class
