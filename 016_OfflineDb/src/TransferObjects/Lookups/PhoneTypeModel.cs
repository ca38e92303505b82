/*
 * Transfer form of a phone type, with its Guid and rank.
 */
using System;

namespace OfflineDb.TransferObjects.Lookups
{
    public class PhoneTypeModel: LookupBaseModel
    {
        public Guid PhoneTypeId { get; set; }
        public int Rank { get; set; }

    }
}
