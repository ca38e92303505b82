// Stand-in for the SMS web service that 018's SmsClient.Services.SmsService calls (002's
// My.Settings.SmsBaseUrl): it hosts 019's own services (SmsDb.Services.KundeService and
// TerminService) behind the routes sms/<name> the client uses, with 019's EF6 DataContext on the
// SQL Server stand-in. Replies are JSON with status 200; a failure is status 500 with the body
// ASP.NET Web API gives an exception (Message, ExceptionMessage, ExceptionType, StackTrace,
// InnerException), which the client turns into a ResponseException.
using System;
using System.Collections.Generic;
using System.Data.Entity;
using System.Data.SqlClient;
using System.IO;
using System.Net;
using System.Text;
using System.Threading.Tasks;
using System.Web;
using Newtonsoft.Json;
using SmsDb.DataAccess;
using SmsDb.DataAccess.Entities;
using SmsDb.Services;

namespace SmsServiceHost
{
  /// <summary>
  /// Serves the SMS routes over an HttpListener on 127.0.0.1. Start turns off EF's initializer and
  /// runs CreateDatabase, which creates the catalog through master when it is absent and then runs
  /// the embedded Schema.sql on every start. It then starts Listen on a task, and Listen hands each
  /// request to its own Answer task. Answer takes its value from Call, which picks the service
  /// method by HTTP method plus lower-cased path and reads whole numbers from the query and objects
  /// from the JSON body. Answer writes that value as JSON with status 200, or 404 for an unknown
  /// route, or 500 with an ErrorBody for any other exception, including the ArgumentException from
  /// Int or Read.
  /// </summary>
  public sealed class Server : IDisposable
  {
    readonly HttpListener m_Listener = new HttpListener();
    readonly KundeService m_Kunden;
    readonly TerminService m_Termine;

    Server(int port, string connectionString)
    {
      m_Kunden = new KundeService(connectionString);
      m_Termine = new TerminService(connectionString);
      m_Listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
    }

    /// <summary>Creates the database and its tables when missing, then answers on the port.</summary>
    public static Server Start(int port, string connectionString)
    {
      // The tables come from Schema.sql, not from EF's initializer.
      Database.SetInitializer<DataContext>(null);
      CreateDatabase(connectionString);
      var server = new Server(port, connectionString);
      server.m_Listener.Start();
      Task.Run(() => server.Listen());
      return server;
    }

    public void Dispose()
    {
      m_Listener.Close();
    }

    static void CreateDatabase(string connectionString)
    {
      var builder = new SqlConnectionStringBuilder(connectionString);
      string catalog = builder.InitialCatalog;
      builder.InitialCatalog = "master";
      using (var connection = new SqlConnection(builder.ConnectionString))
      {
        connection.Open();
        var command = new SqlCommand("select count(*) from sysdatabases where upper(name) = @name", connection);
        command.Parameters.AddWithValue("@name", catalog.ToUpperInvariant());
        if (Convert.ToInt32(command.ExecuteScalar()) == 0)
          new SqlCommand("CREATE DATABASE " + catalog, connection).ExecuteNonQuery();
      }
      string schema;
      using (var reader = new StreamReader(typeof(Server).Assembly.GetManifestResourceStream("Schema.sql")))
        schema = reader.ReadToEnd();
      using (var connection = new SqlConnection(connectionString))
      {
        connection.Open();
        new SqlCommand(schema, connection).ExecuteNonQuery();
      }
    }

    void Listen()
    {
      while (m_Listener.IsListening)
      {
        HttpListenerContext context;
        try { context = m_Listener.GetContext(); }
        catch (Exception) { return; }
        Task.Run(() => Answer(context));
      }
    }

    async Task Answer(HttpListenerContext context)
    {
      int status = 200;
      object result;
      try
      {
        result = await Call(context.Request);
      }
      catch (RouteException ex)
      {
        status = 404;
        result = new { Message = ex.Message };
      }
      catch (Exception ex)
      {
        status = 500;
        result = new ErrorBody(ex) { Message = "An error has occurred." };
      }
      try
      {
        byte[] bytes = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(result));
        context.Response.StatusCode = status;
        context.Response.ContentType = "application/json; charset=utf-8";
        context.Response.ContentLength64 = bytes.Length;
        context.Response.OutputStream.Write(bytes, 0, bytes.Length);
        context.Response.Close();
      }
      catch (Exception ex)
      {
        Console.Error.WriteLine(ex);
      }
    }

