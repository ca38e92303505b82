/*
 * Reads and writes the Termin rows of one login through Entity Framework, and each method opens
 * and disposes its own context. CreateOrUpdate stamps the login's user data on the row. It then
 * writes the row, a protocol entry and, when asked, the day re-initialisation of staff member,
 * room and device inside one transaction. The small state changes go through Change, which loads
 * the matching rows, applies a delegate, sets NoTrigger and saves them together. Initialize and
 * SetModifiedByMitarbeiter instead use the EntityFramework.Extensions batch Update, which runs one
 * statement without loading rows. UpdateAuftrag recalculates an order by stored procedure and
 * hands the loaded order to each client in _mandanten with the same IK.
 */
using System;
using System.Collections.Generic;
using System.Data.Entity;
using System.Data.Entity.Core.Objects;
using System.Linq;
using EntityFramework.Extensions;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using TelteVex.Exceptions;
using TelteVex.Interface;

namespace TelteVex.Repositories
{
    /// <summary>
    /// Repository for appointments (Termine) of one login. Every public method opens its own
    /// context, so returned entities are detached. Rows written here carry TER_NOTRIGGER = 1, so
    /// the table's triggers do not mark them as changed locally again; every write is logged
    /// through PRC_INSERT_TERMIN_PROTOKOLL.
    /// </summary>
    public class TerminRepository : BaseRepository, ITerminRepository
    {
        /// <summary>
        /// Login whose Id, user id and short name CreateOrUpdate writes onto every row; its Id,
        /// short name and time also go to the stored procedures and the protocol entry.
        /// </summary>
        private Anmeldung _anmeldung;

        /// <summary>
        /// Clients that UpdateAuftrag hands a recalculated order to; only those whose IK equals the
        /// IK of the order's Mandant are called.
        /// </summary>
        private IList<StarkePraxisMandant> _mandanten;

        /// <summary>
        /// When true, CreateOrUpdate refuses to overwrite a stored row whose Modified is above zero
        /// with an incoming row whose Modified is zero or below.
        /// </summary>
        private bool _detectTerminChange;

        public TerminRepository(Anmeldung anmeldung, IList<StarkePraxisMandant> mandanten, bool detectTerminChange)
        {
            _anmeldung = anmeldung;
            _mandanten = mandanten;
            _detectTerminChange = detectTerminChange;
        }

        /// <summary>
        /// Only rows with the Temp flag set are deleted, so the non-temporary rows of the same
        /// appointment stay; when nothing matches, SaveChanges writes nothing.
        /// </summary>
        public void Cleanup(Guid id)
        {
            using (var context = GetContext())
            {
                // Temporary rows of the appointment are removed.
                context.Termine.RemoveRange(context.Termine.Where(item => item.TerminId == id && item.Temp));
                context.SaveChanges();
            }
        }

