/*
 * Shape of an error body returned by the server, which can be turned into a throwable
 * ResponseException.
 */
namespace SmsClient.Services
{
    public class ExceptionResponse
    {
        public string Message { get; set; }
        public string ExceptionMessage { get; set; }
        public string ExceptionType { get; set; }        
        public string StackTrace { get; set; }
        public ExceptionResponse InnerException { get; set; }

        public ResponseException ToResponseException()
        {
            var stackTrace = StackTrace;

            if (InnerException != null)
            {
                // Only one level of nesting is merged: the inner trace goes first, joined by CRLF,
                // and deeper inner exceptions are ignored.
                stackTrace = InnerException.StackTrace + "\r\n" + stackTrace;
            }

            return new ResponseException(ExceptionMessage, stackTrace);
        }
    }
}
