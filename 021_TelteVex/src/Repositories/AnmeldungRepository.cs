/*
 * Creates, finds and deletes the login rows of a Benutzer. Each call uses its own DataContext from
 * BaseRepository, disposed before the method returns, so returned entities are detached.
 */
using System.Linq;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    /// <summary>
    /// Repository for the logins (Anmeldungen) of a Benutzer.
    /// </summary>
    public class AnmeldungRepository : BaseRepository, IAnmeldungRepository
    {
        public Anmeldung Create(Benutzer benutzer)
        {
            using (DataContext context = GetContext())
            {
                // Only the user's Id and Kurz are copied into the new row; any other values come
                // from the entity's defaults.
                var anmeldung = new Anmeldung { BenutzerId = benutzer.Id, BenutzerKurz = benutzer.Kurz };
                context.Anmeldungen.Add(anmeldung);
                context.SaveChanges();
                return anmeldung;
            }
        }

        public Anmeldung GetLastByBenutzer(Benutzer benutzer)
        {
            using (DataContext context = GetContext())
            {
                // Only rows with Status "A" count, and the highest Id is taken as the newest. Null
                // is returned when the user has none.
                return context.Anmeldungen
                    .Where(anmeldung => anmeldung.BenutzerId == benutzer.Id && anmeldung.Status == "A")
                    .OrderByDescending(anmeldung => anmeldung.Id)
                    .FirstOrDefault();
            }
        }

        public void DeleteByBenutzer(Benutzer benutzer)
        {
            using (DataContext context = GetContext())
            {
                // Removes every login of the user whatever its status. If the user has none,
                // SaveChanges has nothing to write.
                context.Anmeldungen.RemoveRange(context.Anmeldungen.Where(anmeldung => anmeldung.BenutzerId == benutzer.Id));
                context.SaveChanges();
            }
        }
    }
}
