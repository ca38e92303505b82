/*
 * Transfer form of a content type, carrying only its Guid and description.
 */
using System;

namespace OfflineDb.TransferObjects.Lookups
{
    public class ContentTypeModel: LookupBaseModel
    {
        public Guid ContentTypeId { get; set; }
        public string Description { get; set; }
    }
}
