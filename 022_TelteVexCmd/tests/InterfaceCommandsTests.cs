/*
 * Runs the command-line program as a separate process against a newly created database. The
 * constructor writes a settings file with a default section and a per-client section, both
 * pointing at one catalog shared by every test of the class. The first instance also creates that
 * catalog and inserts the client. Each test passes XML key and data to the commands and verifies
 * the stored rows with direct queries.
 */
using System;
using System.Data.SqlClient;
using System.Diagnostics;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Priderex.Common;
using Xunit;

namespace TelteVexCmd.Tests
{
    /// <summary>
    /// TelteVexCmd.exe as the README runs it, with an sp.ini whose [TelteVex] sections point at a
    /// TelteVex database made by 002's Database.Create (the client of IK 260326822, which the first
    /// test inserts, has its own section): a patient and a prescription through insert, update,
    /// read, check, fill and delete.
    /// </summary>
    public class InterfaceCommandsTests : IDisposable
    {
        /// <summary>
        /// Used both in the per-client section name and in each prescription's mandant attribute.
        /// </summary>
        const string Ik = "260326822";
        /// <summary>
        /// Static, so the catalog is created once per process and reused by later instances, as
        /// xUnit builds a new instance for each test.
        /// </summary>
        static string s_Catalog;
        /// <summary>
        /// A separate folder per instance holds its settings file and output lists; Dispose removes
        /// it.
        /// </summary>
        readonly string _dir = Path.Combine(Path.GetTempPath(), "TelteVexCmd" + Guid.NewGuid().ToString("N"));

        public InterfaceCommandsTests()
        {
            // Only the instance that creates the catalog inserts the client, so later tests find
            // the client already there.
            bool created = s_Catalog == null;
            if (created) s_Catalog = CreateDatabase();
            Directory.CreateDirectory(_dir);
            // The same connection lines go into both sections; the client's section adds only
            // Path, set to this test's folder.
            string section = "Active=1\r\nProvider=sql\r\nServer=127.0.0.1,1433\r\nDatabase=" + s_Catalog + "\r\nUser=sa\r\nPass=sa\r\n";
            File.WriteAllText(Path.Combine(_dir, "sp.ini"), "[TelteVex]\r\n" + section + "[TelteVex_" + Ik + "]\r\nPath=" + _dir + "\r\n" + section);
            // The client of the prescriptions comes through the interface too.
            if (created) Assert.NotEqual(255, Run("-p", "insert", "-k", "<mandant ik=\"" + Ik + "\"/>", "-d", "<mandant ik=\"" + Ik + "\" name=\"Praxis\"/>"));
        }

        public void Dispose()
        {
            Directory.Delete(_dir, true);
        }

