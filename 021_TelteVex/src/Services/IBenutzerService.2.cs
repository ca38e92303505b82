/*
 * Mirrors IBenutzerRepository: lookup by Kurz and password check.
 */
using TelteVex.DataAccess.Entities;

namespace TelteVex.Services
{
    public interface IBenutzerService
    {
        Benutzer GetByKurz(string kurz);
        bool CheckPasswort(Benutzer benutzer, string passwort);
    }
}
