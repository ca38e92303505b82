/*
 * Creates or updates one Kunde per location, and reads it back by location. When the lead time
 * changes, the Sollzeit of that location's future unsent Termine is recalculated in the same save,
 * so settings and planned send times change together.
 */
using SmsDb.DataAccess;
using System.Data.Entity;
using SmsDb.DataAccess.Entities;
using System.Threading.Tasks;
using System;
using System.Linq;

namespace SmsDb.Services
{
    public class KundeService : BaseService
    {
        public KundeService(string connectionString) : base(connectionString)
        {
        }

        public async Task CreateOrUpdateAsync(Kunde kunde)
        {
            using (var context = GetContext())
            {
                // SingleOrDefaultAsync throws if more than one Kunde shares the StandortId.
                var existing = await context.Kunden.SingleOrDefaultAsync(item => item.StandortId == kunde.StandortId);
                if (existing != null)
                {
                    // Only a changed lead time triggers recalculation; rows with Status NONE or
                    // NEW and Beginn from now on are affected, already sent ones keep their time.
                    if (kunde.SMSVorlauf != existing.SMSVorlauf)
                    {
                        DateTime now = DateTime.Now;
                        var termine = await context.Termine.Where(item => item.StandortId == kunde.StandortId && item.Status <= (int)TerminStatus.NEW && item.Beginn >= now).ToListAsync();
                        foreach (var termin in termine)
                        {
                            // Example: Beginn 10 Mar 09:00 with lead time 2 gives Sollzeit 8 Mar
                            // 09:00.
                            termin.Sollzeit = termin.Beginn.AddDays(- kunde.SMSVorlauf.Value);
                        }

                    }
                    // Setting the stored key first keeps SetValues from overwriting the key of the
                    // tracked row with the incoming object's value.
                    kunde.AutoId = existing.AutoId;
                    context.Entry(existing).CurrentValues.SetValues(kunde);
                    context.Entry(existing).State = EntityState.Modified;
                }
                else
                {
                    context.Kunden.Add(kunde);
                }
                // A single SaveChanges commits the Kunde and any recalculated Termine together.
                await context.SaveChangesAsync();
            }
        }

        /// <summary>
        /// The returned entity is detached, since the context is disposed before the caller uses
        /// it.
        /// </summary>
        public Kunde GetByStandort(int id)
        {
            using (var context = GetContext())
            {
                return context.Kunden.Where(item => item.StandortId == id).SingleOrDefault();
            }
        }
        public async Task<Kunde> GetByStandortAsync(int id)
        {
            using (var context = GetContext())
            {
                return await context.Kunden.Where(item => item.StandortId == id).SingleOrDefaultAsync();
            }
        }
    }
}
