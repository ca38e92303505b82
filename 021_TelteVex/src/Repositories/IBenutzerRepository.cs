/*
 * Finds a Benutzer by its Kurz and checks a given password against it.
 */
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface IBenutzerRepository
    {
        Benutzer GetByKurz(string kurz);
        bool CheckPasswort(Benutzer benutzer, string passwort);
    }
}
