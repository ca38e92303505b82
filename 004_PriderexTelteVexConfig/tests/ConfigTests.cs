/*
 * Tests for the static Config class against INI text written to temporary files. Each test points
 * Config at its own file, calls Initialize or Localization, deletes the file, and then checks the
 * static values that the call left behind.
 */
using System.IO;
using Xunit;

namespace Priderex.TelteVex.Config.Tests
{
  public class ConfigTests
  {
    public ConfigTests()
    {
      // Mono has no OleDb; with no server the error-text updates of Localization fail quietly.
      Priderex.Common.DbConnection.DefaultProvider = Priderex.Common.DataProvider.SqlClient;
      Priderex.Common.DbConnection.Provider = Priderex.Common.DataProvider.SqlClient;
    }

    /// <summary>
    /// Config reads the file named in the static ConfigFileName, so every test must set it again
    /// before its call; the path is returned so the test can delete the file.
    /// </summary>
    private static string WriteIni(string text)
    {
      string path = Path.GetTempFileName();
      File.WriteAllText(path, text);
      Config.ConfigFileName = path;
      return path;
    }

    [Fact]
    public void InitializeReadsTheSystemSection()
    {
      string path = WriteIni("[Patient]\r\nexpress=1\r\n[SYSTEM]\r\nExpress=1\r\nImport=ATP\r\nInternet=true\r\n");
      // Internet is set to true before the call and is expected to be false afterwards, even
      // though the file holds Internet=true.
      Config.Internet = true;
      Config.Initialize();
      File.Delete(path);
      Assert.True(Config.Express);
      Assert.Equal("ATP", Config.ImportFormat);
      Assert.False(Config.Internet);
    }

    [Fact]
    public void LocalizationOverridesTheTermsFromTheSameFile()
    {
      // Section and key names are written in other cases (patient, s1, system), and the test still
      // expects them to match. Full1 is expected to be A1 capitalized plus S1, so "der" and
      // "Klient" give "Der Klient".
      string path = WriteIni("[patient]\r\nS1=Klient\r\nS4=Klienten\r\nA1=der\r\nU4=einen\r\n[Auftrag]\r\ns1=Rezept\r\nvisible=0\r\n[system]\r\nS1=nicht\r\n");
      Config.Localization();
      File.Delete(path);
      Assert.Equal("Der Klient", Config.Patient.Full1);
      Assert.Equal("Bitte wählen Sie einen Klienten aus", Config.Patient.NullText);
      Assert.Equal("Rezept", Config.Auftrag.S1);
      Assert.False(Config.Auftrag.Visible);
      // Kategorie and Leistungsgruppe have no section in the file, so their default texts are
      // expected.
      Assert.True(Config.Kategorie.Visible);
      Assert.Equal("Keine Kategorie vorhanden.", Config.Kategorie.EmptyText);
      Assert.Equal("Leistungsgruppen", Config.Leistungsgruppe.P1);
    }
  }
}
