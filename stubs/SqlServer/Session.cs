// Stand-in for SQL Server (stubs/SqlServer): one client connection. It answers PRELOGIN and
// LOGIN7, runs SQL batches and RPC calls on the PostgreSQL database of the current catalog and
// returns rows, counts, output parameters, return values and errors as TDS tokens.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using Npgsql;
using NpgsqlTypes;

namespace SqlServer
{
  class RpcParam
  {
    public string Name;
    public bool ByRef;
    public TdsType Type;
    public object Value;
  }

  class Column
  {
    public string Name;
    public byte Kind;      // TDS type written for the column
    public int MaxLength;
    public byte Scale;
    public bool Date;
  }

  class TdsError : Exception
  {
    public int Number; public byte Severity;
    public TdsError(int number, string message, byte severity = 16) : base(message) { Number = number; Severity = severity; }
  }

  class Session
  {
    const ushort DoneMore = 0x01, DoneError = 0x02, DoneCount = 0x10, DoneAttn = 0x20;

    readonly TcpClient m_Client;
    readonly TdsStream m_Io;
    NpgsqlConnection m_Pg;
    string m_Catalog, m_LoginCatalog, m_HostName = "";
    bool m_InTran;
    long m_TranId;
    bool m_FmtOnly;
    bool m_InRpc;
    long m_RowCount;

    public Session(TcpClient client)
    {
      m_Client = client;
      m_Io = new TdsStream(client.GetStream());
    }

    public void Run()
    {
      try
      {
        while (true)
        {
          byte[] msg = m_Io.ReadMessage(out byte type, out byte status);
          if ((status & 0x08) != 0 || (status & 0x10) != 0) ResetConnection((status & 0x10) != 0);
          switch (type)
          {
            case 0x12: PreLogin(); break;
            case 0x10: Login(msg); break;
            case 0x01: Batch(msg); break;
            case 0x03: Rpc(msg); break;
            case 0x0E: TransactionManager(msg); break;
            case 0x06: { var w = new TdsWriter(); w.Done(0xFD, DoneAttn, 0, 0); m_Io.WriteMessage(4, w.ToArray()); break; }
            // Bulk load (type 0x07) and any other unlisted message type end the session here. SQL
            // Server accepts bulk load requests.
            default: throw new InvalidDataException("TDS message type " + type + " is not supported.");
          }
        }
      }
      catch (EndOfStreamException) { }
      catch (IOException) { }
      catch (Exception ex) { Program.Log("session ended: " + ex); }
      finally
      {
        try { m_Pg?.Dispose(); } catch { }
        m_Client.Close();
      }
    }

    void ResetConnection(bool keepTransaction)
    {
      if (m_Pg == null) return;
      try
      {
        if (m_InTran && !keepTransaction) { Exec("ROLLBACK"); m_InTran = false; }
        if (!m_InTran) { Exec("DISCARD ALL"); SetHostName(m_Pg); }
        if (!string.Equals(m_Catalog, m_LoginCatalog, StringComparison.OrdinalIgnoreCase)) Open(m_LoginCatalog);
        m_FmtOnly = false;
      }
      catch (Exception ex) { Program.Log("reset: " + ex.Message); }
    }

    /// <summary>The client's workstation from LOGIN7, which HOST_NAME() gives (Helpers.sql).</summary>
    void SetHostName(NpgsqlConnection pg)
    {
      using (var cmd = new NpgsqlCommand("select set_config('tsql.host_name', @h, false)", pg))
      {
        cmd.Parameters.AddWithValue("h", m_HostName);
        cmd.ExecuteNonQuery();
      }
    }

    void Exec(string sql)
    {
      using (var cmd = new NpgsqlCommand(sql, m_Pg)) cmd.ExecuteNonQuery();
    }

    // ---- login ----

    void PreLogin()
    {
      // VERSION, ENCRYPTION (not supported: nothing is encrypted), INSTOPT, THREADID, MARS
      var options = new List<(byte, byte[])>
      {
        (0, new byte[] { 15, 0, 0x07, 0xD0, 0, 0 }),
        (1, new byte[] { 2 }),
        (2, new byte[] { 0 }),
        (3, new byte[0]),
        (4, new byte[] { 0 }),
      };
      var w = new TdsWriter();
      int offset = options.Count * 5 + 1;
      foreach (var (token, data) in options)
      {
        w.Byte(token); w.Byte((byte)(offset >> 8)); w.Byte((byte)offset); w.Byte((byte)(data.Length >> 8)); w.Byte((byte)data.Length);
        offset += data.Length;
      }
      w.Byte(0xFF);
      foreach (var (_, data) in options) w.Bytes(data);
      m_Io.WriteMessage(4, w.ToArray());
    }

