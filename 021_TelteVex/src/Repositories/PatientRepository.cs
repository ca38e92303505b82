/*
 * Loads and saves patients through Entity Framework and keeps external practice clients in step
 * with each save. CreateOrUpdate stamps the patient with the login, saves it in a transaction, and
 * runs the anonymizing procedure when the patient newly becomes anonymous. After commit it tells
 * each client what happened, judged against a deep copy of the stored state taken before the
 * change. The Modified column carries sync state: Initialize marks rows New, GetModified selects
 * by level, and ResetModified, ResolveError and UpdateContactId move rows to Committed or
 * Resolved.
 */
using System;
using System.Collections.Generic;
using System.Data.Entity;
using System.Data.Entity.Infrastructure;
using System.Linq;
using EntityFramework.Extensions;
using OfflineDb.TransferObjects.Lookups;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using TelteVex.Exceptions;
using TelteVex.Helpers;
using TelteVex.Interface;

namespace TelteVex.Repositories
{
    /// <summary>
    /// Repository for patients of one login. Every public method opens its own context; patients
    /// come back with their addresses loaded. Changes are passed on to the practice software of
    /// every client given to the constructor.
    /// </summary>
    public class PatientRepository : BaseRepository, IPatientRepository
    {
        /// <summary>
        /// The login's Id and the save time are stamped on each saved patient; its Kurz and Zeit go
        /// to the anonymizing procedure.
        /// </summary>
        private Anmeldung _anmeldung;

        /// <summary>
        /// Every client in this list is told about each successful save, in list order.
        /// </summary>
        private IList<StarkePraxisMandant> _mandanten;

        public PatientRepository(Anmeldung anmeldung, IList<StarkePraxisMandant> mandanten)
        {
            _anmeldung = anmeldung;
            _mandanten = mandanten;
        }

        public LookupsModel Lookups { get; set; }

        /// <summary>
        /// Eager-loads each patient's PatientAdressen with their Adresse, so callers can read
        /// addresses after the context is disposed.
        /// </summary>
        private static IQueryable<Patient> Patienten(DataContext context)
        {
            return context.Patienten.Include(patient => patient.PatientAdressen.Select(patientAdresse => patientAdresse.Adresse));
        }

