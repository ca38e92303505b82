/*
 * Plain user data with an optional ResourceId. The version is kept as text and as a long.
 */
namespace OfflineDb.Models
{
    public class UserModel
    {
        public string Name { get; set; }
        public int? ResourceId { get; set; }
        public bool IsActive { get; set; }
        public string Version { get; set; }
        public long VersionAsInt { get; set; }
    }
}
