/*
 * Reads orders from a fresh DataContext on each call. It returns either a patient's newest order
 * or the status "A" orders linked to a service through the AuftragLeistungen link table.
 */
using System.Collections.Generic;
using System.Linq;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public class AuftragRepository : BaseRepository, IAuftragRepository
    {
        public Auftrag GetLastByPatient(Patient patient)
        {
            using (DataContext context = GetContext())
            {
                // Newest means the highest Id among rows whose Status is not "D". The result is
                // null when the patient has none.
                return context.Auftraege
                    .Where(auftrag => auftrag.PatientId == patient.Id &&
                                      auftrag.Status != "D")
                    .OrderByDescending(auftrag => auftrag.Id)
                    .FirstOrDefault();
            }
        }

        public IList<Auftrag> GetByLeistung(Leistung leistung)
        {
            using (DataContext context = GetContext())
            {
                // Joined rows are filtered, projected to orders and listed before the context is
                // disposed. An order with several link rows to the same Leistung appears once per
                // row.
                return context.Auftraege.Join(context.AuftragLeistungen,
                    auftrag => auftrag.Id,
                    auftragLeistung => auftragLeistung.AuftragId,
                    (auftrag, auftragLeistung) => new {auftrag, auftragLeistung})
                    .Where(
                        x => x.auftragLeistung.LeistungId == leistung.Id
                             &&
                             x.auftrag.Status == "A")
                    .Select(x => x.auftrag).ToList();
            }
        }
    }
}
