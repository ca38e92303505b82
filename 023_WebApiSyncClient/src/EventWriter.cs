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
            try
            {
                CreateEventSource();
            }
            catch (System.Exception)
            {
                // The source may already exist or be created later by an administrator.
            }
        }
        public static void CreateEventSource()
        {
            // Creating an event source usually needs administrator rights, so this call
            // can fail without them.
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