    /// <summary>
    /// Only the packet size, the workstation name and the database are read from LOGIN7. The user
    /// name and password are never read or checked, so every login that names an existing database
    /// succeeds. SQL Server authenticates the login and fails it with error 18456 when the
    /// credentials are wrong.
    /// </summary>
    void Login(byte[] msg)
    {
      var r = new TdsReader(msg);
      r.Pos = 8;
      int packetSize = r.Int();
      string Field(int at) { r.Pos = at; int off = r.UShort(); int len = r.UShort(); r.Pos = off; return r.Unicode(len); }
      m_HostName = Field(36);
      string database = Field(68);
      if (string.IsNullOrEmpty(database)) database = "master";
      var w = new TdsWriter();
      try
      {
        m_LoginCatalog = Open(database);
      }
      catch (TdsError ex)
      {
        w.Error(ex.Number, 1, ex.Severity, ex.Message);
        w.Error(18456, 1, 14, "Login failed for user.");
        w.Done(0xFD, DoneError, 0, 0);
        m_Io.WriteMessage(4, w.ToArray());
        return;
      }
      if (packetSize >= 512 && packetSize <= 32767) m_Io.PacketSize = packetSize;
      w.EnvChange(1, m_Catalog, "master");
      w.EnvChangeBytes(7, TdsWriter.Collation, new byte[0]);
      w.EnvChange(2, "us_english", "");
      w.Token(0xAD, t =>
      {
        t.Byte(1);
        t.Bytes(new byte[] { 0x74, 0x00, 0x00, 0x04 });
        t.BVarchar("Microsoft SQL Server");
        t.Byte(15); t.Byte(0); t.Byte(0x07); t.Byte(0xD0);
      });
      w.EnvChange(4, m_Io.PacketSize.ToString(), "4096");
      w.Done(0xFD, 0, 0, 0);
      m_Io.WriteMessage(4, w.ToArray());
    }

    /// <summary>Connects to the PostgreSQL database of a catalog and returns its name.</summary>
    string Open(string catalog)
    {
      string name = Program.FindDatabase(catalog);
      if (name == null) throw new TdsError(4060, "Cannot open database \"" + catalog + "\" requested by the login. The login failed.", 11);
      var pg = new NpgsqlConnection(Program.PgConnectionString(name));
      pg.Open();
      // A German date literal (dd.MM.yyyy) is read day first where it meets a date column, and a
      // text column keeps it as written, as SQL Server with language Deutsch does.
      using (var set = new NpgsqlCommand("SET DateStyle = 'ISO, DMY'", pg)) set.ExecuteNonQuery();
      Program.EnsureHelpers(pg);
      SetHostName(pg);
      if (m_Pg != null)
      {
        if (m_InTran) { Exec("ROLLBACK"); m_InTran = false; }
        m_Pg.Dispose();
      }
      m_Pg = pg;
      m_Catalog = name;
      return name;
    }

    // ---- requests ----

    void Batch(byte[] msg)
    {
      var r = new TdsReader(msg);
      r.SkipAllHeaders();
      string sql = Encoding.Unicode.GetString(msg, r.Pos, msg.Length - r.Pos);
      var w = new TdsWriter();
      m_InRpc = false;
      RunStatements(w, sql, null);
      m_Io.WriteMessage(4, w.ToArray());
    }

    /// <summary>Runs a batch; returns false when it stopped at an error (the error is written).</summary>
    bool RunStatements(TdsWriter w, string sql, List<RpcParam> prms)
    {
      List<Statement> statements;
      try { statements = Rewriter.Rewrite(sql); }
      catch (Exception ex) { WriteError(w, new TdsError(102, "Incorrect syntax: " + ex.Message)); return false; }
      // The batch stops at the first statement that fails. SQL Server goes on with the next
      // statement after most statement-level errors, such as a duplicate key (2627), unless
      // XACT_ABORT is on.
      foreach (var st in statements)
      {
        try
        {
          RunStatement(w, st, prms);
        }
        catch (Exception ex)
        {
          Program.Log("error in: " + st.Text + " : " + ex.Message);
          WriteError(w, ex);
          return false;
        }
      }
      if (!m_InRpc) w.Done(0xFD, 0, 0, 0);
      return true;
    }

    void WriteError(TdsWriter w, Exception ex)
    {
      var e = MapError(ex);
      w.Error(e.Number, 1, e.Severity, e.Message);
      if (!m_InRpc) w.Done(0xFD, DoneError, 0, 0);
    }

