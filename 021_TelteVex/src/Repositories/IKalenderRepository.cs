/*
 * Returns the Kalender from GetTagesansicht, stores new ones and reports whether a Mitarbeiter has
 * a Kalender.
 */
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface IKalenderRepository
    {
        Kalender GetTagesansicht();
        void Create(Kalender kalender);
        bool HasKalender(Mitarbeiter mitarbeiter);
    }
}
