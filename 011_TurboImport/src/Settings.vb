''' <summary>
''' Reads program settings from an INI file, one value per property. Each getter opens the file
''' again through IniFile, so an edited file is seen on the next read. Each getter also falls back
''' to a fixed default when the key is absent. Because IniFileName is a relative path, every caller
''' must set the current directory first.
''' </summary>
Public Class Settings
    ''' <summary>
    ''' This path is relative to the current directory. OnStart, ImportFiles and CreateGdt set that
    ''' to the program folder before any setting is read.
    ''' </summary>
    Public Shared IniFileName As String = "./TurboMed.ini"
    ''' <summary>
    ''' Empty when the key is missing, so callers get no client value unless the file sets one.
    ''' </summary>
    Public Shared ReadOnly Property Mandant As String
        Get
            Dim Ini As New IniFile(IniFileName)
            Return Ini.GetString("Exchange", "Mandant", "")
        End Get
    End Property

    ''' <summary>
    ''' Unlike the other text settings, this one defaults to "SP.ini" rather than an empty string.
    ''' </summary>
    Public Shared ReadOnly Property PraxisIni As String
        Get
            Dim Ini As New IniFile(IniFileName)
            Return Ini.GetString("StarkePraxis", "IniFilename", "SP.ini")
        End Get
    End Property

    ''' <summary>
    ''' Server, Database, User and Password come from one section and together build the database
    ''' connection in CreateGdt.
    ''' </summary>
    Public Shared ReadOnly Property Server As String
        Get
            Dim Ini As New IniFile(IniFileName)
            Return Ini.GetString("TelteVex", "Server", "")
        End Get
    End Property

    Public Shared ReadOnly Property Database As String
        Get
            Dim Ini As New IniFile(IniFileName)
            Return Ini.GetString("TelteVex", "Database", "")
        End Get
    End Property

    Public Shared ReadOnly Property User As String
        Get
            Dim Ini As New IniFile(IniFileName)
            Return Ini.GetString("TelteVex", "User", "")
        End Get
    End Property

    Public Shared ReadOnly Property Password As String
        Get
            Dim Ini As New IniFile(IniFileName)
            Return Ini.GetString("TelteVex", "Pass", "")
        End Get
    End Property

    ''' <summary>
    ''' Parsed as an integer, and 5 is used when the key is absent.
    ''' </summary>
    Public Shared ReadOnly Property Interval As Integer
        Get
            Dim Ini As New IniFile(IniFileName)
            Return Ini.GetInteger("Exchange", "Interval", 5)
        End Get
    End Property

    ''' <summary>
    ''' The default "./" points at the current directory, which is the program folder once startup
    ''' has run.
    ''' </summary>
    Public Shared ReadOnly Property GdtFolder As String
        Get
            Dim Ini As New IniFile(IniFileName)
            Return Ini.GetString("Exchange", "GDTFolder", "./")
        End Get
    End Property

    Public Shared ReadOnly Property ImportFile As String
        Get
            Dim Ini As New IniFile(IniFileName)
            Return Ini.GetString("Exchange", "ImportFile", String.Empty)
        End Get
    End Property

    Public Shared ReadOnly Property ExportFile As String
        Get
            Dim Ini As New IniFile(IniFileName)
            Return Ini.GetString("Exchange", "ExportFile", String.Empty)
        End Get
    End Property


    ''' <summary>
    ''' Looks up the key named by recordType in the AfterExport section. For example, recordType
    ''' "6310" reads key 6310 there, and an unknown type yields String.Empty.
    ''' </summary>
    Public Shared ReadOnly Property AfterExport(recordType As String) As String
        Get
            Dim Ini As New IniFile(IniFileName)
            Return Ini.GetString("AfterExport", recordType, String.Empty)
        End Get
    End Property

End Class