    TdsError MapError(Exception ex)
    {
      if (ex is TdsError te) return te;
      if (ex is PostgresException pe)
      {
        int number;
        byte severity = 16;
        switch (pe.SqlState)
        {
          case "40P01": case "40001": number = 1205; severity = 13; break;
          case "42P07": case "42710": case "42723": case "42P06": number = 2714; break;
          case "42P04": number = 1801; break;
          case "23505": number = 2627; severity = 14; break;
          case "23503": number = 547; break;
          case "23502": number = 515; break;
          case "42P01": number = 208; break;
          case "42703": number = 207; break;
          case "42883": number = m_InRpc ? 2812 : 195; break;
          case "42601": number = 102; severity = 15; break;
          case "22P02": case "22007": case "22008": number = 245; break;
          case "22012": number = 8134; break;
          case "22001": number = 8152; break;
          case "3D000": number = 911; break;
          default: number = 50000; break;
        }
        return new TdsError(number, pe.MessageText, severity);
      }
      return new TdsError(50000, ex.Message);
    }

    void RunStatement(TdsWriter w, Statement st, List<RpcParam> prms)
    {
      switch (st.Kind)
      {
        case StmtKind.Skip: return;
        case StmtKind.FmtOnly: m_FmtOnly = st.Name == "ON"; return;
        case StmtKind.Use:
          {
            string old = m_Catalog;
            Open(st.Name);
            w.EnvChange(1, m_Catalog, old);
            return;
          }
        case StmtKind.CreateDatabase:
          Program.CreateDatabase(st.Name);
          w.Done(DoneToken, DoneMore, 0, 0);
          return;
        case StmtKind.Backup:
          Program.Backup(Operand(st.Name, prms), Operand(st.Text, prms));
          w.Done(DoneToken, DoneMore, 0, 0);
          return;
        case StmtKind.Begin: BeginTran(w); return;
        case StmtKind.Commit: EndTran(w, true); return;
        case StmtKind.Rollback: EndTran(w, false); return;
      }
      if (m_FmtOnly && !st.Text.TrimStart().StartsWith("select", StringComparison.OrdinalIgnoreCase)) return;
      if (m_InTran) Exec("SAVEPOINT tsql_statement");
      try
      {
        RunSql(w, st.Text.Replace(Rewriter.RowCountMarker, m_RowCount.ToString()), prms, st.Names, false);
        if (m_InTran) Exec("RELEASE SAVEPOINT tsql_statement");
      }
      catch (PostgresException pe) when (m_InTran)
      {
        if (pe.SqlState == "40P01" || pe.SqlState == "40001")
        {
          Exec("ROLLBACK");
          m_InTran = false;
          w.EnvChangeBytes(10, new byte[0], BitConverter.GetBytes(m_TranId));
        }
        else Exec("ROLLBACK TO SAVEPOINT tsql_statement");
        throw;
      }
    }

    /// <summary>The value of a name, a 'literal' or a @parameter.</summary>
    static string Operand(string text, List<RpcParam> prms)
    {
      if (text.StartsWith("@")) return Convert.ToString(prms?.FirstOrDefault(p => string.Equals(p.Name, text, StringComparison.OrdinalIgnoreCase))?.Value);
      if (text.StartsWith("'")) return text.Substring(1, text.Length - 2).Replace("''", "'");
      return text;
    }

    byte DoneToken => m_InRpc ? (byte)0xFF : (byte)0xFD;

    void BeginTran(TdsWriter w)
    {
      // A nested BEGIN is ignored, and the first COMMIT ends the whole transaction. SQL Server
      // raises @@TRANCOUNT on each BEGIN TRANSACTION and commits only when the outermost COMMIT
      // brings it back to zero.
      if (m_InTran) return;
      Exec("BEGIN");
      m_InTran = true;
      m_TranId++;
      w.EnvChangeBytes(8, BitConverter.GetBytes(m_TranId), new byte[0]);
    }

    void EndTran(TdsWriter w, bool commit)
    {
      // A ROLLBACK with no open transaction returns silently here. SQL Server raises error 3903
      // for it, as it raises 3902 for a COMMIT.
      if (!m_InTran) { if (!commit) return; throw new TdsError(3902, "The COMMIT TRANSACTION request has no corresponding BEGIN TRANSACTION."); }
      Exec(commit ? "COMMIT" : "ROLLBACK");
      m_InTran = false;
      w.EnvChangeBytes((byte)(commit ? 9 : 10), new byte[0], BitConverter.GetBytes(m_TranId));
    }

    static string ParamText(object v)
    {
      switch (v)
      {
        case null: case DBNull _: return null;
        // A German client (de-DE, as SQL Server with language Deutsch reads it) sends dates as text
        // dd.MM.yyyy [HH:mm[:ss]]; PostgreSQL reads them day first only when written as ISO.
        case string s when Rewriter.GermanDate.IsMatch(s): return Rewriter.GermanDate.Replace(s, "$3-$2-$1$4");
        case string s: return s;
        case DateTime dt: return dt.ToString("yyyy-MM-dd HH:mm:ss.fffffff", CultureInfo.InvariantCulture);
        case DateTimeOffset dto: return dto.ToString("yyyy-MM-dd HH:mm:ss.fffffffzzz", CultureInfo.InvariantCulture);
        case bool b: return b ? "1" : "0";
        case byte[] bytes: return "\\x" + BitConverter.ToString(bytes).Replace("-", "");
        case double d: return d.ToString("R", CultureInfo.InvariantCulture);
        case float f: return f.ToString("R", CultureInfo.InvariantCulture);
        default: return Convert.ToString(v, CultureInfo.InvariantCulture);
      }
    }

