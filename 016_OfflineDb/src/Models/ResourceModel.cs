using OfflineDb.TransferObjects.Lookups;
using System;

namespace OfflineDb.Models
{
    public class ResourceModel
    {
        /// <summary>
        /// Identifier of resource into resource table
        /// </summary>
        public int Id { get; set; }

        /// <summary>
        /// Uuid of resource
        /// </summary>
        public Guid ResourceId { get; set; }

        /// <summary>
        /// Resource type
        /// </summary>
        public int ResourceTypeId { get; set; }

        public ResourceTypeModel ResourceType { get; set; }

        /// <summary>
        /// Name of resource
        /// </summary>
        public string Name { get; set; }

        /// <summary>
        /// Description of resource
        /// </summary>
        public string Description { get; set; }

        /// <summary>
        /// Gets or sets the default duration.
        /// </summary>
        /// <value>
        /// The default duration.
        /// </value>
        public int? DefaultDuration { get; set; }

        /// <summary>
        /// Gets or sets the abbreviated name.
        /// </summary>
        /// <value>
        /// The abbreviated name.
        /// </value>
        public string ShortName { get; set; }

        /// <summary>
        /// Gets or sets the is deleted.
        /// </summary>
        /// <value>
        /// The is deleted.
        /// </value>
        public bool? IsDeleted { get; set; }

        /// <summary>
        /// Version Property
        /// </summary>
        public string Version { get; set; }

        /// <summary>
        /// VersionAsInt Property
        /// </summary>
        public long VersionAsInt { get; set; }
    }
}
