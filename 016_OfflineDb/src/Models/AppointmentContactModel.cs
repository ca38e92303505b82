/*
 * Links a contact to an appointment by their ids, with optional attendance, a soft-delete flag and
 * the contact's details.
 */
namespace OfflineDb.Models
{
    public class AppointmentContactModel
    {
        public int Id { get; set; }

        public int AppointmentId { get; set; }

        public int ContactId { get; set; }

        public bool? Attend { get; set; }

        public bool IsDeleted { get; set; }

        public ContactModel Contact { get; set; }

    }
}
