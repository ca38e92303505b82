// Stand-in for SQL Server (stubs/SqlServer): turns the T-SQL that the project sends into
// PostgreSQL, one statement at a time. Only the shapes the project's own SQL uses are handled.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

namespace SqlServer
{
  /// <summary>
  /// Turns a T-SQL batch into PostgreSQL statements. Tokenize cuts the text into tokens, and Split
  /// cuts those into statements at ';' or where a new statement word begins. Rewrite then replaces
  /// the batch's DECLARE/SET variables and SCOPE_IDENTITY, and RewriteStatement either sorts each
  /// statement into a Statement kind (SET option, USE, CREATE DATABASE, transaction control,
  /// BACKUP, EXEC) or rewrites its text. Transform does the text work in passes: object names and
  /// @@ values, NOLOCK hints, functions and types, then TOP to LIMIT. A Statement's Names keep the
  /// T-SQL spelling of the result columns.
  /// </summary>
  enum TokKind { Word, Ident, String, Number, Symbol, Space, Param }

  class Tok
  {
    public TokKind Kind;
    public string Text;
    public string Orig;
    public Tok(TokKind kind, string text, string orig = null) { Kind = kind; Text = text; Orig = orig ?? text; }
    public bool Is(string word) => Kind == TokKind.Word && string.Equals(Text, word, StringComparison.OrdinalIgnoreCase);
    public bool IsSym(string s) => Kind == TokKind.Symbol && Text == s;
    public override string ToString() => Text;
  }

  enum StmtKind { Sql, Skip, Use, CreateDatabase, Begin, Commit, Rollback, FmtOnly, Backup }

  class Statement
  {
    public StmtKind Kind;
    public string Text;
    public string Name;
    /// <summary>Lower-case name to the spelling the T-SQL used, for result column names.</summary>
    public Dictionary<string, string> Names = new Dictionary<string, string>();
  }

  static partial class Rewriter
  {
    /// <summary>Stands for @@ROWCOUNT; the session puts in the count of the statement before.</summary>
    public const string RowCountMarker = "/*@@ROWCOUNT*/";

    /// <summary>A German date, dd.MM.yyyy [HH:mm[:ss]], as a de-DE client writes it.</summary>
    public static readonly Regex GermanDate = new Regex(@"^(\d{1,2})\.(\d{1,2})\.(\d{4})((?: \d{1,2}:\d{2}(?::\d{2})?)?)$");

    /// <summary>
    /// Unlike SQL Server: datetime becomes timestamp(3), which keeps whole milliseconds, while SQL
    /// Server's datetime rounds to .000, .003 or .007 seconds. tinyint becomes smallint, which also
    /// takes negative values and values above 255 that SQL Server's tinyint refuses.
    /// </summary>
    static readonly Dictionary<string, string> TypeWords = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase)
    {
      ["datetime"] = "timestamp(3)", ["smalldatetime"] = "timestamp(0)", ["datetime2"] = "timestamp",
      ["nvarchar"] = "varchar", ["nchar"] = "char", ["ntext"] = "text", ["uniqueidentifier"] = "uuid",
      ["tinyint"] = "smallint", ["bit"] = "boolean", ["image"] = "bytea", ["varbinary"] = "bytea",
      ["money"] = "numeric(19,4)", ["smallmoney"] = "numeric(10,4)", ["float"] = "float8",
    };

    static readonly HashSet<string> DateParts = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
    {
      "year", "yy", "yyyy", "quarter", "qq", "q", "month", "mm", "m", "dayofyear", "dy", "y", "day", "dd", "d",
      "week", "wk", "ww", "weekday", "dw", "w", "hour", "hh", "minute", "mi", "n", "second", "ss", "s",
      "millisecond", "ms", "iso_week", "isowk", "isoww",
    };

