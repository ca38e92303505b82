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
        Delete = 3,

        // Names the services and the sync client use for the same states: New, Add and Modified
        // pick every row that is to be sent (>= Create), Reload sends a row again, All lists
        // every row, Committed and SkipForReplication mark a row as in step with the web service,
        // Resolved clears a conflict.
        New = Create,
        Add = Create,
        Modified = Create,
        Reload = Update,
        All = SetError,
        Committed = SetNone,
        SkipForReplication = SetNone,
        Resolved = SetError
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
