/*
 * Lookup row for a content type: a Guid, a description, a unit of measure, optional Min and Max
 * bounds, a nullable float flag and a base type name.
 */
using System;

namespace OfflineDb.DataAccess.Entities.Lookups
{
    public class ContentType : DbLookup
    {
        public Guid ContentTypeId { get; set; }

        public string Description { get; set; }
        public string UnitOfMeasure { get; set; }
        public int? Min { get; set; }
        public int? Max { get; set; }
        public bool? IsFloat { get; set; }
        public string BaseType { get; set; }
    }
}
