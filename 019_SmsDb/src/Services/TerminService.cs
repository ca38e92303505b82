/*
 * Keeps the Termin table in step with incoming appointment lists and reads the rows due for SMS.
 * Each method opens its own context; list methods start one single-row task per element and wait
 * for all, so each row is saved separately. Deletes only touch rows whose Status is at most NEW,
 * which leaves sent, failed and ignored rows as a record. Changed rows can be fetched
 * incrementally by rowversion, and Update relies on that rowversion to detect competing writes.
 */
using SmsDb.DataAccess;
using System.Data.Entity;
using SmsDb.DataAccess.Entities;
using System.Threading.Tasks;
using System;
using System.Collections.Generic;
using System.Linq;
using EntityFramework.Extensions;
using SmsDb.Helpers;

namespace SmsDb.Services
{
    public enum TerminTyp
    {
        PATIENT = 1,
        REZEPT = 2,
        VERWALTUNG = 3,
        GRUPPE = 4
    }

    /// <summary>
    /// Stored numerically in Termin.Status, so the filter Status &lt;= NEW matches NONE and NEW
    /// only.
    /// </summary>
    public enum TerminStatus
    {
        NONE = 0,
        NEW = 1,
        SENT = 2,
        ERROR = 3,
        IGNORED = 4,
        AUTHERROR = 10
    }

    public class TerminService : BaseService
    {
        public TerminService(string connectionString) : base(connectionString)
        {
        }

        /// <summary>
        /// Rows are matched on location, appointment and patient together, so each patient of a
        /// group appointment is upserted separately.
        /// </summary>
        public async Task CreateOrUpdateAsync(Termin termin)
        {
            using (var context = GetContext())
            {
                Termin existing = await context.Termine.SingleOrDefaultAsync(item => item.StandortId == termin.StandortId && item.TerminId == termin.TerminId && item.PatientId == termin.PatientId);
                if (existing != null)
                {
                    termin.AutoId = existing.AutoId;
                    // SetValues copies every property, so without this the stored send time, SmsId
                    // and Text would be replaced by whatever the incoming object holds.
                    if (termin.Beginn == existing.Beginn && termin.Mobil == existing.Mobil && termin.Status == existing.Status)
                    {
                        //Nur falls sich der Termin selber nicht geändert hat, die zusätzlichen Informationen übernehmen!
                        termin.Zeit = existing.Zeit;
                        termin.SmsId = existing.SmsId;
                        termin.Text = existing.Text;
                    }
                    // For a past appointment a row that already has a send time is left as is and
                    // nothing is saved; any other stored row is deleted.
                    if (termin.Beginn < DateTime.Now)
                    {
                        if (existing.Zeit.HasValue)
                            return;
                        context.Entry(existing).State = EntityState.Deleted;
                    }
                    else
                    {
                        context.Entry(existing).CurrentValues.SetValues(termin);
                        context.Entry(existing).State = EntityState.Modified;
                    }
                }
                else
                {
                    // Past appointments not yet stored are dropped.
                    if (termin.Beginn < DateTime.Now)
                        return;
                    context.Termine.Add(termin);
                }
                await context.SaveChangesAsync();
            }
        }

        /// <summary>
        /// Each started upsert still runs and saves on its own even if another fails; WhenAll then
        /// rethrows the failure.
        /// </summary>
        public async Task CreateOrUpdateAsync(IEnumerable<Termin> termine)
        {
            var tasks = new List<Task>();
            foreach (var termin in termine)
            {
                tasks.Add(CreateOrUpdateAsync(termin));
            }
            await Task.WhenAll(tasks);
        }

        /// <summary>
        /// The first element's Typ, StandortId and TerminId stand for the whole list.
        /// </summary>
        public async Task CreateOrUpdateGruppenterminAsync(IEnumerable<Termin> termine)
        {
            if (!termine.Any())
            {
                return;
            }
            var firstTermin = termine.First();
            // Unsent rows of the group are removed first so patients no longer in the list
            // disappear; sent rows survive and are matched again by the upserts that follow.
            if (firstTermin.Typ == (int)TerminTyp.GRUPPE)
            {
                //Gruppentermine müssen vorher gelöscht werden, damit Umbuchungen sauber verarbeitet werden
                await DeleteGruppeAsync(firstTermin.StandortId, firstTermin.TerminId);
            }

            var tasks = new List<Task>();
            foreach (var termin in termine)
            {
                tasks.Add(CreateOrUpdateAsync(termin));
            }
            await Task.WhenAll(tasks);
        }

        public async Task DeleteAsync(Termin termin)
        {
            using (var context = GetContext())
            {
                // Only location and appointment are matched, so when several patient rows share
                // the TerminId, SingleOrDefaultAsync throws.
                Termin existing = await context.Termine.SingleOrDefaultAsync(item => item.StandortId == termin.StandortId && item.TerminId == termin.TerminId);
                // Rows with Status above NEW, such as SENT or ERROR, are kept.
                if (existing != null && existing.Status <= (int)TerminStatus.NEW)
                {
                    context.Entry(existing).State = EntityState.Deleted;
                    await context.SaveChangesAsync();
                }
            }
        }

        public async Task DeleteAsync(IEnumerable<Termin> termine)
        {
            var tasks = new List<Task>();
            foreach (var termin in termine)
            {
                tasks.Add(DeleteAsync(termin));
            }
            await Task.WhenAll(tasks);
        }

