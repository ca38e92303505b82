/*
 * Creates a Wochenkalender for a Mitarbeiter, adds one to the Tageskalender, and offers the same
 * HasKalender check as IKalenderRepository.
 */
using TelteVex.DataAccess.Entities;

namespace TelteVex.Services
{
    public interface IKalenderService
    {
        void CreateWochenkalenderForMitarbeiter(Mitarbeiter mitarbeiter);
        void AddMitarbeiterToTageskalender(Mitarbeiter mitarbeiter);
        bool HasKalender(Mitarbeiter mitarbeiter);
    }
}