    public static List<Tok> Tokenize(string sql)
    {
      var list = new List<Tok>();
      int i = 0, n = sql.Length;
      while (i < n)
      {
        char c = sql[i];
        int start = i;
        if (char.IsWhiteSpace(c))
        {
          while (i < n && char.IsWhiteSpace(sql[i])) i++;
          list.Add(new Tok(TokKind.Space, " ", sql.Substring(start, i - start)));
        }
        else if (c == '-' && i + 1 < n && sql[i + 1] == '-')
        {
          while (i < n && sql[i] != '\n') i++;
          list.Add(new Tok(TokKind.Space, " "));
        }
        else if (c == '/' && i + 1 < n && sql[i + 1] == '*')
        {
          int end = sql.IndexOf("*/", i + 2, StringComparison.Ordinal);
          i = end < 0 ? n : end + 2;
          list.Add(new Tok(TokKind.Space, " "));
        }
        else if (c == '\'' || ((c == 'N' || c == 'n') && i + 1 < n && sql[i + 1] == '\''))
        {
          if (c != '\'') i++;
          int s = i;
          i++;
          while (i < n)
          {
            if (sql[i] == '\'') { if (i + 1 < n && sql[i + 1] == '\'') i += 2; else { i++; break; } }
            else i++;
          }
          list.Add(new Tok(TokKind.String, sql.Substring(s, i - s)));
        }
        else if (c == '[' && !(i + 1 < n && sql[i + 1] == ']'))  // "[]" is PostgreSQL's array suffix, no name
        {
          var sb = new StringBuilder();
          i++;
          while (i < n)
          {
            if (sql[i] == ']') { if (i + 1 < n && sql[i + 1] == ']') { sb.Append(']'); i += 2; } else { i++; break; } }
            else sb.Append(sql[i++]);
          }
          list.Add(new Tok(TokKind.Ident, sb.ToString()));
        }
        else if (c == '"')
        {
          var sb = new StringBuilder();
          i++;
          while (i < n)
          {
            if (sql[i] == '"') { if (i + 1 < n && sql[i + 1] == '"') { sb.Append('"'); i += 2; } else { i++; break; } }
            else sb.Append(sql[i++]);
          }
          list.Add(new Tok(TokKind.Ident, sb.ToString()));
        }
        else if (c == '$' && i + 1 < n && (sql[i + 1] == '$' || char.IsLetter(sql[i + 1])))
        {
          int tagEnd = sql.IndexOf('$', i + 1);
          string tag = tagEnd > 0 ? sql.Substring(i, tagEnd - i + 1) : "$";
          int close = tagEnd > 0 ? sql.IndexOf(tag, tagEnd + 1, StringComparison.Ordinal) : -1;
          i = close < 0 ? n : close + tag.Length;
          list.Add(new Tok(TokKind.String, sql.Substring(start, i - start)));
        }
        else if (char.IsLetter(c) || c == '_' || c == '@' || c == '#')
        {
          i++;
          while (i < n && (char.IsLetterOrDigit(sql[i]) || sql[i] == '_' || sql[i] == '@' || sql[i] == '#' || sql[i] == '$')) i++;
          string w = sql.Substring(start, i - start);
          list.Add(new Tok(w.StartsWith("@") && !w.StartsWith("@@") ? TokKind.Param : TokKind.Word, w));
        }
        else if (char.IsDigit(c) || (c == '.' && i + 1 < n && char.IsDigit(sql[i + 1])))
        {
          // A number ends at a letter, as T-SQL reads "1AND" as 1 AND (but for a hex literal 0x..).
          bool hex = c == '0' && i + 1 < n && (sql[i + 1] == 'x' || sql[i + 1] == 'X');
          while (i < n && (char.IsDigit(sql[i]) || sql[i] == '.' || (hex && char.IsLetter(sql[i])))) i++;
          list.Add(new Tok(TokKind.Number, sql.Substring(start, i - start)));
          if (i < n && char.IsLetter(sql[i])) list.Add(new Tok(TokKind.Space, " "));
        }
        else
        {
          string two = i + 1 < n ? sql.Substring(i, 2) : "";
          if (c == '!' && sql.Substring(i + 1).TrimStart().StartsWith("=")) { list.Add(new Tok(TokKind.Symbol, "!=")); i = sql.IndexOf('=', i) + 1; }  // T-SQL reads "! =" as "!="
          else if (two == "<>" || two == "<=" || two == ">=" || two == "!=" || two == "::" || two == "=>") { list.Add(new Tok(TokKind.Symbol, two)); i += 2; }
          else { list.Add(new Tok(TokKind.Symbol, c.ToString())); i++; }
        }
      }
      return list;
    }

    static readonly string[] StatementStarts = { "INSERT", "UPDATE", "DELETE", "TRUNCATE", "USE", "DECLARE", "EXEC", "EXECUTE", "ALTER" };

    /// <summary>"BEGIN TRAN[SACTION]" and "ALTER TABLE t ENABLE|DISABLE TRIGGER ALL" end where the next word begins.</summary>
    static bool Closed(List<Tok> cur)
    {
      var w = cur.Where(t => t.Kind != TokKind.Space).ToList();
      return w.Count == 2 && w[0].Is("BEGIN") && (w[1].Is("TRAN") || w[1].Is("TRANSACTION")) ||
             w.Count == 6 && w[0].Is("ALTER") && w[1].Is("TABLE") && (w[3].Is("ENABLE") || w[3].Is("DISABLE")) && w[4].Is("TRIGGER");
    }

