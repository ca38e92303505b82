// Stand-in for the sync web API and its identity server that 023_WebApiSyncClient calls:
//   POST {IdSrvBaseUrl}connect/token  (grant_type password or refresh_token) -> access_token, refresh_token, expires_in
//   POST {IdSrvBaseUrl}api/clients    ({userName, password}) -> [{id, clientId, instanceName, initialCatalog}]
//   GET/POST {ApiBaseUrl}sync/appointments|patients|tasks|resources, GET sync/users, GET sync/lookups
// It keeps the records it is sent in memory, each with a new row version (Version: eight bytes,
// base64; VersionAsInt), and answers downloads with the records newer than the rowVersion asked
// for, a page at a time, with a Link header naming the next page's rowVersion.
// Settings: App.config (Port, UserName, Password, ClientId, InstanceName, InitialCatalog,
// PageSize, Data), or --port N, --data folder and --pagesize N.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Threading;
using System.Web;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace SyncApi
{
  public static class Program
  {
    // record key of each uploadable table
    static readonly Dictionary<string, string> s_Keys = new Dictionary<string, string>
    {
      { "appointments", "appointmentId" }, { "patients", "contactId" }, { "tasks", "taskId" }, { "resources", "resourceId" }, { "users", null }
    };
    static readonly string[] s_LookupLists = { "appointmentStatuses", "contentTypes", "documentationCategories", "mailTypes", "phoneTypes", "resourceTypes" };

    static readonly object s_Lock = new object();
    static readonly Dictionary<string, List<JObject>> s_Tables = new Dictionary<string, List<JObject>>();
    static readonly Dictionary<string, List<JObject>> s_Lookups = new Dictionary<string, List<JObject>>();
    static readonly HashSet<string> s_AccessTokens = new HashSet<string>();
    static readonly HashSet<string> s_RefreshTokens = new HashSet<string>();
    static long s_Version;
    static int s_PageSize;

    static int Main(string[] args)
    {
      int port = int.Parse(ConfigurationManager.AppSettings["Port"] ?? "5023");
      string data = ConfigurationManager.AppSettings["Data"];
      s_PageSize = int.Parse(ConfigurationManager.AppSettings["PageSize"] ?? "100");
      for (int i = 0; i + 1 < args.Length; i++)
      {
        if (args[i] == "--port") port = int.Parse(args[++i]);
        else if (args[i] == "--data") data = args[++i];
        else if (args[i] == "--pagesize") s_PageSize = int.Parse(args[++i]);
      }
      foreach (var name in s_Keys.Keys) s_Tables[name] = new List<JObject>();
      foreach (var name in s_LookupLists) s_Lookups[name] = new List<JObject>();
      if (!string.IsNullOrEmpty(data)) Load(data);

      var listener = new HttpListener();
      listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
      listener.Start();
      Console.WriteLine("Sync API stand-in on http://127.0.0.1:" + port + "/");
      while (true)
      {
        HttpListenerContext context = listener.GetContext();
        ThreadPool.QueueUserWorkItem(_ => Answer(context));
      }
    }

    static void Load(string folder)
    {
      foreach (var name in s_Keys.Keys)
      {
        string file = Path.Combine(folder, name + ".json");
        if (File.Exists(file))
          foreach (JObject item in Parse(File.ReadAllText(file)))
            Store(name, item);
      }
      string lookups = Path.Combine(folder, "lookups.json");
      if (File.Exists(lookups))
      {
        var all = (JObject)Parse(File.ReadAllText(lookups));
        foreach (var name in s_LookupLists)
          foreach (JObject item in (JArray)all.GetValue(name, StringComparison.OrdinalIgnoreCase) ?? new JArray())
            s_Lookups[name].Add(Stamp(item));
      }
    }

    static void Answer(HttpListenerContext context)
    {
      try
      {
        string path = context.Request.Url.AbsolutePath.TrimEnd('/');
        string body = "";
        if (context.Request.HasEntityBody)
          using (var reader = new StreamReader(context.Request.InputStream, Encoding.UTF8))
            body = reader.ReadToEnd();
        int sync = path.IndexOf("/sync/", StringComparison.OrdinalIgnoreCase);
        if (path.EndsWith("/connect/token", StringComparison.OrdinalIgnoreCase) && context.Request.HttpMethod == "POST")
          Token(context.Response, HttpUtility.ParseQueryString(body, Encoding.UTF8));
        else if (path.EndsWith("/api/clients", StringComparison.OrdinalIgnoreCase) && context.Request.HttpMethod == "POST")
          Clients(context.Response, (JObject)Parse(body));
        else if (sync >= 0)
          Sync(context, path.Substring(sync + 6).ToLowerInvariant(), body);
        else
          Write(context.Response, 404, new JObject { ["message"] = "No resource " + path });
      }
      catch (Exception ex)
      {
        Console.Error.WriteLine(ex);
        try { Write(context.Response, 500, new JObject { ["message"] = ex.Message }); } catch { }
      }
    }

    static bool Known(string userName, string password)
    {
      return userName == ConfigurationManager.AppSettings["UserName"] && password == ConfigurationManager.AppSettings["Password"];
    }

    static void Token(HttpListenerResponse response, System.Collections.Specialized.NameValueCollection form)
    {
      bool granted;
      lock (s_Lock)
      {
        switch (form["grant_type"])
        {
          case "password":
            granted = Known(form["username"], form["password"]) && form["acr_values"] == "tenant:" + ConfigurationManager.AppSettings["ClientId"];
            break;
          case "refresh_token":
            granted = form["refresh_token"] != null && s_RefreshTokens.Remove(form["refresh_token"]);
            break;
          default:
            Write(response, 400, new JObject { ["error"] = "unsupported_grant_type" });
            return;
        }
        if (!granted)
        {
          Write(response, 400, new JObject { ["error"] = "invalid_grant" });
          return;
        }
        string access = Guid.NewGuid().ToString("N"), refresh = Guid.NewGuid().ToString("N");
        s_AccessTokens.Add(access);
        s_RefreshTokens.Add(refresh);
        // Access tokens never expire in this stub. expires_in always reports 3600 seconds, which
        // under OAuth 2.0 is the access token's lifetime, but nothing ever removes a token from
        // s_AccessTokens. A token therefore stays accepted for as long as the process runs, and a
        // client's refresh is only exercised if the client refreshes on its own schedule.
        Write(response, 200, new JObject { ["access_token"] = access, ["refresh_token"] = refresh, ["expires_in"] = 3600, ["token_type"] = "Bearer" });
      }
    }

    static void Clients(HttpListenerResponse response, JObject credentials)
    {
      if (!Known((string)credentials.GetValue("userName", StringComparison.OrdinalIgnoreCase), (string)credentials.GetValue("password", StringComparison.OrdinalIgnoreCase)))
      {
        Write(response, 401, new JObject { ["message"] = "Benutzername oder Passwort falsch" });
        return;
      }
      var settings = ConfigurationManager.AppSettings;
      Write(response, 200, new JArray(new JObject
      {
        ["id"] = 1, ["clientId"] = settings["ClientId"], ["instanceName"] = settings["InstanceName"], ["initialCatalog"] = settings["InitialCatalog"]
      }));
    }

    static void Sync(HttpListenerContext context, string name, string body)
    {
      string authorization = context.Request.Headers["Authorization"] ?? "";
      lock (s_Lock)
      {
        // The scheme match here is case-sensitive and needs exactly one space: a header of "bearer
        // x" or "Bearer  x" gets 401 in this stub. HTTP authentication treats the scheme name
        // case-insensitively, so a server following that standard would accept "bearer".
        if (!authorization.StartsWith("Bearer ") || !s_AccessTokens.Contains(authorization.Substring(7)))
        {
          Write(context.Response, 401, new JObject { ["message"] = "Authorization has been denied for this request." });
          return;
        }
        var query = HttpUtility.ParseQueryString(context.Request.Url.Query, Encoding.UTF8);
        long after = Version(query["rowVersion"]);
        if (name == "lookups" && context.Request.HttpMethod == "GET")
        {
          var lookups = new JObject();
          foreach (var list in s_LookupLists)
            lookups[list] = new JArray(s_Lookups[list].Where(item => (long)item["versionAsInt"] > after));
          Write(context.Response, 200, lookups);
        }
        else if (!s_Tables.ContainsKey(name))
          Write(context.Response, 404, new JObject { ["message"] = "No resource sync/" + name });
        else if (context.Request.HttpMethod == "GET")
          Download(context, name, after, query);
        else if (context.Request.HttpMethod == "POST" && s_Keys[name] != null)
          Upload(context.Response, name, (JArray)Parse(body));
        else
          Write(context.Response, 405, new JObject { ["message"] = "The requested resource does not support http method '" + context.Request.HttpMethod + "'." });
      }
    }

    static void Download(HttpListenerContext context, string name, long after, System.Collections.Specialized.NameValueCollection query)
    {
      IEnumerable<JObject> rows = s_Tables[name].Where(item => (long)item["versionAsInt"] > after);
      if (name == "appointments")
      {
        DateTime begin = DateTime.Parse(query["beginDate"] ?? "1753-01-01"), end = DateTime.Parse(query["endDate"] ?? "2099-12-31").AddDays(1);
        rows = rows.Where(item => (string)item["beginDateTime"] == null ||
                                  DateTimeOffset.Parse((string)item["beginDateTime"]).DateTime >= begin && DateTimeOffset.Parse((string)item["beginDateTime"]).DateTime < end);
        if (query["resourceId"] != null)
          rows = rows.Where(item => item.SelectTokens("appointmentTasks[*].appointmentTaskResources[*].resourceId").Any(id => (string)id == query["resourceId"]));
      }
      var all = rows.OrderBy(item => (long)item["versionAsInt"]).ToList();
      var page = all.Take(s_PageSize).ToList();
      if (all.Count > page.Count)
      {
        var next = HttpUtility.ParseQueryString(context.Request.Url.Query);
        next["rowVersion"] = (string)page.Last()["version"];
        var url = new UriBuilder(context.Request.Url) { Query = next.ToString() };
        context.Response.AddHeader("Link", "<" + url.Uri.AbsoluteUri + ">; rel=\"next\"");
      }
      Write(context.Response, 200, new JArray(page));
    }

    static void Upload(HttpListenerResponse response, string name, JArray items)
    {
      var errors = new JArray();
      var stored = new JArray();
      foreach (var token in items)
      {
        var item = token as JObject;
        if (item == null || item[s_Keys[name]] == null)
        {
          errors.Add(new JObject { ["table"] = name, ["operation"] = "save", ["model"] = token.ToString(Formatting.None), ["exception"] = "The record has no " + s_Keys[name] + "." });
          continue;
        }
        stored.Add(Store(name, item));
      }
      if (errors.Count > 0)
        Write(response, 400, new JObject { ["message"] = errors.ToString(Formatting.None) });
      else
        Write(response, 200, stored);
    }

    /// <summary>Adds or replaces the record with the same key; a new one gets an id (and key).</summary>
    static JObject Store(string name, JObject item)
    {
      var table = s_Tables[name];
      string key = s_Keys[name];
      // kept as the web service keeps a contact: lists sent as null come back empty
      if (name == "patients")
        foreach (var list in new[] { "addresses", "contactPhones", "contactMails" })
          if (item[list] == null || item[list].Type == JTokenType.Null) item[list] = new JArray();
      if (key != null)
      {
        if ((string)item[key] == null || (string)item[key] == Guid.Empty.ToString())
          item[key] = Guid.NewGuid().ToString();
        var existing = table.FirstOrDefault(row => (string)row[key] == (string)item[key]);
        if (existing != null)
        {
          item["id"] = existing["id"];
          table.Remove(existing);
        }
        else if (item["id"] == null || (int)item["id"] == 0)
          item["id"] = table.Count == 0 ? 1 : table.Max(row => (int?)row["id"] ?? 0) + 1;
      }
      table.Add(Stamp(item));
      return item;
    }

    static JObject Stamp(JObject item)
    {
      long version = ++s_Version;
      byte[] bytes = BitConverter.GetBytes(version);
      if (BitConverter.IsLittleEndian) Array.Reverse(bytes);
      item["version"] = Convert.ToBase64String(bytes);
      item["versionAsInt"] = version;
      return item;
    }

    /// <summary>The number of a rowVersion (base64 of eight bytes); none is 0.</summary>
    static long Version(string rowVersion)
    {
      if (string.IsNullOrEmpty(rowVersion)) return 0;
      long value = 0;
      foreach (byte b in Convert.FromBase64String(rowVersion)) value = (value << 8) | b;
      return value;
    }

    /// <summary>Dates stay as the text they were sent in.</summary>
    static JToken Parse(string json)
    {
      return JToken.ReadFrom(new JsonTextReader(new StringReader(json)) { DateParseHandling = DateParseHandling.None });
    }

    static void Write(HttpListenerResponse response, int status, JToken body)
    {
      byte[] bytes = Encoding.UTF8.GetBytes(body.ToString(Formatting.None));
      response.StatusCode = status;
      response.ContentType = "application/json; charset=utf-8";
      response.ContentLength64 = bytes.Length;
      response.OutputStream.Write(bytes, 0, bytes.Length);
      response.Close();
    }
  }
}