        public async Task<int> DeleteGruppeAsync(int standortId, int terminId)
        {
            using (var context = GetContext())
            {
                // The batch DeleteAsync from EntityFramework.Extensions runs a set-based delete in
                // the database without loading rows and returns the number of rows removed; unlike
                // the other deletes there is no time filter here.
                return await context.Termine.Where(item => item.StandortId == standortId && item.TerminId == terminId && item.Status <= (int)TerminStatus.NEW).DeleteAsync();
            }
        }

        public async Task<int> DeleteKundeTermineAsync(int standortId)
        {
            //Nur ungesendete Termin löschen
            using (var context = GetContext())
            {
                return await context.Termine.Where(item => item.StandortId == standortId && item.Beginn >= DateTime.Now && item.Status <= (int)TerminStatus.NEW).DeleteAsync();
            }
        }
        public async Task<int> DeleteKundeEinzeltermineAsync(int standortId)
        {
            //Nur ungesendete Termin löschen
            using (var context = GetContext())
            {
                // Single appointments are every type other than GRUPPE;
                // DeleteKundeGruppentermineAsync deletes the complementary set.
                return await context.Termine.Where(item => item.StandortId == standortId && item.Typ != (int)TerminTyp.GRUPPE && item.Beginn >= DateTime.Now && item.Status <= (int)TerminStatus.NEW).DeleteAsync();
            }
        }
        public async Task<int> DeleteKundeGruppentermineAsync(int standortId)
        {
            //Nur ungesendete Termin löschen
            using (var context = GetContext())
            {
                return await context.Termine.Where(item => item.StandortId == standortId && item.Typ == (int)TerminTyp.GRUPPE && item.Beginn >= DateTime.Now && item.Status <= (int)TerminStatus.NEW).DeleteAsync();
            }
        }
        public async Task<int> DeletePatientTermineAsync(int standortId, int patientId)
        {
            //Nur ungesendete Termin löschen
            using (var context = GetContext())
            {
                return await context.Termine.Where(item => item.StandortId == standortId && item.PatientId == patientId && item.Beginn >= DateTime.Now && item.Status <= (int)TerminStatus.NEW).DeleteAsync();
            }
        }
        public async Task<int> DeletePatientEinzeltermineAsync(int standortId, int patientId)
        {
            //Nur ungesendete Termin löschen
            using (var context = GetContext())
            {
                return await context.Termine.Where(item => item.StandortId == standortId && item.PatientId == patientId && item.Typ != (int)TerminTyp.GRUPPE && item.Beginn >= DateTime.Now && item.Status <= (int)TerminStatus.NEW).DeleteAsync();
            }
        }
        public async Task<int> DeletePatientGruppentermineAsync(int standortId, int patientId)
        {
            //Nur ungesendete Termin löschen
            using (var context = GetContext())
            {
                return await context.Termine.Where(item => item.StandortId == standortId && item.PatientId == patientId && item.Typ == (int)TerminTyp.GRUPPE && item.Beginn >= DateTime.Now && item.Status <= (int)TerminStatus.NEW).DeleteAsync();
            }
        }

        /// <summary>
        /// One captured instant is used for both bounds; example: Beginn 12 Mar 10:00 and Sollzeit
        /// 10 Mar 10:00 is returned at 11 Mar 08:00 but not after 12 Mar 10:00.
        /// </summary>
        public IList<Termin> GetNew()
        {
            using (var context = GetContext())
            {
                DateTime now = DateTime.Now;
                return context.Termine.Where(item => item.Status == (int)TerminStatus.NEW && item.Beginn > now && item.Sollzeit <= now).ToList();
            }
        }

        public async Task<IList<Termin>> GetByStandortAsync(int standortId)
        {
            using (var context = GetContext())
            {
                return await context.Termine.Where(item => item.StandortId == standortId).ToListAsync();
            }
        }
        /// <summary>
        /// maxVersion is a rowversion written as a decimal ulong; empty or null returns all rows of
        /// the location, past ones included, while a non-numeric value makes ulong.Parse throw.
        /// </summary>
        public async Task<IList<Termin>> GetNewerByStandortAsync(int standort, string maxVersion)
        {
            ulong version;
            if (string.IsNullOrEmpty(maxVersion))
            {
                return await GetByStandortAsync(standort);
            }
            version = ulong.Parse(maxVersion);
            // Converted back to bytes so the query compares against the Version column;
            // Compare(...) > 0 becomes a greater-than in SQL.
            var rowVersion = (Byte[])(Timestamp)version;
            using (var context = GetContext())
            {
                // Only rows written after the given version with Beginn still ahead are returned;
                // the caller can pass the highest Version it has seen next time.
                return await context.Termine.Where(item => item.Version.Compare(rowVersion) > 0 && item.StandortId == standort && item.Beginn > DateTime.Now).ToListAsync();
            }
        }

        /// <summary>
        /// Every column is written from the given object; because Version is a Timestamp, EF checks
        /// it on save and SaveChanges throws DbUpdateConcurrencyException if the row changed since
        /// it was read.
        /// </summary>
        public void Update(Termin termin)
        {
            using (var context = GetContext())
            {
                context.Termine.Attach(termin);
                context.Entry(termin).State = EntityState.Modified;
                context.SaveChanges();
            }
        }
        public async Task UpdateMobilAsync(Termin termin)
        {
            using (var context = GetContext())
            {
                // Set-based update that writes only Mobil on every future row of this patient at
                // this location, without loading the rows.
                await context.Termine.Where(item => item.StandortId == termin.StandortId && item.PatientId == termin.PatientId && item.Beginn >= DateTime.Now).UpdateAsync(item => new Termin { Mobil = termin.Mobil });
            }
        }
    }
}
