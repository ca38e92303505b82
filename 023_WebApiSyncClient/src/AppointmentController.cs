/*
 * Runs a two-way sync between local Termin records and server AppointmentModel records. The
 * constructor loads stored Auswahl settings: per-Mitarbeiter reload flags and an optional start
 * date. Initialize prepares local Termine and performs a first download. SyncAppointments is the
 * main cycle: it marks requested reloads, collects modified Termine, groups them by a shared Guid,
 * builds one AppointmentModel per group, uploads these in shrinking packages, and then downloads
 * server changes newer than the stored MaxAppointmentVersion. The upload fills
 * _changedAppointmentIds, and the download that follows skips those ids, so within a cycle the
 * upload has to come first.
 */
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using TelteVex.Helpers;
using TelteVex.Services;
using System;
using System.Collections.Generic;
using System.Linq;
using WebApiSyncClient.Exceptions;
using WebApiSyncClient.Models;
using WebApiSyncClient.Services;
using OfflineDb.Models;
using OfflineDb.Services;
using OfflineDb.TransferObjects.Lookups;
using TelteVex.Exceptions;
using OfflineDb.DataAccess.Entities;
using PatientModel = OfflineDb.Models.PatientModel;

namespace WebApiSyncClient
{
    /// <summary>
    /// Keeps sync state between calls. The reload flags, the version record, the start date and the
    /// size of the last modified batch all carry over from one SyncAppointments cycle to the next.
    /// </summary>
    public class AppointmentController
    {
        /// <summary>
        /// The services are set once in the constructor and are used for all reads and writes; no
        /// method replaces them.
        /// </summary>
        private ITerminService _terminService;
        private IPatientService _patientService;
        private ISyncService _syncService;
        private IAuswahlService _auswahlService;
        private IErrorLogService _errorLogService;
        /// <summary>
        /// Each long loop consults this before every item. When RefreshActive returns false, the
        /// loop throws InactiveException, and the per-appointment catch in ProcessNewAppointments
        /// rethrows it instead of logging it.
        /// </summary>
        private ActiveRefresher _refresher;

        /// <summary>
        /// Auswahl record whose Wert holds the highest server version downloaded so far. It is
        /// reread from storage at each download and saved only after the downloaded batch has been
        /// processed.
        /// </summary>
        private Auswahl _maxAppointmentVersion;
        /// <summary>
        /// Mitarbeiter whose appointments must be resent. It is filled from stored ReloadTermine_
        /// flags at construction and by Reload. Entries with Wert "True" are acted on in
        /// SyncAppointments, reset to "False" and persisted, and then the dictionary is cleared.
        /// </summary>
        private Dictionary<Mitarbeiter, Auswahl> _reloadTermine;

        /// <summary>
        /// Usage below shows what these caches map: Mitarbeiter ids to resource ids and names, and
        /// Leistung ids to task ids.
        /// </summary>
        private MitarbeiterResourceCache _resourceCache;
        private LeistungTaskCache _taskCache;

        /// <summary>
        /// True only while UploadAppointments runs; its finally block clears it.
        /// </summary>
        private bool _isUploadActive;
        /// <summary>
        /// Optional lower bound taken from the StartDate setting, and null when that setting cannot
        /// be parsed. Local Termine that begin before it are marked ignored instead of uploaded,
        /// and it is also passed to the server download.
        /// </summary>
        private DateTime? _startDate;

        /// <summary>
        /// Server ids that SetAppointmentSent reported as changed locally during upload.
        /// ProcessNewAppointments skips storing these ids, so the pending local change is not
        /// overwritten. The list is recreated at the start of each SyncAppointments.
        /// </summary>
        private List<int> _changedAppointmentIds;

        /// <summary>
        /// Size of the previous modified-Termin batch. The start value lies above BLOCKSIZE, so the
        /// first GetModifiedTermine call pages through all ids. A later value from 0 up to but not
        /// including BLOCKSIZE selects a single query instead.
        /// </summary>
        private int _lastTerminCount = Constants.BLOCKSIZE + 1;

        /// <summary>
        /// Raised only for batches of at least 100 items: at regular steps and once more at the
        /// end, with count equal to total. It is invoked without a null check, so a handler must be
        /// attached before such a batch is processed.
        /// </summary>
        public delegate void SyncProgressEventHandler(int count, int total, string syncStep);
        public event SyncProgressEventHandler SyncProgressChanged;

        /// <summary>
        /// Raised after each successful CreateOrUpdateAppointment during a download, but only if a
        /// handler is attached.
        /// </summary>
        public delegate void DispatchHandler();
        public event DispatchHandler Dispatch;

        public bool IsUploadActive
        {
            get { return _isUploadActive; }
        }

        /// <summary>
        /// GetAppointmentModelFromTermin reads AppointmentStatuses from this property, so it must
        /// be set before SyncAppointments builds models from modified Termine.
        /// </summary>
        public OfflineDb.TransferObjects.Lookups.LookupsModel Lookups { get; set; }

