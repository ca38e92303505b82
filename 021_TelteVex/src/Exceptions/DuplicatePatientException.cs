/*
 * Wraps a caught exception, reusing its message, and attaches the Patient involved; ex must be
 * non-null.
 */
using System;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Exceptions
{
    public class DuplicatePatientException : Exception
    {
        public Patient Patient { get; set; }
        public DuplicatePatientException(Exception ex, Patient patient) : base(ex.Message, ex)
        {
            Patient = patient;
        }
    }
}
