/*
 * Exception that carries a server-side stack trace, which its StackTrace reports ahead of the
 * local trace.
 */
using System;

namespace SmsClient.Services
{
    public class ResponseException : Exception
    {
        private string _stackTrace;

        public ResponseException(string message, string stackTrace)
            : base(message)
        {
            _stackTrace = stackTrace;
        }

        public override string StackTrace 
        { 
            get
            {
                // Before the exception is thrown, base.StackTrace is null, so the result is the
                // remote trace followed by CRLF.
                return _stackTrace + "\r\n" + base.StackTrace;
            }
        }
    }
}