    NpgsqlCommand MakeCommand(string sql, List<RpcParam> prms, bool typed)
    {
      var cmd = new NpgsqlCommand(sql, m_Pg) { CommandTimeout = 0 };
      if (prms != null)
        foreach (var p in prms)
        {
          string name = p.Name.TrimStart('@');
          if (name.Length == 0) continue;
          NpgsqlParameter np;
          if (typed)
          {
            object v = p.Value is System.Numerics.BigInteger bi ? (object)(decimal)bi : p.Value;
            np = new NpgsqlParameter(name, v ?? DBNull.Value);
            if (v is DateTime) np.NpgsqlDbType = NpgsqlDbType.Timestamp;
          }
          else
          {
            string text = ParamText(p.Value);
            np = new NpgsqlParameter(name, NpgsqlDbType.Unknown) { Value = (object)text ?? DBNull.Value };
          }
          cmd.Parameters.Add(np);
        }
      return cmd;
    }

    /// <summary>Runs one PostgreSQL statement and writes its result sets and count.</summary>
    void RunSql(TdsWriter w, string sql, List<RpcParam> prms, Dictionary<string, string> names, bool typed)
    {
      using (var cmd = MakeCommand(sql, prms, typed))
      {
        try
        {
          var sets = new List<(List<Column>, List<object[]>)>();
          using (var reader = cmd.ExecuteReader())
          {
            do
            {
              if (reader.FieldCount > 0) sets.Add(ReadSet(reader, names));
            } while (reader.NextResult());
          }
          foreach (var (cols, rows) in sets)
          {
            // Under FMTONLY each select still runs, its rows are dropped, and their count is still
            // reported in the DONE token. SQL Server returns only the metadata and does not run
            // the query.
            WriteSet(w, cols, m_FmtOnly ? new List<object[]>() : rows);
            w.Done(DoneToken, DoneMore | DoneCount, 0xC1, rows.Count);
          }
          var stmt = cmd.Statements.Count > 0 ? cmd.Statements[cmd.Statements.Count - 1] : null;
          m_RowCount = sets.Count > 0 ? sets[sets.Count - 1].Item2.Count : stmt != null ? (long)stmt.Rows : 0;
          if (stmt != null && sets.Count == 0)
          {
            switch (stmt.StatementType)
            {
              case StatementType.Insert: w.Done(DoneToken, DoneMore | DoneCount, 0xC3, (long)stmt.Rows); break;
              case StatementType.Delete: w.Done(DoneToken, DoneMore | DoneCount, 0xC4, (long)stmt.Rows); break;
              case StatementType.Update: w.Done(DoneToken, DoneMore | DoneCount, 0xC5, (long)stmt.Rows); break;
              case StatementType.Select: w.Done(DoneToken, DoneMore | DoneCount, 0xC1, (long)stmt.Rows); break;
              default: w.Done(DoneToken, DoneMore, 0, 0); break;
            }
          }
        }
        catch (PostgresException pe) when (pe.SqlState == "42P18" && !typed && prms != null && prms.Count > 0)
        {
          // a parameter whose type PostgreSQL cannot infer from the text: send the client's types
          if (m_InTran) Exec("ROLLBACK TO SAVEPOINT tsql_statement");
          RunSql(w, sql, prms, names, true);
        }
        catch (PostgresException pe) when (pe.SqlState == "22007" && !typed && pe.MessageText.EndsWith("\"\"") && pe.Where?.Contains("parameter $") == true)
        {
          // SQL Server converts '' to 1900-01-01 where it takes it as a date: so does the parameter $n that failed
          if (m_InTran) Exec("ROLLBACK TO SAVEPOINT tsql_statement");
          int n = int.Parse(Regex.Match(pe.Where, @"parameter \$(\d+)").Groups[1].Value);
          string name = cmd.Statements.Select(s => s.InputParameters.ElementAtOrDefault(n - 1)).First(p => "".Equals(p?.Value)).ParameterName;
          RunSql(w, sql, prms.Select(p => p.Name.TrimStart('@') == name ? new RpcParam { Name = p.Name, Value = "1900-01-01" } : p).ToList(), names, false);
        }
      }
    }

    // ---- result sets ----

