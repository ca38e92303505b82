/*
 * Plain data holder for one address: two street lines, place, and the name and salutation used to
 * address it. It has no logic.
 */
namespace OfflineDb.Models
{
    public class AddressModel
    {
        public int Id { get; set; }
        public string Street { get; set; }
        public string Street2 { get; set; }
        public string PostalCode { get; set; }
        public string City { get; set; }
        public string AddressName { get; set; }
        public string AddressSalutation { get; set; }
    }
}
