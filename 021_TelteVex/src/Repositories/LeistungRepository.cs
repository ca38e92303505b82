/*
 * Stores and reads Leistung records for one Anmeldung, opening a fresh context from GetContext in
 * every method and disposing it before returning. CreateOrUpdate matches an incoming record to a
 * stored row by Id, then by LeistungId, then by Kurz. It keeps several locally held settings from
 * the stored row, and when Kurz changes it copies the new value into every dependent table by bulk
 * update. The integer Modified column carries a sync state: Initialize, SetModified, ResetModified
 * and ResolveError write it, and GetModified filters on it. UpdateTaskId links a row to a task
 * number, which the matching and ResetModified later rely on.
 */
using EntityFramework.Extensions;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using MoreLinq;
using System;
using System.Collections.Generic;
using System.Data.Entity;
using System.Linq;

namespace TelteVex.Repositories
{
    public class LeistungRepository : BaseRepository, ILeistungRepository
    {
        /// <summary>
        /// Only its Id is used, stamped onto every record passed to CreateOrUpdate.
        /// </summary>
        private Anmeldung _anmeldung;

        #region constructors

        public LeistungRepository(Anmeldung anmeldung)
        {
            _anmeldung = anmeldung;
        }

        #endregion

        #region methods

        public void CreateOrUpdate(Leistung leistung)
        {
            using (var context = GetContext())
            {
                // Set before any matching, so the caller's object is changed even when the method
                // returns early below.
                leistung.AnmeldungId = _anmeldung.Id;

                Leistung existingLeistung = null;

                // A positive Id means the caller already holds the database key; otherwise the
                // match is searched by LeistungId and then by Kurz.
                if (leistung.Id > 0)
                {
                    existingLeistung = context.Leistungen.SingleOrDefault(item => item.Id == leistung.Id);
                }
                else {
                    // Rows with status "D" are skipped unless they still carry a TaskId;
                    // SingleOrDefault throws if more than one row qualifies.
                    existingLeistung = context.Leistungen.SingleOrDefault(item => item.LeistungId == leistung.LeistungId && (item.Status != "D" || item.TaskId.HasValue));

                    if (existingLeistung == null)
                    {
                        // Fallback by Kurz among non-deleted rows that either have no TaskId or
                        // have Dauer 0; FirstOrDefault takes the first if several match.
                        existingLeistung = context.Leistungen.FirstOrDefault(item => item.Kurz == leistung.Kurz && item.Status != "D" && (item.TaskId.HasValue == false || item.Dauer == 0));
                    }
                }

                if (existingLeistung == null)
                {
                    // A deletion for a record that was never stored is dropped without writing
                    // anything.
                    if (leistung.Status == "D")
                    {
                        return;
                    }
                    else
                    {
                        leistung.Modified = (int)Modification.None;
                    }
                }

                using (System.Data.Entity.DbContextTransaction transaction = context.Database.BeginTransaction())
                {
                    try
                    {
                        // For an existing row this is replaced again below.
                        leistung.Timestamp = DateTime.Now;

                        if (existingLeistung != null)
                        {
                            leistung.Id = existingLeistung.Id;

                            // A row without a TaskId keeps its stored Timestamp; a row with one
                            // gets the current time.
                            leistung.Timestamp = existingLeistung.TaskId == null ? existingLeistung.Timestamp : DateTime.Now;

                            // Since && binds tighter than ||, the stored flags are kept when the
                            // incoming record sets neither flag, or when "either flag true" is the
                            // same on both sides. Example: stored Vorbereitung true, incoming
                            // Nachbereitung true and Vorbereitung false gives true on both sides,
                            // so the stored flags win. Only a change in that combined value lets
                            // the incoming flags through.
                            if ((!leistung.Vorbereitung.HasValue) && (!leistung.Nachbereitung.HasValue) ||
                                ((leistung.Vorbereitung.HasValue && leistung.Vorbereitung.Value) || (leistung.Nachbereitung.HasValue && leistung.Nachbereitung.Value)) == ((existingLeistung.Vorbereitung.HasValue && existingLeistung.Vorbereitung.Value) || (existingLeistung.Nachbereitung.HasValue && existingLeistung.Nachbereitung.Value)))
                            {
                                leistung.Vorbereitung = existingLeistung.Vorbereitung;
                                leistung.Nachbereitung = existingLeistung.Nachbereitung;
                            }

                            // These fields always come from the stored row, so values supplied by
                            // the caller are ignored for an update.
                            leistung.Einmalig = existingLeistung.Einmalig;
                            leistung.Hausbesuch = existingLeistung.Hausbesuch;
                            leistung.Farbe = existingLeistung.Farbe;
                            leistung.Farbname = existingLeistung.Farbname;
                            leistung.FarbeKopieren = existingLeistung.FarbeKopieren;
                            leistung.BerufsgruppeId = existingLeistung.BerufsgruppeId;
                            leistung.QualifikationId = existingLeistung.QualifikationId;
                            leistung.RaumgruppeId = existingLeistung.RaumgruppeId;
                            leistung.GeraetegruppeId = existingLeistung.GeraetegruppeId;
                            leistung.HausbesuchRaumgruppeId = existingLeistung.HausbesuchRaumgruppeId;
                            leistung.HausbesuchGeraetegruppeId = existingLeistung.HausbesuchGeraetegruppeId;

                            // A deleted record loses its task link, so later TaskId lookups no
                            // longer find it.
                            if (leistung.Status == "D")
                            {
                                leistung.TaskId = null;
                            }

                            // Captured before SetValues overwrites Kurz, so the rename can be
                            // detected.
                            var kurz = existingLeistung.Kurz;

                            // Copies every scalar property of the incoming object onto the tracked
                            // row; Id was set to the stored Id above, so the key stays the same.
                            context.Entry(existingLeistung).CurrentValues.SetValues(leistung);

                            // Marks every property as changed, so SaveChanges writes the whole
                            // row.
                            context.Entry(existingLeistung).State = System.Data.Entity.EntityState.Modified;

                            // These bulk updates from EntityFramework.Extensions run in the
                            // database at once, not through SaveChanges, and copy the new Kurz
                            // into each table row that references this Leistung Id.
                            if (leistung.Kurz != kurz)
                            {
                                context.AuftragLeistungen.Where(item => item.LeistungId == leistung.Id).Update(item => new AuftragLeistung() { LeistungKurz = leistung.Kurz });
                                context.LeistungsgruppeLeistungen.Where(item => item.LeistungId == leistung.Id).Update(item => new LeistungsgruppeLeistung() { LeistungKurz = leistung.Kurz });
                                context.Kalenderspalten.Where(item => item.LeistungId == leistung.Id).Update(item => new Kalenderspalte { LeistungKurz = leistung.Kurz });
                                context.LeistungMitarbeiter.Where(item => item.LeistungId == leistung.Id).Update(item => new LeistungMitarbeiter { LeistungKurz = leistung.Kurz });
                                context.LeistungRaeume.Where(item => item.LeistungId == leistung.Id).Update(item => new LeistungRaum { LeistungKurz = leistung.Kurz });
                                context.LeistungGeraete.Where(item => item.LeistungId == leistung.Id).Update(item => new LeistungGeraet { LeistungKurz = leistung.Kurz });
                                context.Serien.Where(item => item.LeistungId == leistung.Id).Update(item => new Serie { LeistungKurz = leistung.Kurz });
                                context.TarifLeistungen.Where(item => item.LeistungId == leistung.Id).Update(item => new TarifLeistung { LeistungKurz = leistung.Kurz });
                                // Only appointments with Deleted other than 1 are renamed, and
                                // each also gets NoTrigger set to 1.
                                context.Termine.Where(item => item.LeistungId == leistung.Id && item.Deleted != 1).Update(item => new Termin { LeistungKurz = leistung.Kurz, NoTrigger = 1 });
                            }
                        }
                        else
                        {
                            // New rows always start with these values, whatever the caller passed.
                            leistung.Einmalig = 0;
                            leistung.Hausbesuch = false;
                            leistung.Timestamp = DateTime.Now;

                            context.Leistungen.Add(leistung);
                        }

                        // Writes the tracked insert or update; the commit follows only when this
                        // succeeds.
                        context.SaveChanges();

                        transaction.Commit();
                    }
                    catch (Exception)
                    {
                        // Any failure rolls back and rethrows the original exception to the
                        // caller.
                        transaction.Rollback();
                        throw;
                    }
                }
            }
        }

