/*
 * Turns appointments from the web service into Termin rows and passes most other calls straight to
 * the Termin repository. CreateOrUpdateAppointment expands one appointment into a row per task and
 * resource and matches them against the stored rows of the same appointment. It fills in staff
 * member, service, room, device, patient and order, and writes each row through
 * CreateOrUpdateTermin. That method also stores group rows and, unless initializing, recalculates
 * the linked order and raises the events. Stored rows no longer delivered are written as deleted.
 * The send-side methods update the rows' sync state, and InitializeTermine walks the ids in
 * blocks.
 */
using OfflineDb.Models;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using TelteVex.Exceptions;
using TelteVex.Helpers;
using TelteVex.Repositories;
using System;
using System.Collections.Generic;
using System.Linq;

namespace TelteVex.Services
{
    /// <summary>
    /// Service für Termine.
    /// </summary>
    public class TerminService : ITerminService
    {
        public delegate void RefreshAuftragHandler();

        public delegate void TerminHandler(Termin termin);

        /// <summary>
        /// Raised after an order was recalculated and sent on.
        /// </summary>
        public event RefreshAuftragHandler RefreshAuftragTask;

        /// <summary>
        /// Raised when the sync state of a Termin changed, so its calendar cell can be redrawn.
        /// </summary>
        public event TerminHandler RefreshEvent;

        /// <summary>
        /// Raised for every Termin written from the web service (for the SMS reminders).
        /// </summary>
        public event TerminHandler TerminEvent;

        private readonly Anmeldung _anmeldung;
        /// <summary>
        /// Handles every read and write of Termin, group and order rows, and finds free rooms and
        /// devices.
        /// </summary>
        private readonly ITerminRepository _repository;
        private readonly IAuswahlRepository _auswahlRepository;
        private readonly IGruppeRepository _gruppeRepository;
        private readonly ILeistungRepository _leistungRepository;
        private readonly IMitarbeiterRepository _mitarbeiterRepository;
        private readonly IPatientRepository _patientRepository;

        /// <summary>
        /// Links a new patient appointment to the patient's open order.
        /// </summary>
        private readonly bool _automapAuftrag;

        public TerminService(
            Anmeldung anmeldung,
            ITerminRepository repository,
            IAuswahlRepository auswahlRepository,
            IGruppeRepository gruppeRepository,
            ILeistungRepository leistungRepository,
            IMitarbeiterRepository mitarbeiterRepository,
            IPatientRepository patientRepository,
            bool automapAuftrag)
        {
            _anmeldung = anmeldung;
            _repository = repository;
            _auswahlRepository = auswahlRepository;
            _gruppeRepository = gruppeRepository;
            _leistungRepository = leistungRepository;
            _mitarbeiterRepository = mitarbeiterRepository;
            _patientRepository = patientRepository;
            _automapAuftrag = automapAuftrag;
        }

