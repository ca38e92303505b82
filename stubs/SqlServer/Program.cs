// Stand-in for SQL Server (stubs/SqlServer): a TDS 7.4 listener on 127.0.0.1 that hands each
// statement and procedure call on to a local PostgreSQL, one PostgreSQL database per catalog.
// Settings: App.config "Port" and "PostgreSql", or --port N and --pg "connection string".
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Diagnostics;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Threading;
using Npgsql;

namespace SqlServer
{
  static class Program
  {
    static string s_PgBase;
    static readonly HashSet<string> s_Ready = new HashSet<string>(StringComparer.Ordinal);
    static readonly object s_Lock = new object();

    static int Main(string[] args)
    {
      int port = int.Parse(ConfigurationManager.AppSettings["Port"] ?? "1433");
      s_PgBase = ConfigurationManager.AppSettings["PostgreSql"] ?? "Host=127.0.0.1;Port=5433;Username=postgres";
      for (int i = 0; i + 1 < args.Length; i++)
      {
        if (args[i] == "--port") port = int.Parse(args[++i]);
        else if (args[i] == "--pg") s_PgBase = args[++i];
      }
      // master holds the server-level views
      if (FindDatabase("master") == null) CreateDatabase("master");
      // As SQL Server's setup does, the default instance is registered where clients look for a
      // local server (Mono keeps the registry in files).
      try
      {
        using (var key = Microsoft.Win32.Registry.LocalMachine.CreateSubKey(@"SOFTWARE\Microsoft\Microsoft SQL Server\Instance Names\SQL"))
          key.SetValue("MSSQLSERVER", "MSSQL15.MSSQLSERVER");
      }
      catch (Exception ex) { Log("instance not registered: " + ex.Message); }
      var listener = new TcpListener(IPAddress.Loopback, port);
      listener.Start();
      Log("listening on 127.0.0.1:" + port + ", PostgreSQL " + s_PgBase);
      while (true)
      {
        var client = listener.AcceptTcpClient();
        client.NoDelay = true;
        var session = new Session(client);
        new Thread(session.Run) { IsBackground = true }.Start();
      }
    }

    public static void Log(string text) => Console.Error.WriteLine(DateTime.Now.ToString("HH:mm:ss.fff") + " " + text);

    // No pool: a client's PostgreSQL session ends with its TDS connection. public before
    // pg_catalog: the text comparisons of Helpers.sql take the place of PostgreSQL's own.
    public static string PgConnectionString(string database) =>
      new NpgsqlConnectionStringBuilder(s_PgBase) { Database = database, Enlist = false, Pooling = false, SearchPath = "public, pg_catalog" }.ConnectionString;

    static NpgsqlConnection Admin()
    {
      var c = new NpgsqlConnection(PgConnectionString("postgres"));
      c.Open();
      return c;
    }

    /// <summary>The PostgreSQL database of a catalog, found without regard to case; null if none.</summary>
    public static string FindDatabase(string catalog)
    {
      using (var c = Admin())
      using (var cmd = new NpgsqlCommand("select datname from pg_database where lower(datname) = lower(@n) order by datname = @n desc limit 1", c))
      {
        cmd.Parameters.AddWithValue("n", catalog);
        return cmd.ExecuteScalar() as string;
      }
    }

    public static void CreateDatabase(string name)
    {
      if (FindDatabase(name) != null)
        throw new TdsError(1801, "Database '" + name + "' already exists. Choose a different database name.");
      using (var c = Admin())
      using (var cmd = new NpgsqlCommand("CREATE DATABASE \"" + name.Replace("\"", "\"\"") + "\"", c))
        cmd.ExecuteNonQuery();
      // a catalog dropped and made again under its old name needs its helpers again
      lock (s_Lock) s_Ready.Remove(name);
    }

    /// <summary>BACKUP DATABASE: a dump of the catalog's database (pg_dump's own format, read back by
    /// pg_restore) in the file.</summary>
    public static void Backup(string catalog, string file)
    {
      string name = FindDatabase(catalog) ?? throw new TdsError(911, "Database '" + catalog + "' does not exist.");
      var pg = new NpgsqlConnectionStringBuilder(s_PgBase);
      var start = new ProcessStartInfo("pg_dump", "-Fc -h " + pg.Host + " -p " + pg.Port + " -U " + pg.Username + " -f \"" + file + "\" \"" + name + "\"")
      { UseShellExecute = false, RedirectStandardError = true };
      using (var dump = Process.Start(start))
      {
        string error = dump.StandardError.ReadToEnd();
        dump.WaitForExit();
        if (dump.ExitCode != 0) throw new TdsError(3201, "Cannot open backup device '" + file + "'. " + error.Trim());
      }
    }

    /// <summary>Creates the helper functions, operators and views once per database and run.</summary>
    public static void EnsureHelpers(NpgsqlConnection c)
    {
      lock (s_Lock)
      {
        if (s_Ready.Contains(c.Database)) return;
        string sql;
        using (var s = Assembly.GetExecutingAssembly().GetManifestResourceStream("Helpers.sql"))
        using (var r = new StreamReader(s)) sql = r.ReadToEnd();
        using (var cmd = new NpgsqlCommand("select pg_advisory_lock(7301); " + sql + "; select pg_advisory_unlock(7301);", c))
          cmd.ExecuteNonQuery();
        s_Ready.Add(c.Database);
      }
    }
  }
}