        public void CreateOrUpdate(Patient patient)
        {
            Patient before = null;
            using (var context = GetContext())
            {
                // These are set on the passed object first, so that SetValues below copies them
                // onto a stored row as well.
                patient.AnmeldungId = _anmeldung.Id;
                patient.Timestamp = DateTime.Now;

                Patient existingPatient = null;
                // An Id of 0 or less means new. A positive Id that matches no row also falls
                // through and is added as new.
                if (patient.Id > 0)
                {
                    existingPatient = Patienten(context).SingleOrDefault(item => item.Id == patient.Id);
                }
                // The copy is taken before SetValues changes the tracked entity. It stays null for
                // a new patient and later decides which client call is made.
                before = Patient.DeepClone(existingPatient);

                using (var dbContextTransaction = context.Database.BeginTransaction())
                {
                    try
                    {
                        if (existingPatient != null)
                        {
                            // SetValues copies only scalar properties; the address list is handled
                            // separately below, and any addresses after the first are not used.
                            context.Entry(existingPatient).CurrentValues.SetValues(patient);

                            // The first address given replaces the values of the first stored
                            // address, or is added when the patient has none.
                            var patientAdresse = patient.PatientAdressen?.FirstOrDefault();
                            var existingAdresse = existingPatient.PatientAdressen.OrderBy(item => item.Folge).FirstOrDefault();
                            if (patientAdresse != null && existingAdresse != null)
                            {
                                // Copying the stored key first keeps SetValues from trying to
                                // change the key of the tracked address.
                                patientAdresse.Adresse.Id = existingAdresse.Adresse.Id;
                                context.Entry(existingAdresse.Adresse).CurrentValues.SetValues(patientAdresse.Adresse);
                                // The link row's PatientName is kept equal to the patient's Name.
                                existingAdresse.PatientName = patient.Name;
                            }
                            else if (patientAdresse != null)
                            {
                                // Attaching the new link to the tracked patient lets SaveChanges
                                // insert it for that patient.
                                patientAdresse.Patient = existingPatient;
                                existingPatient.PatientAdressen.Add(patientAdresse);
                            }
                        }
                        else
                        {
                            // For a new patient the whole graph, addresses included, is added.
                            // patient.Id, read below for the procedure and the clients, is the
                            // value after SaveChanges.
                            context.Patienten.Add(patient);
                        }

                        // Saving before the procedure lets it see the new or changed row inside
                        // the same transaction.
                        context.SaveChanges();

                        // The procedure runs only on the change to anonymous; a patient that was
                        // already anonymous before is not processed again.
                        if (patient.Anonym && (before == null || !before.Anonym))
                        {
                            context.prcAnonymizePatient(_anmeldung.BenutzerKurz, _anmeldung.Zeit, existingPatient?.Id ?? patient.Id);
                        }

                        dbContextTransaction.Commit();
                    }
                    catch (DbUpdateException ex)
                    {
                        dbContextTransaction.Rollback();
                        throw new DuplicatePatientException(ex, patient);
                    }
                    catch (Exception)
                    {
                        dbContextTransaction.Rollback();
                        throw;
                    }
                }
            }

            // Clients are told only after the commit. The checks run in order: a new patient is
            // always an insert, even if anonymous or deleted. A patient that just became anonymous
            // is anonymized even if its status also turned to D.
            foreach (var mandant in _mandanten)
            {
                if (before == null)
                {
                    mandant.InsertPatient(patient);
                }
                else if (patient.Anonym && !before.Anonym)
                {
                    mandant.AnonymizePatient(patient, before);
                }
                else if (patient.Status == "D" && before.Status != "D")
                {
                    // DeletePatient gets only the state from before the change.
                    mandant.DeletePatient(before);
                }
                else
                {
                    // Any other save, including one that changed nothing, is sent as an update
                    // with both the new and the old state.
                    mandant.UpdatePatient(patient, before);
                }
            }
        }

        public IList<Patient> GetAll()
        {
            using (var context = GetContext())
            {
                // Returns every patient, whatever its status, sorted by Nachname.
                return Patienten(context).OrderBy(patient => patient.Nachname).ToList();
            }
        }

        public Patient GetByContactId(int id)
        {
            using (var context = GetContext())
            {
                // When several rows share the contact id, ordering by Status picks one; which
                // comes first depends on the status text, for example "A" before "D".
                return Patienten(context).Where(patient => patient.ContactId == id).OrderBy(patient => patient.Status).FirstOrDefault();
            }
        }

        public Patient GetByGuid(Guid id)
        {
            using (var context = GetContext())
            {
                return Patienten(context).Where(patient => patient.PatientId == id).OrderBy(patient => patient.Status).FirstOrDefault();
            }
        }

        /// <summary>
        /// The name and birth date are tried only when no patient has the guid; among namesakes
        /// the one whose status sorts first wins.
        /// </summary>
        public Patient GetByGuidOrName(Guid id, string nachname, string vorname, DateTime? geburtsdatum)
        {
            using (var context = GetContext())
            {
                var patient = Patienten(context).Where(item => item.PatientId == id).OrderBy(item => item.Status).FirstOrDefault();
                if (patient == null)
                {
                    // The name search needs an exact match of all three values and only considers
                    // patients not yet linked to a contact (ContactId null).
                    patient = Patienten(context)
                        .Where(item => item.Nachname == nachname && item.Vorname == vorname && item.Geburtsdatum == geburtsdatum && item.ContactId == null)
                        .OrderBy(item => item.Status)
                        .FirstOrDefault();
                }
                return patient;
            }
        }

        public Patient GetById(int id)
        {
            using (var context = GetContext())
            {
                // No ordering is needed, since Id identifies a single row.
                return Patienten(context).Where(patient => patient.Id == id).FirstOrDefault();
            }
        }