        /// <summary>
        /// Schreibt einen Termin des Webservice: eine Zeile je Arbeitsschritt und Ressource.
        /// Zeilen des Termins, die der Webservice nicht mehr liefert, werden gelöscht.
        /// </summary>
        public void CreateOrUpdateAppointment(AppointmentModel appointment, bool initializing = false)
        {
            // All stored rows of the appointment, deleted ones included, so a row deleted earlier
            // is reused when its task or resource comes back.
            var existingTermine = _repository.GetByAppointmentId(appointment.AppointmentId);
            var tasks = appointment.AppointmentTasks ?? new List<AppointmentTaskModel>();
            // Deleted contacts are dropped up front; for an appointment that is not a group
            // appointment, only the first remaining contact becomes the patient.
            var contacts = (appointment.AppointmentContacts ?? new List<AppointmentContactModel>()).Where(item => !item.IsDeleted).ToList();

            Patient patient = null;
            // Group appointments get no patient on the row, since their participants go to the
            // group rows. An unknown contact aborts the whole appointment before anything is
            // written.
            if (!appointment.IsGroupAppointment && contacts.Count > 0)
            {
                patient = _patientRepository.GetByContactId(contacts[0].ContactId);
                if (patient == null)
                {
                    throw new InvalidAppointmentException("Appointment " + appointment.Id + ": Kontakt " + contacts[0].ContactId + " unbekannt.", appointment);
                }
            }

            // Example: a status of "terminiert" becomes TERMINIERT, a null status becomes
            // TERMINIERT, and a deleted appointment is GELOESCHT whatever its status.
            var status = appointment.IsDeleted ? "GELOESCHT" : (appointment.Status ?? "TERMINIERT").ToUpper();
            // Collects each stored row once it is matched, so two resources of one task never
            // claim the same row; stored rows that stay out of it are deleted at the end.
            var handled = new List<Termin>();
            foreach (var task in tasks)
            {
                var resources = task.AppointmentTaskResources ?? new List<AppointmentTaskResourceModel>();
                foreach (var resource in resources)
                {
                    // An unknown resource throws mid-loop, and rows already written for earlier
                    // resources stay written, since each row is saved on its own.
                    var mitarbeiter = _mitarbeiterRepository.GetByResourceId(resource.ResourceId);
                    if (mitarbeiter == null)
                    {
                        throw new InvalidAppointmentException("Appointment " + appointment.Id + ": Resource " + resource.ResourceId + " unbekannt.", appointment);
                    }

                    // Prefers the row of the same task and staff member, then any unclaimed row of
                    // the task, which then takes the new staff member, and otherwise a new row. A
                    // task moved from resource A to B reuses A's row for B.
                    var termin = existingTermine.FirstOrDefault(item => item.AppointmentTaskId == task.AppointmentTaskId && item.MitarbeiterId == mitarbeiter.Id && !handled.Contains(item))
                        ?? existingTermine.FirstOrDefault(item => item.AppointmentTaskId == task.AppointmentTaskId && !handled.Contains(item))
                        ?? new Termin();
                    handled.Add(termin);

                    // Id 0 marks a row not stored yet; Typ and Sms are only set on such rows.
                    var isNew = termin.Id == 0;
                    var deleted = appointment.IsDeleted || task.IsDeleted || resource.IsDeleted;
                    termin.TerminId = appointment.AppointmentId;
                    termin.AppointmentId = appointment.Id;
                    termin.AppointmentTaskId = task.AppointmentTaskId;
                    termin.TaskId = task.TaskId;
                    termin.ResourceId = resource.ResourceId;
                    // The most specific time wins: resource, then task, then appointment,
                    // converted to local time.
                    termin.Beginn = (resource.BeginDateTime ?? task.BeginDateTime ?? appointment.BeginDateTime).LocalDateTime;
                    termin.Ende = (resource.EndDateTime ?? task.EndDateTime ?? appointment.EndDateTime).LocalDateTime;
                    // Whole minutes, truncated: 10:00 to 10:45:30 gives 45.
                    termin.Dauer = (int)termin.Ende.Subtract(termin.Beginn).TotalMinutes;
                    termin.Status = deleted ? "GELOESCHT" : status;
                    termin.Deleted = deleted ? 1 : 0;
                    termin.Passiv = task.IsPassive;
                    termin.Hausbesuch = appointment.IsHomeVisit;
                    termin.Videobehandlung = appointment.IsRemote;
                    termin.RecurrenceId = appointment.RecurrenceId;
                    termin.IsRecurrenceException = appointment.IsRecurrenceException;
                    termin.Nummer = task.PrescriptionCount;
                    termin.AuftragAnzahl = task.PrescriptionTotal;
                    // Only the first line of the text goes to the web service, so a stored text
                    // that starts with the description keeps its further lines.
                    if (termin.Text == null || appointment.Description == null || !termin.Text.StartsWith(appointment.Description))
                    {
                        termin.Text = appointment.Description;
                    }
                    if (isNew)
                    {
                        // Chosen only for new rows: a group appointment gives 4, otherwise a
                        // patient gives 1, otherwise more than one resource on the task gives 5,
                        // else 3. An order found further down changes it to 2.
                        termin.Typ = appointment.IsGroupAppointment ? 4 : patient != null ? 1 : resources.Count > 1 ? 5 : 3;
                    }

                    termin.MitarbeiterId = mitarbeiter.Id;
                    termin.MitarbeiterKurz = mitarbeiter.Kurz;

                    var leistung = task.TaskId != null ? _leistungRepository.GetByTaskId(task.TaskId.Value) : null;
                    termin.LeistungId = leistung?.Id;
                    // Without a known service the task name is shown, and LeistungId and Farbe are
                    // cleared.
                    termin.LeistungKurz = leistung != null ? leistung.Kurz : task.TaskName;
                    termin.Farbe = leistung?.Farbe;

                    // Room and device are only searched while the row has none, so an assigned one
                    // stays on update. Home visits use the service's home-visit groups, and the
                    // search uses the times and Dauer set above.
                    if (leistung != null && termin.RaumId == null)
                    {
                        var raumgruppeId = appointment.IsHomeVisit ? leistung.HausbesuchRaumgruppeId : leistung.RaumgruppeId;
                        var raum = raumgruppeId != null ? _repository.GetRaum(termin, raumgruppeId.Value, termin.Dauer) : null;
                        termin.RaumId = raum?.Id;
                        termin.RaumKurz = raum?.Kurz;
                    }
                    if (leistung != null && termin.GeraetId == null)
                    {
                        var geraetegruppeId = appointment.IsHomeVisit ? leistung.HausbesuchGeraetegruppeId : leistung.GeraetegruppeId;
                        var geraet = geraetegruppeId != null ? _repository.GetGeraet(termin, geraetegruppeId.Value, termin.Dauer) : null;
                        termin.GeraetId = geraet?.Id;
                        termin.GeraetKurz = geraet?.Kurz;
                    }

                    termin.ContactId = patient?.ContactId;
                    termin.PatientId = patient?.Id;
                    termin.PatientNachname = patient?.Nachname;
                    termin.PatientVorname = patient?.Vorname;
                    termin.PatientGeburtsdatum = patient?.Geburtsdatum;
                    termin.PatientGeschlecht = patient?.Geschlecht;
                    // Sms is only set when the row is created and is never cleared here.
                    if (isNew && patient != null && patient.SmsEinzel == true)
                    {
                        termin.Sms = 1;
                    }

                    // An order is only looked up for live patient rows that have none; a hit links
                    // the latest open order begun by the row's start and sets Typ to 2.
                    if (_automapAuftrag && patient != null && termin.AuftragId == null && !deleted)
                    {
                        var auftrag = _repository.GetAuftragByContact(patient.ContactId.Value, termin.Beginn);
                        if (auftrag != null)
                        {
                            termin.AuftragId = auftrag.Id;
                            termin.AuftragNummer = auftrag.Nummer;
                            termin.Typ = 2;
                        }
                    }

                    List<TerminGruppe> termineGruppe = null;
                    if (appointment.IsGroupAppointment)
                    {
                        // The description doubles as group name; when GetByName finds no group,
                        // GruppeId stays null.
                        termin.GruppeName = appointment.Description;
                        termin.GruppeId = _gruppeRepository.GetByName(appointment.Description)?.Id;
                        termineGruppe = GetGruppentermine(termin, appointment.AppointmentContacts, isNew);
                    }

                    // Set last so it replaces whatever state the stored row had; the repository
                    // compares this value with 0 when deciding whether a locally changed row may
                    // be overwritten.
                    termin.Modified = (int)Modification.SkipForReplication;
                    // init is passed as null, so rows from the web service trigger no day
                    // re-initialisation.
                    CreateOrUpdateTermin(termin, termineGruppe, null, initializing);
                }
            }

            // Rows of the appointment that the web service no longer lists are deleted.
            foreach (var termin in existingTermine.Where(item => !handled.Contains(item) && item.Deleted == 0))
            {
                termin.Status = "GELOESCHT";
                termin.Deleted = 1;
                termin.Modified = (int)Modification.SkipForReplication;
                // No group rows are passed, so group rows of the deleted row stay as they are.
                CreateOrUpdateTermin(termin, null, null, initializing);
            }
        }

