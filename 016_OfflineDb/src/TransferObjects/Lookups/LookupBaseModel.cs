/*
 * Common shape of a transferred lookup item, with its version kept both as bytes and as a long.
 */
namespace OfflineDb.TransferObjects.Lookups
{
    public class LookupBaseModel
    {
        public int Id { get; set; }
        public string Name { get; set; }
        public byte[] Version { get; set; }
        public long VersionAsInt { get; set; }
    }
}
