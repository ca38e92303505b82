/*
 * Inserts calendar columns with an automatic position number and the current login, and lists
 * columns by calendar or by service.
 */
using System.Collections.Generic;
using System.Linq;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public class KalenderspalteRepository : BaseRepository, IKalenderspalteRepository
    {
        private readonly Anmeldung _anmeldung;

        public KalenderspalteRepository(Anmeldung anmeldung)
        {
            _anmeldung = anmeldung;
        }
        public void Create(Kalenderspalte spalte)
        {
            using (DataContext context = GetContext())
            {
                // Folge 0 means no position was given. The next position is one past the highest
                // in the same calendar, e.g. existing 1, 2, 5 gives 6.
                if (spalte.Folge == 0)
                {
                    try
                    {
                        var maxFolge = context.Kalenderspalten
                            .Where(item => item.KalenderId == spalte.KalenderId)
                            .Max(item => item.Folge);
                        spalte.Folge = (maxFolge + 1);
                    }
                    catch
                    {
                        // Max over no rows throws for a calendar without columns, so its first
                        // column gets 1. Any other failure of that query also ends here.
                        spalte.Folge = 1;
                    }
                }
                spalte.AnmeldungId = _anmeldung.Id;
                // The insert runs in a transaction that is rolled back and rethrown on failure.
                using (var transaction = context.Database.BeginTransaction())
                {
                    try
                    {
                        spalte.Timestamp = System.DateTime.Now;
                        context.Kalenderspalten.Add(spalte);
                        context.SaveChanges();
                        transaction.Commit();
                    }
                    catch (System.Exception)
                    {
                        transaction.Rollback();
                        throw;
                    }
                }
            }
        }

        public IList<Kalenderspalte> GetByKalender(Kalender kalender)
        {
            using (DataContext context = GetContext())
            {
                // The list is built before disposal and is empty when the calendar has no columns.
                return context.Kalenderspalten
                    .Where(spalte => spalte.KalenderId == kalender.Id)
                    .ToList();
            }
        }

        public IList<Kalenderspalte> GetByLeistung(Leistung leistung)
        {
            using (DataContext context = GetContext())
            {
                // Returns every column tied to the service across all calendars, or an empty list
                // when there are none.
                return context.Kalenderspalten
                    .Where(spalte => spalte.LeistungId == leistung.Id)
                    .ToList();
            }
        }
    }
}