    /// <summary>Splits a batch at ';' and where a new statement begins without one.</summary>
    static List<List<Tok>> Split(List<Tok> toks)
    {
      var result = new List<List<Tok>>();
      var cur = new List<Tok>();
      int depth = 0;
      Tok first = null, prev = null;
      bool values = false;
      foreach (var t in toks)
      {
        if (t.IsSym("(")) depth++;
        if (t.IsSym(")")) depth--;
        if (depth == 0 && t.IsSym(";"))
        {
          result.Add(cur); cur = new List<Tok>(); first = null; prev = null; values = false; continue;
        }
        if (depth == 0 && t.Is("VALUES")) values = true;
        if (depth == 0 && first != null && t.Kind == TokKind.Word && Closed(cur) ||
            depth == 0 && first != null && t.Kind == TokKind.Word && prev != null &&
            !(prev.Is("ON") || prev.Is("FOR") || prev.Is("OF") || prev.Is("AFTER") || prev.Is("BEFORE") || prev.IsSym(",") ||
              prev.Is("UNION") || prev.Is("ALL") || prev.Is("EXCEPT") || prev.Is("INTERSECT") || prev.Is("INSTEAD")) &&
            !first.Is("CREATE") && !first.Is("IF") && !first.Is("BEGIN") && !first.Is("ALTER") &&
            (StatementStarts.Any(s => t.Is(s)) ||
             (t.Is("SELECT") && (first.Is("SELECT") || first.Is("UPDATE") || first.Is("DELETE") || first.Is("INSERT") && values)) ||
             (t.Is("SET") && !first.Is("UPDATE") && !first.Is("ALTER"))))
        {
          result.Add(cur); cur = new List<Tok>(); first = null; values = false;
        }
        if (t.Kind != TokKind.Space && first == null) first = t;
        if (t.Kind != TokKind.Space) prev = t;
        cur.Add(t);
      }
      result.Add(cur);
      return result.Where(s => s.Any(t => t.Kind != TokKind.Space)).ToList();
    }

    public static List<Statement> Rewrite(string sql)
    {
      var statements = new List<Statement>();
      // Local variables of the batch (DECLARE @x type [= expr]; SET @x = expr): each later use
      // becomes the expression last assigned to it.
      var vars = new Dictionary<string, List<Tok>>(StringComparer.OrdinalIgnoreCase);
      string inserted = null;
      foreach (var raw in Split(Tokenize(sql)))
      {
        var s = Solid(raw);
        // SCOPE_IDENTITY() is the identity of the batch's last INSERT (EF reads back a new row so), not of
        // the rows that the table's triggers insert elsewhere, which lastval() would give.
        int into = s.Count > 2 && s[0].Is("INSERT") ? (s[1].Is("INTO") ? 2 : 1) : -1;
        if (into > 0 && into + 2 < s.Count && s[into].Text.Equals("dbo", StringComparison.OrdinalIgnoreCase) && s[into + 1].IsSym(".")) into += 2;
        if (into > 0) inserted = s[into].Text.ToLowerInvariant();
        int scope = raw.FindIndex(t => t.Is("SCOPE_IDENTITY")), open = scope < 0 ? -1 : NextSolid(raw, scope);
        if (inserted != null && open > 0 && raw[open].IsSym("("))
        {
          raw[scope] = new Tok(TokKind.Word, "tsql_identity", raw[scope].Orig);
          raw.Insert(open + 1, new Tok(TokKind.String, "'" + inserted.Replace("'", "''") + "'"));
        }
        if (s.Count > 1 && s[1].Kind == TokKind.Param && (s[0].Is("DECLARE") || s[0].Is("SET") && s.Count > 3 && s[2].IsSym("=")))
        {
          int eq = raw.FindIndex(t => t.IsSym("="));
          vars[s[1].Text] = eq < 0 ? null : raw.Skip(eq + 1).ToList();
          statements.Add(new Statement { Kind = StmtKind.Skip });
          continue;
        }
        // The variable's expression text takes the place of each use, so it is evaluated again
        // where it is used, not once at the SET as in SQL Server. For example, SET @t = getdate()
        // followed by two statements that read @t can give two different times.
        statements.Add(RewriteStatement(raw.SelectMany(t => t.Kind == TokKind.Param && vars.TryGetValue(t.Text, out var e) && e != null
          ? new[] { new Tok(TokKind.Symbol, "(") }.Concat(e).Concat(new[] { new Tok(TokKind.Symbol, ")") }) : new[] { t }).ToList()));
      }
      return statements;
    }

