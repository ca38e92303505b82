' Maps each row of the PersonStammdaten table into the public fields Nr, Bezeichnung and Art as
' the base reader advances.
Imports Priderex.Common

Public Class ATPPersonStammdatenReader
	Inherits ATPReader

	Public Nr As String
	Public Bezeichnung As String
	Public Art As Integer

	Public Sub New()
		MyBase.New("SELECT * FROM dba.[T00802PersonStammdaten]")
	End Sub

	Overrides Function Read() As Boolean
		If MyBase.Read() Then
			Nr = DataConvert.ReadString(dr("T00802PersonStammdatenNr"))
			Bezeichnung = DataConvert.ReadString(dr("T00802PersonStammdatenbezeichnung"))
			Art = DataConvert.ReadInteger(dr("T00802PersonStammdatenart"))
			Return True
		End If
		Return False
	End Function

End Class
