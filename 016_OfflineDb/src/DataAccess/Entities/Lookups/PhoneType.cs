/*
 * Lookup row for a phone number type, with a Guid and a rank.
 */
using System;

namespace OfflineDb.DataAccess.Entities.Lookups
{
    public class PhoneType : DbLookup
    {
        public Guid PhoneTypeId { get; set; }
        public int Rank { get; set; }
    }
}
