/*
 * Stores and looks up Mitarbeiter rows through Entity Framework, opening and disposing a new
 * context from GetContext in every method. CreateOrUpdate matches an incoming record against a
 * stored row by Id, by MitarbeiterId or by Kurz. It keeps the locally owned fields of the stored
 * row, skips the write when the Resource fields are unchanged, and saves inside a transaction. The
 * Modified column holds an integer Modification value. Initialize, SetModified, ResetModified,
 * ResolveError and UpdateResourceId set it, and GetModified filters on it with a greater-or-equal
 * test.
 */
using System;
using System.Data.Entity;
using System.Linq;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using EntityFramework.Extensions;
using System.Collections.Generic;

namespace TelteVex.Repositories
{
    public class MitarbeiterRepository : BaseRepository, IMitarbeiterRepository
	{
        /// <summary>
        /// Set only by the constructor; its Id is stamped as AnmeldungId onto every record passed
        /// to CreateOrUpdate.
        /// </summary>
        private Anmeldung _anmeldung;

        /// <summary>
		/// Creates a new instance of the <see cref="MitarbeiterRepository"/> class.
		/// </summary>
		/// <param name="anmeldung">The anmeldung</param>
        public MitarbeiterRepository(Anmeldung anmeldung)
		{
            _anmeldung = anmeldung;
        }

        /// <summary>
        /// CreateOrUpdate a mitarbeiter from the oms
        /// </summary>
        /// <param name="mitarbeiter">The mitarbeiter</param>
        public void CreateOrUpdate(Mitarbeiter mitarbeiter)
        {
            using (var dataContext = GetContext())
            {
                // This runs before the lookup and the no-change check, so the caller's object is
                // altered even when the method returns early.
                mitarbeiter.AnmeldungId = _anmeldung.Id;

                // get existing mitarbeiter
                Mitarbeiter existingMitarbeiter = null;
                // A positive Id means the caller already knows the row key. SingleOrDefault throws
                // if the query matches more than one row.
                if (mitarbeiter.Id > 0)
                {
                    existingMitarbeiter = dataContext.Mitarbeiter.SingleOrDefault(item => item.Id == mitarbeiter.Id);
                }
                else
                {
                    // Matches on MitarbeiterId only among rows that are active ("A") or already
                    // linked to a ResourceId. If two such rows share the MitarbeiterId,
                    // SingleOrDefault throws.
                    existingMitarbeiter = dataContext.Mitarbeiter.SingleOrDefault(item => item.MitarbeiterId == mitarbeiter.MitarbeiterId && (item.Status == "A" || item.ResourceId != null));
                    if (existingMitarbeiter == null)
                    {
                        // The fallback by Kurz only considers active rows with no ResourceId.
                        // FirstOrDefault returns one of them without error when several match.
                        existingMitarbeiter = dataContext.Mitarbeiter.FirstOrDefault(item => item.Kurz == mitarbeiter.Kurz && item.Status == "A" && item.ResourceId == null);
                    }
                }

                // if no changes, do not store the data
                if (existingMitarbeiter != null && mitarbeiter.MitarbeiterId == existingMitarbeiter.MitarbeiterId)
                {
                    // Only the three Resource fields are compared, so other differences in the
                    // incoming record are not stored when these match. A row found by Kurz with a
                    // different MitarbeiterId never takes this early return. Example: a stored row
                    // with ResourceId 5 and equal names, plus an incoming record with ResourceId
                    // 5, returns here.
                    if (mitarbeiter.ResourceId == existingMitarbeiter.ResourceId && mitarbeiter.ResourceShortName == existingMitarbeiter.ResourceShortName && mitarbeiter.ResourceName == existingMitarbeiter.ResourceName)
                    {
                        return;
                    }
                }

                // The transaction only covers the write; the lookups above run before it starts.
                using (var dbContextTransaction = dataContext.Database.BeginTransaction())
                {
                    try
                    {
                        // update existing mitarbeiter
                        if (existingMitarbeiter != null)
                        {
                            // Copying the key means SetValues keeps the stored primary key instead
                            // of overwriting it with the incoming 0.
                            mitarbeiter.Id = existingMitarbeiter.Id;
                            // The stored Timestamp is kept while the row has no ResourceId. Once
                            // it has one, the Timestamp is set to the current local time.
                            if (existingMitarbeiter.ResourceId == null) // kann nicht via OMS geändert werden
                            {
                                mitarbeiter.Timestamp = existingMitarbeiter.Timestamp;
                            }
                            else
                            {
                                mitarbeiter.Timestamp = DateTime.Now; // lokale änderungen
                            }

                            // The incoming Kurz is only accepted when the ResourceId is unchanged.
                            // Example: stored ResourceId null and incoming ResourceId 7 means the
                            // stored Kurz is kept.
                            if (mitarbeiter.ResourceId != existingMitarbeiter.ResourceId)
                            {
                                mitarbeiter.Kurz = existingMitarbeiter.Kurz; // kann nicht via OMS geändert werden
                            }

                            // These fields always come from the stored row, so on update the
                            // incoming values for them are discarded.
                            mitarbeiter.Name = existingMitarbeiter.Name; // kann nicht via OMS geändert werden
                            mitarbeiter.Nachname = existingMitarbeiter.Nachname; // kann nicht via OMS geändert werden
                            mitarbeiter.Vorname = existingMitarbeiter.Vorname; // kann nicht via OMS geändert werden
                            mitarbeiter.Takt = existingMitarbeiter.Takt; // kann nicht via OMS geändert werden
                            mitarbeiter.Text = existingMitarbeiter.Text; // kann nicht via OMS geändert werden
                            mitarbeiter.RaumId = existingMitarbeiter.RaumId; // kann nicht via OMS geändert werden
                            mitarbeiter.Status = existingMitarbeiter.Status; // kann nicht via OMS geändert werden
                            // The Status comes from the stored row, so a row that is not active,
                            // for example "D", has its Resource link cleared whatever the incoming
                            // record carries.
                            if (mitarbeiter.Status != "A")
                            {
                                mitarbeiter.ResourceId = null;
                                mitarbeiter.ResourceShortName = null;
                                mitarbeiter.ResourceName = null;
                            }

                            // SetValues copies the scalar properties of the incoming object onto
                            // the tracked entity. Marking the entry Modified then makes
                            // SaveChanges write every column.
                            dataContext.Entry(existingMitarbeiter).CurrentValues.SetValues(mitarbeiter);
                            dataContext.Entry(existingMitarbeiter).State = System.Data.Entity.EntityState.Modified;
                        }
                        else
                        {
                            // A new row takes all fields from the incoming record as given,
                            // including its Status, and gets the current local time.
                            mitarbeiter.Timestamp = DateTime.Now;
                            dataContext.Mitarbeiter.Add(mitarbeiter);
                        }

                        dataContext.SaveChanges();
                        dbContextTransaction.Commit();
                    }
                    catch (Exception)
                    {
                        // The transaction is rolled back and the original exception is rethrown to
                        // the caller.
                        dbContextTransaction.Rollback();
                        throw;
                    }
                }
            }
        }

