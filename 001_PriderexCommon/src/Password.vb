Imports System.Runtime.CompilerServices
Imports System
Imports System.Linq
Imports System.Text
Imports System.Security.Cryptography
Imports System.IO

Public Class Password
	''' <summary>
	''' Encodes the text as UTF-8, encrypts it with DES using this fixed key and IV, and returns
	''' Base64. Decrypt must use the same key and IV. In VB, Nothing also equals "", so null and
	''' empty input come back unchanged.
	''' </summary>
	Public Shared Function Encrypt(ByVal value As String) As String

		If value = "" Then
			Return value
		End If

		Dim DES As SymmetricAlgorithm = New DESCryptoServiceProvider()

		DES.Key = New Byte(7) {1, 2, 3, 4, 5, 6, 7, 8}
		DES.IV = New Byte(7) {8, 7, 6, 5, 4, 3, 2, 1}

		Dim DESEncrypter As ICryptoTransform = DES.CreateEncryptor(DES.Key, DES.IV)
		Dim Buffer As Byte() = Encoding.UTF8.GetBytes(value)

		Dim Stream As MemoryStream = New MemoryStream()
		Dim Writer As CryptoStream = New CryptoStream(Stream, DESEncrypter, CryptoStreamMode.Write)

		Writer.Write(Buffer, 0, Buffer.Length)
		' Writes the padded last block. Without it the output would be missing its final bytes.
		Writer.FlushFinalBlock()
		Writer.Close()

		' MemoryStream.ToArray still works after the CryptoStream has closed the stream.
		Return Convert.ToBase64String(Stream.ToArray())

	End Function

	''' <summary>
	''' Reverses Encrypt. Any failure, such as text that is not Base64 or bad padding, returns the
	''' input unchanged, so a value that was never encrypted passes through as it is.
	''' </summary>
	Public Shared Function Decrypt(ByVal value As String) As String

		If value = "" Then
			Return value
		End If

		Try

			Dim DES As SymmetricAlgorithm = New DESCryptoServiceProvider()

			DES.Key = New Byte(7) {1, 2, 3, 4, 5, 6, 7, 8}
			DES.IV = New Byte(7) {8, 7, 6, 5, 4, 3, 2, 1}

			Dim DESDecrypter As ICryptoTransform = DES.CreateDecryptor(DES.Key, DES.IV)
			Dim Buffer As Byte() = Convert.FromBase64String(value)

			Dim Stream As MemoryStream = New MemoryStream()
			Dim Writer As CryptoStream = New CryptoStream(Stream, DESDecrypter, CryptoStreamMode.Write)

			Writer.Write(Buffer, 0, Buffer.Length)
			Writer.FlushFinalBlock()
			Writer.Close()

			Return Encoding.UTF8.GetString(Stream.ToArray())

		Catch
			Return value
		End Try

	End Function

End Class