        /// <summary>
        /// mitarbeiterService is used only here, to enumerate staff, and is not kept. A Mitarbeiter
        /// is queued only if its Status is "A" and its stored ReloadTermine_ flag equals "True". A
        /// reload requested through Reload before a restart is therefore still carried out.
        /// </summary>
        public AppointmentController(ITerminService terminService,
            IMitarbeiterService mitarbeiterService,
            IPatientService patientService,
            ISyncService syncService,
            IAuswahlService auswahlService,
            IErrorLogService errorLogService,
            MitarbeiterResourceCache resourceCache,
            LeistungTaskCache taskCache,
            ActiveRefresher refresher)
        {
            _terminService = terminService;
            _patientService = patientService;
            _syncService = syncService;
            _auswahlService = auswahlService;
            _errorLogService = errorLogService;

            _resourceCache = resourceCache;
            _taskCache = taskCache;
            _refresher = refresher;

            _reloadTermine = new Dictionary<Mitarbeiter, Auswahl>();
            foreach (var mitarbeiter in mitarbeiterService.GetAllMitarbeiter())
            {
                if (mitarbeiter.Status == "A")
                {
                    var auswahl = _auswahlService.GetAuswahlByName("WebApiSync", "ReloadTermine_" + mitarbeiter.Id.ToString(), false.ToString());
                    if (auswahl.Wert == true.ToString())
                    {
                        _reloadTermine.Add(mitarbeiter, auswahl);
                    }
                }
            }

            // DateTime.Parse throws when the stored Wert is empty, null or not a date. That
            // exception is swallowed, _startDate stays null, and no lower bound applies.
            var startDateAuswahl = _auswahlService.GetAuswahlByName("WebApiSync", "StartDate", "");
            {
                try
                {
                    _startDate = DateTime.Parse(startDateAuswahl.Wert);
                }
                catch (Exception)
                {
                }
            }
        }

        /// <summary>
        /// Prepares local Termine from _startDate on, then downloads with initializing set to true.
        /// CreateOrUpdateAppointment receives that value through ProcessNewAppointments and
        /// StoreNewAppointment.
        /// </summary>
        public void Initialize()
        {
            _terminService.InitializeTermine(_startDate);
            DownloadAppointments(true);
        }

        /// <summary>
        /// Requests a resend for one Mitarbeiter. The flag is persisted as "True" immediately, and
        /// the Termine are marked at the next SyncAppointments. A Mitarbeiter that is already
        /// queued is left unchanged.
        /// </summary>
        public void Reload(Mitarbeiter mitarbeiter)
        {
            if (!_reloadTermine.ContainsKey(mitarbeiter))
            {
                var auswahl = _auswahlService.GetAuswahlByName("WebApiSync", "ReloadTermine_" + mitarbeiter.Id.ToString(), true.ToString());
                auswahl.Wert = true.ToString();
                _auswahlService.CreateOrUpdateAuswahl(auswahl);
                _reloadTermine.Add(mitarbeiter, auswahl);
            }
        }

