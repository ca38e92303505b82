/*
 * One typed phone number of a contact; its ContactId is an int, not a Guid.
 */
namespace OfflineDb.Models
{
    public class ContactPhoneModel
    {
        public int Id { get; set; }
        public int ContactId { get; set; }
        public int PhoneTypeId { get; set; }
        public string Number { get; set; }
    }
}
