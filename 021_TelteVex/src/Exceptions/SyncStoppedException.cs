/*
 * Carries no message or data; handlers can tell it apart only by type.
 */
using System;

namespace TelteVex.Exceptions
{
    public class SyncStoppedException : Exception
    {
        public SyncStoppedException()
        {
        }
    }
}