        /// <summary>
        /// Schreibt einen Termin; außer beim Initialisieren wird sein Auftrag neu berechnet und
        /// der Termin gemeldet.
        /// </summary>
        public void CreateOrUpdateTermin(Termin termin, List<TerminGruppe> termineGruppe = null, bool? init = null, bool initializing = false)
        {
            // The row is saved first, so a new row has its Id before the group rows take it over.
            _repository.CreateOrUpdate(termin, init);
            if (termineGruppe != null)
            {
                _repository.CreateOrUpdateGruppentermine(termin, termineGruppe);
            }
            // While initializing, orders are not recalculated and no event is raised.
            if (initializing)
            {
                return;
            }
            // Every write of a linked row recalculates its order, deletions included.
            if (termin.AuftragId != null)
            {
                _repository.UpdateAuftrag(termin.AuftragId.Value);
                RefreshAuftragTask?.Invoke();
            }
            // TerminEvent is raised before RefreshEvent.
            TerminEvent?.Invoke(termin);
            RefreshEvent?.Invoke(termin);
        }

        /// <summary>
        /// Löscht die Termine; sie werden als gelöscht an den Webservice gesendet.
        /// </summary>
        public void DeleteAppointments(List<Guid> guids)
        {
            foreach (var guid in guids)
            {
                // GetByGuid returns only live rows, so rows already deleted are not written again.
                // Each row goes through CreateOrUpdateTermin on its own, with its own transaction,
                // order recalculation and events.
                foreach (var termin in _repository.GetByGuid(guid))
                {
                    termin.Status = "GELOESCHT";
                    termin.Deleted = 1;
                    termin.Modified = (int)Modification.Delete;
                    CreateOrUpdateTermin(termin);
                }
            }
        }

