/*
 * Keeps process-wide settings in static fields and fills them from an INI file. Initialize reads
 * the [system] flags. Localization builds four German term sets from built-in defaults, overrides
 * them from the same file's sections, then rewrites stored error texts in ST_FEHLER with those
 * terms. The tokens stay null until Localization runs, so it must come before any code that reads
 * them. SQLServerConfig adjusts one database setting, and CheckReadOnly gates actions on
 * IsReadOnly.
 */
using Priderex.Common;
using System;
using System.Windows.Forms;

namespace Priderex.TelteVex.Config
{
  [Microsoft.VisualBasic.CompilerServices.StandardModule]
  public static class Config
  {
    public static bool IsReadOnly = false;
    /// <summary>
    /// Empty means config.ini in the startup folder; Initialize and Localization both fall back to
    /// it.
    /// </summary>
    public static string ConfigFileName = "";
    public static string InboxPath = "";
    public static Token Auftrag = null;
    public static Token Kategorie = null;
    public static Token Leistungsgruppe = null;
    public static Token Patient = null;
    public static bool Schnittstelle = false;
    /// <summary>
    /// Initialize sets Internet and Express from [system]; each is true only when the value is
    /// exactly "1".
    /// </summary>
    public static bool Internet = false;
    public static bool Express = false;
    /// <summary>
    /// Copied verbatim from the import key and left empty when the key or file is missing.
    /// </summary>
    public static string ImportFormat = "";
    /// <summary>
    /// Returns true when the action may run; when IsReadOnly is set, it shows the licence message
    /// box, which blocks until the user clicks OK, and returns false.
    /// </summary>
    public static bool CheckReadOnly()
    {
      bool Check;

      if (!IsReadOnly)
      {
        Check = true;
      }
      else
      {
        MessageBox.Show("Sie verfügen nicht über die Lizenz, diese Funktion auszuführen.", "Lizenzhinweis", MessageBoxButtons.OK, MessageBoxIcon.Information);
        Check = false;
      }
      return Check;
    }

    public static void Initialize()
    {
      string path = ConfigFileName;

      // Trimming a trailing backslash first keeps the joined path from getting a doubled
      // separator.
      if (path == "")
        path = Application.StartupPath.TrimEnd('\\') + @"\config.ini";

      if (System.IO.File.Exists(path))
      {
        try
        {
          IniReader iniread = new IniReader(path);
          while (iniread.Read())
          {
            // Only entries in a [system] section count, matched case-insensitively; entries with
            // no section are skipped.
            if (iniread.Section != null && iniread.Section.ToLower() == "system")
            {
              // Keys are lower-cased, so EXPRESS matches too; unknown keys are ignored, and a
              // repeated key lets the last one win.
              switch (iniread.Name.ToLower())
              {
                case "express":
                  // Any value other than "1", such as "true" or " 1", gives false.
                  Express = iniread.Value == "1";
                  break;
                case "import":
                  ImportFormat = iniread.Value;
                  break;
                case "internet":
                  Internet = iniread.Value == "1";
                  break;
              }
            }
          }
          iniread.Close();
        }
        catch (Exception ex)
        {
          // Errors are only written to debug output; settings assigned before the failure keep
          // their new values.
          System.Diagnostics.Debug.WriteLine(ex.ToString());
        }
      }
    }

    /// <summary>
    /// Doubles each single quote so a value can sit inside a quoted SQL literal, e.g. Pat's becomes
    /// Pat''s; null stays null and concatenates as nothing.
    /// </summary>
    private static string SqlText(string value)
    {
      return value == null ? null : value.Replace("'", "''");
    }

