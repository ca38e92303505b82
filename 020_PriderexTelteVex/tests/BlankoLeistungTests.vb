Imports System.Reflection
Imports Priderex.Common
Imports Priderex.Control
Imports Xunit

<Collection("Database")>
Public Class BlankoLeistungTests

    ''' <summary>
    ''' The standard service "BLANKO ER" that the start creates (PRC_CREATE_LEISTUNG_BLANKO) is
    ''' picked in the service list of a new prescription and becomes its service line.
    ''' </summary>
    <Fact>
    Public Sub BlankoServiceIsAddedToAPrescription()
        Using boxes As New MessageBoxes
            ' As MainModule creates the blanko services of ergotherapy once.
            TelteVexDatabase.Procedure("PRC_CREATE_LEISTUNG_BLANKO", "@ben_kurz", DbConnection.UserName, "@anmzeit", DbConnection.LoginTime,
                                       "@physio", False, "@logo", False, "@ergo", True).ExecuteNonQuery()
            Dim blanko As Integer = CInt(DbCommand.ExecuteScalar("select LEI_ID from ST_LEISTUNG where LEI_KURZ = 'BLANKO ER'", False))

            Using dialog As New AuftragDialog With {.InsertMode = True}
                dialog.Show(False)
                Assert.Equal(1, DialogAnswer(Of LeistungGrid).Pick(dialog, "AddLeistung", blanko))
                Dim line As DataRow = Control(Of DbDataSet)(dialog, "dtsAuftragLeistung").Rows(0)
                Assert.Equal("BLANKO ER", line("ALE_REF_KURZ"))
                Assert.Equal(False, line("ALE_LEI_HAUSBESUCH"))
            End Using
            Assert.Equal("", boxes.ToString())
        End Using
    End Sub

End Class

''' <summary>
''' Answers each window of type T that the code under test opens modally, as a user would, and
''' counts them.
''' </summary>
Public Class DialogAnswer(Of T As Form)
    Implements IDisposable

    Public Count As Integer
    Private ReadOnly m_Timer As New Timer With {.Interval = 200}

    Public Sub New(answer As Action(Of T))
        AddHandler m_Timer.Tick, Sub()
                                     For Each window As T In Application.OpenForms.OfType(Of T).Where(Function(f) f.Visible).ToArray()
                                         Count += 1
                                         answer(window)
                                     Next
                                 End Sub
        m_Timer.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_Timer.Dispose()
    End Sub

    ''' <summary>
    ''' Calls form's private method that opens a list of type T, picks the row id there as a user
    ''' does (Auswählen), and returns how many lists were answered.
    ''' </summary>
    Public Shared Function Pick(form As Form, method As String, id As Integer) As Integer
        Using picked As New DialogAnswer(Of T)(Sub(grid)
                                                   CType(CObj(grid), FormBase).IndexValue = id
                                                   grid.DialogResult = DialogResult.OK
                                               End Sub)
            form.GetType().GetMethod(method, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, Nothing)
            Return picked.Count
        End Using
    End Function
End Class
