using System;
using System.ComponentModel.DataAnnotations;
using System.Threading.Tasks;

namespace OfflineDb.Models
{
    public class AppointmentTaskResourceModel
    {
        public int Id
        {
            get;
            set;
        }

        /// <summary>
        /// Diary Task Identifier.
        /// </summary>
        public int AppointmentTaskId
        {
            get;
            set;
        }

        /// <summary>
        /// Resource identifier.
        /// </summary>
        [Required]
        public int ResourceId
        {
            get;
            set;
        }

        public string ResourceName
        {
            get;
            set;
        }

        public string Description
        {
            get;
            set;
        }

        /// <summary>
        /// Start date of the resource booking.
        /// </summary>
        [Required]
        public DateTimeOffset? BeginDateTime
        {
            get;
            set;
        }

        /// <summary>
        /// End date of the resource booking.
        /// </summary>
        public DateTimeOffset? EndDateTime
        {
            get;
            set;
        }

        /// <summary>
        /// Deleted?
        /// </summary>
        public bool IsDeleted
        {
            get;
            set;
        }

    }
}
