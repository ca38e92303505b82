/*
 * Logs in with a Kurz and a password, returning an Anmeldung.
 */
using TelteVex.DataAccess.Entities;

namespace TelteVex.Services
{
    public interface IAnmeldungService
    {
        Anmeldung Login(string kurz, string passwort);
    }
}
