/*
 * Reads Auftrag records: the last one for a patient, or every one for a Leistung.
 */
using System.Collections.Generic;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface IAuftragRepository
    {
        Auftrag GetLastByPatient(Patient patient);
        IList<Auftrag> GetByLeistung(Leistung leistung);
    }
}
