using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.Threading.Tasks;

namespace OfflineDb.Models
{
    public class AppointmentTaskModel
    {
        public int Id
        {
            get;
            set;
        }

        /// <summary>
        /// Diary Task Identifier.
        /// </summary>
        public Guid AppointmentTaskId
        {
            get;
            set;
        }

        public int AppointmentId
        {
            get;
            set;
        }

        /// <summary>
        /// Prescription indicator associated with group.
        /// </summary>
        public bool? Blanko
        {
            get;
            set;
        }

        /// <summary>
        /// Prescription total associated with the group.
        /// </summary>
        public int? BlankoYellow
        {
            get;
            set;
        }

        /// <summary>
        /// Prescription total associated with the group.
        /// </summary>
        public int? BlankoRed
        {
            get;
            set;
        }

        /// <summary>
        /// Identifier of Task or TaskGroup.
        /// </summary>
        public int? TaskId
        {
            get;
            set;
        }

        /// <summary>
        /// Name of diary task.
        /// </summary>
        public string TaskName
        {
            get;
            set;
        }

        /// <summary>
        /// Required, yet nullable, so validation reports a missing value instead of a default date.
        /// </summary>
        [Required]
        public DateTimeOffset? BeginDateTime
        {
            get;
            set;
        }

        public DateTimeOffset? EndDateTime
        {
            get;
            set;
        }

        /// <summary>
        /// Rank order for scheduling.
        /// </summary>
        public int? Rank
        {
            get;
            set;
        }

        /// <summary>
        /// Indicates whether appointment has been Task deleted.
        /// </summary>
        public bool IsDeleted
        {
            get;
            set;
        }

        /// <summary>
        /// Prescription count associated with group.
        /// </summary>
        public int? PrescriptionCount
        {
            get;
            set;
        }

        /// <summary>
        /// Prescription total associated with group.
        /// </summary>
        public int? PrescriptionTotal
        {
            get;
            set;
        }

        /// <summary>
        /// Room short name for scheduling inquery with rooms.
        /// </summary>
        public string RoomShortName
        {
            get;
            set;
        }

        public bool IsPassive
        {
            get;
            set;
        }

        /// <summary>
        /// Resources of the appointment task.
        /// </summary>
        [Required]
        public List<AppointmentTaskResourceModel> AppointmentTaskResources
        {
            get;
            set;
        }

    }
}
