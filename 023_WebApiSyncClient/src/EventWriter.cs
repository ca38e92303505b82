using System.Diagnostics;

namespace WebApiSyncClient
{
    /// <summary>
    /// Writes errors to the Windows Application event log under a fixed source, which is created
    /// when first used.
    /// </summary>
    public static class EventWriter
    {
        static EventWriter()
        {
            CreateEventSource();
        }
        public static void CreateEventSource()
        {
            // Creating an event source usually needs administrator rights, so the static
            // constructor can fail without them.
            if (!EventLog.SourceExists("TelteVex WebApiSyncClient"))
            {
                EventLog.CreateEventSource("TelteVex WebApiSyncClient", "Application");
            }
        }
        public static void Write(string message)
        {
            EventLog eventLog = new EventLog();
            eventLog.Source = "TelteVex WebApiSyncClient";
            eventLog.WriteEntry(message, EventLogEntryType.Error);
        }
    }
}
