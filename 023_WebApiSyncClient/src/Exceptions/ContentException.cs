using System;


namespace WebApiSyncClient.Exceptions
{
    /// <summary>
    /// Ausnahmebehandlung für Antworten die keine Models enthalten.
    /// </summary>
    public class ContentException : Exception
    {
        /// <summary>
        /// The message describes the response that carried no models.
        /// </summary>
        public ContentException(string message) : base(message) { }
    }
}
