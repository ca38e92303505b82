using TelteVex.DataAccess.Entities;
using TelteVex.Repositories;

namespace TelteVex.Services
{
    /// <summary>
    /// Service für Benutzer.
    /// </summary>
    public class BenutzerService : IBenutzerService
    {
        /// <summary>
        /// Das Benutzer-Repository.
        /// </summary>
        private readonly IBenutzerRepository _repository;

        /// <summary>
        /// Erzeugt eine neue Instanz von BenutzerService.
        /// </summary>
        /// <param name="repository">
        /// Das verwendete Benutzer-Repository.
        /// </param>
        public BenutzerService(IBenutzerRepository repository)
        {
            _repository = repository;
        }

        /// <summary>
        /// Prüft, ob das Passwort eines Benutzers in Ordnung ist.
        /// </summary>
        /// <param name="benutzer">
        /// Ein Benutzer.
        /// </param>
        /// <param name="passwort">
        /// Das einzugebene Passwort eines Benutzers.
        /// </param>
        /// <returns>
        /// Ob das Passwort in Ordnung ist.
        /// </returns>
        public bool CheckPasswort(Benutzer benutzer, string passwort)
        {
            return _repository.CheckPasswort(benutzer, passwort);
        }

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
        public Benutzer GetByKurz(string kurz)
        {
            return _repository.GetByKurz(kurz);
        }
    }
}