        /// <summary>
        /// A cycle runs in this order: reload marking, collection and grouping of modified Termine,
        /// model building, resetting of reload flags, upload, and download. An InactiveException
        /// from any step leaves the later steps undone. Because the flags are reset only after
        /// grouping, an interrupted cycle repeats the reload next time.
        /// </summary>
        public void SyncAppointments()
        {
            if (_reloadTermine.Count > 0)
            {
                // Every flagged Mitarbeiter has its Termine from the reload window on marked with
                // Modification.Reload, so they reappear among the modified Termine below.
                foreach (var mitarbeiter in _reloadTermine)
                {
                    if (mitarbeiter.Value.Wert == true.ToString())
                    {
                        var mitarbeiterToReload = mitarbeiter.Key;
                        // The reload window starts on day 1 of the previous month. A run in month
                        // 5 gives day 1 of month 4. A run in month 1 gives month 0, which wraps to
                        // month 12 of the previous year.
                        var reloadFrom = DateTime.Now;
                        var year = reloadFrom.Year;
                        var month = reloadFrom.Month - 1;
                        if (month == 0)
                        {
                            month = 12;
                            year--;
                        }
                        reloadFrom = new DateTime(year, month, 1);
                        _terminService.SetTermineModifiedByMitarbeiter(mitarbeiterToReload, reloadFrom, Modification.Reload);
                        // Zero sends GetModifiedTermine down its single-query path for this cycle.
                        _lastTerminCount = 0;
                    }
                }
            }

            _changedAppointmentIds = new List<int>();

            IList<Termin> modifiedTermine = GetModifiedTermine();

            List<AppointmentModel> modifiedAppointments = new List<AppointmentModel>();
            if (modifiedTermine != null && modifiedTermine.Count > 0)
            {
                // i counts down for console output only. part is the progress step. With 250
                // Termine it is 2, so the event fires at counts 1, 3, 5 and so on. Below 100
                // Termine no progress is reported, which also keeps part from being 0 in the
                // modulus.
                int i = modifiedTermine.Count;
                int count = 0;
                int part = modifiedTermine.Count / 100;

                // Keyed by the Guid that ties Termine into one appointment: AppointmentTaskId for
                // Typ 5, otherwise TerminId. Only the first Termin seen per key is kept.
                // GetAppointmentModelFromTermin later loads the rest of the group itself.
                Dictionary<Guid, Termin> additionalTermine = new Dictionary<Guid, Termin>();

                foreach (var termin in modifiedTermine)
                {
                    Console.WriteLine(termin.Id.ToString() + " wird vorbereitet, " + i--);

                    if (modifiedTermine.Count >= 100)
                    {
                        if (count++ % part == 0)
                        {
                            this.SyncProgressChanged(count, modifiedTermine.Count, "Termine synchronisieren...");
                        }
                    }

                    // The refresher is checked per Termin, so a stop can come mid-batch, after
                    // some Termine have already received Guids or been marked ignored.
                    if (!_refresher.RefreshActive())
                    {
                        throw new InactiveException();
                    }

                    // Termine that begin before the start date are marked ignored and never
                    // uploaded.
                    if (_startDate != null)
                    {
                        if (termin.Beginn < _startDate.Value)
                        {
                            _terminService.SetTerminIgnored(termin);
                            continue;
                        }
                    }

                    // Nur den ersten Arbeitsschritt des Terminheld-Termins übertragen
                    if (termin.Typ == 5)
                    {
                        if (additionalTermine.ContainsKey(termin.AppointmentTaskId)) { continue; }
                    }
                    else if (termin.TerminId != null)
                    {
                        if (additionalTermine.ContainsKey((Guid)termin.TerminId)) { continue; }
                    }

                    // A Temp Termin that is not deleted is passed over completely: it is neither
                    // grouped nor marked ignored.
                    if (!termin.Temp || termin.Deleted == 1)
                    {
                        // doNotSync becomes true only for a Termin that has no MitarbeiterId and
                        // whose Passiv is true. Such a Termin then takes the same grouping branch
                        // as one that has a resource.
                        bool doNotSync = false;
                        if (termin.MitarbeiterId != null)
                        {
                            // If the cache yields no resource for the Mitarbeiter, the Termin goes
                            // on to the AppointmentId branch or is ignored.
                            termin.ResourceId = _resourceCache.GetResourceId(termin.MitarbeiterId.Value);
                        }
                        else
                        {
                            doNotSync = (termin.Passiv == null) ? false : (bool)termin.Passiv;
                        }

                        if (termin.ResourceId != null || doNotSync)
                        {
                            if (termin.Typ == 5)
                            {
                                additionalTermine.Add(termin.AppointmentTaskId, termin);
                                continue;
                            }
                            else if (termin.TerminId != null)
                            {
                                additionalTermine.Add((Guid)termin.TerminId, termin);
                                continue;
                            }
                            else
                            {
                                // A Termin that has a resource but no TerminId, and is not
                                // deleted, gets a fresh Guid through UpdateTerminId and is not
                                // uploaded in this cycle. If it is deleted, it falls through to
                                // SetTerminIgnored.
                                if (termin.Deleted != 1)
                                {
                                    try
                                    {
                                        _terminService.UpdateTerminId(termin, Guid.NewGuid());
                                        continue;
                                    }
                                    catch (InvalidTerminException e)
                                    {
                                        var terminError = new ErrorLog(e);
                                        _errorLogService.Create(terminError);
                                        continue;
                                    }
                                }
                            }
                        }
                        else if (termin.AppointmentId != null)
                        {
                            // Reached when no resource is mapped but the Termin already carries a
                            // server AppointmentId, so the server copy can still be updated.
                            // Without a TerminId, a new Guid is assigned and saved through
                            // CreateOrUpdateTermin instead of being uploaded now.
                            if (termin.Typ == 5)
                            {
                                additionalTermine.Add(termin.AppointmentTaskId, termin);
                                continue;
                            }
                            else if (termin.TerminId != null)
                            {
                                additionalTermine.Add((Guid)termin.TerminId, termin);
                                continue;
                            }
                            else
                            {
                                termin.TerminId = Guid.NewGuid();
                                try
                                {
                                    _terminService.CreateOrUpdateTermin(termin);
                                    continue;
                                }
                                catch (InvalidTerminException e)
                                {
                                    var terminError = new ErrorLog(e);
                                    _errorLogService.Create(terminError);
                                    continue;
                                }
                            }
                        }

                        // Reached by Termine that have neither a resource nor an AppointmentId and
                        // are not passive. Also reached by deleted Termine that have a resource
                        // but no TerminId.
                        _terminService.SetTerminIgnored(termin);
                    }
                }

                // Final progress report, with count equal to total.
                if (modifiedTermine.Count >= 100)
                {
                    this.SyncProgressChanged(modifiedTermine.Count, modifiedTermine.Count, "Termine synchronisieren...");
                }

                // Additional termine für Appointment finden
                i = additionalTermine.Values.Count;
                // Each kept group becomes one AppointmentModel. A null result, which comes from a
                // group appointment participant without a contact, is left out of the upload.
                foreach (var termin in additionalTermine.Values)
                {
                    if (!_refresher.RefreshActive())
                    {
                        throw new InactiveException();
                    }

                    AppointmentModel appointment = GetAppointmentModelFromTermin(termin, i--);
                    if (appointment != null)
                    {
                        modifiedAppointments.Add(appointment);
                    }
                }
            }

            // The flags are reset only after every group has been built. An earlier
            // InactiveException therefore leaves them set for the next cycle.
            if (_reloadTermine.Count > 0)
            {
                foreach (var mitarbeiter in _reloadTermine)
                {
                    if (mitarbeiter.Value.Wert == true.ToString())
                    {
                        mitarbeiter.Value.Wert = false.ToString();
                        _auswahlService.CreateOrUpdateAuswahl(mitarbeiter.Value);
                    }
                }
                _reloadTermine.Clear();
            }

            // The upload must come first, so that _changedAppointmentIds is filled before
            // ProcessNewAppointments checks it during the download.
            UploadAppointments(modifiedAppointments);
            DownloadAppointments();
        }

