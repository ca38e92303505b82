Imports Xunit

Public Class PasswordTests

    <Fact>
    Public Sub EncryptedPasswordDecryptsToTheOriginal()
        ' The encrypted text differs from the input, and Decrypt restores it, umlauts included.
        Dim secret As String = Password.Encrypt("Geheim äöü 123")
        Assert.NotEqual("Geheim äöü 123", secret)
        Assert.Equal("Geheim äöü 123", Password.Decrypt(secret))
    End Sub

    <Fact>
    Public Sub TextThatIsNotEncryptedComesBackUnchanged()
        ' Decrypt returns text it cannot decrypt unchanged, and an empty password encrypts to an
        ' empty string.
        Assert.Equal("kein base64!", Password.Decrypt("kein base64!"))
        Assert.Equal("", Password.Encrypt(""))
    End Sub

End Class