        /// <summary>
        /// Inserts or updates a Termin matched by Id. With detectTerminChange an update of a row
        /// that was changed locally after it was last sent throws TerminChangedException. init
        /// true rebuilds the day's free times of its staff member, room and device.
        /// </summary>
        public void CreateOrUpdate(Termin termin, bool? init = null)
        {
            using (var context = GetContext())
            {
                termin.AnmeldungId = _anmeldung.Id;
                termin.BenutzerId = _anmeldung.BenutzerId;
                termin.BenutzerKurz = _anmeldung.BenutzerKurz;
                // Local time of this write; TerminService.SetAppointmentSent later compares it
                // with the time a send started, to find rows changed in between.
                termin.Timestamp = DateTime.Now;
                termin.NoTrigger = 1;

                // An Id of 0 or below skips the lookup and the row is added as new; a positive Id
                // that matches no stored row is also handed to Add.
                var existingTermin = termin.Id > 0 ? context.Termine.SingleOrDefault(item => item.Id == termin.Id) : null;
                // Example with detection on: stored Modified 2 and incoming Modified 0 throws
                // before anything is written, while incoming Modified 1, or a stored 0, lets the
                // write go ahead.
                if (existingTermin != null && _detectTerminChange && existingTermin.Modified > 0 && termin.Modified <= 0)
                {
                    throw new TerminChangedException("Termin " + existingTermin.Id + " wurde in TelteVex geändert.", existingTermin);
                }
                // The copy holds the stored values because SetValues below overwrites
                // existingTermin. It is the state before the write: null is taken as a new row,
                // and its Beginn date shows whether the old day must be re-initialised too.
                var before = Termin.DeepClone(existingTermin);

                // The row, its protocol entry and the day re-initialisation are committed
                // together; any exception rolls all of them back and is rethrown to the caller.
                using (var dbContextTransaction = context.Database.BeginTransaction())
                {
                    try
                    {
                        if (existingTermin != null)
                        {
                            // SetValues copies the scalar values of the incoming object onto the
                            // tracked row, so the tracked entity is what gets saved, not the
                            // caller's object.
                            context.Entry(existingTermin).CurrentValues.SetValues(termin);
                        }
                        else
                        {
                            // The caller's object itself becomes tracked here, so values the store
                            // produces on SaveChanges end up in it before Protokoll reads
                            // termin.Id.
                            context.Termine.Add(termin);
                        }
                        context.SaveChanges();

                        // Protocol flag 1 is written for an insert and 4 for an update.
                        Protokoll(context, termin, before == null ? 1 : 4);
                        if (init == true)
                        {
                            InitTag(context, termin);
                            // When the update moved the Termin to another day, the old day is
                            // re-initialised from the stored values as well, with the old staff
                            // member, room and device. For example, a move from Monday to Tuesday
                            // re-initialises both days.
                            if (before != null && before.Beginn.Date != termin.Beginn.Date)
                            {
                                InitTag(context, before);
                            }
                        }
                        dbContextTransaction.Commit();
                    }
                    catch (Exception)
                    {
                        dbContextTransaction.Rollback();
                        throw;
                    }
                }
            }
        }

        /// <summary>
        /// Replaces the group rows of the Termin with the given ones.
        /// </summary>
        public void CreateOrUpdateGruppentermine(Termin termin, List<TerminGruppe> termineGruppe, Termin existingTermin = null)
        {
            using (var context = GetContext())
            {
                // With existingTermin the old group rows are found under its Id while the new ones
                // get termin.Id, so they can move from one Termin to another; without it both ids
                // are the same.
                var id = existingTermin != null ? existingTermin.Id : termin.Id;
                // Removal and inserts are written by one SaveChanges; an empty list leaves the
                // Termin without group rows.
                context.TermineGruppe.RemoveRange(context.TermineGruppe.Where(item => item.Id == id));
                foreach (var terminGruppe in termineGruppe)
                {
                    // The Id of a group row holds the Id of its Termin, which is how
                    // GetGruppentermine finds them again.
                    terminGruppe.Id = termin.Id;
                    terminGruppe.AnmeldungId = _anmeldung.Id;
                    terminGruppe.Timestamp = DateTime.Now;
                    context.TermineGruppe.Add(terminGruppe);
                }
                context.SaveChanges();
            }
        }

        public IList<Termin> GetAll(int count = 0)
        {
            using (var context = GetContext())
            {
                // Highest ids come first; a count of 0 or less returns every row, otherwise only
                // the count rows with the highest ids.
                var termine = context.Termine.OrderByDescending(item => item.Id).AsQueryable();
                if (count > 0)
                {
                    termine = termine.Take(count);
                }
                return termine.ToList();
            }
        }

        public int GetAllCount()
        {
            using (var context = GetContext())
            {
                return context.Termine.Count();
            }
        }

