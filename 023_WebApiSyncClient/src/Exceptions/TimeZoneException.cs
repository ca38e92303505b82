using System;

namespace WebApiSyncClient.Exceptions
{
    /// <summary>
    /// Ausnahme-Typ, um Fehler beim Client-Timezone-Request anzuzeigen.
    /// </summary>
    public class TimeZoneException : Exception
    {
        /// <summary>
        /// The message describes the failed time zone request.
        /// </summary>
        public TimeZoneException(string message) : base(message) { }
    }
}