        public IList<Leistung> GetAll()
        {
            using (var context = GetContext())
            {
                // Includes rows with status "D"; the list is materialized before the context is
                // disposed.
                return context.Leistungen.ToList();
            }
        }

        public Leistung GetByGuid(Guid id)
        {
            using (var context = GetContext())
            {
                // Several rows can share a GUID; sorting by Status puts an "A" row ahead of a "D"
                // row.
                return context.Leistungen.Where(leistung => leistung.LeistungId == id).OrderBy(leistung => leistung.Status).FirstOrDefault();
            }
        }

        public Leistung GetByGuidOrKurz(Guid id, string kurz)
        {
            using (var context = GetContext())
            {
                var leistung = context.Leistungen.Where(item => item.LeistungId == id).OrderBy(item => item.Status).FirstOrDefault();

                // Kurz is used only when no row has the GUID. Unlike GetByKurz, this search also
                // returns deleted rows.
                if(leistung == null)
                {
                    leistung = context.Leistungen.Where(item => item.Kurz == kurz).OrderBy(item => item.Status).FirstOrDefault();
                }

                return leistung;
            }
        }

        public Leistung GetById(int id)
        {
            using (var context = GetContext())
            {
                // Returns null when no row has this Id.
                return context.Leistungen.Where(leistung => leistung.Id == id).SingleOrDefault();
            }
        }

