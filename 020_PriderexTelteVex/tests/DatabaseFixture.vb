Imports System.Reflection
Imports Priderex.Common
Imports Xunit

''' <summary>
''' A new database on the SQL Server stand-in, created as 002's tests create it (TelteVexDatabase),
''' and the user logged in by MainModule's own login, as the program does after Database.Check,
''' under the German locale the program runs in (README).
''' </summary>
Public Class DatabaseFixture
    Public Sub New()
        Globalization.CultureInfo.DefaultThreadCurrentCulture = New Globalization.CultureInfo("de-DE")
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.DefaultThreadCurrentCulture
        TelteVexDatabase.Open()
        Config.Config.Localization()
        GetType(MainModule).GetMethod("Login", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, Nothing)
        Assert.NotEqual(Date.MinValue, DbConnection.LoginTime)
    End Sub
End Class

<CollectionDefinition("Database")>
Public Class DatabaseCollection
    Implements ICollectionFixture(Of DatabaseFixture)
End Class

''' <summary>
''' Closes every message box shown while it lives and keeps its text: each one stands for a
''' failure the test reports (Mono's MessageBox is a form with a private msgbox_text). Given an
''' answer, it gives that one instead, as a user who confirms the question.
''' </summary>
Public Class MessageBoxes
    Implements IDisposable

    Public ReadOnly Texts As New List(Of String)
    Private ReadOnly m_Closer As New Timer With {.Interval = 200}

    Public Sub New(Optional answer As DialogResult = DialogResult.None)
        AddHandler m_Closer.Tick, Sub()
                                      For Each box As Form In Application.OpenForms.Cast(Of Form).Where(Function(f) f.GetType().Name = "MessageBoxForm").ToArray()
                                          Texts.Add(box.Text & ": " & CStr(box.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(box)))
                                          If answer = DialogResult.None Then box.Close() Else box.DialogResult = answer
                                      Next
                                  End Sub
        m_Closer.Start()
    End Sub

    Public Overrides Function ToString() As String
        Return String.Join(vbLf, Texts)
    End Function

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Closer.Dispose()
    End Sub
End Class

Public Module Designer
    ''' <summary>A control that the form's designer declares (Friend WithEvents).</summary>
    Public Function Control(Of T)(form As Object, name As String) As T
        Return CType(form.GetType().GetProperty(name, BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(form), T)
    End Function
End Module