    (List<Column>, List<object[]>) ReadSet(NpgsqlDataReader reader, Dictionary<string, string> names)
    {
      int n = reader.FieldCount;
      var rows = new List<object[]>();
      while (reader.Read())
      {
        var row = new object[n];
        for (int i = 0; i < n; i++)
        {
          try { row[i] = reader.GetValue(i); }
          catch { row[i] = DBNull.Value; }
        }
        rows.Add(row);
      }
      var cols = new List<Column>();
      for (int i = 0; i < n; i++)
      {
        string pgName = reader.GetName(i);
        // Names that the rewriter did not map come back upper-cased, and PostgreSQL's unnamed
        // "?column?" becomes an empty name. SQL Server returns column names with the case they
        // were written in.
        string name = pgName == "?column?" ? "" : names != null && names.TryGetValue(pgName.ToLowerInvariant(), out var orig) ? orig : pgName.ToUpperInvariant();
        var c = new Column { Name = name };
        string pgType = reader.GetDataTypeName(i);
        Type ft;
        try { ft = reader.GetFieldType(i); } catch { ft = typeof(string); }
        if (ft == typeof(bool)) c.Kind = 0x68;
        else if (ft == typeof(short)) { c.Kind = 0x26; c.MaxLength = 2; }
        else if (ft == typeof(int)) { c.Kind = 0x26; c.MaxLength = 4; }
        else if (ft == typeof(long) || ft == typeof(uint)) { c.Kind = 0x26; c.MaxLength = 8; }
        else if (ft == typeof(byte)) { c.Kind = 0x26; c.MaxLength = 1; }
        else if (ft == typeof(float)) { c.Kind = 0x6D; c.MaxLength = 4; }
        else if (ft == typeof(double)) { c.Kind = 0x6D; c.MaxLength = 8; }
        else if (ft == typeof(decimal))
        {
          // Every decimal column is declared with precision 38 and the largest scale found in the
          // fetched rows, capped at 20. SQL Server declares the column's real precision and scale.
          c.Kind = 0x6A;
          int scale = 0;
          foreach (var row in rows) if (row[i] is decimal d) scale = Math.Max(scale, (decimal.GetBits(d)[3] >> 16) & 0xFF);
          c.Scale = (byte)Math.Min(scale, 20);
        }
        else if (ft == typeof(DateTime)) { if (pgType == "date") c.Kind = 0x28; else c.Kind = 0x6F; }
        else if (ft == typeof(TimeSpan) && pgType.StartsWith("time")) c.Kind = 0x29;
        else if (ft == typeof(Guid)) c.Kind = 0x24;
        else if (ft == typeof(byte[]))
        {
          c.Kind = 0xA5;
          c.MaxLength = rows.Any(row => row[i] is byte[] b && b.Length > 8000) ? 0xFFFF : 8000;
        }
        else
        {
          // Every text column is sent as nvarchar with length 8000, or as max when some value is
          // longer than 4000 characters. SQL Server reports the declared type and length of the
          // column.
          c.Kind = 0xE7;
          for (int j = 0; j < rows.Count; j++) if (!(rows[j][i] is DBNull)) rows[j][i] = TdsWriter.ToText(rows[j][i]);
          c.MaxLength = rows.Any(row => row[i] is string s && s.Length > 4000) ? 0xFFFF : 8000;
        }
        cols.Add(c);
      }
      return (cols, rows);
    }

    static void WriteSet(TdsWriter w, List<Column> cols, List<object[]> rows)
    {
      w.Byte(0x81);
      w.UShort((ushort)cols.Count);
      foreach (var c in cols)
      {
        w.Int(0);
        // Every column is marked nullable and updatable. SQL Server reports each column's real
        // nullability.
        w.UShort(0x0009);       // nullable, updatable
        w.Byte(c.Kind);
        switch (c.Kind)
        {
          case 0x26: w.Byte((byte)c.MaxLength); break;
          case 0x68: w.Byte(1); break;
          case 0x6D: w.Byte((byte)c.MaxLength); break;
          case 0x6F: w.Byte(8); break;
          case 0x24: w.Byte(16); break;
          case 0x6A: w.Byte(17); w.Byte(38); w.Byte(c.Scale); break;
          case 0x29: w.Byte(7); break;
          case 0xA5: w.UShort((ushort)c.MaxLength); break;
          case 0xE7: w.UShort((ushort)c.MaxLength); w.Bytes(TdsWriter.Collation); break;
        }
        w.BVarchar(c.Name);
      }
      foreach (var row in rows)
      {
        w.Byte(0xD1);
        for (int i = 0; i < cols.Count; i++) WriteValue(w, cols[i], row[i]);
      }
    }