        /// <summary>
        /// Fetches server appointments newer than the stored version, from _startDate on. The new
        /// maximum is chosen by VersionAsInt, but the Version string is what gets stored. It is
        /// saved only after ProcessNewAppointments returns, so an InactiveException leaves the old
        /// version and the batch is fetched again. Failures for single appointments do not hold the
        /// version back.
        /// </summary>
        private void DownloadAppointments(bool initializing = false)
        {
            _maxAppointmentVersion = _auswahlService.GetAuswahlByName("WebApiSync", "MaxAppointmentVersion", "");

            var appointments = _syncService.SyncAppointments(_startDate, _maxAppointmentVersion.Wert);
            // The null-conditional makes a null result count as an empty one, and nothing is
            // saved.
            if (appointments?.Count > 0)
            {
                var maxAppointment = appointments.OrderByDescending(appointment => appointment.VersionAsInt).First();
                _maxAppointmentVersion.Wert = maxAppointment.Version;

                ProcessNewAppointments(appointments, initializing);
                _auswahlService.CreateOrUpdateAuswahl(_maxAppointmentVersion);
            }
        }

        /// <summary>
        /// Builds one AppointmentModel from the group a Termin belongs to. For Typ 5 that group is
        /// the Termin itself; otherwise it is every Termin sharing its TerminId. Times, flags,
        /// status and contacts are merged across the group. The method writes TerminId, TaskId,
        /// ResourceId and ContactId back into the Termin objects, and returns null for a group
        /// appointment that has a participant without a contact.
        /// </summary>
        private AppointmentModel GetAppointmentModelFromTermin(Termin termin, int i)
        {
            // A Termin without a TerminId uses its AppointmentTaskId as the group Guid, which
            // becomes the model's AppointmentId and its upload key.
            if (termin.TerminId == null)
            {
                termin.TerminId = termin.AppointmentTaskId;
            }

            Console.WriteLine($"{termin.TerminId.Value} geändert in TelteVex, " + i);

            AppointmentModel appointment = new AppointmentModel();
            appointment.Timestamp = termin.Timestamp;
            if (termin.AppointmentId != null)
            {
                appointment.Id = (int)termin.AppointmentId;
            }

            appointment.Description = termin.Text;
            // For Typ 3, 5, 6 and 7, only the first line of Text is kept. For example,
            // "Massage\r\nBring towel" gives "Massage", and text without CRLF stays whole.
            if (termin.Text != null)
            {
                if (termin.Typ == 3 || termin.Typ == 5 || termin.Typ == 6 || termin.Typ == 7)
                {
                    int i1 = termin.Text.IndexOf("\r\n");
                    if (i1 >= 0)
                    {
                        appointment.Description = termin.Text.Substring(0, i1);
                    }
                }
            }

            DateTime? begin = null;
            DateTime? end = null;
            appointment.AppointmentTasks = new List<AppointmentTaskModel>();

            IList<Termin> termine = null;
            if (termin.Typ != 5) // Nicht bei Terminheld Terminen
            {
                // The lookup returns every Termin of the group; the starting Termin's own fields
                // are used only as fallbacks below.
                termine = _terminService.GetAppointmentByGuidWithResources((Guid)termin.TerminId);
            }
            else
            {
                // The group of a Typ 5 Termin is the Termin alone, with TerminId forced to equal
                // AppointmentTaskId.
                termine = new List<Termin>();
                if (termin.TerminId != termin.AppointmentTaskId) termin.TerminId = termin.AppointmentTaskId;
                termine.Add(termin);
            }

            appointment.AppointmentId = (Guid)termin.TerminId;

            // These accumulators are merged over the group. rank numbers the tasks 1, 2, 3 in the
            // order termine is returned, and that count includes tasks later dropped for lacking a
            // resource.
            int rank = 0;
            string status = string.Empty;
            bool? hausbesuch = null;
            bool? pvs = null;
            int? recurrenceId = null;
            bool? recurrenceException = null;

            // True when every Termin of the group has Status GELOESCHT, and also for an empty
            // group. In that case deleted tasks still count toward begin and end; otherwise only
            // non-deleted tasks do.
            bool isDeleted = termine.Where(item => item.Status != "GELOESCHT").Any() == false;

            appointment.AppointmentContacts = new List<AppointmentContactModel>();
            List<int> existingContacts = new List<int>();

            foreach (var t in termine)
            {
                // A Termin with Deleted 1 and Modified 0 is left out completely: it adds no task,
                // no times and no contact.
                if (t.Deleted != 1 || t.Modified != 0)
                {
                    var appointmentTask = new AppointmentTaskModel();
                    appointmentTask.IsDeleted = t.Status == "GELOESCHT";

                    if (!appointmentTask.IsDeleted || isDeleted)
                    {
                        // Only Termine with a Mitarbeiter widen the span: begin is the earliest
                        // Beginn and end the latest Ende. Tasks from 09:00 to 09:30 and from 09:30
                        // to 10:15 give 09:00 to 10:15.
                        if (t.MitarbeiterId != null)
                        {
                            if ((begin != null && t.Beginn < begin) || (begin == null))
                            {
                                begin = t.Beginn;
                            }
                            if ((end != null && t.Ende > end) || (end == null))
                            {
                                end = t.Ende;
                            }
                        }
                    }

                    if (t.AuftragId != null)
                    {
                        // Blanko flags come from the order only when the order is found; otherwise
                        // they are left unset.
                        var auftrag = _terminService.GetAuftragById((int)t.AuftragId);
                        if (auftrag != null)
                        {
                            appointmentTask.Blanko = auftrag.Blanko;
                            appointmentTask.BlankoYellow = auftrag.BlankoGelb;
                            appointmentTask.BlankoRed = auftrag.BlankoRot;
                        }
                    }

                    // The prescription counters are copied only when both Nummer and AuftragAnzahl
                    // are present.
                    if (t.AuftragAnzahl != null)
                    {
                        if (t.Nummer != null)
                        {
                            appointmentTask.PrescriptionCount = t.Nummer;
                            appointmentTask.PrescriptionTotal = t.AuftragAnzahl;
                        }
                    }

                    if (!String.IsNullOrEmpty(t.RaumKurz) && t.RaumKurz.Length > 0)
                    {
                        appointmentTask.RoomShortName = t.RaumKurz;
                    }

                    appointmentTask.AppointmentTaskId = t.AppointmentTaskId;
                    if (t.AppointmentId != null)
                    {
                        appointmentTask.AppointmentId = (int)t.AppointmentId;
                        // If the starting Termin had no AppointmentId, the first task that carries
                        // one supplies the model Id. Later tasks without their own id inherit it.
                        if (appointment.Id == 0) appointment.Id = (int)t.AppointmentId;
                    }
                    else if (appointment.Id > 0)
                    {
                        appointmentTask.AppointmentId = appointment.Id;
                    }

                    // TaskId is refreshed from the Leistung cache. An unmapped LeistungId keeps
                    // the Termin's previous TaskId, while a missing LeistungId clears it.
                    if (t.LeistungId != null)
                    {
                        int? taskId = _taskCache.GetTaskId((int)t.LeistungId);
                        if (taskId != null) t.TaskId = taskId;
                    }
                    else
                    {
                        t.TaskId = null;
                    }

                    appointmentTask.IsPassive = false;
                    if (t.Passiv != null) appointmentTask.IsPassive = (bool)t.Passiv;

                    appointmentTask.TaskId = t.TaskId;
                    appointmentTask.TaskName = t.LeistungKurz;
                    appointmentTask.BeginDateTime = t.Beginn;
                    appointmentTask.EndDateTime = t.Ende;
                    rank++;
                    appointmentTask.Rank = rank;

                    // Status starts as the first Termin's value and is replaced only while it is
                    // still empty or GELOESCHT, so the first non-deleted status wins. For example,
                    // GELOESCHT, TERMINIERT, WAHRGENOMMEN gives TERMINIERT.
                    if (t.Status != status)
                    {
                        if (status == string.Empty || status == "GELOESCHT") status = t.Status;
                    }

                    if (t.Hausbesuch != hausbesuch)
                    {
                        // Once a task has false, the value stays false. Otherwise the latest
                        // task's value, including null, is taken. The same rule applies to pvs and
                        // recurrenceException.
                        if (hausbesuch != null && hausbesuch == false)
                        {
                        }
                        else
                        {
                            hausbesuch = t.Hausbesuch;
                        }
                    }
                    if (t.Videobehandlung != pvs)
                    {
                        if (pvs != null && pvs == false)
                        {
                        }
                        else
                        {
                            pvs = t.Videobehandlung;
                        }
                    }
                    // recurrenceId takes the first non-null RecurrenceId in the group and never
                    // changes after that.
                    if (t.RecurrenceId != recurrenceId && recurrenceId == null)
                    {
                        recurrenceId = t.RecurrenceId;
                    }
                    if (t.IsRecurrenceException != recurrenceException)
                    {
                        if (recurrenceException != null && recurrenceException == false)
                        {
                        }
                        else
                        {
                            recurrenceException = t.IsRecurrenceException;
                        }
                    }

                    // AppointmentTaskResource anlegen
                    appointmentTask.AppointmentTaskResources = new List<AppointmentTaskResourceModel>();
                    // Each task carries exactly one resource entry, which copies its times, its
                    // deletion flag and the appointment description. ResourceId is recomputed
                    // here, and a Termin without a Mitarbeiter gets an entry with no resource.
                    var apptr = new AppointmentTaskResourceModel();
                    if (t.MitarbeiterId != null)
                    {
                        t.ResourceId = _resourceCache.GetResourceId((int)t.MitarbeiterId);
                    }
                    else
                    {
                        t.ResourceId = null;
                    }

                    if (t.ResourceId != null)
                    {
                        apptr.ResourceId = (int)t.ResourceId;
                        apptr.ResourceName = _resourceCache.GetMitarbeiterName((int)t.MitarbeiterId);
                    }

                    apptr.Description = appointment.Description;
                    apptr.BeginDateTime = appointmentTask.BeginDateTime;
                    apptr.EndDateTime = appointmentTask.EndDateTime;
                    apptr.IsDeleted = appointmentTask.IsDeleted;
                    appointmentTask.AppointmentTaskResources.Add(apptr);

                    // Only tasks with a resource are sent. A task whose Mitarbeiter maps to no
                    // resource is dropped here, even though it has already widened begin and end.
                    if (t.ResourceId != null)
                    {
                        appointment.AppointmentTasks.Add(appointmentTask);
                    }

                    if (t.PatientId != null && t.ContactId == null)
                    {
                        // The contact is looked up from the patient only once and then stays on
                        // the Termin.
                        t.ContactId = GetContactId((int)t.PatientId);
                    }

                    if (t.ContactId != null)
                    {
                        // Each contact is added once per appointment, with Attend set to true.
                        if (existingContacts.Contains((int)t.ContactId) == false)
                        {
                            AppointmentContactModel appointmentContact = new AppointmentContactModel();
                            appointmentContact.AppointmentId = appointment.Id;
                            appointmentContact.ContactId = (int)t.ContactId;
                            appointmentContact.Attend = true;

                            appointment.AppointmentContacts.Add(appointmentContact);
                            existingContacts.Add((int)t.ContactId);
                        }
                    }
                }
            }

            // A group that contributed no times, such as one made only of Termine without a
            // Mitarbeiter, falls back to the starting Termin's span.
            if (begin == null)
            {
                begin = termin.Beginn;
            }
            if (end == null)
            {
                end = termin.Ende;
            }

            appointment.BeginDateTime = (DateTime)begin;
            appointment.EndDateTime = (DateTime)end;
            // Duration is in whole minutes, and exactly 1440 marks an all-day appointment. For
            // example, 08:00 to 08:45 gives 45.
            appointment.Duration = (int)appointment.EndDateTime.DateTime.Subtract(appointment.BeginDateTime.DateTime).TotalMinutes;
            appointment.IsAllDay = appointment.Duration == 1440;

            // Remote takes precedence: IsHomeVisit is set only when the merged pvs value is not
            // true and hausbesuch is not null.
            if (pvs != null && (bool)pvs)
            {
                appointment.IsRemote = (bool)pvs;
            }
            else
            {
                if (hausbesuch != null)
                {
                    appointment.IsHomeVisit = (bool)hausbesuch;
                }
            }
            // Any positive RecurrenceId marks the appointment as a recurrence.
            appointment.IsRecurrence = recurrenceId != null && recurrenceId > 0;
            appointment.RecurrenceId = recurrenceId;
            appointment.IsRecurrenceException = recurrenceException;
            appointment.IsDeleted = status == "GELOESCHT";

            // The lookup Name is uppercased and compared with the merged status. An all-deleted
            // group with no matching lookup falls back to ABGESAGT. Any other unmatched status
            // leaves StatusId and Status unset.
            var appointmentStatus = Lookups.AppointmentStatuses.FirstOrDefault(statusModel => statusModel.Name.ToUpper() == status);
            if (appointmentStatus != null)
            {
                appointment.StatusId = appointmentStatus.Id;
                appointment.Status = appointmentStatus.Name;
            }
            else if (appointment.IsDeleted)
            {
                status = "ABGESAGT";
                appointmentStatus = Lookups.AppointmentStatuses.FirstOrDefault(statusModel => statusModel.Name.ToUpper() == status);
                if (appointmentStatus != null)
                {
                    appointment.StatusId = appointmentStatus.Id;
                    appointment.Status = appointmentStatus.Name;
                }
            }

            appointment.IsGroupAppointment = false;
            // Typ 4 marks a group appointment. Its description becomes GruppeName, and each
            // participant's contact is added unless it is already present. A contact that is
            // already present keeps its existing Attend value.
            if (termin.Typ == 4)
            {
                appointment.IsGroupAppointment = true;
                appointment.Description = termin.GruppeName;

                var gruppentermine = _terminService.GetGruppentermine(termin);
                foreach (var gruppentermin in gruppentermine)
                {
                    var patient = _patientService.GetPatientById((int)gruppentermin.PatientId);
                    if (patient.ContactId != null)
                    {
                        var appointmentContact = appointment.AppointmentContacts.SingleOrDefault(item => item.ContactId == patient.ContactId);
                        if (appointmentContact == null)
                        {
                            appointmentContact = new AppointmentContactModel();
                            appointmentContact.AppointmentId = appointment.Id;
                            appointmentContact.ContactId = (int)patient.ContactId;
                            // Statuses outside the six listed here leave Attend unassigned on the
                            // new contact.
                            switch (gruppentermin.Status)
                            {
                                case "ABGESAGT":
                                    appointmentContact.Attend = false;
                                    break;
                                case "AUSGEFALLEN":
                                    appointmentContact.Attend = false;
                                    break;
                                case "FREI":
                                    appointmentContact.Attend = null;
                                    break;
                                case "RESERVIERT":
                                    appointmentContact.Attend = null;
                                    break;
                                case "TERMINIERT":
                                    appointmentContact.Attend = true;
                                    break;
                                case "WAHRGENOMMEN":
                                    appointmentContact.Attend = true;
                                    break;
                                default:
                                    break;
                            }

                            appointment.AppointmentContacts.Add(appointmentContact);
                        }
                    }
                    else
                    {
                        // Patient ohne Kontakt, Termin nicht synchronisieren
                        Console.WriteLine("Gruppenteilnehmer nicht synchronisiert.");
                        // SyncAppointments then leaves this appointment out of the upload.
                        return null;
                    }
                }
            }

            return appointment;
        }