    static List<Tok> Solid(List<Tok> toks) => toks.Where(t => t.Kind != TokKind.Space).ToList();

    static string Join(List<Tok> toks)
    {
      var sb = new StringBuilder();
      foreach (var t in toks) sb.Append(t.Text);
      return sb.ToString().Trim();
    }

    static Statement RewriteStatement(List<Tok> toks)
    {
      var st = new Statement { Kind = StmtKind.Sql };
      var s = Solid(toks);
      // Result column names: an alias after AS wins, then a name as written; a name used only as
      // a function (count(*), getdate()) gives an unnamed column, as SQL Server does.
      var calls = new HashSet<string>();
      for (int i = 0; i < s.Count; i++)
      {
        if (s[i].Kind != TokKind.Word && s[i].Kind != TokKind.Ident) continue;
        string key = s[i].Orig.ToLowerInvariant();
        bool call = s[i].Kind == TokKind.Word && i + 1 < s.Count && s[i + 1].IsSym("(");
        if (i > 0 && s[i - 1].Is("AS")) { st.Names[key] = s[i].Orig; calls.Remove(key); }
        else if (call) { if (!st.Names.ContainsKey(key)) calls.Add(key); }
        else if (!st.Names.ContainsKey(key)) { st.Names[key] = s[i].Orig; calls.Remove(key); }
      }
      foreach (var key in calls) st.Names[key] = "";
      foreach (var key in new[] { "left", "coalesce", "tsql_tochar", "tsql_todate", "lastval", "version", "pg_backend_pid", "tsql_trancount", "case", "text", "timestamp", "int4", "bool", "varchar", "numeric" })
        if (!st.Names.ContainsKey(key) || calls.Contains(key)) st.Names[key] = "";
      string w0 = s[0].Kind == TokKind.Word ? s[0].Text.ToUpperInvariant() : "";
      string w1 = s.Count > 1 ? s[1].Text.ToUpperInvariant() : "";
      string w2 = s.Count > 2 ? s[2].Text.ToUpperInvariant() : "";

      if (w0 == "SET")
      {
        if (w1 == "DATEFIRST") { st.Text = "SET tsql.datefirst = '" + w2 + "'"; return st; }
        if (w1 == "TRANSACTION") { st.Text = Join(toks); return st; }
        if (w1 == "FMTONLY") { st.Kind = StmtKind.FmtOnly; st.Name = w2; return st; }
        st.Kind = StmtKind.Skip; return st;      // NOCOUNT, ANSI_*, FMTONLY, NO_BROWSETABLE, LANGUAGE ...
      }
      if (w0 == "USE") { st.Kind = StmtKind.Use; st.Name = s[1].Orig; return st; }
      if (w0 == "CREATE" && (w1 == "PROCEDURE" || w1 == "PROC" || w1 == "TRIGGER") && IsTSqlModule(s)) { st.Text = CreateModule(toks); return st; }
      if (w0 == "CREATE" && w1 == "DATABASE") { st.Kind = StmtKind.CreateDatabase; st.Name = s[2].Orig; return st; }
      if (w0 == "ALTER" && w1 == "DATABASE") { st.Kind = StmtKind.Skip; return st; }
      // BACKUP DATABASE db TO DISK = 'file' [WITH ...]: Name is the catalog, Text the file (each a
      // name, a literal or a parameter)
      if (w0 == "BACKUP" && w1 == "DATABASE")
      {
        int eq = s.FindIndex(t => t.IsSym("="));
        st.Kind = StmtKind.Backup; st.Name = s[2].Text; st.Text = s[eq + 1].Text;
        return st;
      }
      if (w0 == "BEGIN" && (w1 == "TRAN" || w1 == "TRANSACTION" || s.Count == 1)) { st.Kind = StmtKind.Begin; return st; }
      if ((w0 == "COMMIT" || w0 == "ROLLBACK") && (s.Count == 1 || w1 == "TRAN" || w1 == "TRANSACTION" || w1 == "WORK"))
      { st.Kind = w0 == "COMMIT" ? StmtKind.Commit : StmtKind.Rollback; return st; }

      // A procedure named first in a batch runs as with EXEC (010: "PRC_UPDATE_SMSSTATE 3,7,2").
      bool bare = w0.StartsWith("PRC_");
      // Only a first word that starts with PRC_ (in any case) counts as a bare procedure call
      // here, while SQL Server runs any procedure named first in a batch.
      if (w0 == "EXEC" || w0 == "EXECUTE" || bare)
      {
        // EXEC proc [@a =] v, ... -> select * from proc(a => v, ...); the return value is dropped
        var rest = Solid(Transform(toks.SkipWhile(x => x.Kind == TokKind.Space).Skip(bare ? 0 : 1).ToList()));
        var args = new List<string>();
        var cur = new List<Tok>();
        int depth = 0;
        for (int i = 1; i <= rest.Count; i++)
        {
          if (i == rest.Count || depth == 0 && rest[i].IsSym(","))
          {
            if (cur.Count >= 3 && cur[0].Kind == TokKind.Param && cur[1].IsSym("="))
              args.Add("\"" + cur[0].Text.TrimStart('@').ToLowerInvariant() + "\" => " + string.Join(" ", cur.Skip(2).Select(x => x.Text)));
            else if (cur.Count > 0) args.Add(string.Join(" ", cur.Select(x => x.Text)));
            cur = new List<Tok>();
            continue;
          }
          if (rest[i].IsSym("(")) depth++;
          if (rest[i].IsSym(")")) depth--;
          cur.Add(rest[i]);
        }
        string proc = rest[0].Kind == TokKind.Word && !rest[0].Text.StartsWith("\"") ? rest[0].Text.ToLowerInvariant() : rest[0].Text;
        st.Text = "SELECT * FROM " + proc + "(" + string.Join(", ", args) + ")";
        return st;
      }
      var outToks = Transform(toks);
      // INSERT without INTO, DELETE without FROM (not in trigger or key clauses)
      var os = Solid(outToks);
      for (int i = 0; i + 1 < os.Count; i++)
      {
        if (!os[i].Is("INSERT") && !os[i].Is("DELETE")) continue;
        var prev = i > 0 ? os[i - 1] : null;
        if (prev != null && (prev.Is("ON") || prev.Is("AFTER") || prev.Is("FOR") || prev.Is("BEFORE") || prev.Is("OF") || prev.IsSym(",") || prev.Is("OR"))) continue;
        var next = os[i + 1];
        if (next.Kind != TokKind.Word || next.Is("INTO") || next.Is("FROM") || next.Is("ON") || next.Is("OR")) continue;
        os[i].Text = os[i].Is("INSERT") ? "INSERT INTO" : "DELETE FROM";
      }
      // UPDATE t SET .. FROM t [INNER] JOIN u ON c [WHERE w] -> UPDATE t SET .. FROM u WHERE (c) [AND w]
      int from = w0 == "UPDATE" ? os.FindIndex(t => t.Is("FROM")) : -1;
      if (from > 0 && from + 3 < os.Count && os[from + 1].Text.Equals(os[1].Text, StringComparison.OrdinalIgnoreCase) &&
          (os[from + 2].Is("JOIN") || os[from + 2].Is("INNER") && os[from + 3].Is("JOIN")))
      {
        int on = os.FindIndex(from, t => t.Is("ON")), where = os.FindIndex(from, t => t.Is("WHERE")), join = os.FindIndex(from, t => t.Is("JOIN"));
        for (int i = from + 1; i <= join; i++) os[i].Text = "";
        os[on].Text = "WHERE (";
        if (where > on) os[where].Text = ") AND"; else os[os.Count - 1].Text += ")";
      }
      string text = Join(outToks);
      if (w0 == "IF")
        text = IfToDo(Solid(outToks));
      st.Text = text;
      return st;
    }