    static void WriteValue(TdsWriter w, Column c, object v)
    {
      bool isNull = v == null || v is DBNull;
      switch (c.Kind)
      {
        case 0x26:
          if (isNull) { w.Byte(0); return; }
          w.Byte((byte)c.MaxLength);
          if (c.MaxLength == 1) w.Byte(Convert.ToByte(v));
          else if (c.MaxLength == 2) w.UShort((ushort)Convert.ToInt16(v));
          else if (c.MaxLength == 4) w.Int(Convert.ToInt32(v));
          else w.Long(Convert.ToInt64(v));
          return;
        case 0x68: if (isNull) w.Byte(0); else { w.Byte(1); w.Byte((byte)((bool)v ? 1 : 0)); } return;
        case 0x6D:
          if (isNull) { w.Byte(0); return; }
          w.Byte((byte)c.MaxLength);
          w.Bytes(c.MaxLength == 4 ? BitConverter.GetBytes(Convert.ToSingle(v)) : BitConverter.GetBytes(Convert.ToDouble(v)));
          return;
        case 0x6A: if (isNull) w.Byte(0); else TdsWriter.WriteDecimal(w, (decimal)v, c.Scale); return;
        case 0x6F: if (isNull) w.Byte(0); else TdsWriter.WriteDateTime(w, (DateTime)v); return;
        case 0x28: if (isNull) w.Byte(0); else TdsWriter.WriteDate(w, (DateTime)v); return;
        case 0x24: if (isNull) w.Byte(0); else { w.Byte(16); w.Bytes(((Guid)v).ToByteArray()); } return;
        case 0x29:
          if (isNull) { w.Byte(0); return; }
          {
            long units = ((TimeSpan)v).Ticks;
            w.Byte(5);
            for (int i = 0; i < 5; i++) { w.Byte((byte)units); units >>= 8; }
          }
          return;
        case 0xA5:
        case 0xE7:
          {
            byte[] bytes = isNull ? null : c.Kind == 0xA5 ? (byte[])v : Encoding.Unicode.GetBytes((string)v);
            if (c.MaxLength == 0xFFFF) { TdsWriter.WritePlp(w, bytes); return; }
            if (bytes == null) { w.UShort(0xFFFF); return; }
            w.UShort((ushort)bytes.Length); w.Bytes(bytes);
            return;
          }
      }
    }

    // ---- RPC ----

    void Rpc(byte[] msg)
    {
      var r = new TdsReader(msg);
      r.SkipAllHeaders();
      var w = new TdsWriter();
      while (!r.AtEnd)
      {
        string name = null;
        int procId = 0;
        ushort nameLen = r.UShort();
        if (nameLen == 0xFFFF) procId = r.UShort(); else name = r.Unicode(nameLen);
        r.UShort();   // option flags
        var prms = new List<RpcParam>();
        while (!r.AtEnd && r.Data[r.Pos] != 0x80 && r.Data[r.Pos] != 0xFF && r.Data[r.Pos] != 0xFE)
        {
          var p = new RpcParam { Name = r.BVarchar() };
          byte flags = r.Byte();
          p.ByRef = (flags & 0x01) != 0;
          p.Type = TdsType.Read(r);
          p.Value = p.Type.ReadFullValue(r);
          prms.Add(p);
        }
        bool last = r.AtEnd;
        if (!r.AtEnd) r.Pos++;   // batch separator
        m_InRpc = true;
        try
        {
          if (procId == 10 || (name != null && name.Trim('[', ']').EndsWith("sp_executesql", StringComparison.OrdinalIgnoreCase)))
            ExecuteSql(w, prms);
          else if (name != null)
            CallProcedure(w, name, prms);
          else
          {
            // Only procedure id 10 (sp_executesql) is accepted. SQL Server also runs the other
            // numbered system procedures, such as sp_prepare, sp_execute and the sp_cursor calls.
            w.Error(2812, 1, 16, "RPC procedure id " + procId + " is not supported.");
            w.Done(0xFE, (ushort)(DoneError | (last ? 0 : DoneMore)), 0, 0);
          }
        }
        finally { m_InRpc = false; }
      }
      m_Io.WriteMessage(4, w.ToArray());
    }

    void ExecuteSql(TdsWriter w, List<RpcParam> prms)
    {
      string sql = Convert.ToString(prms[0].Value);
      var args = prms.Skip(1).ToList();
      if (args.Count > 0 && (args[0].Name == "" || args[0].Name.Equals("@params", StringComparison.OrdinalIgnoreCase))) args.RemoveAt(0);
      bool ok = RunStatements(w, sql, args);
      w.Byte(0x79); w.Int(ok ? 0 : 1);
      WriteReturnValues(w, args, null);
      w.Done(0xFE, (ushort)(ok ? 0 : DoneError), 0, 0);
    }