    public static void Localization()
    {
      // Defaults are set before the file is read, so the tokens exist even if reading fails;
      // arguments follow the Token constructor's order, e.g. Patient's dative and accusative are
      // both Patienten.
      Auftrag = new Token("Verordnung", "Verordnung", "Verordnung", "Verordnungen", "die", "der", "die", "eine", "eine", "e", "e", "&Verordnungen");
      Kategorie = new Token("Kategorie", "Kategorie", "Kategorie", "Kategorien", "die", "der", "die", "eine", "eine", "e", "e", "Kateg&orien");
      Leistungsgruppe = new Token("Leistungsgruppe", "Leistungsgruppe", "Leistungsgruppe", "Leistungsgruppen", "die", "der", "die", "eine", "eine", "e", "e", "Leis&tungsgruppen");
      Patient = new Token("Patient", "Patienten", "Patienten", "Patienten", "der", "dem", "den", "ein", "einen", "er", "en", "&Patienten");

      try
      {
        // The same file as Initialize: ConfigFileName, or config.ini in the startup folder.
        IniReader iniread = new IniReader(ConfigFileName != "" ? ConfigFileName : Application.StartupPath.TrimEnd('\\') + @"\config.ini");
        while (iniread.Read())
        {
          // Section names are matched case-insensitively; unknown sections leave token null, so
          // their keys are ignored.
          if (iniread.Section != null)
          {
            Token token = null;

            switch (iniread.Section.ToLower())
            {
              case "auftrag":
                token = Auftrag;
                break;
              case "kategorie":
                token = Kategorie;
                break;
              case "leistungsgruppe":
                token = Leistungsgruppe;
                break;
              case "patient":
                token = Patient;
                break;
            }

            if (token != null)
            {
              // Each key overrides one word form; no key sets the dative article, so it keeps its
              // default, and visible is true only for exactly "1".
              switch (iniread.Name.ToLower())
              {
                case "s1": token.SingularNominative = iniread.Value; break;
                case "s3": token.SingularDative = iniread.Value; break;
                case "s4": token.SingularAccusative = iniread.Value; break;
                case "p1": token.PluralNominative = iniread.Value; break;
                case "a1": token.ArticleNominative = iniread.Value; break;
                case "a4": token.ArticleAccusative = iniread.Value; break;
                case "u1": token.IndefiniteNominative = iniread.Value; break;
                case "u4": token.IndefiniteAccusative = iniread.Value; break;
                case "e1": token.EndingNominative = iniread.Value; break;
                case "e4": token.EndingAccusative = iniread.Value; break;
                case "m1": token.MenuText = iniread.Value; break;
                case "visible": token.Visible = iniread.Value == "1"; break;
              }
            }
          }
        }
        iniread.Close();

        // Rewrites stored error titles and texts with the final terms; with the defaults this
        // gives the title Patient speichern and the text Es ist bereits ein Patient mit diesem
        // Namen und Geburtsdatum vorhanden. One try covers the file and every update, so any
        // failure skips all later updates.
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TITEL = '" + SqlText(Patient.SingularNominative) + " speichern', FEH_TEXT = 'Es ist bereits " + SqlText(Patient.IndefiniteNominative) + " " + SqlText(Patient.SingularNominative) + " mit diesem Namen und Geburtsdatum vorhanden.' where FEH_ID = 20", true);
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TITEL = '" + SqlText(Leistungsgruppe.SingularNominative) + " speichern', FEH_TEXT = 'Es ist bereits " + SqlText(Leistungsgruppe.IndefiniteNominative) + " " + SqlText(Leistungsgruppe.SingularNominative) + " mit diesem Kurznamen vorhanden.' where FEH_ID = 26", true);
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TITEL = '" + SqlText(Patient.SingularNominative) + " speichern', FEH_TEXT = 'Es ist bereits " + SqlText(Patient.IndefiniteNominative) + " " + SqlText(Patient.SingularNominative) + " mit dieser Nummer vorhanden.' where FEH_ID = 32", true);
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TITEL = '" + SqlText(Auftrag.SingularNominative) + " speichern', FEH_TEXT = 'Es ist bereits " + SqlText(Auftrag.IndefiniteNominative) + " " + SqlText(Auftrag.SingularNominative) + " mit dieser Nummer vorhanden.' where FEH_ID = 34", true);
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TITEL = '" + SqlText(Patient.SingularNominative) + " für Gruppe speichern', FEH_TEXT = '" + SqlText(Patient.Full1) + " ist bereits in der Gruppe.' where FEH_ID = 38", true);
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TEXT = '" + SqlText(Patient.Full1) + " ist bereits im Gruppentermin vorhanden.' where FEH_ID = 40", true);
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TITEL = '" + SqlText(Auftrag.SingularNominative) + " hinzufügen', FEH_TEXT = '" + SqlText(Auftrag.Full1) + " passt nicht zu den Leistungen des Termins.' where FEH_ID = 42", true);
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TITEL = '" + SqlText(Auftrag.SingularNominative) + " hinzufügen', FEH_TEXT = '" + SqlText(Auftrag.Full1) + " ist ein Hausbesuch.' where FEH_ID = 47", true);
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TEXT = 'Es ist noch " + SqlText(Leistungsgruppe.IndefiniteNominative) + " " + SqlText(Leistungsgruppe.SingularNominative) + " mit dieser Leistung vorhanden.' where FEH_ID = 52", true);
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TEXT = '" + SqlText(Leistungsgruppe.Full1) + " enthält deaktivierte Leistungen.' where FEH_ID = 53", true);
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TITEL = '" + SqlText(Kategorie.SingularNominative) + " speichern', FEH_TEXT = 'Es ist bereits " + SqlText(Kategorie.IndefiniteNominative) + " " + SqlText(Kategorie.SingularNominative) + " mit diesem Namen vorhanden.' where FEH_ID = 61", true);
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TITEL = '" + SqlText(Patient.SingularNominative) + " speichern', FEH_TEXT = 'Es ist bereits " + SqlText(Patient.IndefiniteNominative) + " " + SqlText(Patient.SingularNominative) + " mit diesem Namen und Telefon vorhanden.' where FEH_ID = 69", true);
        DbCommand.ExecuteNonQuery("update ST_FEHLER set FEH_TITEL = 'Termin speichern', FEH_TEXT = '" + SqlText(Patient.Full1) + " hat im angegebenen Zeitraum bereits einen Termin.' where FEH_ID = 101", true);
      }
      catch (Exception ex)
      {
        // Failures are only traced; the tokens keep whatever values they had reached.
        System.Diagnostics.Debug.WriteLine(ex.ToString());
      }

      // Fristen anpassen
      try
      {
        // Runs in its own try so it still happens when the file or earlier updates failed; a
        // stored value 28 gives Der Termin liegt mehr als 28 Tage nach dem Ausstellungsdatum.,
        // while an empty value leaves the text unchanged.
        var txt = DataConvert.ReadString(DbCommand.ExecuteScalar("SELECT AUS_WERT FROM ST_AUSWAHL WHERE AUS_GRUPPE = 'Auftrag' AND AUS_NAME = 'FristBeginn'", true));
        if (!string.IsNullOrEmpty(txt))
          DbCommand.ExecuteNonQuery("UPDATE ST_FEHLER SET FEH_TEXT = 'Der Termin liegt mehr als " + SqlText(txt) + " Tage nach dem Ausstellungsdatum.' WHERE FEH_ID = 124", true);
      }
      catch (Exception ex)
      {
        System.Diagnostics.Debug.WriteLine(ex.ToString());
      }
    }

    public static void SQLServerConfig()
    {
      try
      {
        // The version string is cut to two characters, so 15.0.x gives 15; only for that major
        // version, and only while scalar UDF inlining is on, is it switched off for the database.
        // Errors are only traced.
        if (DataConvert.ReadInteger(DbCommand.ExecuteScalar("SELECT CAST(SERVERPROPERTY('ProductVersion') AS nvarchar(2))", true)) == 15)
          if (DataConvert.ReadBoolean(DbCommand.ExecuteScalar("SELECT value FROM sys.database_scoped_configurations WHERE name = 'TSQL_SCALAR_UDF_INLINING'", true)))
            DbCommand.ExecuteNonQuery("ALTER DATABASE SCOPED CONFIGURATION SET TSQL_SCALAR_UDF_INLINING = OFF", true);
      }
      catch (Exception ex)
      {
        System.Diagnostics.Debug.WriteLine(ex.ToString());
      }
    }

  }
}