        /// <summary>
        /// The open order of the patient with the given contact id that had started by the given
        /// date; the latest one wins.
        /// </summary>
        public Auftrag GetAuftragByContact(int id, DateTimeOffset datum)
        {
            using (var context = GetContext())
            {
                // DateTimeOffset.DateTime drops the offset, so only the clock time as given is
                // compared with the order's Datum.
                var date = datum.DateTime;
                // The order must have status A, Offen null or above zero, and Datum null or not
                // after the date. Among those, the one with the latest Datum is returned, or null
                // when none fits.
                return context.Auftraege
                    .Join(context.Patienten, auftrag => auftrag.PatientId, patient => patient.Id, (auftrag, patient) => new { auftrag, patient })
                    .Where(item => item.patient.ContactId == id && item.auftrag.Status == "A" && (item.auftrag.Offen == null || item.auftrag.Offen > 0) && (item.auftrag.Datum == null || item.auftrag.Datum <= date))
                    .Select(item => item.auftrag)
                    .OrderByDescending(auftrag => auftrag.Datum)
                    .FirstOrDefault();
            }
        }

        public Auftrag GetAuftragById(int id)
        {
            using (var context = GetContext())
            {
                return context.Auftraege.Where(auftrag => auftrag.Id == id).FirstOrDefault();
            }
        }

        /// <summary>
        /// Every row of the appointment, deleted ones included, in order of their start.
        /// </summary>
        public IList<Termin> GetByAppointmentId(Guid id)
        {
            using (var context = GetContext())
            {
                // ThenBy Id fixes the order of rows with the same start, and so decides which row
                // FirstOrDefault picks in TerminService.CreateOrUpdateAppointment when several
                // match.
                return context.Termine.Where(termin => termin.TerminId == id).OrderBy(termin => termin.Beginn).ThenBy(termin => termin.Id).ToList();
            }
        }

        public Termin GetByAppointmentTaskId(Guid id)
        {
            using (var context = GetContext())
            {
                // Ordering by Deleted puts a row with Deleted 0 ahead of deleted ones, so a live
                // row is returned when a task has several.
                return context.Termine.Where(termin => termin.AppointmentTaskId == id).OrderBy(termin => termin.Deleted).FirstOrDefault();
            }
        }

        public Termin GetByAppointmentTaskMitarbeiter(Guid atGuid, int mitarbeiterId)
        {
            using (var context = GetContext())
            {
                // Same preference for live rows as GetByAppointmentTaskId, narrowed to one staff
                // member.
                return context.Termine.Where(termin => termin.AppointmentTaskId == atGuid && termin.MitarbeiterId == mitarbeiterId).OrderBy(termin => termin.Deleted).FirstOrDefault();
            }
        }

        public IList<Termin> GetByDate(DateTime beginn, DateTime ende)
        {
            using (var context = GetContext())
            {
                // Overlap test: a row counts when it starts before ende and ends after beginn. For
                // a window of 10:00 to 11:00, 9:30 to 10:15 is included but 9:00 to 10:00 is not.
                return context.Termine.Where(termin => termin.Beginn < ende && termin.Ende > beginn && termin.Deleted == 0).OrderBy(termin => termin.Beginn).ToList();
            }
        }

        /// <summary>
        /// The rows of the appointment that are not deleted.
        /// </summary>
        public IList<Termin> GetByGuid(Guid id)
        {
            using (var context = GetContext())
            {
                return context.Termine.Where(termin => termin.TerminId == id && termin.Deleted == 0).OrderBy(termin => termin.Beginn).ToList();
            }
        }

        public IList<Termin> GetBesprechungByGuid(Guid id)
        {
            using (var context = GetContext())
            {
                // Matched by AppointmentTaskId rather than TerminId, and deleted rows are
                // included.
                return context.Termine.Where(termin => termin.AppointmentTaskId == id && termin.Typ == 5).ToList();
            }
        }

        /// <summary>
        /// Asks PRC_GET_TERMIN_GERAET for a free device of the group; null when there is none.
        /// </summary>
        public Geraet GetGeraet(Termin termin, int geraetegruppeId, int gesamtdauer = 0)
        {
            using (var context = GetContext())
            {
                // Output parameter that the procedure fills with the id of the chosen device.
                var gerId = new ObjectParameter("ger_id", typeof(int));
                context.prcGetTerminGeraet(_anmeldung.Id, termin.Beginn, termin.Ende, termin.LeistungId ?? 0, geraetegruppeId, gerId, termin.GeraetId ?? 0, false, gesamtdauer);
                // The as cast turns a DBNull or missing value into null. Because null > 0 is
                // false, no device is then loaded and null is returned.
                var id = gerId.Value as int?;
                return id > 0 ? context.Geraete.SingleOrDefault(geraet => geraet.Id == id.Value) : null;
            }
        }