        public IList<Termin> GetAppointmentByGuid(Guid id)
        {
            return _repository.GetByGuid(id);
        }

        /// <summary>
        /// Alle Zeilen eines Termins, eine je Arbeitsschritt und Ressource, auch die gelöschten.
        /// </summary>
        public IList<Termin> GetAppointmentByGuidWithResources(Guid id)
        {
            return _repository.GetByAppointmentId(id);
        }

        public Auftrag GetAuftragById(int id)
        {
            return _repository.GetAuftragById(id);
        }

        public IList<TerminGruppe> GetGruppentermine(Termin termin)
        {
            return _repository.GetGruppentermine(termin);
        }

        public int GetMaxTerminId()
        {
            return _repository.GetMaxId();
        }

        public Termin GetTerminByAppointmentTaskId(Guid id)
        {
            return _repository.GetByAppointmentTaskId(id);
        }

        public IList<Termin> GetTermine(Modification modified = Modification.None, int minId = 0, int maxId = 0)
        {
            return _repository.GetModified(modified, minId, maxId);
        }

        public IList<Termin> GetTermineByDate(DateTime beginn, DateTime ende)
        {
            return _repository.GetByDate(beginn, ende);
        }

        /// <summary>
        /// Initialisiert die Termine in Blöcken von 1000 Ids; Termine der Mitarbeiter ohne
        /// Ressource bleiben außen vor.
        /// </summary>
        public void InitializeTermine(DateTime? startDate)
        {
            // Staff members returned by GetAllIgnored are left out of every block.
            var ignoreMitarbeiter = _mitarbeiterRepository.GetAllIgnored().Select(mitarbeiter => mitarbeiter.Id).ToList();
            var maxTerminId = GetMaxTerminId();
            // Starts at 1 because the repository reads a minId of 0 as no lower bound.
            var minId = 1;
            // Example with BLOCKSIZE 1000 and a highest id of 2500: blocks 1 to 1000, 1001 to 2000
            // and 2001 to 2500, then minId 3001 ends the loop. An empty table gives 0 as highest
            // id, so no block runs.
            var maxId = Math.Min(Constants.BLOCKSIZE, maxTerminId);
            while (minId <= maxId)
            {
                Console.WriteLine("Initialisiere Termine... " + maxId);
                _repository.Initialize(startDate, minId, maxId, ignoreMitarbeiter);
                minId += Constants.BLOCKSIZE;
                maxId = Math.Min(maxId + Constants.BLOCKSIZE, maxTerminId);
            }
        }

        public void ResolveTerminError(Guid id)
        {
            _repository.ResolveError(id);
        }

        public void SetAppointmentIgnored(Guid id, bool setSent = false)
        {
            // Every row, deleted ones included, is set one at a time, each in its own context.
            foreach (var termin in _repository.GetByAppointmentId(id))
            {
                _repository.SetIgnored(termin, setSent);
            }
        }

