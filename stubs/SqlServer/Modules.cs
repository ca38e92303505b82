// Stand-in for SQL Server (stubs/SqlServer): T-SQL CREATE PROCEDURE and CREATE TRIGGER, as 009's
// AOK reader sends them, become PL/pgSQL functions; a trigger becomes a statement-level AFTER
// trigger whose inserted/deleted are its transition tables. Bodies may hold DECLARE, SET options,
// SELECT @v = ..., IF/ELSE, BEGIN/END and plain statements, which go through the batch rewrite.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;

namespace SqlServer
{
  static partial class Rewriter
  {
    static readonly string[] BodyStarts = { "SELECT", "INSERT", "UPDATE", "DELETE", "IF", "ELSE", "BEGIN", "END", "DECLARE", "SET", "RETURN", "EXEC", "EXECUTE" };

    class Module
    {
      public List<Tok> T;
      public int I;
      /// <summary>The function's name qualifies its parameters; local variables are in block "tsql".</summary>
      public string Function;
      public HashSet<string> Params = new HashSet<string>(StringComparer.OrdinalIgnoreCase);
      public List<string> Locals = new List<string>();
      public Tok Cur => I >= 0 && I < T.Count ? T[I] : null;
      public void Next() { I = NextSolid(T, I); if (I < 0) I = T.Count; }
    }

    /// <summary>
    /// T-SQL, not PostgreSQL: a trigger's table follows its name (ON), a procedure's body follows
    /// AS (PostgreSQL's is a string).
    /// </summary>
    static bool IsTSqlModule(List<Tok> s)
    {
      if (s[1].Is("TRIGGER")) { int on = s.Count > 4 && s[3].IsSym(".") ? 5 : 3; return on < s.Count && s[on].Is("ON"); }
      int a = s.FindIndex(t => t.Is("AS"));
      return a > 0 && a + 1 < s.Count && s[a + 1].Kind != TokKind.String;
    }

    static string CreateModule(List<Tok> toks)
    {
      var m = new Module { T = toks, I = NextSolid(toks, -1) };
      m.Next();
      bool trigger = m.Cur.Is("TRIGGER");
      m.Next();
      var (schema, name) = ObjectName(m);
      if (!trigger)
      {
        // CREATE PROCEDURE name [(] @p type, ... [)] AS body
        m.Function = name;
        var prms = new List<string>();
        bool paren = m.Cur.IsSym("(");
        if (paren) m.Next();
        while (m.Cur != null && !m.Cur.Is("AS") && !m.Cur.IsSym(")"))
        {
          string p = m.Cur.Text.TrimStart('@').ToLowerInvariant();
          m.Next();
          int from = m.I, depth = 0;
          for (; m.Cur != null && !(depth == 0 && (m.Cur.IsSym(",") || m.Cur.Is("AS") || m.Cur.IsSym(")"))); m.Next())
            depth += m.Cur.IsSym("(") ? 1 : m.Cur.IsSym(")") ? -1 : 0;
          prms.Add(p + " " + MapType(m.T.GetRange(from, m.I - from)));
          m.Params.Add(p);
          if (m.Cur.IsSym(",")) m.Next();
        }
        if (paren) m.Next();
        m.Next();
        string body = Statements(m, false);
        return "CREATE FUNCTION " + Qualified(schema, name) + "(" + string.Join(", ", prms) + ") RETURNS void LANGUAGE plpgsql AS " + Function(m, body);
      }
      // CREATE TRIGGER name ON table FOR|AFTER UPDATE[, INSERT, DELETE] AS body
      m.Next();
      var (tableSchema, table) = ObjectName(m);
      var events = new List<string>();
      for (m.Next(); m.Cur != null && !m.Cur.Is("AS"); m.Next())
        if (m.Cur.Kind == TokKind.Word) events.Add(m.Cur.Text.ToUpperInvariant());
      m.Next();
      // SQL Server runs no trigger again from its own updates (RECURSIVE_TRIGGERS is off).
      string triggerBody = "IF pg_trigger_depth() > 1 THEN RETURN NULL; END IF; " + Statements(m, false) + " RETURN NULL;";
      string fn = Qualified(tableSchema, name);
      var refs = new List<string>();
      if (events.Contains("INSERT") || events.Contains("UPDATE")) refs.Add("NEW TABLE AS inserted");
      if (events.Contains("DELETE") || events.Contains("UPDATE")) refs.Add("OLD TABLE AS deleted");
      // Unqualified names in the body are looked up in the table's schema first (then as the listener's connections do).
      return "CREATE FUNCTION " + fn + "() RETURNS trigger LANGUAGE plpgsql SET search_path = " + (tableSchema ?? "public") + ", public, pg_catalog AS " +
             Function(m, triggerBody) + "; CREATE TRIGGER " + name + " AFTER " + string.Join(" OR ", events) + " ON " + Qualified(tableSchema, table) +
             " REFERENCING " + string.Join(" ", refs) + " FOR EACH STATEMENT EXECUTE FUNCTION " + fn + "()";
    }

    static string Function(Module m, string body) =>
      "$tsql$ #variable_conflict use_column\n<<tsql>> " + (m.Locals.Count > 0 ? "DECLARE " + string.Join(" ", m.Locals) : "") + " BEGIN " + body + " END tsql $tsql$";

    static string Qualified(string schema, string name) => schema == null ? name : schema + "." + name;

