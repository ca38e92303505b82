/*
 * Two-way sync between local service records (Leistung) and remote task models. SyncTasks first
 * uploads every modified local record, then downloads remote tasks newer than a stored version
 * marker. Downloaded tasks are written back through the Leistung service, and the cache is updated
 * with local-id-to-task-id links. Before each item both loops ask the refresher whether sync may
 * continue, and they abort with InactiveException when it may not. Progress is reported through
 * SyncProgressChanged as a running count out of a total.
 */
using TelteVex.DataAccess.Entities;
using TelteVex.Services;
using OfflineDb.Models;
using OfflineDb.Services;
using OfflineDb.DataAccess.Entities;
using WebApiSyncClient.Exceptions;
using System;
using System.Collections.Generic;
using System.Linq;
using WebApiSyncClient.Models;
using WebApiSyncClient.Services;

namespace WebApiSyncClient
{
    public class TaskController
    {
        private ILeistungService _leistungService;
        private ISyncService _syncService;
        private IAuswahlService _auswahlService;
        private IErrorLogService _errorLogService;
        
        /// <summary>
        /// Holds links from a local record id to a remote task id; entries are added when a record
        /// is first linked and removed when no record matches a task.
        /// </summary>
        private LeistungTaskCache _cache;
        private ActiveRefresher _refresher;
        /// <summary>
        /// Selection record named MaxTaskVersion in group WebApiSync; its Wert is the version
        /// marker sent to the remote service on download.
        /// </summary>
        private Auswahl _maxTaskVersion;

        /// <summary>
        /// True only while modified records are being reported and sent; false while they are
        /// gathered and after the upload ends, including on failure.
        /// </summary>
        private bool _isUploadActive;
        public bool IsUploadActive
        {
            get { return _isUploadActive; }
        }

        public delegate void SyncProgressEventHandler(int count, int total, string syncStep);
        public event SyncProgressEventHandler SyncProgressChanged;

        public TaskController(ILeistungService leistungService, ISyncService syncService, IAuswahlService auswahlService, 
            IErrorLogService errorLogService, LeistungTaskCache cache, ActiveRefresher refresher)
        {
            _leistungService = leistungService;
            _syncService = syncService;
            _auswahlService = auswahlService;
            _errorLogService = errorLogService;
            _cache = cache;
            _refresher = refresher;
        }

        /// <summary>
        /// Local records are prepared first, then every remote task is stored with the initializing
        /// flag set.
        /// </summary>
        public void Initialize()
        {
            _leistungService.InitializeLeistungen();
            DownloadTasks(true);
        }

        /// <summary>
        /// Upload, Download, like you know it :)
        /// </summary>
        public void SyncTasks()
        {
            // Zuerst Starke Praxis -> Terminheld
            UploadLeistungen();
            // Runs after the upload, so the download sees the remote state that includes the local
            // changes just sent.
            DownloadTasks();
        }

        /// <summary>
        /// Links a task to the record with the same Guid if that record is not deleted and has no
        /// task id yet; every other case drops the task from the cache.
        /// </summary>
        private void CheckTaskLink(TaskModel task)
        {
            var leistung = _leistungService.GetLeistungByGuid(task.TaskId);
            if (leistung != null && leistung.Status != "D")
            {
                if (!leistung.TaskId.HasValue)
                {
                    leistung.LeistungId = task.TaskId;
                    leistung.TaskId = task.Id;
                    _leistungService.CreateOrUpdateLeistung(leistung);
                    _cache.AddTask(leistung.Id, task.Id);
                    return;
                }
            }
            _cache.RemoveTask(task.Id);
        }

        private void DownloadTasks(bool initializing = false)
        {
            // Tasks mit der höchsten Versionsnummer ermitteln
            _maxTaskVersion = _auswahlService.GetAuswahlByName("WebApiSync", "MaxTaskVersion", "");
            // Only tasks newer than the stored marker are expected back; an empty or null result
            // leaves the marker unchanged.
            var tasks = _syncService.SyncTasks(_maxTaskVersion.Wert);

            if (tasks?.Count > 0)
            {
                // Max MaxTaskVersion holen und in Auswahl speichern
                int count = 1;
                int i = tasks.Count;
                // The highest version is picked by its integer form, but its string form is what
                // gets stored.
                var max = tasks.OrderByDescending(task => task.VersionAsInt).First();
                _maxTaskVersion.Wert = max.Version;

                // Two counters run together: with 3 tasks, progress reports 1/3, 2/3, 3/3 while
                // the console shows 3, 2, 1.
                tasks.ForEach(task =>
                {
                    if (!_refresher.RefreshActive())
                    {
                        throw new InactiveException();
                    }
                    Console.WriteLine(task.Name + " geändert in Terminheld, " + i--);
                    SyncProgressChanged(count++, tasks.Count, "Leistungen synchronisieren...");

                    StoreNewTask(task, initializing);
                });

                // The marker is saved only after every task is stored, so an InactiveException
                // keeps the old marker and the same tasks come again on the next download.
                _auswahlService.CreateOrUpdateAuswahl(_maxTaskVersion);
            }
        }

