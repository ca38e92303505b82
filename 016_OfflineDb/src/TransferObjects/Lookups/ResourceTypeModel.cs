/*
 * Transfer forms of a resource type and its time type. A resource type names an optional default
 * time type by id and can carry that time type in full.
 */
using System;

namespace OfflineDb.TransferObjects.Lookups
{
    public class ResourceTypeModel : LookupBaseModel
    {
        public Guid ResourceTypeId { get; set; }
        public string Description { get; set; }
        public int? DefaultTimeTypeId { get; set; }
        public TimeTypeModel TimeType { get; set; }
        /// <summary>
        /// A plain bool here, while the ResourceType entity keeps Human as a nullable integer.
        /// </summary>
        public bool IsHuman { get; set; }
    }

    /// <summary>
    /// This class does not derive from LookupBaseModel and has no list in LookupsModel, so it plays
    /// no part in that model's version.
    /// </summary>
    public class TimeTypeModel
    {
        public int Id { get; set; }
        public Guid TimeTypeId { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public int LocationId { get; set; }
        /// <summary>
        /// IsBookable and IsSearchable are bools here but integers on the TimeType entity.
        /// </summary>
        public bool IsBookable { get; set; }
        public bool IsSearchable { get; set; }
        public bool IsLocationRequired { get; set; }
        public bool IsColor { get; set; }
        public string ColorName { get; set; }
        public bool IsWorkTime { get; set; }
    }
}
