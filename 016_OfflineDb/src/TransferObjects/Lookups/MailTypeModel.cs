/*
 * Transfer form of a mail type, with its Guid and rank.
 */
using System;

namespace OfflineDb.TransferObjects.Lookups
{
    public class MailTypeModel: LookupBaseModel
    {
        public Guid MailTypeId { get; set; }
        public int Rank { get; set; }

    }

}