        public IList<TerminGruppe> GetGruppentermine(Termin termin)
        {
            using (var context = GetContext())
            {
                return context.TermineGruppe.Where(item => item.Id == termin.Id).ToList();
            }
        }

        public int GetMaxId()
        {
            using (var context = GetContext())
            {
                // The cast to int? lets Max return null on an empty table, which becomes 0 instead
                // of an exception.
                return context.Termine.Max(termin => (int?)termin.Id) ?? 0;
            }
        }

        /// <summary>
        /// Rows whose state is at or above the given level; minId and maxId of 0 leave the id
        /// range open.
        /// </summary>
        public IList<Termin> GetModified(Modification modified = Modification.None, int minId = 0, int maxId = 0)
        {
            using (var context = GetContext())
            {
                // Example: level New with minId 1001 and maxId 2000 returns rows 1001 to 2000
                // whose Modified is at least the value of New, ordered by Id.
                return context.Termine
                    .Where(termin => termin.Modified >= (int)modified && (minId == 0 || termin.Id >= minId) && (maxId == 0 || termin.Id <= maxId))
                    .OrderBy(termin => termin.Id)
                    .ToList();
            }
        }

        public Termin GetNextTerminByLeistung(Leistung leistung)
        {
            using (var context = GetContext())
            {
                // Midnight of the current day, taken once, so appointments earlier today still
                // count as next.
                var today = DateTime.Today;
                return context.Termine.Where(termin => termin.LeistungId == leistung.Id && termin.Beginn >= today && termin.Deleted == 0).OrderBy(termin => termin.Beginn).FirstOrDefault();
            }
        }

        public Termin GetNextTerminByPatient(Patient patient)
        {
            using (var context = GetContext())
            {
                var today = DateTime.Today;
                return context.Termine.Where(termin => termin.PatientId == patient.Id && termin.Beginn >= today && termin.Deleted == 0).OrderBy(termin => termin.Beginn).FirstOrDefault();
            }
        }

        /// <summary>
        /// Asks PRC_GET_TERMIN_RAUM for a free room of the group; null when there is none.
        /// </summary>
        public Raum GetRaum(Termin termin, int raumgruppeId, int gesamtdauer = 0)
        {
            using (var context = GetContext())
            {
                // Works like GetGeraet: the procedure fills rau_id, and an id of null or 0 gives
                // null.
                var rauId = new ObjectParameter("rau_id", typeof(int));
                context.prcGetTerminRaum(_anmeldung.Id, termin.Beginn, termin.Ende, termin.LeistungId ?? 0, raumgruppeId, rauId, termin.RaumId ?? 0, false, gesamtdauer);
                var id = rauId.Value as int?;
                return id > 0 ? context.Raeume.SingleOrDefault(raum => raum.Id == id.Value) : null;
            }
        }

        /// <summary>
        /// Marks the rows from the start date on, with ids in the range and not of the listed staff
        /// members, as new; deleted rows keep their state.
        /// </summary>
        public void Initialize(DateTime? startDate, int minId, int maxId, IList<int> ignoreMitarbeiter)
        {
            using (var context = GetContext())
            {
                // A null list becomes an empty one so Contains can be translated to SQL; rows
                // without a staff member are never left out.
                var ignore = ignoreMitarbeiter ?? new List<int>();
                var termine = context.Termine.Where(item => item.Deleted == 0 && (minId == 0 || item.Id >= minId) && (maxId == 0 || item.Id <= maxId)
                    && (item.MitarbeiterId == null || !ignore.Contains(item.MitarbeiterId.Value)));
                if (startDate != null)
                {
                    var start = startDate.Value;
                    termine = termine.Where(item => item.Beginn >= start);
                }
                // The batch Update runs one UPDATE in the database right away, without loading the
                // rows or setting NoTrigger, so the following SaveChanges has no tracked changes
                // to write.
                termine.Update(item => new Termin { Modified = (int)Modification.New });
                context.SaveChanges();
            }
        }

