/*
 * Lookup row for a documentation category, with a short form, an integer color and a default flag.
 */
namespace OfflineDb.DataAccess.Entities.Lookups
{
    public class DocumentationCategory : DbLookup
    {
        public string ShortForm { get; set; }
        public string Description { get; set; }
        public int Color { get; set; }
        public bool IsDefault { get; set; }
    }

}
