/*
 * Transfer form of an appointment status. Color is a string here. The flags mark whether the
 * status counts as scheduled, billable or work, and whether it can be deleted.
 */
namespace OfflineDb.TransferObjects.Lookups
{
    public class AppointmentStatusModel: LookupBaseModel
    {
        public string Description { get; set; }
        public int Rank { get; set; }
        public bool IsDefault { get; set; }
        public string Color { get; set; }
        public bool IsScheduled { get; set; }
        public bool IsBillable { get; set; }
        public bool IsWork { get; set; }
        public bool IsDeletable { get; set; }
    }
}
