/*
 * Plain data of one task. It has a Guid key, a duration and active, deleted and passive flags. Its
 * version is kept both as text and as a long VersionAsInt.
 */
using System;

namespace OfflineDb.Models
{
    public class TaskModel
    {
        public int Id { get; set; }
        public Guid TaskId { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public int Duration { get; set; }
        public bool IsActive { get; set; }
        public bool IsDeleted { get; set; }
        public bool IsPassive { get; set; }
        public string Version { get; set; }
        public long VersionAsInt { get; set; }
    }
}
