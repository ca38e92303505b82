namespace TelteVex.DataAccess
{
    /// <summary>
    /// Negative members are error or reset states and never a change type; None is 0 and matches
    /// the int default of Termin.Modified.
    /// </summary>
    public enum Modification
    {
        SetError = -3,
        SetNone = -2,
        Error = -1,
        None = 0,
        Create = 1,
        Update = 2,
        Delete = 3
    }

    /// <summary>
    /// Stored as an int in Termin.SyncStatus; 0 equals None, so an unset int and None read alike.
    /// </summary>
    public enum SyncStatus
    {
        None = 0,
        Sent = 1,
        Confirmed = 2,
        Received = 3,
        Ignored = 4
    }
}
