/*
 * Lookup row for a time type that is tied to a location. Bookable and Searchable are integers, and
 * Color is an optional number alongside a color name.
 */
using System;

namespace OfflineDb.DataAccess.Entities.Lookups
{
    public class TimeType : DbLookup
    {
        public Guid TimeTypeId { get; set; }
        public string Description { get; set; }
        public int LocationId { get; set; }
        /// <summary>
        /// Marked virtual so Entity Framework can load the location lazily.
        /// </summary>
        public virtual Location Location { get; set; }
        public int Bookable { get; set; }
        public int Searchable { get; set; }
        public bool LocationRequired { get; set; }
        public int? Color { get; set; }
        public string ColorName { get; set; }
        public bool WorkTime { get; set; }
    }
}
