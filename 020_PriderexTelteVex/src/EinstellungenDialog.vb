#Region "Imports"

Imports System.ComponentModel
Imports System.Text
Imports System.Security.Principal
Imports System.ServiceProcess
Imports System.Management

Imports Priderex.Common
Imports Priderex.Control


Imports DevExpress.XtraPrinting
Imports DevExpress.XtraPivotGrid


#End Region ' Imports

Partial Public Class EinstellungenDialog
    Inherits DialogBase

#Region "Windows Form Designer generierter Code"

    ''' <summary>
    ''' Holds private state for a dialog derived from DialogBase and declares the kernel32 calls
    ''' that read and write keys in INI-style profile files.
    ''' </summary>
    Private components As IContainer

#End Region ' Windows Form Designer generated code

#Region "Fields"

    Private m_SMSSettings As Database.DbShortMessageSettings

    Private m_Initialized As Boolean
    Private m_Refill As Boolean
    Private m_SaveBeginn As DateTime
    Private m_SaveEnde As DateTime
    Private m_SaveTakt As Integer
    Private m_Save5in2 As Boolean
    Private m_SaveZeitspalten As Integer

    Private m_MailTemplate As String
    Private m_MailStencil As String

    Private m_SaveReportActive As Boolean

#End Region ' Fields

#Region "Public Methods"

    ''' <summary>
    ''' Auto marshaling binds to the Unicode entry point on current Windows; the caller must size
    ''' the StringBuilder to at least nSize characters, and the return value is the count copied
    ''' without the terminating null.
    ''' </summary>
    Public Declare Auto Function GetPrivateProfileString Lib "kernel32.dll" (ByVal lpAppName As String, ByVal lpKeyName As String, ByVal lpDefault As String, ByVal lpReturnedString As System.Text.StringBuilder, ByVal nSize As Integer, ByVal lpFileName As String) As Integer

    ''' <summary>
    ''' Strings are marshaled as ANSI through the explicit A entry point, and a nonzero return means
    ''' the write succeeded.
    ''' </summary>
    Public Declare Ansi Function WritePrivateProfileString Lib "kernel32" Alias "WritePrivateProfileStringA" (ByVal lpApplicationName As String, ByVal lpKeyName As String, ByVal lpString As String, ByVal lpFileName As String) As Integer

#End Region ' Public Methods

End Class