        public void MarkPassive(Guid id)
        {
            // Every row of the task is affected, deleted ones included.
            Change(termin => termin.AppointmentTaskId == id, termin => termin.Passiv = true);
        }

        public void ResolveError(Guid id)
        {
            // Every row of the appointment is set to Resolved, whatever its current state.
            Change(termin => termin.TerminId == id, termin => termin.Modified = (int)Modification.Resolved);
        }

        public void SetDeletedByAppointmentTaskId(Guid id)
        {
            // The same three values that TerminService.DeleteAppointments sets, but written
            // through Change, so no protocol entry and no order recalculation follow.
            Change(termin => termin.AppointmentTaskId == id, termin =>
            {
                termin.Status = "GELOESCHT";
                termin.Deleted = 1;
                termin.Modified = (int)Modification.Delete;
            });
        }

        /// <summary>
        /// The row is not sent; with setSent it also counts as sent now.
        /// </summary>
        public void SetIgnored(Termin termin, bool setSent = false)
        {
            Change(item => item.Id == termin.Id, item =>
            {
                item.Modified = (int)Modification.Committed;
                item.SyncStatus = (int)SyncStatus.Ignored;
                // Without setSent, SyncSent keeps its earlier value.
                if (setSent)
                {
                    item.SyncSent = DateTime.Now;
                }
            });
        }

        public void SetModified(Guid id)
        {
            Change(termin => termin.TerminId == id, termin => termin.Modified = (int)Modification.Update);
        }

        public void SetModifiedByMitarbeiter(Mitarbeiter mitarbeiter, DateTime beginn, Modification modified = Modification.None)
        {
            using (var context = GetContext())
            {
                // Unlike Initialize, deleted rows are included and there is no id range; the batch
                // update runs as soon as Update is called.
                context.Termine.Where(termin => termin.MitarbeiterId == mitarbeiter.Id && termin.Beginn >= beginn).Update(termin => new Termin { Modified = (int)modified });
                context.SaveChanges();
            }
        }

        public void SetSent(int id)
        {
            Change(termin => termin.Id == id, termin =>
            {
                termin.Modified = (int)Modification.Committed;
                termin.SyncStatus = (int)SyncStatus.Sent;
                // DateTime.Now is local time, like the Timestamp that CreateOrUpdate writes.
                termin.SyncSent = DateTime.Now;
            });
        }

        public void SetUpdatedByAppointmentTaskId(Guid id)
        {
            Change(termin => termin.AppointmentTaskId == id, termin => termin.Modified = (int)Modification.Update);
        }

        public void UpdateAppointmentId(Termin termin, int? appointmentId)
        {
            // Every row sharing the TerminId gets the id, plus the row itself by Id; with a null
            // TerminId only that row. The caller's object is set afterwards because Change works
            // on freshly loaded copies.
            Change(item => item.Id == termin.Id || (termin.TerminId != null && item.TerminId == termin.TerminId), item => item.AppointmentId = appointmentId);
            termin.AppointmentId = appointmentId;
        }

        /// <summary>
        /// Recalculates the order through PRC_RECALC_AUFTRAG and sends it to the practice software
        /// of its client.
        /// </summary>
        public void UpdateAuftrag(int id)
        {
            Auftrag auftrag;
            using (var context = GetContext())
            {
                // The procedure runs before the order is read, so the order and its collections
                // come back with the recalculated values.
                context.prcRecalcAuftrag(_anmeldung.Id, id);
                // Every related collection the clients may use is loaded here, because the context
                // is disposed before the order is handed on.
                auftrag = context.Auftraege
                    .Include(item => item.Mandant)
                    .Include(item => item.Patient)
                    .Include(item => item.Tarif.TarifLeistungen)
                    .Include(item => item.AuftragLeistungen)
                    .Include(item => item.Termine)
                    .Include(item => item.TermineGruppe)
                    .SingleOrDefault(item => item.Id == id);
            }
            if (auftrag == null)
            {
                return;
            }
            // An order without Mandant goes to no client; when several clients share the IK, each
            // of them receives it.
            foreach (var mandant in _mandanten.Where(item => auftrag.Mandant != null && item.IK == auftrag.Mandant.IK))
            {
                mandant.UpdateAuftrag(auftrag);
            }
        }