    /// <summary>"IF cond stmt [ELSE stmt]" becomes a DO block (no parameters there).</summary>
    static string IfToDo(List<Tok> s)
    {
      int depth = 0, i = 1;
      for (; i < s.Count; i++)
      {
        if (s[i].IsSym("(")) depth++;
        if (s[i].IsSym(")")) depth--;
        string word = s[i].Kind == TokKind.Word ? s[i].Text.Split(' ')[0].ToUpperInvariant() : "";
        if (depth == 0 && i > 1 && (word == "INSERT" || word == "UPDATE" || word == "DELETE" || word == "ALTER" || word == "CREATE" || word == "SELECT" && !s[i - 1].IsSym("(") || word == "DROP" || word == "BEGIN"))
          break;
      }
      string cond = string.Join(" ", s.Skip(1).Take(i - 1).Select(t => t.Text));
      string body = string.Join(" ", s.Skip(i).Select(t => t.Text));
      // "IF cond SELECT a ELSE SELECT b" (EF's database check) gives its one value from a CASE.
      int e = s.FindIndex(i, t => t.Is("ELSE"));
      if (i < s.Count && s[i].Is("SELECT") && e > i && s.Skip(i).Count(t => t.Is("CASE")) == 0)
        return "SELECT CASE WHEN " + cond + " THEN (" + string.Join(" ", s.Skip(i).Take(e - i).Select(t => t.Text)) +
               ") ELSE (" + string.Join(" ", s.Skip(e + 1).Select(t => t.Text)) + ") END";
      return "DO $tsql$ BEGIN IF " + cond + " THEN " + body + "; END IF; END $tsql$";
    }

