/*
 * Joins an exception's message with the messages of its whole inner-exception chain, outermost
 * first, one message per line.
 */
using System;
using System.Text;

namespace OfflineDb.Exceptions.Extensions
{
    public static class ExceptionExtensions
    {
        public static string GetExceptionMessage(this Exception exception)
        {
            StringBuilder sb = new StringBuilder();

            sb.Append($"{exception.Message}");

            var ex = exception.InnerException;
            while (ex != null)
            {
                // The line break comes before each inner message. An exception with no inner
                // exception gives just its own message, with no trailing break.
                sb.AppendLine();
                sb.Append($"{ex.Message}");

                ex = ex.InnerException;
            }

            return sb.ToString();
        }
    }
}
