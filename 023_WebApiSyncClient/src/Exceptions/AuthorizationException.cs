using System;


namespace WebApiSyncClient.Exceptions
{
    /// <summary>
    /// Exception zum Auslösen, wenn die Authentifizierung fehlschlägt.
    /// </summary>
    public class AuthorizationException : Exception
    {
    }
}
