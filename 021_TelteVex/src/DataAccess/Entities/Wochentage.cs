namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Weekdays as stored in ST_PLAN and ST_KALENDERSPALTE: Monday is 1, Sunday is 7.
    /// </summary>
    public enum Wochentage
    {
        Montag = 1,
        Dienstag,
        Mittwoch,
        Donnerstag,
        Freitag,
        Samstag,
        Sonntag
    }
}
