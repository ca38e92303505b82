Imports System.Threading

''' <summary>
''' Decides per Windows session whether this process hosts the import service or connects to one.
''' The first process in a session registers a TCP remoting server and imports with a local
''' SPImportHandler. Later processes get a remote proxy to that server.
''' </summary>
Public Class Activator

    ''' <summary>
    ''' Fills pSessionId with the Terminal Services session of the given process. GetSessionId uses
    ''' it to keep ports and the mutex apart per session.
    ''' </summary>
    Public Declare Ansi Function ProcessIdToSessionId Lib "kernel32.dll" (ByVal dwProcessId As Integer, ByRef pSessionId As Integer) As Integer

    ''' <summary>
    ''' The field holds the named mutex for the life of the Activator, so later processes still find
    ''' it.
    ''' </summary>
    Private mutex As Mutex
    Private mImportClass As IImport
    Private mIsServer As Boolean = False

    Public Sub New()

        MyBase.New()

        If Not PrevInstance() Then

            ' Channel für die Eigentliche Software anlegen.
            Dim channelProperties As New Hashtable()
            ' Port is 1234 plus the session id, so session 1 listens on 1235. The clients in the
            ' same session compute the same value.
            channelProperties("port") = GetPort()
            channelProperties("rejectRemoteRequests") = True
            Dim tcpChannel = New System.Runtime.Remoting.Channels.Tcp.TcpChannel(channelProperties, Nothing, Nothing)
            System.Runtime.Remoting.Channels.ChannelServices.RegisterChannel(tcpChannel, False)
            ' SingleCall makes remoting create a new SPImportHandler for each incoming call.
            System.Runtime.Remoting.RemotingConfiguration.RegisterWellKnownServiceType(GetType(Priderex.TelteVex.SPImportHandler), "SPImport", Runtime.Remoting.WellKnownObjectMode.SingleCall)
            ' The server process imports through its own local instance, not through remoting.
            mImportClass = New SPImportHandler
            mIsServer = True

        Else

            ' Channel für die Eigentliche Software anlegen.
            Dim tcpChannel = New System.Runtime.Remoting.Channels.Tcp.TcpChannel()
            System.Runtime.Remoting.Channels.ChannelServices.RegisterChannel(tcpChannel, False)
            Dim importClass As IImport = CType(System.Activator.GetObject(GetType(Priderex.TelteVex.IImport), "tcp://localhost:" & GetPort() & "/SPImport"), IImport)
            mImportClass = importClass

        End If

    End Sub

    Public Function PrevInstance() As Boolean
        Dim createdNew As Boolean = False
        ' Create Mutex
        mutex = New Mutex(False, "Local\Test", createdNew)
        ' Anyone there?
        Return Not createdNew
    End Function

    Private Function ChannelName() As String
        Return ("SPImport." & GetSessionId().ToString())
    End Function

    Private Function GetPort() As Integer
        Return (1234 + GetSessionId())
    End Function

    Public Function GetSessionId() As Integer
        Dim session As Integer
        ' The return value is ignored, so a failed call leaves session at 0 and the port at 1234.
        Call ProcessIdToSessionId(System.Diagnostics.Process.GetCurrentProcess.Id, session)
        Return session
    End Function

    Public Function getRemoteObject() As IImport
        Return mImportClass
    End Function

    Public Function IsServer() As Boolean
        Return mIsServer
    End Function

End Class
