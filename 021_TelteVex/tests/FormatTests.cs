/*
 * Checks two formatting helpers against tables of inputs and expected results: the long salutation
 * built from surname, short form and title, and the recognition of mobile numbers in several
 * notations.
 */
using TelteVex.Helpers;
using Xunit;

namespace TelteVex.Tests
{
    public class FormatTests
    {
        /// <summary>
        /// In these cases Prof. is written out, Dr. stays while its suffix is dropped, other titles
        /// vanish, and Firma gets the general greeting without a name.
        /// </summary>
        [Theory]
        [InlineData("Frau", "Prof. Dr.", "Sehr geehrte Frau Professor Meier")]
        [InlineData("Herrn", "Dr. med.", "Sehr geehrter Herr Dr. Meier")]
        [InlineData("Herrn", "Dipl.-Ing.", "Sehr geehrter Herr Meier")]
        [InlineData("Familie", "Dr.", "Sehr geehrte Familie Meier")]
        [InlineData("Firma", "", "Sehr geehrte Damen und Herren")]
        public void AnredeLang(string anredeKurz, string titel, string expected)
        {
            Assert.Equal(expected, Format.AnredeLang("Meier", anredeKurz, titel));
        }

        /// <summary>
        /// The prefixes +49 and 0049 count like a leading 0. Too few digits or a landline prefix
        /// give false, and null gives false without throwing.
        /// </summary>
        [Theory]
        [InlineData("0171 1234567", true)]
        [InlineData("+49 (171) 123-4567", true)]
        [InlineData("0049 171 1234567", true)]
        [InlineData("0171 12345", false)]
        [InlineData("030 12345678", false)]
        [InlineData(null, false)]
        public void IsMobileNumber(string number, bool expected)
        {
            Assert.Equal(expected, Format.IsMobileNumber(number));
        }
    }
}
