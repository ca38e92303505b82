/*
 * Creates calendars stamped with the current login and time, finds the system day-view calendar,
 * and tests whether an employee has calendar columns.
 */
using System;
using System.Linq;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public class KalenderRepository : BaseRepository, IKalenderRepository
    {
        private readonly Anmeldung _anmeldung;

        public KalenderRepository(Anmeldung anmeldung)
        {
            _anmeldung = anmeldung;
        }
        public void Create(Kalender kalender)
        {
            using (DataContext context = GetContext())
            {
                // AnmeldungId and Timestamp overwrite whatever the caller set before the insert.
                kalender.AnmeldungId = _anmeldung.Id;
                kalender.Timestamp = DateTime.Now;
                context.Kalender.Add(kalender);
                context.SaveChanges();
            }
        }

        public Kalender GetTagesansicht()
        {
            using (DataContext context = GetContext())
            {
                // Returns the first calendar with System true, or null when there is none.
                return context.Kalender.Where(kalender => kalender.System == true)
                    .FirstOrDefault();
            }
        }

        public bool HasKalender(Mitarbeiter mitarbeiter)
        {
            using (DataContext context = GetContext())
            {
                // True when at least one Kalenderspalte refers to the employee's Id, in any
                // calendar.
                return context.Kalenderspalten.Where(spalte => spalte.MitarbeiterId == mitarbeiter.Id)
                    .Any();
            }
        }
    }
}
