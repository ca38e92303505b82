/*
 * Describes one failure as four strings: table, operation, model and exception text. SyncException
 * carries a list of these.
 */
namespace WebApiSyncClient.Models
{
    public class SyncError
    {
        public string Table { get; set; }

        public string Operation { get; set; }

        public string Model { get; set; }

        public string Exception { get; set; }
    }
}
