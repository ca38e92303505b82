/*
 * Lists Plan records, either from GetOeffnungszeiten or for one Mitarbeiter, and stores new ones.
 */
using System.Collections.Generic;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface IPlanRepository
    {
        IList<Plan> GetOeffnungszeiten();
        IList<Plan> GetByMitarbeiter(Mitarbeiter mitarbeiter);
        void Create(Plan plan);
    }
}