    /// <summary>[schema.]name, lower case; dbo is the default schema.</summary>
    static (string, string) ObjectName(Module m)
    {
      string first = m.Cur.Text.ToLowerInvariant();
      m.Next();
      if (m.Cur == null || !m.Cur.IsSym(".")) return (null, first);
      m.Next();
      string name = m.Cur.Text.ToLowerInvariant();
      m.Next();
      return (first == "dbo" ? null : first, name);
    }

    static string Statements(Module m, bool untilEnd)
    {
      var sb = new StringBuilder();
      while (m.Cur != null && !(untilEnd && m.Cur.Is("END"))) sb.Append(Statement(m)).Append(' ');
      if (untilEnd) m.Next();
      return sb.ToString();
    }

    static string Statement(Module m)
    {
      var t = m.Cur;
      if (t.IsSym(";")) { m.Next(); return ""; }
      if (t.Is("BEGIN")) { m.Next(); return Statements(m, true); }
      if (t.Is("IF"))
      {
        m.Next();
        int end = StatementEnd(m, false);
        string cond = Join(Transform(Variables(m, m.T.GetRange(m.I, end - m.I))));
        m.I = end;
        string then = Statement(m), other = null;
        if (m.Cur != null && m.Cur.Is("ELSE")) { m.Next(); other = Statement(m); }
        return "IF " + cond + " THEN " + then + (other != null ? " ELSE " + other : "") + " END IF;";
      }
      int from = m.I, stop = StatementEnd(m, true);
      var stmt = m.T.GetRange(from, stop - from);
      m.I = stop;
      var s = Solid(stmt);
      if (t.Is("DECLARE"))
      {
        // DECLARE @a type[, @b type]: locals of the function's block
        var part = new List<Tok>();
        foreach (var k in stmt.Skip(1).Concat(new[] { new Tok(TokKind.Symbol, ",") }))
        {
          if (!k.IsSym(",") || part.Count(x => x.IsSym("(")) > part.Count(x => x.IsSym(")"))) { part.Add(k); continue; }
          var p = Solid(part);
          m.Locals.Add(p[0].Text.TrimStart('@').ToLowerInvariant() + " " + MapType(p.Skip(1).ToList()) + ";");
          part.Clear();
        }
        return "";
      }
      if (t.Is("SET") && s.Count > 1 && s[1].Kind == TokKind.Word) return "";   // NOCOUNT, ANSI_* ...
      if (t.Is("SELECT") && s.Count > 2 && s[1].Kind == TokKind.Param && s[2].IsSym("="))
      {
        // SELECT @a = x, @b = y FROM ... -> SELECT x, y INTO a, b FROM ...
        var targets = new List<Tok>();
        var list = new List<Tok> { t };
        int i = stmt.IndexOf(s[1]), depth = 0;
        for (; i < stmt.Count && !(depth == 0 && (stmt[i].Is("FROM") || stmt[i].Is("WHERE"))); i++)
        {
          var k = stmt[i];
          depth += k.IsSym("(") ? 1 : k.IsSym(")") ? -1 : 0;
          int n = NextSolid(stmt, i);
          if (depth == 0 && k.Kind == TokKind.Param && n > 0 && stmt[n].IsSym("=") && (list.Count == 1 || Solid(list).Last().IsSym(",")))
          {
            targets.Add(targets.Count > 0 ? new Tok(TokKind.Symbol, ", ") : new Tok(TokKind.Space, " "));
            targets.Add(k);
            i = n;
            continue;
          }
          list.Add(k);
        }
        stmt = list.Concat(new[] { new Tok(TokKind.Word, " INTO") }).Concat(targets).Concat(new[] { new Tok(TokKind.Space, " ") }).Concat(stmt.Skip(i)).ToList();
      }
      return RewriteStatement(Variables(m, stmt)).Text + ";";
    }

    /// <summary>@p becomes function.p for a parameter, tsql.p for a local variable.</summary>
    static List<Tok> Variables(Module m, List<Tok> toks) =>
      toks.Select(k => k.Kind != TokKind.Param ? k : new Tok(TokKind.Word,
        (m.Params.Contains(k.Text.TrimStart('@')) ? m.Function : "tsql") + "." + k.Text.TrimStart('@').ToLowerInvariant())).ToList();

    /// <summary>
    /// Index of the first token after the statement at m.I: where another statement begins at
    /// the top level (outside parentheses and CASE ... END), or the end.
    /// </summary>
    static int StatementEnd(Module m, bool skipHead)
    {
      var head = m.Cur;
      int depth = 0, cases = 0;
      bool select = false, set = false;
      for (int i = skipHead ? NextSolid(m.T, m.I) : m.I; i >= 0; i = NextSolid(m.T, i))
      {
        var t = m.T[i];
        if (t.IsSym("(")) depth++;
        else if (t.IsSym(")")) depth--;
        else if (t.Is("CASE")) cases++;
        else if (t.Is("END") && cases > 0) cases--;
        else if (depth == 0 && cases == 0)
        {
          // INSERT ... SELECT and UPDATE ... SET belong to their statement
          bool own = skipHead && (head.Is("INSERT") && t.Is("SELECT") && !select || head.Is("UPDATE") && t.Is("SET") && !set);
          select |= t.Is("SELECT") || t.Is("VALUES");
          set |= t.Is("SET");
          if (t.IsSym(";") || !own && BodyStarts.Any(w => t.Is(w))) return i;
        }
      }
      return m.T.Count;
    }
  }
}
