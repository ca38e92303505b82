/*
 * Lookup row for an e-mail address type, with a Guid and a rank.
 */
using System;

namespace OfflineDb.DataAccess.Entities.Lookups
{
    public class MailType : DbLookup
    {
        public Guid MailTypeId { get; set; }
        public int Rank { get; set; }
    }
}
