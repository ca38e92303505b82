/*
 * Stores Kalenderspalte records and lists those matching a given Leistung or a given Kalender.
 */
using System.Collections.Generic;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface IKalenderspalteRepository
    {
        void Create(Kalenderspalte spalte);
        IList<Kalenderspalte> GetByLeistung(Leistung leistung);
        IList<Kalenderspalte> GetByKalender(Kalender kalender);
    }
}