        public Leistung GetByKurz(String kurz)
        {
            using (var context = GetContext())
            {
                // Deleted rows are excluded; if several active rows share Kurz, the first one is
                // returned.
                return context.Leistungen.Where(leistung => leistung.Kurz == kurz && leistung.Status != "D").FirstOrDefault();
            }
        }

        public Leistung GetByTaskId(int id)
        {
            using (var context = GetContext())
            {
                // Deleted rows are not filtered out here.
                return context.Leistungen.Where(leistung => leistung.TaskId == id).FirstOrDefault();
            }
        }

        public IList<Leistungsgruppe> GetLeistungsgruppenByLeistung(int id)
        {
            using (var context = GetContext())
            {
                // Returns only groups with status A that are linked to this Leistung Id; a group
                // linked by two link rows appears twice.
                return context.Leistungsgruppen
                    .Join(context.LeistungsgruppeLeistungen,
                         leistungsgruppe => leistungsgruppe.Id,
                         leistungsgruppeLeistung => leistungsgruppeLeistung.LeistungsgruppeId,
                         (leistungsgruppe, leistungsgruppeLeistung) => new { leistungsgruppe, leistungsgruppeLeistung })
                    .Where(leistungsgruppe => leistungsgruppe.leistungsgruppeLeistung.LeistungId == id && leistungsgruppe.leistungsgruppe.Status == Enums.Status.A.ToString())
                    .Select(leistungsgruppe => leistungsgruppe.leistungsgruppe).ToList();
            }
        }

        public IList<Leistung> GetModified(Modification modified = Modification.None)
        {
            using (var context = GetContext())
            {
                // Compares the integer enum values, so the default None returns every row whose
                // value is at least None's.
                return context.Leistungen.Where(leistung => leistung.Modified >= (int)modified).ToList();
            }
        }

        public void Initialize()
        {
            using (var context = GetContext())
            {
                // The bulk update executes directly in the database; the following SaveChanges has
                // no tracked changes to write.
                context.Leistungen.Where(item => item.Status != "D").Update(item => new Leistung { Modified = (int)Modification.New });
                context.SaveChanges();
            }
        }

        public void ResetModified(int taskId)
        {
            using (var context = GetContext())
            {
                // SingleOrDefault throws if two rows share the TaskId; an unknown TaskId is
                // ignored.
                var leistung = context.Leistungen.SingleOrDefault(item => item.TaskId == taskId);

                if (leistung != null)
                {
                    leistung.Modified = (int)Modification.Committed;
                    context.SaveChanges();
                }
            }
        }

        public void ResolveError(Guid id)
        {
            using (var context = GetContext())
            {
                // Marks every row with this GUID, including deleted ones.
                foreach (var leistung in context.Leistungen.Where(item => item.LeistungId == id))
                {
                    leistung.Modified = (int)Modification.Resolved;
                }

                context.SaveChanges();
            }
        }

        public void SetModified(int id, Modification modified)
        {
            using (var context = GetContext())
            {
                // An unknown Id is silently ignored.
                var leistung = context.Leistungen.SingleOrDefault(item => item.Id == id);

                if (leistung != null)
                {
                    leistung.Modified = (int)modified;
                    context.SaveChanges();
                }
            }
        }

        public void UpdateTaskId(Leistung leistung, int taskId)
        {
            using (var context = GetContext())
            {
                // Attaching in the unchanged state lets the TaskId assignment below be detected as
                // the only change, so only that column is written; the caller's object also
                // receives the new TaskId.
                context.Leistungen.Attach(leistung);

                leistung.TaskId = taskId;

                context.SaveChanges();
            }
        }
        #endregion
    }
}
