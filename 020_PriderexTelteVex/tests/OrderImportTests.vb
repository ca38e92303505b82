Imports System.Text
Imports Xunit

<Collection("Database")>
Public Class OrderImportTests

    ''' <summary>
    ''' Datei → Import → Alle Verordnungen asks the practice software for the full list of each
    ''' client's orders (full="1"); Offene Verordnungen for the open ones.
    ''' </summary>
    <Fact>
    Public Sub AllOrdersAreAskedForInFull()
        Dim asked As New List(Of String)
        Dim dll As StarkePraxis.IXmlDll = XmlInterface.XmlDll
        XmlInterface.XmlDll = New PracticeSoftware(asked)
        Try
            Using boxes As New MessageBoxes, window As New MainForm
                ' As Main holds and shows it (a new database has no opening hours, which it says):
                ' the lists refresh the main window's panes.
                MainModule.MainWindow = window
                window.Show()
                Control(Of MenuItem)(window, "menImportAuftragAlle").PerformClick()
                Control(Of MenuItem)(window, "menImportAuftrag").PerformClick()
                Assert.Equal(2, asked.Count)
                Assert.Contains(" full=""1""", asked(0))
                Assert.DoesNotContain("full", asked(1))
            End Using
        Finally
            MainModule.MainWindow = Nothing
            XmlInterface.XmlDll = dll
        End Try
    End Sub

    ''' <summary>The practice software's interface as far as the import asks it: it notes the queries and lists nothing.</summary>
    Private Class PracticeSoftware
        Implements StarkePraxis.IXmlDll

        Private ReadOnly m_Asked As List(Of String)

        Public Sub New(asked As List(Of String))
            m_Asked = asked
        End Sub

        Public Function FillXml(query As String, xmlFile As String) As Integer Implements StarkePraxis.IXmlDll.FillXml
            m_Asked.Add(query)
            Return 0
        End Function

        Public Sub SetIniFile(iniFile As String) Implements StarkePraxis.IXmlDll.SetIniFile
        End Sub
        Public Function ReadXml(key As String, data As StringBuilder, len As Integer) As Integer Implements StarkePraxis.IXmlDll.ReadXml
            Return 0
        End Function
        Public Function InsertXml(key As String, data As String, newKey As StringBuilder, len As Integer) As Integer Implements StarkePraxis.IXmlDll.InsertXml
            Return 0
        End Function
        Public Function UpdateXml(key As String, data As String, newKey As StringBuilder, len As Integer) As Integer Implements StarkePraxis.IXmlDll.UpdateXml
            Return 0
        End Function
        Public Function UpdateXmlSilent(key As String, data As String, newKey As StringBuilder, len As Integer) As Integer Implements StarkePraxis.IXmlDll.UpdateXmlSilent
            Return 0
        End Function
        Public Function DeleteXml(key As String) As Integer Implements StarkePraxis.IXmlDll.DeleteXml
            Return 0
        End Function
        Public Function NextXml(query As String) As Integer Implements StarkePraxis.IXmlDll.NextXml
            Return 0
        End Function
        Public Sub PrintZuzahlungsaufforderung(key As String) Implements StarkePraxis.IXmlDll.PrintZuzahlungsaufforderung
        End Sub
    End Class

End Class
