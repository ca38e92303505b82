/*
 * Saves and reads Plan rows, opening and disposing a fresh DataContext from GetContext in each
 * method. Both reads come back sorted by Wochentag, then Beginn.
 */
using System.Collections.Generic;
using System.Linq;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public class PlanRepository : BaseRepository, IPlanRepository
    {
        private Anmeldung _anmeldung;

        public PlanRepository(Anmeldung anmeldung)
        {
            _anmeldung = anmeldung;
        }

        public void Create(Plan plan)
        {	
			using (DataContext dc = GetContext())
            {
                // Overwrites any AnmeldungId the caller set with the Id of the Anmeldung passed to
                // the constructor.
                plan.AnmeldungId = _anmeldung.Id;

                dc.Plaene.Add(plan);

                dc.SaveChanges();	
			}
        }

        public IList<Plan> GetByMitarbeiter(Mitarbeiter mitarbeiter)
        {
			using (DataContext dc = GetContext())
            {
                // ToList runs the query before the context is disposed, so the returned list stays
                // usable.
                return dc.Plaene.Where(plan => plan.MitarbeiterId == mitarbeiter.Id).OrderBy(plan => plan.Wochentag).ThenBy(plan => plan.Beginn).ToList();
			}
         }

        public IList<Plan> GetOeffnungszeiten()
        {
			using (DataContext dc = GetContext())
            {
				// Keeps only plans whose MitarbeiterId, RaumId and GeraetId are all null.
				return dc.Plaene.Where(plan => plan.MitarbeiterId == null && plan.RaumId == null && plan.GeraetId == null).OrderBy(plan => plan.Wochentag).ThenBy(plan => plan.Beginn).ToList();
			}
        }
    }
}
