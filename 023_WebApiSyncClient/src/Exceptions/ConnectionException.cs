using System;


namespace WebApiSyncClient.Exceptions
{
    /// <summary>
    /// Eine Exception, die ausgelöst wird, wenn ein Verbindungsaufbau zum DbService fehlgeschlagen ist.
    /// </summary>
    public class ConnectionException : Exception
    {
    }
}
