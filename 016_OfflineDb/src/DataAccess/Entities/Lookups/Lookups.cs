/*
 * Holds one list per lookup kind and has no behaviour. Unlike DataContext, it carries no error log
 * list.
 */
using System.Collections.Generic;

namespace OfflineDb.DataAccess.Entities.Lookups
{
    public class Lookups
    {
        public IList<AppointmentStatus> AppointmentStatuses { get; set; }

        public IList<ContentType> ContentTypes { get; set; }
        public IList<DocumentationCategory> DocumentationCategories { get; set; }
        public IList<MailType> MailTypes { get; set; }
        public IList<PhoneType> PhoneTypes { get; set; }
        public IList<ResourceType> ResourceTypes { get; set; }
    }
}