        public Patient GetByName(string name, DateTime? geburtsdatum)
        {
            using (var context = GetContext())
            {
                // Name and birth date must both match; ties among several matches are broken by
                // Status as in the other lookups.
                return Patienten(context).Where(patient => patient.Name == name && patient.Geburtsdatum == geburtsdatum).OrderBy(patient => patient.Status).FirstOrDefault();
            }
        }

        public int GetMaxId()
        {
            using (var context = GetContext())
            {
                // Casting to int? makes Max return null on an empty table, which becomes 0. A
                // non-nullable Max would throw there.
                return context.Patienten.Max(patient => (int?)patient.Id) ?? 0;
            }
        }

        /// <summary>
        /// Rows whose state is at or above the given level; minId and maxId of 0 leave the id
        /// range open.
        /// </summary>
        public IList<Patient> GetModified(Modification modified = Modification.None, int minId = 0, int maxId = 0)
        {
            using (var context = GetContext())
            {
                // Example: minId 5 with maxId 0 returns ids 5 and up, while both at 0 returns
                // every id that passes the Modified check.
                return Patienten(context)
                    .Where(patient => patient.Modified >= (int)modified && (minId == 0 || patient.Id >= minId) && (maxId == 0 || patient.Id <= maxId))
                    .OrderBy(patient => patient.Nachname)
                    .ToList();
            }
        }

        /// <summary>
        /// The mobile number of the first address, else its phone number when that is a mobile
        /// number, else null.
        /// </summary>
        public string GetSmsNumber(Patient patient)
        {
            // GetById reloads the patient, so only the stored addresses count, not those on the
            // passed object. A patient that is not found gives null.
            var adresse = GetById(patient.Id)?.PatientAdressen.OrderBy(item => item.Folge).FirstOrDefault()?.Adresse;
            if (adresse == null)
            {
                return null;
            }
            // Mobil wins over Telefon whenever both pass Format.IsMobileNumber.
            if (Format.IsMobileNumber(adresse.Mobil))
            {
                return adresse.Mobil;
            }
            return Format.IsMobileNumber(adresse.Telefon) ? adresse.Telefon : null;
        }

        public void Initialize(int minId = 0, int maxId = 0)
        {
            // minId and maxId limit the range as in GetModified. The Update extension writes the
            // matching rows without loading them into the context.
            using (var context = GetContext())
            {
                // Rows with status "D" keep their state.
                context.Patienten
                    .Where(item => item.Status != "D" && (minId == 0 || item.Id >= minId) && (maxId == 0 || item.Id <= maxId))
                    .Update(item => new Patient { Modified = (int)Modification.New });
                context.SaveChanges();
            }
        }

        public void ResetModified(int contactId)
        {
            using (var context = GetContext())
            {
                // SingleOrDefault throws if more than one patient carries the contact id. If none
                // does, nothing changes.
                var patient = context.Patienten.SingleOrDefault(item => item.ContactId == contactId);
                if (patient != null)
                {
                    patient.Modified = (int)Modification.Committed;
                    context.SaveChanges();
                }
            }
        }

        public void ResolveError(Guid id)
        {
            using (var context = GetContext())
            {
                // Every row with the guid is marked, not just one. If none matches, SaveChanges
                // has nothing to write.
                foreach (var patient in context.Patienten.Where(item => item.PatientId == id))
                {
                    patient.Modified = (int)Modification.Resolved;
                }
                context.SaveChanges();
            }
        }

        /// <summary>
        /// Linking a contact counts as committed, so the patient is not reported again as
        /// modified.
        /// </summary>
        public void UpdateContactId(Patient patient, int contactId)
        {
            using (var context = GetContext())
            {
                var entity = context.Patienten.SingleOrDefault(item => item.Id == patient.Id);
                if (entity != null)
                {
                    entity.ContactId = contactId;
                    entity.Modified = (int)Modification.Committed;
                    context.SaveChanges();
                }
                // The passed object is updated too, even when no stored row matched, so the
                // caller's copy shows the committed link.
                patient.ContactId = contactId;
                patient.Modified = (int)Modification.Committed;
            }
        }
    }
}