        /// <summary>
        /// Returns the patient's ContactId, or null when the patient is not found or has no
        /// contact.
        /// </summary>
        private int? GetContactId(int id)
        {
            var patient = _patientService.GetPatientById(id);
            if (patient != null)
            {
                if (patient.ContactId != null)
                {
                    return (int)patient.ContactId;
                }
            }
            return null;
        }

        /// <summary>
        /// Returns the Termine flagged Modified. After a previous batch smaller than BLOCKSIZE, a
        /// single GetTermine call with both bounds set to 0 is used. Otherwise the calls page up to
        /// GetMaxTerminId in steps of BLOCKSIZE, checking the refresher between calls. The result
        /// size decides the path taken next time.
        /// </summary>
        private IList<Termin> GetModifiedTermine()
        {
            IList<Termin> modifiedTermine;

            if (_lastTerminCount >= 0 && _lastTerminCount < Constants.BLOCKSIZE)
            {
                modifiedTermine = _terminService.GetTermine(Modification.Modified, 0, 0);
                _lastTerminCount = modifiedTermine.Count;
                return modifiedTermine;
            }

            var modifiedTermineList = new List<Termin>();
            // If BLOCKSIZE were 1000 and maxId 2500, the calls would be (1,1000), (1001,2000) and
            // (2001,2500). Then offset 3001 exceeds 2500 and the loop ends. With maxId 0, count
            // becomes 0 and nothing is fetched.
            int maxId = _terminService.GetMaxTerminId();
            int offset = 1;
            int count = Constants.BLOCKSIZE;
            if (count > maxId) count = maxId;
            while (offset <= count)
            {
                Console.WriteLine("Termine laden... " + count);
                if (!_refresher.RefreshActive())
                {
                    throw new InactiveException();
                }
                modifiedTermineList.AddRange(_terminService.GetTermine(Modification.Modified, offset, count));
                offset += Constants.BLOCKSIZE;
                count += Constants.BLOCKSIZE;
                if (count > maxId) count = maxId;
            }

            _lastTerminCount = modifiedTermineList.Count;
            return modifiedTermineList;
        }