        private TaskModel GetTaskModelFromLeistung(Leistung leistung, int i)
        {
            // Laut Gespräch am 03.01.2020, Status 'I' impliziert auch Status 'D'
            if (leistung.Status == "D" || leistung.Status == "I")
            {
                var activeLeistung = _leistungService.GetLeistungByKurz(leistung.Kurz);
                if (activeLeistung != null)
                {
                    return null;
                } 
            }

            Console.WriteLine(leistung.Kurz + " geändert in TelteVex, " + i);

            var task = new TaskModel();
            if (leistung.TaskId.HasValue)
            {
                task.Id = leistung.TaskId.Value;
            }
            task.TaskId = leistung.LeistungId;
            task.Name = leistung.Kurz;
            task.Description = leistung.Name;
            if (leistung.Dauer.HasValue)
            {
                task.Duration = leistung.Dauer.Value;
            }
            task.IsActive = leistung.Status == "A";
            task.IsDeleted = false;
            // A null Vorbereitung or Nachbereitung counts as false, so the task is passive only
            // when at least one of them is true.
            if ((leistung.Vorbereitung.HasValue && leistung.Vorbereitung.Value) ||
                (leistung.Nachbereitung.HasValue && leistung.Nachbereitung.Value))
            {
                task.IsPassive = true;
            }
            else
            {
                task.IsPassive = false;
            }
            return task;
        }

        /// <summary>
        /// Reads the record by task id before and after the write to tell a new link from a removed
        /// one.
        /// </summary>
        private void StoreNewTask(TaskModel task, bool initializing = false)
        {
            Console.WriteLine(task.Name + " wird geändert in TelteVex");
            var existingLeistung = _leistungService.GetLeistungByTaskId(task.Id);
            _leistungService.CreateOrUpdateTask(task, initializing);
            var leistung = _leistungService.GetLeistungByTaskId(task.Id);
            if (leistung == null)
            {
                _cache.RemoveTask(task.Id);
            }
            // A record that exists only after the write is a new link and goes into the cache. An
            // update to an already linked record leaves the cache as it is.
            if (existingLeistung == null && leistung != null)
            {
                _cache.AddTask(leistung.Id, task.Id);
            }
        }

        private void UploadLeistungen()
        {
            try
            {
                _isUploadActive = false;
                List<TaskModel> tasks = new List<TaskModel>();
                // All records are fetched, and the Modified check below keeps only the changed
                // ones.
                IList<Leistung> leistungen = _leistungService.GetLeistungen(TelteVex.DataAccess.Modification.All);
                if (leistungen != null && leistungen.Count > 0)
                {
                    int i = leistungen.Count;
                    foreach (var leistung in leistungen)
                    {
                        if (!_refresher.RefreshActive())
                        {
                            throw new InactiveException();
                        }
                        // The console counter starts at the total record count but falls only for
                        // modified records: 10 records with 2 modified log 10 and 9.
                        if (leistung.Modified > 0)
                        {
                            var model = GetTaskModelFromLeistung(leistung, i--);
                            if(model != null)
                            {
                                tasks.Add(model);
                            }
                        }
                    }
                }

                _isUploadActive = true;
                if (tasks.Count > 0)
                {
                    int i = tasks.Count;
                    int count = 1;
                    // This loop only reports progress and checks for cancellation. All tasks are
                    // then sent in a single call.
                    tasks.ForEach(task =>
                    {
                        if (!_refresher.RefreshActive())
                        {
                            throw new InactiveException();
                        }
                        Console.WriteLine(task.Name + " wird an Terminheld gesendet, " + i--);
                        SyncProgressChanged(count++, tasks.Count, "Leistungen synchronisieren...");
                    });

                    try
                    {
                        Console.WriteLine(tasks.Count + " Leistungen senden...");
                        _syncService.SyncTasks(tasks);
                    }
                    catch (TimeoutException)
                    {
                        Console.WriteLine("Timeout syncing tasks.");
                    }
                    catch (SyncException e)
                    {
                        // For each rejected model the error is logged, the model is deserialized
                        // back, and the local record with its TaskId gets its error resolved.
                        e.Errors?.ForEach(error =>
                        {
                            var errorLog = new ErrorLog(error.Exception, "SyncWorker.UploadTasks: " + error.Model);
                            _errorLogService.Create(errorLog);

                            var task = Serializer.DeserializeObject<TaskModel>(error.Model);
                            _leistungService.ResolveLeistungError(task.TaskId);
                        });
                    }
                }
                // A timeout or SyncException is handled above, so only other exceptions reach the
                // outer catch.
                _isUploadActive = false;
            }
            catch (Exception)
            {
                // Clears the flag before rethrowing, so an InactiveException or service error
                // never leaves the upload marked active.
                _isUploadActive = false;
                throw;
            }
        }
    }
}
