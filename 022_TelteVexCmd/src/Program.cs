/*
 * Runs one XmlInterface command from the command line and returns its result as the process exit
 * code. Main parses flag/value pairs into static properties and requires a -p command. It then
 * resolves the -s INI file and, when no -d data was given, loads Key and Data from the -i file.
 * Only then does it point XmlInterface.IniFileName at the resolved path, show a temporary Form and
 * dispatch on the command. Failures before dispatch return negative ErrorCode values; Log writes
 * only when -l names a file.
 */
using Priderex.TelteVex;
using System;
using System.IO;
using System.Reflection;
using System.Text;
using System.Windows.Forms;

namespace TelteVexCmd
{
    class Program
    {
        /// <summary>
        /// Negative exit codes for failures found before any interface call; command results pass
        /// through r unchanged.
        /// </summary>
        enum ErrorCode
        {
            UNKNOWN = -1,
            NOCMD = -2,
            SPINI = -3,
            INPUTFILE = -4
        };

        private static string Data { get; set; } = null;
        private static string Key { get; set; } = null;
        private static string InputFile { get; set; } = null;
        private static string LogFile { get; set; } = null;
        private static string NewKey { get; set; } = null;
        private static string Proc { get; set; } = null;
        private static string Query { get; set; } = null;
        private static string SpIni { get; set; } = null;
        private static string XmlFile { get; set; } = null;
        /// <summary>
        /// Buffer length passed to insert, read and update; no flag sets it, so it stays 1000.
        /// </summary>
        private static int Len { get; set; } = 1000;

