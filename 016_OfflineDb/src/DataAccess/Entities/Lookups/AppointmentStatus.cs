/*
 * Lookup row for appointment statuses, with only DbLookup's key and name.
 */
namespace OfflineDb.DataAccess.Entities.Lookups
{
    public class AppointmentStatus : DbLookup
    {
    }
}
