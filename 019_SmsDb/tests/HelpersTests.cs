/*
 * Tests the SmsDb helper extensions for mobile numbers and rowversion bytes, and the Timestamp
 * conversions between bytes and numbers.
 */
using SmsDb.Helpers;
using Xunit;

namespace SmsDb.Tests
{
    public class HelpersTests
    {
        /// <summary>
        /// Spaces, brackets, dashes and slashes are dropped. A leading 00 or 0 becomes 49, and the
        /// (0) after +49 is removed, so "+49 (0)171-123" gives "49171123".
        /// </summary>
        [Theory]
        [InlineData("+49 (0)171-123", "49171123")]
        [InlineData("0049 171 1234567", "491711234567")]
        [InlineData("0171/1234567", "491711234567")]
        public void FormatMobile_GivesInternationalDigits(string mobile, string expected)
        {
            Assert.Equal(expected, mobile.FormatMobile());
        }

        /// <summary>
        /// "0171 123456" has only ten digits, and "030 12345678" has eleven but starts with 03, so
        /// both are invalid. Null and empty input give false rather than throwing.
        /// </summary>
        [Theory]
        [InlineData("0171 1234567", true)]
        [InlineData("+49 0171 1234567", true)]
        [InlineData("0049171 1234567", true)]
        [InlineData("0171 123456", false)]
        [InlineData("030 12345678", false)]
        [InlineData("", false)]
        [InlineData(null, false)]
        public void IsValidMobile_NeedsElevenDigitsStartingWith01(string mobile, bool expected)
        {
            Assert.Equal(expected, mobile.IsValidMobile());
        }

        [Fact]
        public void Timestamp_ConvertsRowversionBytesAndNumber()
        {
            // The bytes are read most significant first: 01 1F 41 is 0x11F41, or 73537. Converting
            // back gives all eight bytes, leading zeros included, and null bytes give 0.
            var bytes = new byte[] { 0, 0, 0, 0, 0, 1, 0x1F, 0x41 };

            Assert.Equal(0x11F41UL, (ulong)(Timestamp)bytes);
            Assert.Equal(bytes, (byte[])(Timestamp)0x11F41UL);
            Assert.Equal(0UL, (ulong)(Timestamp)(byte[])null);
        }

        [Fact]
        public void Compare_OrdersRowversionsByValue()
        {
            // Compare orders by numeric value: 0x0100 (256) is newer than 0xFF (255) even though
            // its last byte is smaller. A copy compares equal.
            var older = new byte[] { 0, 0, 0, 0, 0, 0, 0, 0xFF };
            var newer = new byte[] { 0, 0, 0, 0, 0, 0, 1, 0 };

            Assert.True(newer.Compare(older) > 0);
            Assert.True(older.Compare(newer) < 0);
            Assert.Equal(0, newer.Compare((byte[])newer.Clone()));
        }
    }
}
