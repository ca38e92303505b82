/*
 * Lookup row for a resource type, where Human is a nullable integer. An optional default time type
 * is referenced by id.
 */
using System;

namespace OfflineDb.DataAccess.Entities.Lookups
{
    public class ResourceType : DbLookup
    {
        public Guid ResourceTypeId { get; set; }
        public string Description { get; set; }
        public int? Human { get; set; }
        public int? DefaultTimeTypeId { get; set; }

        /// <summary>
        /// Marked virtual so Entity Framework can load the linked time type lazily when proxies are
        /// enabled.
        /// </summary>
        public virtual TimeType DefaultTimeType { get; set; }
    }
}