    /// <summary>Index of the token that closes the parenthesis opened at open.</summary>
    static int Close(List<Tok> t, int open)
    {
      int depth = 0;
      for (int i = open; i < t.Count; i++)
      {
        if (t[i].IsSym("(")) depth++;
        else if (t[i].IsSym(")")) { depth--; if (depth == 0) return i; }
      }
      return t.Count - 1;
    }

    static int NextSolid(List<Tok> t, int i)
    {
      for (i++; i < t.Count; i++) if (t[i].Kind != TokKind.Space) return i;
      return -1;
    }

    static int PrevSolid(List<Tok> t, int i)
    {
      for (i--; i >= 0; i--) if (t[i].Kind != TokKind.Space) return i;
      return -1;
    }

    /// <summary>Splits the arguments between open and its closing parenthesis at top-level commas.</summary>
    static List<List<Tok>> Args(List<Tok> t, int open, int close)
    {
      var args = new List<List<Tok>>();
      var cur = new List<Tok>();
      int depth = 0;
      for (int i = open + 1; i < close; i++)
      {
        if (t[i].IsSym("(")) depth++;
        if (t[i].IsSym(")")) depth--;
        if (depth == 0 && t[i].IsSym(",")) { args.Add(cur); cur = new List<Tok>(); continue; }
        cur.Add(t[i]);
      }
      args.Add(cur);
      return args;
    }

    static string MapType(List<Tok> type)
    {
      var s = Solid(type);
      string name = s[0].Text.ToLowerInvariant();
      bool max = s.Any(x => x.Is("max"));
      string mapped = TypeWords.TryGetValue(name, out var m) ? m : name;
      if (max) return (name.Contains("binary") ? "bytea" : "text");
      if (s.Count > 1 && !mapped.Contains("(") && mapped != "bytea") mapped += string.Join("", s.Skip(1).Select(x => x.Text));
      return mapped;
    }

    /// <summary>ISNULL's value has its first argument's type: a whole number as the second goes as an untyped
    /// literal ('0'), which PostgreSQL reads as that type (ISNULL(AUF_NUMMER, 0) on a varchar).</summary>
    static void UntypedNumber(List<Tok> s, int i)
    {
      int depth = 0, comma = -1;
      for (int j = i + 1; j < s.Count; j++)
      {
        if (s[j].IsSym("(")) depth++;
        else if (s[j].IsSym(",") && depth == 1) comma = j;
        else if (s[j].IsSym(")") && --depth == 0)
        {
          var arg = comma > 0 ? Solid(s.GetRange(comma + 1, j - comma - 1)) : new List<Tok>();
          if (arg.Count == 1 && arg[0].Kind == TokKind.Number && arg[0].Text.All(char.IsDigit))
            s[s.IndexOf(arg[0])] = new Tok(TokKind.String, "'" + arg[0].Text + "'");
          return;
        }
      }
    }

