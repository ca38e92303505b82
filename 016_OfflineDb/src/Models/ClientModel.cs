/*
 * Describes a client by a string id, together with an instance name and an initial catalog.
 */
namespace OfflineDb.Models
{
    public class ClientModel
    {
        public int Id { get; set; }
        public string ClientId { get; set; }
        public string InstanceName { get; set; }
        public string InitialCatalog { get; set; }
    }
}