        public void UpdateAuftragId(Termin termin, int auftragId)
        {
            Change(item => item.Id == termin.Id, item => item.AuftragId = auftragId);
            termin.AuftragId = auftragId;
        }

        /// <summary>
        /// Gives the appointment's rows the colour of their service.
        /// </summary>
        public void UpdateFarbe(Guid id)
        {
            using (var context = GetContext())
            {
                var termine = context.Termine.Where(termin => termin.TerminId == id && termin.LeistungId != null)
                    .Join(context.Leistungen, termin => termin.LeistungId, leistung => leistung.Id, (termin, leistung) => new { termin, leistung.Farbe });
                // ToList runs the join; the Termin entities come back tracked, so setting Farbe
                // and saving writes them. A null colour of the service clears the row's colour.
                foreach (var item in termine.ToList())
                {
                    item.termin.Farbe = item.Farbe;
                    item.termin.NoTrigger = 1;
                }
                context.SaveChanges();
            }
        }

        /// <summary>
        /// Throws InvalidTerminException when the row no longer exists.
        /// </summary>
        public void UpdateTerminId(Termin termin, Guid terminId)
        {
            using (var context = GetContext())
            {
                var existingTermin = context.Termine.SingleOrDefault(item => item.Id == termin.Id);
                if (existingTermin == null)
                {
                    throw new InvalidTerminException("Termin " + termin.Id + " nicht gefunden.", termin);
                }
                existingTermin.TerminId = terminId;
                existingTermin.NoTrigger = 1;
                context.SaveChanges();
                // The caller's object gets the new id only after the save has succeeded.
                termin.TerminId = terminId;
            }
        }

        /// <summary>
        /// Loads the matching rows into tracking, applies change and NoTrigger to each and saves
        /// them in one SaveChanges; when nothing matches, nothing is written. The predicate runs in
        /// the query, so it must translate to SQL.
        /// </summary>
        private void Change(System.Linq.Expressions.Expression<Func<Termin, bool>> predicate, Action<Termin> change)
        {
            using (var context = GetContext())
            {
                foreach (var termin in context.Termine.Where(predicate).ToList())
                {
                    change(termin);
                    termin.NoTrigger = 1;
                }
                context.SaveChanges();
            }
        }

        private void InitTag(DataContext context, Termin termin)
        {
            // Only the date part goes to the procedures, and each of staff member, room and device
            // is re-initialised only when the row has one.
            var datum = termin.Beginn.Date;
            if (termin.MitarbeiterId != null)
            {
                context.prcInitMitarbeiterTag(termin.MitarbeiterId.Value, datum);
            }
            if (termin.RaumId != null)
            {
                context.prcInitRaumTag(termin.RaumId.Value, datum);
            }
            if (termin.GeraetId != null)
            {
                context.prcInitGeraetTag(termin.GeraetId.Value, datum);
            }
        }

        private void Protokoll(DataContext context, Termin termin, int flags)
        {
            // The fifth argument is always null; the last one is false for a passive row and true
            // otherwise, Passiv null included.
            context.prcInsertTerminProtokoll(_anmeldung.BenutzerKurz, _anmeldung.Zeit, termin.Id, flags, null, termin.Status, termin.Typ, termin.Beginn, termin.Dauer,
                termin.AuftragId, termin.PatientId, termin.GruppeId, termin.LeistungsgruppeId, termin.LeistungId, termin.MitarbeiterId, termin.RaumId, termin.GeraetId,
                termin.SerieId, termin.Hausbesuch, termin.Passiv == true ? false : (bool?)true);
        }
    }
}