        /// <summary>
        /// A new database, as the program creates it on its first start. A message box on the way (closed at once) stands for a failure.
        /// </summary>
        static string CreateDatabase()
        {
            string catalog = "teltevex_" + Guid.NewGuid().ToString("N").Substring(0, 8), messages = "";
            DbConnection.Provider = DataProvider.SqlClient;
            var connection = new DbConnection { DataSource = "127.0.0.1,1433", InitialCatalog = catalog, UserId = "sa", Password = "sa" };
            // Polls every 200 ms for open message boxes, records their title and text and closes
            // them, so a box can't block creation; the collected text fails the test at the end.
            var closer = new Timer { Interval = 200 };
            closer.Tick += (s, e) =>
            {
                // Message boxes are found as forms whose type is nested in MessageBox. Their text
                // comes from the non-public field msgbox_text; if that field is absent, ?. gives
                // null and only the title is recorded.
                foreach (var f in Application.OpenForms.Cast<Form>().Where(f => f.GetType().DeclaringType == typeof(MessageBox)).ToArray()) { messages += f.Text + ": " + f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance)?.GetValue(f); f.Close(); }
            };
            closer.Start();
            try
            {
                // Create makes the empty catalog, and the connection then becomes the default for
                // the database code that follows.
                Assert.True(connection.Create());
                DbCommand.DefaultConnection = connection;
                // The scripts go to "database" beside the connection file.
                string folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), catalog)).FullName;
                File.WriteAllText(Path.Combine(folder, "connect.ini"), "");
                // Pointing the connection file into a temp folder named after the catalog makes
                // the scripts land in that folder.
                Priderex.TelteVex.Database.Database.ConnectionFileName = Path.Combine(folder, "connect.ini");
                // Database.zip is read from beside 002's assembly, as from the program's folder: copied there from 002's build folder (NNN_Part/tests/bin/Debug → 002_.../src/bin/Debug).
                File.Copy(Path.Combine(Path.GetDirectoryName(typeof(InterfaceCommandsTests).Assembly.Location),
                    "..", "..", "..", "..", "002_PriderexTelteVexDatabase", "src", "bin", "Debug", "Database.zip"),
                    Path.Combine(Path.GetDirectoryName(typeof(Priderex.TelteVex.Database.DbVersion).Assembly.Location), "Database.zip"), true);
                Priderex.TelteVex.Database.Database.Create();
            }
            finally
            {
                // Stopped in finally, so the timer stops closing forms even when an assertion
                // above throws.
                closer.Stop();
            }
            // Any message box seen during creation fails the test here, with its title and text in
            // the failure output.
            Assert.Equal("", messages);
            return catalog;
        }

        /// <summary>
        /// Reads the shared catalog directly, not through the program, to see what a command
        /// stored; the result is the first column of the first row, or null when no row matches.
        /// </summary>
        static object Scalar(string sql)
        {
            using (var c = new SqlConnection("Data Source=127.0.0.1,1433;User Id=sa;Password=sa;Initial Catalog=" + s_Catalog))
            {
                c.Open();
                return new SqlCommand(sql, c).ExecuteScalar();
            }
        }

        /// <summary>The program's exit code under a German locale (255 is -1, a failure); a minute at most.</summary>
        int Run(params string[] args)
        {
            // The executable is expected next to the test assembly.
            string exe = Path.Combine(Path.GetDirectoryName(GetType().Assembly.Location), "TelteVexCmd.exe");
            // Appends -s and the settings file to every call. Each argument is wrapped in quotes,
            // with backslashes and quotes escaped, and the whole line runs under mono. For
            // example, <k a="1"/> becomes "<k a=\"1\"/>".
            var info = new ProcessStartInfo("mono", string.Join(" ", new[] { exe }.Concat(args).Concat(new[] { "-s", Path.Combine(_dir, "sp.ini") })
                .Select(a => "\"" + a.Replace("\\", "\\\\").Replace("\"", "\\\"") + "\""))) { UseShellExecute = false };
            // The child process gets a German locale, matching the day.month.year dates in the
            // test data.
            info.EnvironmentVariables["LANG"] = "de_DE.UTF-8";
            using (var p = Process.Start(info))
            {
                // After 60 s the process is killed and the test fails with a timeout, as a waiting
                // dialog would cause.
                if (!p.WaitForExit(60000)) { p.Kill(); throw new TimeoutException("TelteVexCmd waits, a message box?"); }
                return p.ExitCode;
            }
        }

        [Fact]
        public void PatientThroughTheCommands()
        {
            string key = "<patient nachname=\"Cmdtest\" vorname=\"Carla\" geburtsdatum=\"03.04.1970\"/>";
            string data = "<patient nachname=\"Cmdtest\" vorname=\"Carla\" geburtsdatum=\"03.04.1970\" geschlecht=\"W\" ort=\"Berlin\"";

            // Most commands are checked only for not returning 255; check and delete must return
            // exactly 0.
            Assert.NotEqual(255, Run("-p", "insert", "-k", key, "-d", data + "/>"));
            Assert.Equal("W", Scalar("select PAT_GESCHLECHT from ST_PATIENT where PAT_NACHNAME = 'Cmdtest'"));
            Assert.NotEqual(255, Run("-p", "update", "-k", key, "-d", data + " telefon=\"030 99\"/>"));
            Assert.Equal("030 99", Scalar("select PAT_TELEFON from ST_PATIENT where PAT_NACHNAME = 'Cmdtest'"));
            Assert.NotEqual(255, Run("-p", "read", "-k", key));
            Assert.Equal(0, Run("-p", "check", "-k", key));
            string list = Path.Combine(_dir, "patienten.xml");
            Assert.NotEqual(255, Run("-p", "fill", "-q", "<patient/>", "-x", list));
            Assert.Contains("nachname=\"Cmdtest\"", File.ReadAllText(list));
            Assert.Equal(0, Run("-p", "delete", "-k", key));
            // Delete keeps the row but sets its status to D, and a read of the same key afterwards
            // fails with 255.
            Assert.Equal("D", Scalar("select PAT_STATUS from ST_PATIENT where PAT_NACHNAME = 'Cmdtest'"));
            Assert.Equal(255, Run("-p", "read", "-k", key));
        }

        [Fact]
        public void PrescriptionThroughTheCommands()
        {
            string patient = "nachname=\"Rezepttest\" vorname=\"Rolf\" geburtsdatum=\"05.06.1955\"";
            Assert.NotEqual(255, Run("-p", "insert", "-k", "<patient " + patient + "/>", "-d", "<patient " + patient + " geschlecht=\"M\"/>"));
            string key = "<auftrag mandant=\"" + Ik + "\" nummer=\"V77\"/>";
            // The data ends open after anzahl= so each call appends its own count and the closing
            // tag.
            string data = "<auftrag mandant=\"" + Ik + "\" nummer=\"V77\" datum=\"01.03.2024\" art=\"B\" privat=\"0\" " + patient + " text=\"KG\" anzahl=";

            Assert.NotEqual(255, Run("-p", "insert", "-k", key, "-d", data + "\"6\"/>"));
            // The patient's name and birth date inside the prescription data must resolve to the
            // patient inserted above, so both PAT_ID queries must give the same value.
            Assert.Equal(Scalar("select PAT_ID from ST_PATIENT where PAT_NACHNAME = 'Rezepttest'"),
                         Scalar("select AUF_PAT_ID from ST_AUFTRAG where AUF_NUMMER = 'V77'"));
            Assert.NotEqual(255, Run("-p", "update", "-k", key, "-d", data + "\"10\"/>"));
            Assert.Equal(10, Scalar("select AUF_ANZAHL from ST_AUFTRAG where AUF_NUMMER = 'V77'"));
            Assert.NotEqual(255, Run("-p", "read", "-k", key));
            Assert.Equal(0, Run("-p", "check", "-k", key));
            string list = Path.Combine(_dir, "verordnungen.xml");
            // The fill query restricts the list to this client's prescriptions; the written file
            // must contain the number.
            Assert.NotEqual(255, Run("-p", "fill", "-q", "<auftrag mandant=\"" + Ik + "\"/>", "-x", list));
            Assert.Contains("nummer=\"V77\"", File.ReadAllText(list));
            Assert.Equal(0, Run("-p", "delete", "-k", key));
            Assert.Equal("D", Scalar("select AUF_STATUS from ST_AUFTRAG where AUF_NUMMER = 'V77'"));
        }

        /// <summary>A prescription whose record has neither art nor privat is stored as KASSE (1), as AuftragDialog reads it.</summary>
        [Fact]
        public void PrescriptionWithoutTypeIsKasse()
        {
            string key = "<auftrag mandant=\"" + Ik + "\" nummer=\"V78\"/>";
            // The data is the key plus date and count, spliced in before its closing tag, with art
            // and privat left out.
            Assert.NotEqual(255, Run("-p", "insert", "-k", key, "-d", key.Replace("/>", " datum=\"01.03.2024\" anzahl=\"6\"/>")));
            Assert.Equal(1, Scalar("select AUF_TYP from ST_AUFTRAG where AUF_NUMMER = 'V78'"));
        }
    }
}