        /// <summary>
        /// Markiert die Zeilen des Termins als gesendet. Eine Zeile, die nach dem Zeitstempel des
        /// gesendeten Termins geändert wurde, bleibt geändert; dann wird die Id des Termins am
        /// Webservice geliefert.
        /// </summary>
        public int? SetAppointmentSent(Guid id, DateTime timestamp)
        {
            int? changedId = null;
            foreach (var termin in _repository.GetByAppointmentId(id))
            {
                // A row saved after the send started keeps its modified state and is skipped. The
                // AppointmentId of the first such row is returned, and later ones do not replace
                // it; for example, a send begun at 10:00 skips a row saved at 10:01.
                if (termin.Timestamp > timestamp)
                {
                    changedId = changedId ?? termin.AppointmentId;
                    continue;
                }
                _repository.SetSent(termin.Id);
                // The loaded copy is updated by hand because SetSent changed its own fresh copy,
                // so RefreshEvent receives the current sync state.
                termin.SyncStatus = (int)SyncStatus.Sent;
                termin.SyncSent = DateTime.Now;
                RefreshEvent?.Invoke(termin);
            }
            return changedId;
        }

        public void SetTermineModifiedByMitarbeiter(Mitarbeiter mitarbeiter, DateTime beginn, Modification modified = Modification.None)
        {
            _repository.SetModifiedByMitarbeiter(mitarbeiter, beginn, modified);
        }

        public void SetTerminIgnored(Termin termin)
        {
            _repository.SetIgnored(termin);
        }

        /// <summary>
        /// Sendet die Termine erneut an den Webservice.
        /// </summary>
        public void UpdateAppointments(List<Guid> guids)
        {
            foreach (var guid in guids)
            {
                // Each GUID sets Update on all rows of that appointment, deleted ones included.
                _repository.SetModified(guid);
            }
        }

        public void UpdateTerminAppointmentId(Termin termin, int appointmentId)
        {
            _repository.UpdateAppointmentId(termin, appointmentId);
        }

        public void UpdateTerminId(Termin termin, Guid terminId)
        {
            _repository.UpdateTerminId(termin, terminId);
        }

        /// <summary>
        /// Die Teilnehmer eines Gruppentermins: zugesagt = TERMINIERT, abgesagt = ABGESAGT,
        /// offen = RESERVIERT. Kontakte ohne Patienten bleiben außen vor.
        /// </summary>
        private List<TerminGruppe> GetGruppentermine(Termin termin, List<AppointmentContactModel> contacts, bool isNew)
        {
            // A new Termin has no stored group rows to look up.
            var existing = isNew ? new List<TerminGruppe>() : _repository.GetGruppentermine(termin);
            var result = new List<TerminGruppe>();
            foreach (var contact in contacts ?? new List<AppointmentContactModel>())
            {
                // Deleted contacts and contacts without a patient get no group row, so they
                // disappear when CreateOrUpdateGruppentermine replaces the rows.
                var patient = contact.IsDeleted ? null : _patientRepository.GetByContactId(contact.ContactId);
                if (patient == null)
                {
                    continue;
                }
                // MandantId is kept from the stored group row of the same patient, or 0 for a
                // patient new to the group; a deleted Termin gives every participant its own
                // status instead of their answer.
                result.Add(new TerminGruppe
                {
                    MandantId = existing.FirstOrDefault(item => item.PatientId == patient.Id)?.MandantId ?? 0,
                    Status = termin.Deleted == 1 ? termin.Status : contact.Attend == true ? "TERMINIERT" : contact.Attend == false ? "ABGESAGT" : "RESERVIERT",
                    Beginn = termin.Beginn,
                    Ende = termin.Ende,
                    GruppeId = termin.GruppeId,
                    GruppeName = termin.GruppeName,
                    PatientId = patient.Id,
                    PatientNachname = patient.Nachname,
                    PatientVorname = patient.Vorname,
                    PatientGeburtsdatum = patient.Geburtsdatum,
                    PatientGeschlecht = patient.Geschlecht,
                    LeistungId = termin.LeistungId,
                    LeistungKurz = termin.LeistungKurz,
                    MitarbeiterId = termin.MitarbeiterId,
                    MitarbeiterKurz = termin.MitarbeiterKurz,
                    RaumId = termin.RaumId,
                    RaumKurz = termin.RaumKurz,
                    GeraetId = termin.GeraetId,
                    GeraetKurz = termin.GeraetKurz,
                    Deleted = termin.Deleted,
                    Modified = termin.Modified
                });
            }
            return result;
        }
    }
}
