/*
 * One e-mail address of a contact, classified by a mail type id.
 */
namespace OfflineDb.Models
{
    public class ContactMailModel
    {
        public int Id { get; set; }

        public int ContactId { get; set; }

        public int MailTypeId { get; set; }

        public string Address { get; set; }
    }
}
