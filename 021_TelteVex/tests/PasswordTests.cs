/*
 * Checks that the helper encrypts exactly as the older library does, and that it decrypts that
 * output back; empty and null pass through both ways.
 */
using TelteVex.Helpers;
using Xunit;

namespace TelteVex.Tests
{
    public class PasswordTests
    {
        [Fact]
        public void DecryptsWhatTheVbProgramEncrypts()
        {
            // The stored form comes from the other library, so equality shows that both encrypt
            // alike, umlaut included.
            var stored = Priderex.Common.Password.Encrypt("Geheim-ä1");

            Assert.Equal(stored, Password.Encrypt("Geheim-ä1"));
            Assert.Equal("Geheim-ä1", Password.Decrypt(stored));
        }

        [Theory]
        [InlineData("")]
        [InlineData(null)]
        public void EmptyValuesPassUnchanged(string value)
        {
            Assert.Equal(value, Password.Encrypt(value));
            Assert.Equal(value, Password.Decrypt(value));
        }
    }
}
