Imports StarkePraxis

Module Main

    Dim importClass As IImport

    Public XmlDll As StarkePraxis.IXmlDll = Nothing

    <STAThread>
    Public Sub Main()

        If Environment.GetCommandLineArgs.Length < 3 Then
            MsgBox("Es wurden nicht genügend Kommandozeilenparameter übergeben.", MsgBoxStyle.Exclamation)
            Exit Sub
        End If

        ' The ini's Provider is read only after the first connection is made, and Mono has no OleDb.
        Common.DbConnection.Provider = Common.DataProvider.SqlClient
        importClass = New SPImportHandler

        Dim iniName As String = Environment.GetCommandLineArgs(1)
        Dim fileName As String = Environment.GetCommandLineArgs(2)

        XmlDll = StarkePraxis.XmlDllFactory.GetDll("dll", False, "")
        importClass.SetIniFileName(iniName)
        importClass.ImportFile(fileName)

    End Sub

End Module
