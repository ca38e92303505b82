/*
 * Common contact data, with both an int Id and a Guid ContactId, plus an optional birth date.
 */
using System;

namespace OfflineDb.Models
{
    public class ContactModelBase
    {
        public int Id { get; set; }
        public Guid ContactId { get; set; }
        public string FirstName { get; set; }
        public string LastName { get; set; }
        public DateTime? DateOfBirth { get; set; }
    }
}
