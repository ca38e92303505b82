Imports System.Data.SqlClient
Imports System.IO
Imports Priderex.Common

''' <summary>
''' Backs up one database of the server of the default connection into a folder, as
''' "&lt;catalog&gt;_yyyyMMdd_HHmmss.bak". The server writes the file itself, which is why
''' Database.Backup offers this only on the server's own machine. The progress bar follows the
''' server's "n percent processed" messages.
''' </summary>
Public Class Backup

    Private ReadOnly m_Catalog As String
    Private ReadOnly m_Folder As String
    Private ReadOnly m_ProgressBar As ProgressBar

    Public Sub New(ByVal catalog As String, ByVal folder As String, ByVal progressBar As ProgressBar)
        m_Catalog = catalog
        m_Folder = folder
        m_ProgressBar = progressBar
    End Sub

    ''' <summary>
    ''' Throws DirectoryNotFoundException for a missing folder, UnauthorizedAccessException or
    ''' IOException when no file can be written there, and InvalidOperationException with the
    ''' server's message when the backup itself fails.
    ''' </summary>
    Public Async Function RunAsync() As Task
        If Not Directory.Exists(m_Folder) Then
            Throw New DirectoryNotFoundException(m_Folder)
        End If
        Dim fileName As String = Path.Combine(m_Folder, m_Catalog & "_" & Now.ToString("yyyyMMdd_HHmmss") & ".bak")
        ' An empty file is written and removed first, so a folder without write access fails here.
        File.WriteAllBytes(fileName, New Byte() {})
        File.Delete(fileName)

        m_ProgressBar.Minimum = 0
        m_ProgressBar.Maximum = 100
        m_ProgressBar.Value = 0
        ' Progress hands each value to the thread that called RunAsync, the dialog's thread.
        Dim progress As New Progress(Of Integer)(Sub(percent) m_ProgressBar.Value = Math.Min(percent, 100))

        Using connection As New SqlConnection(DbCommand.DefaultConnection.GetMasterConnectionString(DataProvider.SqlClient))
            AddHandler connection.InfoMessage,
                Sub(sender As Object, e As SqlInfoMessageEventArgs)
                    Dim percent As Integer
                    If Integer.TryParse(e.Message.Split(" "c)(0), percent) Then
                        CType(progress, IProgress(Of Integer)).Report(percent)
                    End If
                End Sub
            Using command As New SqlCommand("BACKUP DATABASE @catalog TO DISK = @file WITH INIT, STATS = 5", connection)
                command.Parameters.AddWithValue("@catalog", m_Catalog)
                command.Parameters.AddWithValue("@file", fileName)
                command.CommandTimeout = 0
                Try
                    Await connection.OpenAsync()
                    Await command.ExecuteNonQueryAsync()
                Catch ex As SqlException
                    Throw New InvalidOperationException(ex.Message, ex)
                End Try
            End Using
        End Using
        m_ProgressBar.Value = 100
    End Function

End Class
