/*
 * Lookup row for locations, with only DbLookup's key and name.
 */
namespace OfflineDb.DataAccess.Entities.Lookups
{
    public class Location : DbLookup
    {
    }
}
