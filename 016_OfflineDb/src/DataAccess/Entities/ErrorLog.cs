/*
 * Entity for one error row. The message-and-source constructor stamps Created with local time. The
 * exception constructor passes GetExceptionMessage's text as the message and the stack trace as
 * the source.
 */
using OfflineDb.Exceptions.Extensions;
using System;
using System.ComponentModel.DataAnnotations.Schema;

namespace OfflineDb.DataAccess.Entities
{
    /// <summary>
    /// One error row in table ErrorLog, stamped with the time it was made.
    /// </summary>
    [Table("ErrorLog")]
    public class ErrorLog
    {
        public ErrorLog()
        {
        }

        public ErrorLog(string message, string source)
        {
            Message = message;
            Source = source;
            Created = DateTime.Now;
        }

        public ErrorLog(Exception exception)
            : this(exception.GetExceptionMessage(), exception.StackTrace)
        {
        }

        public int Id { get; set; }
        public string Message { get; set; }
        public string Source { get; set; }
        public DateTime Created { get; set; }
    }
}