    void CallProcedure(TdsWriter w, string name, List<RpcParam> prms)
    {
      // [db].[dbo].[PRC_X] -> "prc_x"
      string proc = name.Split('.').Last().Trim('[', ']', '"').ToLowerInvariant();
      int retValue = 0;
      var outputs = new Dictionary<string, object>(StringComparer.OrdinalIgnoreCase);
      bool ownTran = !m_InTran;
      bool ok = true;
      try
      {
        // The whole procedure call runs in one transaction, or in one savepoint inside an open
        // transaction, so any error undoes everything it did. Under autocommit SQL Server commits
        // each statement of a procedure separately, so statements that ran before an error stay in
        // effect.
        if (ownTran) Exec("BEGIN"); else Exec("SAVEPOINT tsql_statement");
        try
        {
          retValue = CallFunction(w, proc, prms, outputs, true);
        }
        catch (PostgresException pe) when (pe.SqlState == "42883" && prms.Any(p => p.ByRef))
        {
          // output parameters declared OUT (not INOUT) are not passed in
          Exec(ownTran ? "ROLLBACK" : "ROLLBACK TO SAVEPOINT tsql_statement");
          Exec(ownTran ? "BEGIN" : "SAVEPOINT tsql_statement");
          retValue = CallFunction(w, proc, prms, outputs, false);
        }
        Exec(ownTran ? "COMMIT" : "RELEASE SAVEPOINT tsql_statement");
      }
      catch (Exception ex)
      {
        ok = false;
        try
        {
          if (ex is PostgresException pe2 && !ownTran && (pe2.SqlState == "40P01" || pe2.SqlState == "40001"))
          {
            Exec("ROLLBACK"); m_InTran = false;
            w.EnvChangeBytes(10, new byte[0], BitConverter.GetBytes(m_TranId));
          }
          else Exec(ownTran ? "ROLLBACK" : "ROLLBACK TO SAVEPOINT tsql_statement");
        }
        catch { }
        Program.Log("error in procedure " + proc + ": " + ex.Message);
        var e = MapError(ex);
        w.Error(e.Number, 1, e.Severity, e.Message, name);
      }
      if (ok) { w.Byte(0x79); w.Int(retValue); }
      WriteReturnValues(w, prms, outputs);
      w.Done(0xFE, (ushort)(ok ? 0 : DoneError), 0, 0);
    }

    /// <summary>
    /// select * from proc(name => @name, ...). Columns named "retvalue" (or the function's own
    /// name, for a function returning an integer) give the return value; columns named like a
    /// byref parameter give its output value; refcursor columns are fetched as result sets (a
    /// "retvalue" column and columns named like byref parameters beside them give the return and
    /// output values);
    /// anything else is a result set.
    /// </summary>
    int CallFunction(TdsWriter w, string proc, List<RpcParam> prms, Dictionary<string, object> outputs, bool passByRef)
    {
      var passed = BitValues(proc, prms.Where(p => p.Name.Length > 1 && (passByRef || !p.ByRef)).ToList());
      string sql = "select * from \"" + proc.Replace("\"", "") + "\"(" +
                   string.Join(", ", passed.Select(p => "\"" + p.Name.TrimStart('@').ToLowerInvariant() + "\" => @" + p.Name.TrimStart('@'))) + ")";
      var sets = new List<(List<Column>, List<object[]>)>();
      int retValue = 0;
      using (var cmd = MakeCommand(sql, passed, false))
      using (var reader = cmd.ExecuteReader())
      {
        var byRefNames = new HashSet<string>(prms.Where(p => p.ByRef).Select(p => p.Name.TrimStart('@').ToLowerInvariant()));
        var colNames = Enumerable.Range(0, reader.FieldCount).Select(i => reader.GetName(i).ToLowerInvariant()).ToList();
        var colTypes = Enumerable.Range(0, reader.FieldCount).Select(i => reader.GetDataTypeName(i)).ToList();
        if (colNames.Count == 1 && colTypes[0] == "void") { }
        else if (colTypes.Where((t, i) => colNames[i] != "retvalue" && !(colTypes.Contains("refcursor") && byRefNames.Contains(colNames[i]))).All(t => t == "refcursor"))
        {
          var cursors = new List<string>();
          while (reader.Read())
            for (int i = 0; i < reader.FieldCount; i++)
              if (colTypes[i] != "refcursor" && colNames[i] != "retvalue") outputs[colNames[i]] = reader.IsDBNull(i) ? DBNull.Value : reader.GetValue(i);
              else if (reader.IsDBNull(i)) { }
              else if (colNames[i] == "retvalue") retValue = Convert.ToInt32(reader.GetValue(i));
              else cursors.Add(reader.GetString(i));
          reader.Close();
          foreach (var cur in cursors)
            using (var fetch = new NpgsqlCommand("FETCH ALL FROM \"" + cur.Replace("\"", "\"\"") + "\"", m_Pg))
            using (var fr = fetch.ExecuteReader())
              sets.Add(ReadSet(fr, null));
        }
        else if (colNames.Contains("retvalue") || colNames.Any(byRefNames.Contains) ||
                 (colNames.Count == 1 && colNames[0] == proc && (colTypes[0] == "integer" || colTypes[0] == "smallint" || colTypes[0] == "bigint")))
        {
          if (reader.Read())
            for (int i = 0; i < reader.FieldCount; i++)
            {
              object v = reader.IsDBNull(i) ? DBNull.Value : reader.GetValue(i);
              if (colNames[i] == "retvalue" || colNames[i] == proc) retValue = v is DBNull ? 0 : Convert.ToInt32(v);
              else outputs[colNames[i]] = v;
            }
        }
        else
        {
          sets.Add(ReadSet(reader, null));
          while (reader.NextResult()) if (reader.FieldCount > 0) sets.Add(ReadSet(reader, null));
        }
      }
      foreach (var (cols, rows) in sets)
      {
        WriteSet(w, cols, rows);
        w.Done(0xFF, DoneMore | DoneCount, 0xC1, rows.Count);
      }
      return retValue;
    }

