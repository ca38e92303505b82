namespace OfflineDb.DataAccess.Entities.Lookups
{
    /// <summary>
    /// Base of the lookup rows: key and name.
    /// </summary>
    public abstract class DbLookup
    {
        public int Id { get; set; }
        public string Name { get; set; }
    }
}