        static int Main(string[] args)
        {
            int r = 0;

            // Anfang: Kommandozeilenargumente auswerten

            if (args.Length == 0)
                MessageBox.Show("Keine Parameter angegeben.", "TelteVexCmd", MessageBoxButtons.OK, MessageBoxIcon.Information);
            // A flag counts only if it has two or more characters, starts with '-' and has an
            // argument after it, so a trailing flag is ignored; only the second character is read,
            // so -data acts as -d.
            for (int i = 0; i < args.Length; i++)
                if (args[i].Length > 1 && args[i][0] == '-' && i + 1 < args.Length)
                {
                    switch (args[i][1])
                    {
                        // For j, m, o, r and unknown letters, continue skips the i++ below, so the
                        // next argument is not consumed as a value and is examined as a flag
                        // itself.
                        case 'j': continue;
                        case 'm': continue;
                        case 'o': continue;
                        case 'r': continue;
                        case 'd': Data = args[i + 1]; break;
                        case 'i': InputFile = args[i + 1]; break;
                        case 'k': Key = args[i + 1]; break;
                        case 'l': LogFile = args[i + 1]; break;
                        case 'p': Proc = args[i + 1]; break;
                        case 'n': NewKey = args[i + 1]; break;
                        case 'q': Query = args[i + 1]; break;
                        case 's': SpIni = args[i + 1]; break;
                        case 'x': XmlFile = args[i + 1]; break;
                        default: continue;
                    }
                    // Skips the stored value; e.g. -p read -k 7 stores Proc at i=0, moves to i=2,
                    // then stores Key.
                    i++;
                }

            // Fehlermeldung anzeigen, falls kein Befehl angegeben wurde.

            if (Proc == null)
            {
                MessageBox.Show("Kein Befehl angegeben.", "TelteVexCmd -p", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return (int)ErrorCode.NOCMD;
            }

            // Spezialinifile
            if (SpIni != null)
            {
                // Runs before GetData, so a missing INI file ends the run with SPINI before the
                // input file is read.
                r = GetSpIni();
                if (r < 0)
                    return r;
            }

            // Daten vorbereiten
            r = GetData();
            if (r < 0)
                return r;

            // Spezialinifile
            if (SpIni != null)
                XmlInterface.IniFileName = SpIni;

            Form form = new Form();
            form.Show();

            // Interface-Objekt erzeugen

            XmlInterface xml = new XmlInterface();

            // Parameter an die Funktion weiterleiten

            string data = Data;
            string newKey = NewKey;
            // The command is lowercased, so -p Read works; test and unrecognised commands leave r
            // at the 0 returned by GetData.
            switch (Proc.ToLower())
            {
                case "check":
                    r = xml.CheckXml(Key);
                    break;
                case "delete":
                    r = xml.DeleteXml(Key);
                    break;
                case "fill":
                    r = (int)xml.FillXml(Query, XmlFile);
                    break;
                case "insert":
                    // newKey goes by ref so a value written by the call is copied back into
                    // NewKey.
                    r = xml.InsertXml(Key, Data, ref newKey, Len);
                    NewKey = newKey;
                    break;
                case "read":
                    r = xml.ReadXml(Key, ref data, Len);
                    Data = data;
                    break;
                case "test":
                    bool active = XmlInterface.IsActive("default");
                    MessageBox.Show("Interface ist " + (active ? "aktiv" : "inaktiv"), "TelteVexCmd -t", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    break;
                case "update":
                    r = xml.UpdateXml(Key, Data, ref newKey, Len);
                    break;
                default:
                    break;
            }

            form.Close();

            return r;
        }

        private static int GetData()
        {
            string note;
            // Runs only without -d; an explicit -d keeps the file unread and Key as given with -k.
            if (Data == null && InputFile != null)
            {
                if (!File.Exists(InputFile))
                {
                    note = string.Format("Die Datei {0} ist nicht vorhanden.", InputFile);
                    MessageBox.Show(note, "TelteVexCmd -i", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return (int)ErrorCode.INPUTFILE;
                }

                // One 65535-character buffer serves both reads, each overwriting it; a missing
                // entry yields the empty default, so Key or Data may become empty strings.
                StringBuilder state = new StringBuilder(65535);
                KernelDll.GetPrivateProfileString("TelteVexCmd", "Key", "", state, state.Capacity, InputFile);
                Key = state.ToString();
                KernelDll.GetPrivateProfileString("TelteVexCmd", "Data", "", state, state.Capacity, InputFile);
                Data = state.ToString();

                Log(string.Concat("InputFile=", InputFile));
                Log(string.Concat("Key=", Key));
                Log(string.Concat("Data=", Data));
            }
            return 0;
        }

        private static int GetSpIni()
        {
            if (!File.Exists(SpIni))
            {
                string file;
                // Falls back first to the per-user VirtualStore copy of the Windows directory,
                // then to the Windows directory itself; SpIni changes only if a fallback exists,
                // hence the re-check below.
                file = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), @"VirtualStore\Windows", SpIni);
                if (File.Exists(file))
                    SpIni = file;
                else
                {
                    file = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Windows), SpIni);
                    if (File.Exists(file))
                        SpIni = file;
                }
                if (!File.Exists(SpIni))
                {
                    string note = string.Format("Die Datei {0} ist nicht vorhanden.", SpIni);
                    MessageBox.Show(note, "TelteVexCmd -s", MessageBoxButtons.OK, MessageBoxIcon.Information);
                    return (int)ErrorCode.SPINI;              // Programm beenden
                }
            }
            Log("SpIni=" + SpIni);
            return 0;
        }

        private static string GetExecutingDirectoryName()
        {
            // Converts the entry assembly's CodeBase URI to a local path and returns its parent
            // directory.
            string codeBase = Assembly.GetEntryAssembly().GetName().CodeBase;
            Uri uri = new Uri(codeBase);
            FileInfo file = new FileInfo(uri.AbsolutePath);
            return file.Directory.FullName;
        }

        static void Log(string s)
        {
            if (LogFile != null)
            {
                // Appends with the system default encoding and closes after each line, so every
                // entry is flushed before the next call.
                StreamWriter w = new StreamWriter(LogFile, true, Encoding.Default);
                w.WriteLine(s);
                w.Close();
            }
        }
    }
}