    static bool IsNumber(object v) => v is byte || v is short || v is int || v is long || v is decimal;

    /// <summary>
    /// SQL Server takes any non-zero number for a bit parameter as 1, PostgreSQL's boolean only 0
    /// and 1: numbers passed to the function's boolean parameters become true or false.
    /// </summary>
    List<RpcParam> BitValues(string proc, List<RpcParam> prms)
    {
      if (!prms.Any(p => IsNumber(p.Value) && Convert.ToDecimal(p.Value) != 0 && Convert.ToDecimal(p.Value) != 1)) return prms;
      var bits = new HashSet<string>();
      using (var cmd = new NpgsqlCommand("select a.n from pg_proc p, unnest(p.proargnames, coalesce(p.proallargtypes, p.proargtypes::oid[])) a(n, t) " +
                                         "where p.proname = @proc and a.t = 'boolean'::regtype and a.n is not null", m_Pg))
      {
        cmd.Parameters.AddWithValue("proc", proc);
        using (var reader = cmd.ExecuteReader()) while (reader.Read()) bits.Add(reader.GetString(0));
      }
      return prms.Select(p => IsNumber(p.Value) && bits.Contains(p.Name.TrimStart('@').ToLowerInvariant())
        ? new RpcParam { Name = p.Name, ByRef = p.ByRef, Type = p.Type, Value = Convert.ToDecimal(p.Value) != 0 } : p).ToList();
    }

    void WriteReturnValues(TdsWriter w, List<RpcParam> prms, Dictionary<string, object> outputs)
    {
      for (int i = 0; i < prms.Count; i++)
      {
        var p = prms[i];
        if (!p.ByRef) continue;
        object v = p.Value;
        if (outputs != null && outputs.TryGetValue(p.Name.TrimStart('@'), out var o)) v = o;
        w.Byte(0xAC);
        w.UShort((ushort)i);
        w.BVarchar(p.Name);
        w.Byte(0x01);
        w.Int(0);
        w.UShort(0x0001);
        p.Type.Write(w);
        p.Type.WriteValue(w, v);
      }
    }

    // ---- transaction manager requests ----

    void TransactionManager(byte[] msg)
    {
      var r = new TdsReader(msg);
      r.SkipAllHeaders();
      // Only the request type is read. The isolation level and transaction name that TM_BEGIN_XACT
      // carries are ignored.
      ushort request = r.UShort();
      var w = new TdsWriter();
      try
      {
        switch (request)
        {
          case 5: BeginTran(w); break;                         // TM_BEGIN_XACT
          case 7: EndTran(w, true); break;                     // TM_COMMIT_XACT
          case 8:                                              // TM_ROLLBACK_XACT
            {
              string savepoint = r.BVarchar();
              if (savepoint != "" && m_InTran) Exec("ROLLBACK TO SAVEPOINT \"s_" + savepoint.Replace("\"", "") + "\"");
              else EndTran(w, false);
              break;
            }
          // Outside a transaction a save request does nothing. SQL Server answers SAVE TRANSACTION
          // with an error when no transaction is active.
          case 9: if (m_InTran) Exec("SAVEPOINT \"s_" + r.BVarchar().Replace("\"", "") + "\""); break;  // TM_SAVE_XACT
          default: throw new TdsError(50000, "Transaction request " + request + " is not supported.");
        }
        w.Done(0xFD, 0, 0, 0);
      }
      catch (Exception ex)
      {
        var e = MapError(ex);
        w.Error(e.Number, 1, e.Severity, e.Message);
        w.Done(0xFD, DoneError, 0, 0);
      }
      m_Io.WriteMessage(4, w.ToArray());
    }
  }
}
