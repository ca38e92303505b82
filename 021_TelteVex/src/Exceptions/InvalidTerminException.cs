/*
 * Signals an invalid Termin and carries it; the inner exception merely repeats the message.
 */
using System;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Exceptions
{
    public class InvalidTerminException : Exception
    {
        public Termin Termin { get; set; }
        public InvalidTerminException(string message, Termin termin) : base(message, new Exception(message))
        {
            Termin = termin;
        }

    }
}