        /// <summary>
        /// GetAll mitarbeiter
        /// </summary>
        /// <returns>The mitarbeiter list</returns>
        public IList<Mitarbeiter> GetAll()
        {
            using (var dataContext = GetContext())
            {
                // The whole table is loaded, with no filter on AnmeldungId or Status.
                return dataContext.Mitarbeiter.ToList();
            }
        }

        /// <summary>
        /// GetAll ignored mitarbeiter
        /// </summary>
        /// <returns>The mitarbeiter list</returns>
        public IList<Mitarbeiter> GetAllIgnored()
        {
            using (var dataContext = GetContext())
            {
                // "Ignored" here means any row without a ResourceId, whatever its Status.
                return dataContext.Mitarbeiter.Where(item => item.ResourceId.HasValue == false).ToList();
            }
        }

        /// <summary>
        /// GetByGuid mitarbeiter
        /// </summary>
        /// <param name="id">The id</param>
        /// <returns>The mitarbeiter</returns>
        public Mitarbeiter GetByGuid(Guid id)
        {
            using (var dataContext = GetContext())
            {
                // The filter already limits Status to "A", so the OrderBy does not change which
                // row can be returned. The method returns null when no active row has the Guid.
                return dataContext.Mitarbeiter.Where(mitarbeiter => mitarbeiter.MitarbeiterId == id && mitarbeiter.Status == "A").OrderBy(item => item.Status).FirstOrDefault();
            }
        }

        /// <summary>
        /// GetByGuid mitarbeiter
        /// </summary>
        /// <param name="id">The id</param>
        /// <returns>The mitarbeiter</returns>
        public Mitarbeiter GetByGuidOrKurz(Guid id, string kurz)
        {
            using (var dataContext = GetContext())
            {
                // Ordering by Status ascending puts a Status of "A" ahead of "D", so an active row
                // is returned first when both exist.
                var mitarbeiter = dataContext.Mitarbeiter.Where(item => item.MitarbeiterId == id).OrderBy(item => item.Status).FirstOrDefault();
                if (mitarbeiter == null)
                {
                    // The Kurz lookup runs only when no row of any Status has the Guid.
                    mitarbeiter = dataContext.Mitarbeiter.Where(item => item.Kurz == kurz).OrderBy(item => item.Status).FirstOrDefault();
                }

                return mitarbeiter;
            }
        }

        /// <summary>
        /// GetById mitarbeiter
        /// </summary>
        /// <param name="id">The id</param>
        /// <returns>The mitarbeiter</returns>
        public Mitarbeiter GetById(int id)
        {
            using (var dataContext = GetContext())
            {
                return dataContext.Mitarbeiter.Where(mitarbeiter => mitarbeiter.Id == id).FirstOrDefault();
            }
        }

