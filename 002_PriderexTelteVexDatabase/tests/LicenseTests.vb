Imports Xunit

Public Class LicenseTests

    ' LizenzDialog.Validate accepts a code only when it equals one of the Generate results, and
    ' the start goes on writable only when Verify passes.
    <Fact>
    Public Sub NoCodePasses()
        Dim code As String = License.Generate()
        Assert.NotEqual(code, License.Generate())
        For Each generated As String In {License.Generate(), License.GenerateReadOnly(), License.GenerateExpress(), License.GenerateExpressInterface()}
            Assert.NotEqual("", generated)
            Assert.NotEqual(code, generated)
        Next
        Assert.False(License.Verify())
        Assert.NotEqual("", License.ErrorText)
        Assert.False(License.Info(code, License.Monat))
        Assert.ThrowsAny(Of Exception)(Function() License.GetOnline("K1", "ABCD1234", 1, 5, 5).Result)
    End Sub

End Class
