using TelteVex.DataAccess.Entities;

namespace TelteVex.Services
{
    /// <summary>
    /// Service-Interface für Kalender.
    /// </summary>
    public interface IKalenderService
    {
        /// <summary>
        /// Fügt einen Mitarbeiter zum Tageskalender hinzu.
        /// </summary>
        /// <param name="mitarbeiter">
        /// Ein Mitarbeiter.
        /// </param>
        void AddMitarbeiterToTageskalender(Mitarbeiter mitarbeiter);

        /// <summary>
        /// Erstellt einen Wochenkalender für einen Mitarbeiter.
        /// </summary>
        /// <param name="mitarbeiter">
        /// Ein Mitarbeiter.
        /// </param>
        void CreateWochenkalenderForMitarbeiter(Mitarbeiter mitarbeiter);

        /// <summary>
        /// Prüft, ob ein Mitarbeiter eine Wochenansicht hat.
        /// </summary>
        /// <param name="mitarbeiter">Ein Mitarbeiter.</param>
        /// <returns>Ob ein Mitarbeiter eine Wochenansicht hat.</returns>
        bool HasKalender(Mitarbeiter mitarbeiter);
    }
}
