using System;


namespace WebApiSyncClient.Exceptions
{
    /// <summary>
    /// Ausnahme, dies ausgelöst werden soll, wenn ein Benutzer oder Benutzerkonto inaktiv ist. 
    /// </summary>
    public class InactiveException : Exception
    {
    }
}
