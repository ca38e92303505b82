using System;


namespace WebApiSyncClient.Exceptions
{
    /// <summary>
    /// Ausnahme wenn ein Systemlehrer nicht gefunden wird. Ansonsten kann ein Client nicht initialisiert werden.
    /// </summary>
    public class InitializeException : Exception
    {
    }
}