    static List<Tok> Transform(List<Tok> input)
    {
      var t = new List<Tok>();
      // Pass 1: names, brackets, dbo., temp tables, T-SQL variables and simple words.
      for (int i = 0; i < input.Count; i++)
      {
        var k = input[i];
        if (k.Kind == TokKind.Ident || k.Kind == TokKind.Word)
        {
          // [db].dbo.X, db..X and dbo.X all become X in the current catalog.
          bool dot1 = i + 1 < input.Count && input[i + 1].IsSym(".");
          bool IsDbo(Tok x) => (x.Kind == TokKind.Word || x.Kind == TokKind.Ident) && string.Equals(x.Text, "dbo", StringComparison.OrdinalIgnoreCase);
          if (dot1 && IsDbo(k)) { i++; continue; }
          // INFORMATION_SCHEMA.TABLES (EF's table check) names the tables as SQL Server does: dbo.ST_X.
          if (dot1 && k.Is("INFORMATION_SCHEMA") && i + 2 < input.Count && input[i + 2].Is("TABLES")) { t.Add(new Tok(TokKind.Word, "tsql_tables")); i += 2; continue; }
          if (dot1 && i + 2 < input.Count && input[i + 2].IsSym(".")) { i += 2; continue; }
          if (dot1 && i + 3 < input.Count && IsDbo(input[i + 2]) && input[i + 3].IsSym(".")) { i += 3; continue; }
        }
        // "x > ''" compares as text, or as a number with '' read as 0 (Helpers.sql), as T-SQL converts it
        if (k.Kind == TokKind.String && k.Text == "''" && t.LastOrDefault(x => x.Kind != TokKind.Space)?.IsSym(">") == true)
        { t.Add(new Tok(TokKind.String, "''::text")); continue; }
        if (k.Kind == TokKind.Ident)
        {
          if (TypeWords.ContainsKey(k.Text)) { t.Add(new Tok(TokKind.Word, k.Text, k.Orig)); continue; }
          t.Add(new Tok(TokKind.Word, "\"" + k.Text.ToLowerInvariant().Replace("\"", "\"\"") + "\"", k.Orig));
          continue;
        }
        if (k.Kind == TokKind.Word)
        {
          if (k.Text.StartsWith("#")) { t.Add(new Tok(TokKind.Word, "\"" + k.Text.ToLowerInvariant() + "\"", k.Orig)); continue; }
          if (k.Is("@@ROWCOUNT")) { t.Add(new Tok(TokKind.Word, RowCountMarker)); continue; }
          if (k.Is("@@IDENTITY")) { t.Add(new Tok(TokKind.Word, "lastval()")); continue; }
          // Deutsch, as the German dates (dd.MM.yyyy) that the parameters are read in
          if (k.Is("@@LANGUAGE")) { t.Add(new Tok(TokKind.String, "'Deutsch'")); continue; }
          if (k.Is("@@VERSION")) { t.Add(new Tok(TokKind.Word, "version()")); continue; }
          if (k.Is("@@SPID")) { t.Add(new Tok(TokKind.Word, "pg_backend_pid()")); continue; }
          if (k.Is("@@TRANCOUNT")) { t.Add(new Tok(TokKind.Word, "tsql_trancount()")); continue; }
          if (k.Is("ISNULL")) { UntypedNumber(input, i); t.Add(new Tok(TokKind.Word, "COALESCE", k.Orig)); continue; }
          if (k.Is("SCOPE_IDENTITY") || k.Is("IDENT_CURRENT")) { t.Add(new Tok(TokKind.Word, "lastval", k.Orig)); continue; }
        }
        t.Add(k);
      }
      // "WITH (NOLOCK)" and "(NOLOCK)" after a table are dropped.
      for (int i = 0; i < t.Count; i++)
      {
        if (!t[i].Is("NOLOCK")) continue;
        int p = PrevSolid(t, i), n = NextSolid(t, i);
        if (p < 0 || n < 0 || !t[p].IsSym("(") || !t[n].IsSym(")")) continue;
        int w = PrevSolid(t, p);
        int from = w >= 0 && t[w].Is("WITH") ? w : p;
        // With the hint gone, the read sees only committed rows, because PostgreSQL has no dirty
        // reads. Under SQL Server's NOLOCK the same read can return uncommitted rows.
        t.RemoveRange(from, n - from + 1);
        i = from - 1;
      }
      // Pass 2: functions whose arguments change, TOP, types.
      for (int i = 0; i < t.Count; i++)
      {
        var k = t[i];
        if (k.Kind != TokKind.Word) continue;
        int open = NextSolid(t, i);
        bool call = open > 0 && t[open].IsSym("(");
        if (call && (k.Is("DATEADD") || k.Is("DATEDIFF") || k.Is("DATEPART") || k.Is("DATENAME")))
        {
          int a = NextSolid(t, open);
          if (a > 0 && (t[a].Kind == TokKind.Word) && DateParts.Contains(t[a].Text))
            t[a] = new Tok(TokKind.String, "'" + t[a].Text.ToLowerInvariant() + "'");
          k.Text = k.Text.ToLowerInvariant();
          continue;
        }
        if (call && k.Is("CONVERT"))
        {
          int close = Close(t, open);
          var args = Args(t, open, close);
          string type = MapType(args[0]);
          string expr = Join(Transform(args[1]));
          string style = args.Count > 2 ? Join(args[2]) : null;
          string repl;
          string baseType = Solid(args[0])[0].Text.ToLowerInvariant();
          if (baseType.Contains("char") || baseType.Contains("text"))
          {
            repl = style != null ? "tsql_tochar(" + expr + ", " + style + ")" : "CAST(" + expr + " AS text)";
            var lenTok = Solid(args[0]);
            if (lenTok.Count >= 4 && lenTok[2].Kind == TokKind.Number) repl = "left(" + repl + ", " + lenTok[2].Text + ")";
            else if (lenTok.Count == 1) repl = "left(" + repl + ", 30)";
          }
          else if (baseType.Contains("date") && style != null && !(style == "120" || style == "121" || style == "126" || style == "20" || style == "21" || style == "23"))
            repl = "tsql_todate(" + expr + ", " + style + ")::" + type;
          else
            repl = "CAST(" + expr + " AS " + type + ")";
          t.RemoveRange(i, close - i + 1);
          t.Insert(i, new Tok(TokKind.Word, repl));
          continue;
        }
        if (call && k.Is("COUNT"))
        {
          // COUNT is int in T-SQL, bigint in PostgreSQL
          int close = Close(t, open);
          int after = NextSolid(t, close);
          // A windowed COUNT(...) OVER keeps PostgreSQL's bigint here, while SQL Server's COUNT is
          // int there as well.
          if (after < 0 || !t[after].Is("OVER"))
          {
            t.Insert(close + 1, new Tok(TokKind.Word, " AS int)"));
            t.Insert(i, new Tok(TokKind.Word, "CAST("));
            i++;
          }
          continue;
        }
        if (call && k.Is("CAST"))
        {
          int close = Close(t, open);
          // the type follows the last top-level AS
          int depth = 0, asAt = -1;
          for (int j = open + 1; j < close; j++)
          {
            if (t[j].IsSym("(")) depth++;
            if (t[j].IsSym(")")) depth--;
            if (depth == 0 && t[j].Is("AS")) asAt = j;
          }
          if (asAt > 0)
          {
            string type = MapType(t.GetRange(asAt + 1, close - asAt - 1));
            t.RemoveRange(asAt + 1, close - asAt - 1);
            t.Insert(asAt + 1, new Tok(TokKind.Word, " " + type));
          }
          continue;
        }
        if (TypeWords.ContainsKey(k.Text))
        {
          int p = PrevSolid(t, i);
          // a type in DDL or DECLARE: word after a column name or after AS
          if (p >= 0 && (t[p].Kind == TokKind.Word || t[p].Kind == TokKind.Param))
          {
            int close = call ? Close(t, open) : i;
            string type = MapType(t.GetRange(i, close - i + 1));
            t.RemoveRange(i, close - i + 1);
            t.Insert(i, new Tok(TokKind.Word, type));
          }
        }
      }
      // Pass 3: TOP n goes to LIMIT n at the end of its SELECT (statement or parenthesis).
      for (int i = 0; i < t.Count; i++)
      {
        if (!t[i].Is("SELECT")) continue;
        int j = NextSolid(t, i);
        if (j > 0 && (t[j].Is("DISTINCT") || t[j].Is("ALL"))) j = NextSolid(t, j);
        if (j < 0 || !t[j].Is("TOP")) continue;
        int v = NextSolid(t, j);
        string limit;
        int last;
        if (t[v].IsSym("(")) { int c = Close(t, v); limit = Join(t.GetRange(v, c - v + 1)); last = c; }
        else { limit = t[v].Text; last = v; }
        int pc = NextSolid(t, last);
        bool percent = pc > 0 && t[pc].Is("PERCENT");
        if (percent) last = pc;
        int nextW = NextSolid(t, last);
        // WITH TIES is removed along with TOP, so LIMIT n drops the tied rows that SQL Server
        // would also return.
        if (nextW > 0 && t[nextW].Is("WITH") && NextSolid(t, nextW) > 0 && t[NextSolid(t, nextW)].Is("TIES")) last = NextSolid(t, nextW);
        t.RemoveRange(j, last - j + 1);
        // TOP n PERCENT is removed and no LIMIT takes its place, so every row comes back, while
        // SQL Server returns only that share of the rows.
        if (percent) continue;
        // find the end: the ')' closing the parenthesis the SELECT is in, or the end
        int depth = 0, end = t.Count;
        for (int m = i + 1; m < t.Count; m++)
        {
          if (t[m].IsSym("(")) depth++;
          if (t[m].IsSym(")")) { if (depth == 0) { end = m; break; } depth--; }
        }
        t.Insert(end, new Tok(TokKind.Word, " LIMIT " + limit + " "));
      }
      return t;
    }

  }
}
