' Appends timestamped lines to a log file. The file is opened lazily, the first time Active is
' read as True. Every write method reads Active first, so an inactive logger writes nothing and
' opens no file. Dispose closes the writer but leaves Active set, so the next write reopens the
' file for appending.
#Region " Imports "
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Text
#End Region

Public Class Logger
    Implements IDisposable

#Region " Variablen "

    Private m_File As String

#End Region

#Region " Konstruktor "

    Public Sub New(ByVal path As String)
        m_File = path
    End Sub

    Public Sub New(ByVal path As String, ByVal active As Boolean)
        m_File = path
        Me.Active = active
        If active Then Initialize(m_File)
    End Sub

#End Region

#Region " Methoden "

    ''' <summary>
    ''' Builds the path: with a login key, "app.log" and key 7 become "app_7.log", while a name
    ''' without a dot or starting with one is left as is; a name without a colon is placed in the
    ''' local application data folder.
    ''' </summary>
    Private Sub Initialize(ByVal fileName As String)
        ' Login-Schlüssel anhängen
        If DbConnection.LoginKey IsNot Nothing Then
            Dim ext As Integer = fileName.IndexOf(".")
            If ext > 0 Then fileName = fileName.Substring(0, ext) & "_" & DbConnection.LoginKey.ToString & fileName.Substring(ext)
        End If

        ' Volständiger pfad?
        If fileName.IndexOf(":"c) = -1 Then
            Me.Path = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData).TrimEnd("\"c) & "\" & fileName
        Else
            Me.Path = fileName
        End If

        ' StreamWriter initialisieren
        m_Writer = New IO.StreamWriter(Me.Path, True, System.Text.Encoding.Default)
        m_Writer.AutoFlush = True

        m_Initialized = True
    End Sub

#End Region

#Region " Eigenschaften "

    Private m_Initialized As Boolean = False
    Private m_Writer As IO.StreamWriter
    Private m_Active As Boolean = False

#Region " Active "
    Property Active() As Boolean
        Get
            ' StreamWriter bei Bedarf initialisieren
            If m_Active AndAlso Not m_Initialized Then Initialize(m_File)
            Return m_Active
        End Get
        Set(ByVal Value As Boolean)
            m_Active = Value
        End Set
    End Property
#End Region

#Region " Path "
    Private m_Path As String

    Property Path() As String
        Get
            Return m_Path
        End Get
        Set(ByVal Value As String)
            m_Path = Value
        End Set
    End Property
#End Region

#End Region

#Region " Methoden "

    Sub BeginWrite()
        If Not Active Then Return
        ' Prefix written before each line: "dd.MM.yyyy HH:mm ", followed by "[event] " and "(id) "
        ' in the longer overloads.
        m_Writer.Write(Now.ToString("dd.MM.yyyy HH:mm") & " ")
    End Sub

    Sub BeginWrite(ByVal eventName As String)
        If Not Active Then Return
        BeginWrite()
        m_Writer.Write("[" & eventName & "] ")
    End Sub

    Sub BeginWrite(ByVal eventName As String, ByVal id As Integer)
        If Not Active Then Return
        BeginWrite(eventName)
        m_Writer.Write("(" & id.ToString & ") ")
    End Sub

    ''' <summary>
    ''' Writes the text without prefix or line break, to continue the current line.
    ''' </summary>
    Sub Write(ByVal s As String)
        If Not Active Then Return
        m_Writer.Write(s)
    End Sub

    Sub WriteLine(ByVal s As String)
        If Not Active Then Return
        BeginWrite()
        m_Writer.WriteLine(s)
    End Sub

    Sub WriteLine(ByVal eventName As String, ByVal s As String)
        If Not Active Then Return
        BeginWrite(eventName)
        m_Writer.WriteLine(s)
    End Sub

    Sub WriteLine(ByVal eventName As String, ByVal id As Integer, ByVal s As String)
        If Not Active Then Return
        BeginWrite(eventName, id)
        m_Writer.WriteLine(s)
    End Sub

    ''' <summary>
    ''' Closes the file; a later write opens it again while Active is True.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        If m_Writer IsNot Nothing Then m_Writer.Dispose()
        m_Writer = Nothing
        m_Initialized = False
    End Sub

#End Region

End Class
