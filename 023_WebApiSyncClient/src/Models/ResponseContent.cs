/*
 * A plain holder for one settable message string.
 */
namespace WebApiSyncClient.Models
{
    public class ResponseContent
    {
        public string Message { get; set; }
    }
}
