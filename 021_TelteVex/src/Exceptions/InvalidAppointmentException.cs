/*
 * Signals an invalid AppointmentModel and carries it; the inner exception is a new plain Exception
 * repeating the message.
 */
using System;
using OfflineDb.Models;

namespace TelteVex.Exceptions
{
    public class InvalidAppointmentException : Exception
    {
        public AppointmentModel Appointment { get; set; }
        public InvalidAppointmentException(string message, AppointmentModel appointment) : base(message, new Exception(message))
        {
            Appointment = appointment;
        }
    }
}