        /// <summary>
        /// Validates and stores server appointments one by one. A failure is logged for that
        /// appointment only, and the loop goes on with the next one. An inactive refresher
        /// stops the whole loop.
        /// </summary>
        private void ProcessNewAppointments(List<AppointmentModel> appointments, bool initializing = false)
        {
            int i = appointments.Count;
            int count = 0;
            // Same progress stepping as in SyncAppointments: no reports below 100 appointments, so
            // part is never 0 in the modulus.
            int part = appointments.Count / 100;
            appointments.ForEach(appointment =>
            {
                try
                {
                    if (!_refresher.RefreshActive())
                    {
                        throw new InactiveException();
                    }

                    Console.WriteLine($"{appointment.AppointmentId} geändert in Terminheld, " + i--);

                    if (appointments.Count >= 100)
                    {
                        if (count++ % part == 0)
                        {
                            this.SyncProgressChanged(count, appointments.Count, "Termine synchronisieren...");
                        }
                    }

                    // Validation: an appointment that is not deleted needs contacts or a
                    // description, and at least one task. Every non-deleted task also needs a
                    // resource. A plain Exception thrown here skips only this appointment.
                    if (appointment.AppointmentContacts == null || appointment.AppointmentContacts.Count == 0)
                    {
                        if (appointment.Description == null || appointment.Description == string.Empty)
                        {
                            if (!appointment.IsDeleted)
                            {
                                throw new Exception("Appointment " + appointment.Id.ToString() + " ohne Kontakte oder Betreff.");
                            }
                        }
                    }

                    if (appointment.AppointmentTasks == null || appointment.AppointmentTasks.Count == 0)
                    {
                        if (!appointment.IsDeleted)
                        {
                            throw new Exception("Appointment " + appointment.Id.ToString() + " ohne Tasks.");
                        }
                    }
                    else
                    {
                        appointment.AppointmentTasks.ForEach(appointmentTask =>
                        {
                            if (appointmentTask.AppointmentTaskResources == null || appointmentTask.AppointmentTaskResources.Count == 0)
                            {
                                if (!appointmentTask.IsDeleted)
                                {
                                    throw new Exception("AppointmentTask für Appointment " + appointment.Id.ToString() + " ohne Resource.");
                                }
                            }
                        });
                    }

                    // An id the upload reported as changed locally is not overwritten; the local
                    // change goes out again in the next cycle.
                    if (!_changedAppointmentIds.Contains(appointment.Id))
                    {
                        StoreNewAppointment(appointment, initializing);
                    }
                }
                catch (InactiveException)
                {
                    throw;
                }
                catch (Exception e)
                {
                    ErrorLog error = new ErrorLog(e);
                    _errorLogService.Create(error);
                }
            });

            if (appointments.Count >= 100)
            {
                this.SyncProgressChanged(appointments.Count, appointments.Count, "Termine synchronisieren...");
            }
        }

