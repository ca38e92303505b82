Imports System.Reflection
Imports Xunit

Public Class XmlKeyTests

    <Fact>
    Public Sub EachRecordKindFormatsItsKey()
        ' FormatKey escapes markup in attribute values, so "R<7>" is written as "R&lt;7&gt;" and
        ' the key stays one well-formed element, with the mandant attribute ahead of the record's
        ' own attribute.
        Assert.Equal("<auftrag mandant=""1"" nummer=""R&lt;7&gt;"" />", XmlAuftrag.FormatKey("1", "R<7>"))
        Assert.Equal("<kategorie mandant=""1"" name=""Privat"" />", XmlKategorie.FormatKey("1", "Privat"))
        Assert.Equal("<tarif mandant=""1"" name=""BG"" />", XmlTarif.FormatKey("1", "BG"))
        Assert.Equal("<mandant ik=""260326822"" />", XmlMandant.FormatKey("260326822"))
        Assert.Equal("<position nummer=""X1"" />", XmlPosition.FormatKey("X1"))
    End Sub

    ' ParseKey of these kinds is private: it reads back what FormatKey writes, and a missing
    ' attribute stays empty.
    Private Shared Function Parse(type As Type, key As String, count As Integer) As String()
        ' args gets count + 1 slots: the key in slot 0 and one ByRef out slot per parsed
        ' attribute. Invoke copies the out values back into this array, so after the call Skip(1)
        ' yields them in parameter order.
        Dim args(count) As Object
        args(0) = key
        type.GetMethod("ParseKey", BindingFlags.NonPublic Or BindingFlags.Static).Invoke(Nothing, args)
        Return args.Skip(1).Cast(Of String).ToArray
    End Function

    <Fact>
    Public Sub EachRecordKindParsesItsKeyBack()
        Assert.Equal({"1", "R<7>"}, Parse(GetType(XmlAuftrag), XmlAuftrag.FormatKey("1", "R<7>"), 2))
        Assert.Equal({"1", "Privat"}, Parse(GetType(XmlKategorie), XmlKategorie.FormatKey("1", "Privat"), 2))
        Assert.Equal({"1", "BG"}, Parse(GetType(XmlTarif), XmlTarif.FormatKey("1", "BG"), 2))
        Assert.Equal({"260326822"}, Parse(GetType(XmlMandant), XmlMandant.FormatKey("260326822"), 1))
        Assert.Equal({"X1"}, Parse(GetType(XmlPosition), XmlPosition.FormatKey("X1"), 1))
        ' A key without the mandant attribute gives an empty string in that slot, not Nothing, so
        ' callers can compare it with "" directly.
        Assert.Equal({"", "BG"}, Parse(GetType(XmlTarif), "<tarif name=""BG"" />", 2))
    End Sub

End Class
