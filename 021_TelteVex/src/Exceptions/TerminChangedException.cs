/*
 * Carries the affected Termin; the inner exception is a new Exception repeating the message.
 */
using System;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Exceptions
{
    public class TerminChangedException : Exception
    {
        public Termin Termin { get; set; }
        public TerminChangedException(string message, Termin termin) : base(message, new Exception(message))
        {
            Termin = termin;
        }
    }
}