        /// <summary>
        /// Dispatch is raised only after a successful store. A TerminChangedException is logged
        /// with the conflicting Termin serialized as JSON, and nothing more is done. Any other
        /// failure is logged, written to the console, and followed by ResolveTerminError for the
        /// appointment Guid.
        /// </summary>
        private void StoreNewAppointment(AppointmentModel appointment, bool initializing = false)
        {
            Console.WriteLine($"{appointment.AppointmentId} wird geändert in TelteVex");
            try
            {
                _terminService.CreateOrUpdateAppointment(appointment, initializing);
                if (Dispatch != null)
                {
                    Dispatch();
                }
            }
            catch (TerminChangedException e)
            {
                var terminError = new ErrorLog(e.Message, Newtonsoft.Json.JsonConvert.SerializeObject(e.Termin));
                _errorLogService.Create(terminError);
            }
            catch (Exception e)
            {
                var error = new ErrorLog(e);
                _errorLogService.Create(error);
                Console.WriteLine(e.ToString());
                _terminService.ResolveTerminError(appointment.AppointmentId);
            }
        }

        /// <summary>
        /// Sends the models in packages. Each outer pass rebuilds the work list from whatever is
        /// still in modified, so a package that failed with a timeout or a content error is retried
        /// at half the size. After sending, models without tasks are marked ignored, and the rest
        /// are marked sent with their Timestamp. A positive returned id means the local copy
        /// changed in the meantime.
        /// </summary>
        private void UploadAppointments(List<AppointmentModel> modifiedAppointments)
        {
            _isUploadActive = true;
            try
            {

                int i = modifiedAppointments.Count;

                // AppointmentModels nach Appointment Id indizieren
                Dictionary<Guid, AppointmentModel> modified = new Dictionary<Guid, AppointmentModel>();
                // Add throws on a repeated AppointmentId, so each model needs its own Guid. The
                // grouping in SyncAppointments yields one model per key.
                foreach (var appointment in modifiedAppointments)
                {
                    modified.Add(appointment.AppointmentId, appointment);
                }

                // Halved after a timeout or content error and the same appointments are sent again.
                // For example 512, then 256, then 128. A package of one that still fails ends the
                // upload with that error.
                int packageChunk = 512;

                int count = 0;
                // Progress counts every model taken from the list, so a retried appointment is
                // counted again.
                int part = modified.Count / 100;

                int total = modified.Count;

                while (modified.Count > 0)
                {
                    var appointments = modified.Values.ToList();
                    Dictionary<Guid, AppointmentModel> models = new Dictionary<Guid, AppointmentModel>();

                    int packageCount = 0;

                    while (appointments.Count > 0)
                    {
                        if (!_refresher.RefreshActive())
                        {
                            throw new InactiveException();
                        }

                        var appointment = appointments.ElementAt(0);
                        appointments.RemoveAt(0);

                        Console.WriteLine(appointment.AppointmentId + " wird an Terminheld gesendet, " + i--);

                        if (total >= 100)
                        {
                            if (count++ % part == 0)
                            {
                                this.SyncProgressChanged(count, total, "Termine synchronisieren...");
                            }
                        }

                        if (appointment.AppointmentTasks?.Count > 0 || appointment.Id > 0) // Auch Appointments senden, welche nicht mehr gültig sind, damit sie am Server aktualisiert werden
                        {
                            models.Add(appointment.AppointmentId, appointment);

                            packageCount++;
                            // Taking stops once packageChunk models have been collected. The
                            // remaining models stay in modified for the next outer pass.
                            if (packageCount >= packageChunk) break;
                        }
                        else
                        {
                            // A model with neither tasks nor a server Id is passed to
                            // ResolveTerminError and to SetAppointmentIgnored with false. It is
                            // then removed from modified without being sent.
                            _terminService.ResolveTerminError(appointment.AppointmentId);
                            _terminService.SetAppointmentIgnored(appointment.AppointmentId, false);
                            modified.Remove(appointment.AppointmentId);
                        }
                    }

                    try
                    {
                        Console.WriteLine(models.Count.ToString() + " Termine senden...");
                        // After a successful call, every model in the package is settled and
                        // removed from modified, which moves the outer loop toward its end.
                        _syncService.SyncAppointments(models.Values);
                        foreach (var appointment in models)
                        {
                            if (appointment.Value.AppointmentTasks == null || appointment.Value.AppointmentTasks.Count == 0)
                            {
                                _terminService.SetAppointmentIgnored(appointment.Key, true);
                            }
                            else
                            {
                                var id = _terminService.SetAppointmentSent(appointment.Key, appointment.Value.Timestamp);
                                if (id > 0)
                                {
                                    Console.WriteLine("Appointment {0} war geändert und wird erneut übertragen.", id);
                                    _changedAppointmentIds.Add((int)id);
                                }
                            }
                            modified.Remove(appointment.Key);
                        }
                    }
                    catch (TimeoutException)
                    {
                        // Nothing is removed from modified here, so the next outer pass resends
                        // the same models in smaller packages.
                        if (models.Count <= 1) throw;
                        packageChunk = packageChunk / 2;
                    }
                    catch (ContentException)
                    {
                        if (models.Count <= 1) throw;
                        packageChunk = packageChunk / 2;
                    }
                    catch (SyncException se)
                    {
                        // Each listed error is deserialized back into a model to recover its Guid,
                        // then logged, resolved and dropped. The remaining models of the package
                        // are treated as sent. If Errors is null, all of them are treated as sent.
                        se.Errors?.ForEach(error =>
                        {
                            var errorLog = new ErrorLog(error.Exception, "SyncWorker.UploadAppointments: " + error.Model);
                            _errorLogService.Create(errorLog);

                            var incorrectAppointment = Serializer.DeserializeObject<AppointmentModel>(error.Model);
                            models.Remove(incorrectAppointment.AppointmentId);

                            _terminService.ResolveTerminError(incorrectAppointment.AppointmentId);
                            _terminService.SetAppointmentIgnored(incorrectAppointment.AppointmentId, false);
                            modified.Remove(incorrectAppointment.AppointmentId);
                        });

                        foreach (var appointment in models)
                        {
                            var id = _terminService.SetAppointmentSent(appointment.Key, appointment.Value.Timestamp);
                            if (id > 0)
                            {
                                Console.WriteLine("Appointment {0} war geändert und wird erneut übertragen.", id);
                                _changedAppointmentIds.Add((int)id);
                            }
                            modified.Remove(appointment.Key);
                        }
                    }
                }
            }
            finally
            {
                // Runs even after an InactiveException or a rethrown timeout, so IsUploadActive
                // does not stay true.
                _isUploadActive = false;
            }
        }
    }
}
