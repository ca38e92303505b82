// Stand-in for the SMS web service (see Server.cs): the program that starts it.
// Settings: App.config "Port" and connection string "SmsDb", or --port N and --db "connection string".
using System;
using System.Configuration;
using System.Threading;

namespace SmsServiceHost
{
  public static class Program
  {
    static int Main(string[] args)
    {
      int port = int.Parse(ConfigurationManager.AppSettings["Port"] ?? "5019");
      string db = ConfigurationManager.ConnectionStrings["SmsDb"].ConnectionString;
      for (int i = 0; i + 1 < args.Length; i++)
      {
        if (args[i] == "--port") port = int.Parse(args[++i]);
        else if (args[i] == "--db") db = args[++i];
      }
      Server.Start(port, db);
      Console.WriteLine("SMS service stand-in on http://127.0.0.1:" + port + "/");
      Thread.Sleep(Timeout.Infinite);
      return 0;
    }
  }
}