    async Task<object> Call(HttpListenerRequest request)
    {
      var query = HttpUtility.ParseQueryString(request.Url.Query, Encoding.UTF8);
      string body = "";
      if (request.HasEntityBody)
        using (var reader = new StreamReader(request.InputStream, Encoding.UTF8))
          body = reader.ReadToEnd();
      string route = request.HttpMethod + " " + request.Url.AbsolutePath.TrimEnd('/').ToLowerInvariant();
      switch (route)
      {
        case "GET /sms/test": return true;
        case "GET /sms/hello": return "Hello " + query["name"];
        case "GET /sms/getkundeasync": return await m_Kunden.GetByStandortAsync(Int(query, "standortId"));
        case "POST /sms/updatekundeasync": await m_Kunden.CreateOrUpdateAsync(Read<Kunde>(body)); return true;
        case "POST /sms/updateterminasync": await m_Termine.CreateOrUpdateAsync(Read<Termin>(body)); return true;
        case "POST /sms/updatetermineasync": await m_Termine.CreateOrUpdateAsync(Read<List<Termin>>(body)); return true;
        case "POST /sms/updategruppenterminasync": await m_Termine.CreateOrUpdateGruppenterminAsync(Read<List<Termin>>(body)); return true;
        case "POST /sms/updatemobilasync": await m_Termine.UpdateMobilAsync(Read<Termin>(body)); return true;
        case "POST /sms/deleteterminasync": await m_Termine.DeleteAsync(Read<Termin>(body)); return true;
        case "POST /sms/deletetermineasync": await m_Termine.DeleteAsync(Read<List<Termin>>(body)); return true;
        case "GET /sms/deletekundetermineasync": return await m_Termine.DeleteKundeTermineAsync(Int(query, "standortId"));
        case "GET /sms/deletekundeeinzeltermineasync": return await m_Termine.DeleteKundeEinzeltermineAsync(Int(query, "standortId"));
        case "GET /sms/deletekundegruppentermineasync": return await m_Termine.DeleteKundeGruppentermineAsync(Int(query, "standortId"));
        case "GET /sms/deletepatienttermineasync": return await m_Termine.DeletePatientTermineAsync(Int(query, "standortId"), Int(query, "patientId"));
        case "GET /sms/deletepatienteinzeltermineasync": return await m_Termine.DeletePatientEinzeltermineAsync(Int(query, "standortId"), Int(query, "patientId"));
        case "GET /sms/deletepatientgruppentermineasync": return await m_Termine.DeletePatientGruppentermineAsync(Int(query, "standortId"), Int(query, "patientId"));
        case "GET /sms/gettermineasync": return await m_Termine.GetNewerByStandortAsync(Int(query, "standortId"), query["maxVersion"]);
      }
      throw new RouteException("No HTTP resource was found that matches the request URI '" + request.Url + "'.");
    }

    static int Int(System.Collections.Specialized.NameValueCollection query, string name)
    {
      int value;
      if (!int.TryParse(query[name], out value))
        throw new ArgumentException("The parameter '" + name + "' is missing or not a number.");
      return value;
    }

    static T Read<T>(string body)
    {
      T value = JsonConvert.DeserializeObject<T>(body);
      if (value == null)
        throw new ArgumentException("The request has no body.");
      return value;
    }

    class RouteException : Exception
    {
      public RouteException(string message) : base(message) { }
    }

    /// <summary>The error body of ASP.NET Web API (018's ExceptionResponse reads it).</summary>
    class ErrorBody
    {
      public ErrorBody(Exception ex)
      {
        if (ex is AggregateException && ex.InnerException != null) ex = ex.InnerException;
        ExceptionMessage = ex.Message;
        ExceptionType = ex.GetType().FullName;
        StackTrace = ex.StackTrace;
        if (ex.InnerException != null) InnerException = new ErrorBody(ex.InnerException);
      }

      public string Message { get; set; }
      public string ExceptionMessage { get; set; }
      public string ExceptionType { get; set; }
      public string StackTrace { get; set; }
      public ErrorBody InnerException { get; set; }
    }
  }
}
