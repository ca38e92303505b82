/*
 * Creates, reads back and deletes Anmeldung records, each operation keyed by a Benutzer passed in.
 */
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface IAnmeldungRepository
    {
        Anmeldung Create(Benutzer benutzer);
        Anmeldung GetLastByBenutzer(Benutzer benutzer);
        void DeleteByBenutzer(Benutzer benutzer);
    }
}
