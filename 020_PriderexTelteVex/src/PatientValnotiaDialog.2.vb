' Declares one group of public fields for each of four activities (Partybox, Hochseilgarten,
' Klettern, Fussball). Empty strings and zeros are the starting values. The dialog builds its
' designer controls before InitRessourcen runs, and Dispose releases the designer component
' container before handing off to the base class.
Option Strict On
Option Explicit On


Imports Janus.Windows.GridEX

Imports Priderex.Common
Imports Priderex.TelteVex.config
Imports Priderex.Control

Imports System.Drawing.Printing
Imports Janus.Windows.Schedule

Partial Public Class PatientValnotiaDialog
    Inherits Priderex.Control.FormBase

    ''' <summary>
    ''' Each activity name recurs in all six field groups, so one activity's data sits in six
    ''' parallel fields; adding an activity means adding a field to every group.
    ''' </summary>
    Public LeistungPartybox As String = ""
    Public LeistungHochseilgarten As String = ""
    Public LeistungKlettern As String = ""
    Public LeistungFussball As String = ""

    Public IdPartybox As Integer = 0
    Public IdHochseilgarten As Integer = 0
    Public IdKlettern As Integer = 0
    Public IdFussball As Integer = 0

    Public NamePartybox As String = ""
    Public NameHochseilgarten As String = ""
    Public NameKlettern As String = ""
    Public NameFussball As String = ""

    Public DauerPartybox As Integer = 0
    Public DauerHochseilgarten As Integer = 0
    Public DauerKlettern As Integer = 0
    Public DauerFussball As Integer = 0

    Public TerminPartybox As Integer = 0
    Public TerminHochseilgarten As Integer = 0
    Public TerminKlettern As Integer = 0
    Public TerminFussball As Integer = 0

    Public RaumPartybox As String = ""
    Public RaumHochseilgarten As String = ""
    Public RaumKlettern As String = ""
    Public RaumFussball As String = ""

    'Wird vom Windows Form-Designer benötigt.

    Public Sub New()

        ' Diese Methode wird vom Windows Form-Designer benötigt.
        InitializeComponent()

        ' Runs only after InitializeComponent has created the designer controls.
        InitRessourcen()
    End Sub

    'Das Formular überschreibt den Löschvorgang, um die Komponentenliste zu bereinigen.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components stays Nothing when the designer added no container-owned components; on the
        ' finalizer path (disposing False) managed objects are left alone.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' The base disposal runs on both paths, including when components is Nothing.
        MyBase.Dispose(disposing)
    End Sub

End Class