        /// <summary>
        /// GetByResourceId mitarbeiter
        /// </summary>
        /// <param name="id">The id</param>
        /// <returns>The mitarbeiter</returns>
        public Mitarbeiter GetByResourceId(int id)
        {
            using (var dataContext = GetContext())
            {
                // Uses the same Status ordering to prefer the active row when several rows share a
                // ResourceId.
                return dataContext.Mitarbeiter.Where(mitarbeiter => mitarbeiter.ResourceId == id).OrderBy(item => item.Status).FirstOrDefault();
            }
        }

        /// <summary>
        /// GetByKurz mitarbeiter
        /// </summary>
        /// <param name="kurz">The kurz</param>
        /// <returns>The mitarbeiter</returns>
        public Mitarbeiter GetByKurz(string kurz)
        {
            using (var dataContext = GetContext())
            {
                return dataContext.Mitarbeiter.Where(mitarbeiter => mitarbeiter.Kurz == kurz).OrderBy(item => item.Status).FirstOrDefault();
            }
        }

        /// <summary>
        /// GetModified mitarbeiter
        /// </summary>
        /// <param name="modified">The modification state</param>
        /// <returns>The mitarbeiter list</returns>
        public IList<Mitarbeiter> GetModified(Modification modified = Modification.None)
        {
            using (var dataContext = GetContext())
            {
                // The test compares the stored integer against the numeric value of the
                // Modification member. Which states are included therefore depends on the order of
                // the enum values.
                var items = dataContext.Mitarbeiter.Where(mitarbeiter => mitarbeiter.Modified >= (int)modified);
                return items.ToList();
            }
        }

        /// <summary>
        /// Initializes the mitarbeiter.
        /// </summary>
        public void Initialize()
        {
            using (var dataContext = GetContext())
            {
                // Update from EntityFramework.Extensions runs a set-based UPDATE without loading
                // the entities. Rows with Status "D" keep their current Modified value.
                dataContext.Mitarbeiter.Where(item => item.Status != "D").Update(item => new Mitarbeiter { Modified = (int)Modification.New, });
                dataContext.SaveChanges();
            }
        }

        /// <summary>
        /// ResetModified
        /// </summary>
        /// <param name="resourceId">The mitarbeiter resourceId</param>
        public void ResetModified(int resourceId)
        {
            using (var dataContext = GetContext())
            {
                // SingleOrDefault throws if several rows share the resourceId. If no row matches,
                // nothing is changed.
                var mitarbeiter = dataContext.Mitarbeiter.SingleOrDefault(item => item.ResourceId == resourceId);
                if (mitarbeiter != null)
                {
                    mitarbeiter.Modified = (int)Modification.Committed;
                    dataContext.SaveChanges();
                }
            }
        }

        /// <summary>
        /// ResolveError
        /// </summary>
        /// <param name="id">The mitarbeiter id</param>
        public void ResolveError(Guid id)
        {
            using (var dataContext = GetContext())
            {
                // Every row with this MitarbeiterId is marked Resolved, whatever its Status, and
                // all of them are saved in one SaveChanges call.
                var mitarbeiterList = dataContext.Mitarbeiter.Where(item => item.MitarbeiterId == id);
                foreach (var mitarbeiter in mitarbeiterList)
                {
                    mitarbeiter.Modified = (int)Modification.Resolved;
                }

                dataContext.SaveChanges();
            }
        }

        /// <summary>
        /// SetModified mitarbeiter
        /// </summary>
        /// <param name="id">The mitarbeiter id</param>
        /// <param name="modified">The modification state</param>
        public void SetModified(int id, Modification modified)
        {
            using (var dataContext = GetContext())
            {
                // An unknown id is ignored without error.
                var mitarbeiter = dataContext.Mitarbeiter.SingleOrDefault(item => item.Id == id);
                if (mitarbeiter != null)
                {
                    mitarbeiter.Modified = (int)modified;
                    dataContext.SaveChanges();
                }
            }
        }

        /// <summary>
        /// UpdateResourceId
        /// </summary>
        /// <param name="mitarbeiter">The mitarbeiter</param>
        /// <param name="resourceId">The resourceId</param>
        /// <param name="shortName">The shortName</param>
        /// <param name="name">The name</param>
        public void UpdateResourceId(Mitarbeiter mitarbeiter, int resourceId, string shortName, string name)
        {
            using (var dataContext = GetContext())
            {
                // Attach makes the context track the object as unchanged, so only the assignments
                // that follow are detected and written. If they ran before Attach, they would not
                // be saved. The caller's object is modified in place.
                dataContext.Mitarbeiter.Attach(mitarbeiter);

                mitarbeiter.ResourceId = resourceId;
                mitarbeiter.ResourceShortName = shortName;
                mitarbeiter.ResourceName = name;
                mitarbeiter.Modified = (int)Modification.Committed;
                dataContext.SaveChanges();
            }
        }
    }
}
