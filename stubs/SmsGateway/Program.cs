// Stand-in for the HTTP SMS gateway that 010's SmsWatcher (SmsTerminReader, SmsWartelisteReader)
// calls: GET <command>?handynr=&user=&pwd=&kdnr=&text=&absender=&v=1, answered with XML
// <status> (0 = sent), <statustext> and <smsid>. Each message it takes is appended as one line
// (smsid, time, handynr, kdnr, absender, text, tab-separated) to the file of its setting "File"
// and served back at GET /sent, so a test can see what was sent.
// Settings: App.config "Port" and "File", or --port N and --file path.
using System;
using System.Configuration;
using System.IO;
using System.Net;
using System.Text;
using System.Web;

namespace SmsGateway
{
  public static class Program
  {
    static readonly object s_Lock = new object();
    static string s_File;
    static int s_LastId;

    static int Main(string[] args)
    {
      int port = int.Parse(ConfigurationManager.AppSettings["Port"] ?? "5010");
      s_File = ConfigurationManager.AppSettings["File"] ?? "sent.txt";
      for (int i = 0; i + 1 < args.Length; i++)
      {
        if (args[i] == "--port") port = int.Parse(args[++i]);
        else if (args[i] == "--file") s_File = args[++i];
      }
      Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(s_File)));
      if (File.Exists(s_File)) s_LastId = File.ReadAllLines(s_File).Length;

      var listener = new HttpListener();
      listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
      listener.Start();
      Console.WriteLine("SMS gateway stand-in on http://127.0.0.1:" + port + "/, messages in " + s_File);
      while (true)
      {
        HttpListenerContext context = listener.GetContext();
        try { Answer(context); }
        catch (Exception ex) { Console.Error.WriteLine(ex); }
        finally { context.Response.Close(); }
      }
    }

    static void Answer(HttpListenerContext context)
    {
      if (context.Request.Url.AbsolutePath.TrimEnd('/') == "/sent")
      {
        string all;
        lock (s_Lock) all = File.Exists(s_File) ? File.ReadAllText(s_File, Encoding.UTF8) : "";
        Write(context.Response, "text/plain", all);
        return;
      }

      var query = HttpUtility.ParseQueryString(context.Request.Url.Query, Encoding.UTF8);
      int status;
      string statusText;
      string smsId = "";
      if (string.IsNullOrEmpty(query["user"]) || string.IsNullOrEmpty(query["pwd"]) || string.IsNullOrEmpty(query["kdnr"]))
      {
        status = 30;
        statusText = "Anmeldung fehlgeschlagen: user, pwd und kdnr sind noetig";
      }
      else if (string.IsNullOrEmpty(query["handynr"]) || string.IsNullOrEmpty(query["text"]))
      {
        status = 20;
        statusText = "Empfaenger oder Text fehlt";
      }
      else
      {
        lock (s_Lock)
        {
          smsId = (++s_LastId).ToString();
          File.AppendAllText(s_File, string.Join("\t", smsId, DateTime.Now.ToString("dd.MM.yyyy HH:mm:ss"),
            query["handynr"], query["kdnr"], query["absender"] ?? "", query["text"].Replace("\r", " ").Replace("\n", " ")) + "\n", Encoding.UTF8);
        }
        status = 0;
        statusText = "OK";
      }
      Write(context.Response, "text/xml", "<?xml version=\"1.0\" encoding=\"utf-8\"?><response><status>" + status +
        "</status><statustext>" + System.Security.SecurityElement.Escape(statusText) + "</statustext><smsid>" + smsId + "</smsid></response>");
    }

    static void Write(HttpListenerResponse response, string type, string text)
    {
      byte[] bytes = Encoding.UTF8.GetBytes(text);
      response.ContentType = type + "; charset=utf-8";
      response.ContentLength64 = bytes.Length;
      response.OutputStream.Write(bytes, 0, bytes.Length);
    }
  }
}
