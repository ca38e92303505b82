using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace OfflineDb.Models
{
    public class AppointmentModel
    {
        public int Id
        {
            get;
            set;
        }

        /// <summary>
        /// Diary Slot Identifier.
        /// </summary>
        public Guid AppointmentId
        {
            get;
            set;
        }

        /// <summary>
        /// Start date of first appointment.
        /// </summary>
        [Required]
        public DateTimeOffset BeginDateTime
        {
            get;
            set;
        }

        /// <summary>
        /// End date of appointment.
        /// </summary>
        public DateTimeOffset EndDateTime
        {
            get;
            set;
        }

        /// <summary>
        /// Appointment contacts.
        /// </summary>
        public List<AppointmentContactModel> AppointmentContacts
        {
            get;
            set;
        }

        /// <summary>
        /// Description: Title of appointment.
        /// </summary>
        public string Description
        {
            get;
            set;
        }

        /// <summary>
        /// The total duration in Minutes of the appointment.
        /// </summary>
        public int Duration { get; set; }

        /// <summary>
        /// Identifier of recurrence.
        /// </summary>
        public int? RecurrenceId
        {
            get; set;
        }

        /// <summary>
        /// Indicates whether appointment is an exception of a recurrence.
        /// </summary>
        public bool? IsRecurrenceException
        {
            get;
            set;
        }

        /// <summary>
        /// HomeVisit appointment ?
        /// </summary>
        public bool IsHomeVisit
        {
            get;
            set;
        }

        /// <summary>
        /// Remote appointment?
        /// </summary>
        public bool IsRemote
        {
            get;
            set;
        }

        /// <summary>
        /// Appointment is part of a recurring event
        /// </summary>
        public bool IsRecurrence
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

        /// <summary>
        /// Appointment status identifier
        /// </summary>
        [Required]
        public int StatusId
        {
            get;
            set;
        }

        /// <summary>
        /// Appointment status.
        /// </summary>
        public string Status
        {
            get;
            set;
        }

        /// <summary>
        /// AllDay Indicator
        /// </summary>
        public bool IsAllDay
        {
            get;
            set;
        }

        /// <summary>
        /// Appointment tasks.
        /// </summary>
        [Required]
        public List<AppointmentTaskModel> AppointmentTasks
        {
            get;
            set;
        }

        /// <summary>
        /// Is Group Appointment
        /// </summary>
        public bool IsGroupAppointment { get; set; }

        /// <summary>
        /// Version Property
        /// </summary>
        public string Version { get; set; }

        /// <summary>
        /// VersionAsInt Property
        /// </summary>
        public long VersionAsInt { get; set; }

        /// <summary>
        /// Serializes the whole object graph, including contacts and tasks, so large appointments
        /// give long strings.
        /// </summary>
        public override string ToString()
        {
            return JsonConvert.SerializeObject(this);
        }

        /// <summary>
        /// Not written by ToString, since JSON output skips this property.
        /// </summary>
        [JsonIgnore]
        public DateTime Timestamp { get; set; }
    }
}
