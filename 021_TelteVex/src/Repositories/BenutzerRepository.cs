/*
 * Looks up active users by short name and checks a password against the stored value.
 */
using System;
using System.Linq;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using TelteVex.Helpers;

namespace TelteVex.Repositories
{
    public class BenutzerRepository : BaseRepository, IBenutzerRepository
    {
        public bool CheckPasswort(Benutzer benutzer, string passwort)
        {
            // The given password goes through Password.Encrypt, and the result must equal the
            // stored Passwort exactly.
            if (benutzer.Passwort == Password.Encrypt(passwort))
            {
                return true;
            }
            return false;
        }

        public Benutzer GetByKurz(String kurz)
        {
            using (DataContext context = GetContext())
            {
                // Only Status "A" users count, and the first match or null is returned.
                return context.Benutzer
                    .Where(benutzer => benutzer.Kurz == kurz &&
                                       benutzer.Status == "A")
                    .FirstOrDefault();
            }
        }
    }
}
