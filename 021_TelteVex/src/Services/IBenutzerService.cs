using TelteVex.DataAccess.Entities;

namespace TelteVex.Services
{
    /// <summary>
    /// Service-Interface für Benutzer.
    /// </summary>
    public interface IBenutzerService
    {
        /// <summary>
        /// Prüft, ob das Passwort eines Benutzers in Ordnung ist.
        /// </summary>
        /// <param name="benutzer">
        /// Ein Benutzer.
        /// </param>
        /// <param name="passwort">
        /// Das einzugebene Passwort einer Benutzers.
        /// </param>
        /// <returns>
        /// Ob das Passwort in Ordnung ist.
        /// </returns>
        bool CheckPasswort(Benutzer benutzer, string passwort);

        /// <summary>
        /// Liefert den Benutzer
        /// mit der vorgegebenen Kurzbezeichnung.
        /// </summary>
        /// <param name="kurz">
        /// Die Kurzbezeichnung eines Benutzers.
        /// </param>
        /// <returns>
        /// Der gefundene Benutzer oder null, 
        /// wenn ein solcher Benutzer nicht gefunden wurde.
        /// </returns>
        Benutzer GetByKurz(string kurz);
    }
}
