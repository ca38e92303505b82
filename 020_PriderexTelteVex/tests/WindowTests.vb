Imports System.Resources
Imports Xunit

<Collection("Database")>
Public Class WindowTests

    ''' <summary>
    ''' Builds every form and user control of the program, as the program news them up after the
    ''' login. A window may stop on what the database or a stand-in lacks (its message boxes are
    ''' closed), but none on a resource its .resx lacks, nor on a control or grid column that its
    ''' designer's resources should have made (a NullReferenceException in its own constructor).
    ''' </summary>
    <Fact>
    Public Sub EveryWindowIsBuiltFromItsResources()
        Dim faults As New List(Of String)
        Using boxes As New MessageBoxes
            For Each t As Type In WindowTypes()
                Try
                    CType(Activator.CreateInstance(t), IDisposable).Dispose()
                Catch ex As Reflection.TargetInvocationException
                    Dim inner As Exception = ex.InnerException
                    Dim top As Reflection.MethodBase = New StackTrace(inner).GetFrame(0).GetMethod()
                    If TypeOf inner Is MissingManifestResourceException OrElse
                       (TypeOf inner Is NullReferenceException AndAlso top.DeclaringType Is t AndAlso top.IsConstructor) Then
                        faults.Add(t.Name & ": " & inner.Message)
                    End If
                End Try
            Next
        End Using
        Assert.Empty(faults)
    End Sub

    ''' <summary>The program's forms and user controls that it can new up without arguments.</summary>
    Friend Shared Function WindowTypes() As IEnumerable(Of Type)
        Return GetType(MainForm).Assembly.GetTypes().Where(Function(t) Not t.IsAbstract AndAlso
            (GetType(Form).IsAssignableFrom(t) OrElse GetType(UserControl).IsAssignableFrom(t)) AndAlso t.GetConstructor(Type.EmptyTypes) IsNot Nothing)
    End Function

End Class
