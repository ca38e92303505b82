''' <summary>
''' Lets callers queue an INI import file or set the INI file name, locally or through remoting.
''' </summary>
Public Interface IImport

    Sub ImportFile(ByVal fileName As String)
    Sub SetIniFileName(ByVal IniFileName As String)

End Interface
