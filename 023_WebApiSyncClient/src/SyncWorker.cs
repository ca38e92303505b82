/*
 * Runs a background loop that keeps a local database in step with a remote web API, moving users,
 * resources, tasks, contacts and appointments through four controllers. The constructor only
 * builds a connection string and a BackgroundWorker. Start runs DoWork on that worker, and DoWork
 * calls Connect, which in turn calls PrepareConnect to log in locally, apply schema updates,
 * authenticate against the API and wire up the services and controllers. DoWork then repeats
 * Initialize until it reports success, and after that calls DoSync every _wait milliseconds until
 * _completed is set. Events from worker threads are marshalled to the dispatcher captured in the
 * constructor, and queued Termin and XmlDllArgs items are drained on that dispatcher when a
 * controller raises Dispatch.
 */
using Priderex.TelteVex.Database;
using OfflineDb.Repositories;
using OfflineDb.Services;
using OfflineDb.TransferObjects.Lookups;
using StarkePraxis;
using TelteVex.DataAccess.Entities;
using TelteVex.Exceptions;
using TelteVex.Helpers;
using TelteVex.Interface;
using TelteVex.Repositories;
using TelteVex.Services;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Text;
using System.Threading;
using System.Windows.Forms;
using System.Windows.Threading;
using WebApiSyncClient.Exceptions;
using WebApiSyncClient.Models;
using WebApiSyncClient.Services;
using AppointmentModel = OfflineDb.Models.AppointmentModel;
using ClientModel = OfflineDb.Models.ClientModel;
using ErrorLog = OfflineDb.DataAccess.Entities.ErrorLog;
using ILeistungRepository = TelteVex.Repositories.ILeistungRepository;
using LeistungRepository = TelteVex.Repositories.LeistungRepository;
using LeistungService = TelteVex.Services.LeistungService;
using Mandant = TelteVex.DataAccess.Entities.Mandant;
using MandantService = TelteVex.Services.MandantService;
using MitarbeiterRepository = TelteVex.Repositories.MitarbeiterRepository;
using MitarbeiterService = TelteVex.Services.MitarbeiterService;
using PatientService = TelteVex.Services.PatientService;
using PlanService = TelteVex.Services.PlanService;
using Termin = TelteVex.DataAccess.Entities.Termin;
using TerminService = TelteVex.Services.TerminService;
using TimeZoneException = WebApiSyncClient.Exceptions.TimeZoneException;

namespace WebApiSyncClient
{
    /// <summary>
    /// Almost every field is filled in by PrepareConnect or Connect on the worker thread, so public
    /// members other than the constructor, Start, Stop and IsUploadActive need Connect to have run
    /// first.
    /// </summary>
    public class SyncWorker
    {
        /// <summary>
        /// Built from Auswahl settings. PrepareConnect rebuilds it until both ApiBaseUrl and
        /// IdSrvBaseUrl are non-empty.
        /// </summary>
        private BaseConfig _config;
        /// <summary>
        /// Built once in the constructor. PrepareConnect hands it to both repository base classes
        /// and to every Updater call.
        /// </summary>
        private string _connectionString;
        private bool _isConsoleVisible;
        /// <summary>
        /// Passed unchanged to the TerminService constructor.
        /// </summary>
        private bool _automapAuftrag;

        /// <summary>
        /// The four controllers are created at the end of Connect and stay null until then, which
        /// IsUploadActive allows for with its null-conditional checks.
        /// </summary>
        private AppointmentController _appointmentController;
        private AuthenticationService _authenticationService;
        private Anmeldung _anmeldung;
        private ContactController _contactController;
        private ResourceController _resourceController;
        private TaskController _taskController;

        private ClientService _clientService;
        private UserCredentialsModel _credentials;

        /// <summary>
        /// Holds the stored ClientId setting, which picks one client when the credentials return
        /// more than one.
        /// </summary>
        private Auswahl _clientId;
        /// <summary>
        /// Holds the InitialCatalog of the first client this database was bound to. DoAuthenticate
        /// refuses any client whose catalog differs from it.
        /// </summary>
        private Auswahl _initialCatalog;
        private IAuswahlRepository _auswahlRepository;
        private IAuswahlService _auswahlService;
        private IErrorLogService _errorLogService;
        private IKalenderService _kalenderService;
        private ILeistungService _leistungService;
        private IMandantService _mandantService;
        private IMitarbeiterService _mitarbeiterService;
        private IPatientService _patientService;
        private IPlanService _planService;
        private ITerminService _terminService;

        private ISyncService _syncService;

        private string _iniFile;

        private Auswahl _console;

        /// <summary>
        /// Read only when _testInterval is below Constants.MININTERVAL; its Wert becomes _wait.
        /// </summary>
        private Auswahl _interval;

        /// <summary>
        /// Pause in milliseconds between retries and sync passes. It is assigned in Connect after
        /// PrepareConnect returns, so sleeps inside PrepareConnect on the first run use the default
        /// of 0.
        /// </summary>
        private int _wait;

        /// <summary>
        /// Auswahl holding the refresh token in encrypted form. An empty Wert makes Connect call
        /// Authenticate instead of RefreshToken.
        /// </summary>
        private Auswahl _token;

        /// <summary>
        /// Fetched once by DoWork and then shared with the patient service and the contact and
        /// appointment controllers.
        /// </summary>
        private LookupsModel _lookups;

        /// <summary>
        /// Created only when at least one _mandanten entry is active. ProcessXmlDllQueue relies on
        /// it, and it is only reached through handlers that are subscribed after the dll exists.
        /// </summary>
        private IXmlDll _dll;

        /// <summary>
        /// Captured from the thread that constructs the worker. Every Invoke call runs its delegate
        /// on that thread and blocks the caller until it finishes.
        /// </summary>
        private Dispatcher _dispatcher;

        /// <summary>
        /// Filled by TerminHandler from TerminService events and emptied by ProcessTerminQueue.
        /// </summary>
        private Queue<Termin> _terminQueue;

        /// <summary>
        /// Filled by XmlDllHandler from the _mandanten entries' events and emptied by
        /// ProcessXmlDllQueue.
        /// </summary>
        private Queue<XmlDllArgs> _xmlDllQueue;
        
        private List<StarkePraxisMandant> _mandanten;

        /// <summary>
        /// Supports cancellation, but DoWork checks CancellationPending only in its sync loop. Stop
        /// ends the loops through _completed instead.
        /// </summary>
        private BackgroundWorker _worker;

        /// <summary>
        /// Decides whether this instance is the active client. DoWork initializes and syncs only
        /// while IsActiveClient is true.
        /// </summary>
        private ActiveRefresher _refresher;

        /// <summary>
        /// Stop flag checked by every retry loop and queue-draining loop. Start resets it before
        /// each run.
        /// </summary>
        private bool _completed;

        /// <summary>
        /// Receives values from RefreshTerminHandler, where a null SyncStatus becomes 0 and a null
        /// SyncSent becomes DateTime.MinValue.
        /// </summary>
        public delegate void CellChangedHandler(int id, DateTime timeStamp, int syncStatus, DateTime syncSent);

        public delegate void InitializingChangedHandler();

        public delegate void RefreshAuftragTaskHandler();

        /// <summary>
        /// Reports progress from any controller; syncStep is the controller's own label for the
        /// current step.
        /// </summary>
        public delegate void SyncProgressEventHandler(int count, int total, string syncStep);

        public delegate void WorkerCompletedHandler();

        /// <summary>
        /// When at least Constants.MININTERVAL, it replaces the stored Interval setting as _wait
        /// and is also handed to ActiveRefresher.
        /// </summary>
        private int _testInterval;

        /// <summary>
        /// These events are all raised through _dispatcher.Invoke, so subscribers run on the
        /// constructing thread.
        /// </summary>
        public event SyncProgressEventHandler SyncProgressChanged;

        public event InitializingChangedHandler InitializingChanged;

        public event CellChangedHandler CellChanged;

        public event RefreshAuftragTaskHandler RefreshAuftragTask;

        public event WorkerCompletedHandler WorkerCompleted;

        /// <summary>
        /// Only the appointment, contact and task controllers are consulted, not the resource
        /// controller. Before Connect has run, all three are null and the result is false.
        /// </summary>
        public bool IsUploadActive => (_appointmentController?.IsUploadActive ?? false)
            || (_contactController?.IsUploadActive ?? false)
            || (_taskController?.IsUploadActive ?? false);

        /// <summary>
        /// Does no I/O. Because the dispatcher is captured here, the worker should be constructed
        /// on the thread whose dispatcher is meant to handle dialogs and events.
        /// </summary>
        public SyncWorker(string dataSource, string initialCatalog, string userId, string password, string iniFile, UserCredentialsModel credentials, bool isConsoleVisible, bool autoMapAuftrag, int testInterval)
        {
            _connectionString = BuildConnectionString(dataSource, initialCatalog, userId, password);
            _iniFile = iniFile;

            _credentials = credentials;
            // A null model is replaced by an empty one, so Authenticate later finds no user name
            // and shows the config dialog.
            if (_credentials == null)
                _credentials = new UserCredentialsModel();
            _isConsoleVisible = isConsoleVisible;
            _automapAuftrag = autoMapAuftrag;
            _testInterval = testInterval;

            // Dispatcher.CurrentDispatcher creates a dispatcher for this thread if it has none
            // yet.
            _dispatcher = Dispatcher.CurrentDispatcher;

            _worker = new BackgroundWorker();
            _worker.DoWork += DoWork;
            _worker.RunWorkerCompleted += RunWorkerCompleted;
            // Progress goes through SyncProgressChanged instead of the BackgroundWorker's own
            // progress reporting.
            _worker.WorkerReportsProgress = false;
            _worker.WorkerSupportsCancellation = true;
        }

        /// <summary>
        /// Order matters here: PrepareConnect must create _auswahlService, _anmeldung and
        /// _authenticationService before the token check, and the _mandanten list must be filled
        /// before the patient and termin repositories are built from it.
        /// </summary>
        public void Connect()
        {
            PrepareConnect();

            _console = _auswahlService.GetAuswahlByName("WebApiSync", "Console");

            // A test interval at or above the minimum wins; otherwise the stored Interval is used,
            // defaulting to Constants.DEFAULTINTERVAL.
            if (_testInterval >= Constants.MININTERVAL)
            {
                _wait = _testInterval;
            }
            else
            {
                _interval = _auswahlService.GetAuswahlByName("WebApiSync", "Interval", Constants.DEFAULTINTERVAL.ToString());
                // A non-numeric stored Interval makes int.Parse throw, which leaves Connect and
                // reaches DoWork's final catch.
                _wait = int.Parse(_interval.Wert);
            }

            // Only ConnectionException is retried, after _wait milliseconds. Any completed
            // Authenticate or RefreshToken call leaves the loop, even when the user cancelled the
            // dialog and _completed is now true.
            while (!_completed)
            {
                try
                {
                    if (_token.Wert == string.Empty)
                        Authenticate();
                    else
                        RefreshToken();
                    break;
                }
                catch (ConnectionException)
                {
                    Console.WriteLine(" keine Verbindung.");
                    Thread.Sleep(_wait);
                }
            }

            // SyncService shares _config and _authenticationService, so tokens refreshed later are
            // used by the same instance.
            _syncService = new SyncService(_config, _authenticationService);

            _xmlDllQueue = new Queue<XmlDllArgs>();
            _mandanten = new List<StarkePraxisMandant>();
            var mandantRepository = new MandantRepository();
            _mandantService = new MandantService(mandantRepository);
            foreach (Mandant mandant in _mandantService.GetAllMandanten())
            {
                // Entries with an empty IK are skipped entirely, and inactive ones are neither
                // subscribed nor kept.
                if (mandant.IK != string.Empty)
                {
                    var starkePraxisMandant = new StarkePraxisMandant(mandant.IK);
                    if (starkePraxisMandant.Active)
                    {
                        // The dll is created once, and only if at least one client with a
                        // non-empty IK reports Active. The ini block below (if _dll != null)
                        // depends on that.
                        if (_dll == null)
                            _dll = XmlDllFactory.GetDll("dll", false);
                        starkePraxisMandant.XmlDllEvent += XmlDllHandler;
                        _mandanten.Add(starkePraxisMandant);
                    }
                }
            }

            // Reads the four Connection keys from the ini file into one reused 512-character
            // buffer. Each value is copied out by ToString before the next call overwrites the
            // buffer, and a missing key yields "".
            if (_dll != null)
            {
                var builder = new StringBuilder(512);
                KernelDll.GetPrivateProfileString("Connection", "DataSource", "", builder, builder.Capacity, _iniFile);
                var pxDataSource = builder.ToString();
                KernelDll.GetPrivateProfileString("Connection", "InitialCatalog", "", builder, builder.Capacity, _iniFile);
                var pxInitialCatalog = builder.ToString();
                KernelDll.GetPrivateProfileString("Connection", "UserId", "", builder, builder.Capacity, _iniFile);
                var pxUserId = builder.ToString();
                KernelDll.GetPrivateProfileString("Connection", "Password", "", builder, builder.Capacity, _iniFile);
                var pxPassword = builder.ToString();

                // Sets a static connection string for the whole StarkePraxis repository layer,
                // which the lookup on the next line depends on.
                StarkePraxis.Repositories.BaseRepository.SetConnectionString(BuildConnectionString(pxDataSource, pxInitialCatalog, pxUserId, pxPassword));
                StarkePraxis.Services.MandantService mandantServicePx = new StarkePraxis.Services.MandantService(new StarkePraxis.Repositories.MandantRepository());
                foreach (var mandant in _mandanten)
                {
                    // Entries without a matching record keep no connection string, and
                    // CheckDatabase is not called for them.
                    StarkePraxis.DataAccess.Entities.Mandant mandantPx = mandantServicePx.GetMandantByIK(mandant.IK);
                    if (mandantPx != null)
                    {
                        mandant.ConnectionString = BuildConnectionString(mandantPx.DataSource, mandantPx.InitialCatalog, mandantPx.UserId, mandantPx.Password);
                        mandant.CheckDatabase();
                    }
                }
            }

            IAuftragRepository auftragRepository = new AuftragRepository();
            IGruppeRepository gruppeRepository = new GruppeRepository();
            IKalenderRepository kalenderRepository = new KalenderRepository(_anmeldung);
            IKalenderspalteRepository kalenderspalteRepository = new KalenderspalteRepository(_anmeldung);
            ILeistungRepository leistungRepository = new LeistungRepository(_anmeldung);
            IMitarbeiterRepository mitarbeiterRepository = new MitarbeiterRepository(_anmeldung);
            IPatientRepository patientRepository = new PatientRepository(_anmeldung, _mandanten);
            IPlanRepository planRepository = new PlanRepository(_anmeldung);
            // bool.TryParse ignores case, so "true" and "True" both enable change detection. Any
            // other text leaves it false.
            var detectTerminChangeValue = _auswahlService.GetWertByName("WebApiSync", "DetectTerminChange", "False");
            var detectTerminChange = false;
            bool.TryParse(detectTerminChangeValue, out detectTerminChange);
            ITerminRepository terminRepository = new TerminRepository(_anmeldung, _mandanten, detectTerminChange);

            _kalenderService = new KalenderService(kalenderRepository, kalenderspalteRepository, planRepository);
            _leistungService = new LeistungService(leistungRepository, auftragRepository, _auswahlRepository, kalenderspalteRepository, terminRepository);
            _planService = new PlanService(planRepository, _auswahlRepository);
            _mitarbeiterService = new MitarbeiterService(mitarbeiterRepository, _auswahlRepository, _kalenderService, _planService);
            _patientService = new PatientService(patientRepository, auftragRepository, _auswahlRepository, gruppeRepository, terminRepository);
            _terminService = new TerminService(_anmeldung, terminRepository, _auswahlRepository, gruppeRepository, leistungRepository, mitarbeiterRepository, patientRepository, _automapAuftrag);

            // The queue exists before TerminEvent is subscribed, so TerminHandler never enqueues
            // into null.
            _terminQueue = new Queue<Termin>();
            ((TerminService)_terminService).RefreshAuftragTask += RefreshAuftragHandler;
            ((TerminService)_terminService).RefreshEvent += RefreshTerminHandler;
            ((TerminService)_terminService).TerminEvent += TerminHandler;

            _refresher = new ActiveRefresher(_auswahlService, _testInterval);

            // The Mitarbeiter cache is shared by the resource and appointment controllers, and the
            // Leistung cache by the task and appointment controllers, so both sides see the same
            // entries.
            MitarbeiterResourceCache mitarbeiterCache = new MitarbeiterResourceCache(_mitarbeiterService);
            _resourceController = new ResourceController(_mitarbeiterService, _syncService, _auswahlService, _errorLogService, mitarbeiterCache, _refresher);
            _resourceController.ReloadAppointments += ReloadAppointments;
            _resourceController.SyncProgressChanged += SyncProgressHandler;
            LeistungTaskCache leistungCache = new LeistungTaskCache(_leistungService);
            _taskController = new TaskController(_leistungService, _syncService, _auswahlService, _errorLogService, leistungCache, _refresher);
            _taskController.SyncProgressChanged += SyncProgressHandler;
            _contactController = new ContactController(_patientService, _syncService, _auswahlService, _errorLogService, _refresher);
            // Only the contact and appointment controllers raise Dispatch, which drains both
            // queues on the dispatcher thread.
            _contactController.Dispatch += this.Dispatch;
            _contactController.SyncProgressChanged += SyncProgressHandler;
            _appointmentController = new AppointmentController(_terminService, _mitarbeiterService, _patientService, _syncService, _auswahlService, _errorLogService, mitarbeiterCache, leistungCache, _refresher);
            _appointmentController.Dispatch += this.Dispatch;
            _appointmentController.SyncProgressChanged += SyncProgressHandler;
        }

        /// <summary>
        /// Called from PrepareConnect after _errorLogService exists, so the failure can be logged.
        /// The thrown TimeZoneException is caught in DoWork, which sets _completed and ends the
        /// worker quietly.
        /// </summary>
        public void CheckTimeZone()
        {
            // The check looks for "Berlin" in the local zone's display text (Windows) or, where
            // that is only the zone's abbreviation (Mono: "CET"), in its id ("Europe/Berlin").
            var timeZoneId = TimeZoneInfo.Local.ToString();
            if (!timeZoneId.Contains("Berlin") && !TimeZoneInfo.Local.Id.Contains("Berlin"))
            {
                MessageBox.Show("Die eingestellte Zeitzone ist ungültig. Ändern Sie die Zeitzone in den Windows-Systemeinstellungen." + Environment.NewLine + Environment.NewLine +
                    "Eingestellte Zeitzone:" + timeZoneId + Environment.NewLine +
                    "Gültige Zeitzone: (UTC+01:00) Amsterdam, Berin, Bern, Rom, Stockholm, Wien" + Environment.NewLine + Environment.NewLine +
                    "TERMINHELD Schnittstelle wird jetzt beendet.", "Zeitzone ungültig", MessageBoxButtons.OK, MessageBoxIcon.Warning);
                TimeZoneException zoneException = new TimeZoneException($"Falsche Zeitzone: {timeZoneId}");
                ErrorLog errorLog = new ErrorLog(zoneException);
                _errorLogService.Create(errorLog);
                Console.WriteLine(zoneException.ToString());
                throw zoneException;
            }
        }

        public void DeleteAppointments(List<Guid> guids)
        {
            // The Guid list goes unchanged to TerminService, which applies the deletion to its own
            // records.
            _terminService.DeleteAppointments(guids);
        }

        /// <summary>
        /// Stop may block while uploads run. After that, the active-client role is released and the
        /// worker is polled up to 10 times at 300 ms, about 3 seconds in total. Any exception is
        /// written to EventWriter and not rethrown.
        /// </summary>
        public void Dispose()
        {
            try
            {
                Stop();
                _refresher.ReleaseActiveClient();
                for (int n = 0; n < 10; ++n)
                {
                    if (!_worker.IsBusy)
                        break;
                    Thread.Sleep(300);
                }
            }
            catch (Exception ex)
            {
                EventWriter.Write("SyncWorker.Dispose: " + ex.ToString());
            }
        }

        /// <summary>
        /// Returns string.Empty on success and a user-facing message otherwise. Authenticate
        /// compares the result to the exact "Ungültige Anmeldedaten." text to decide whether to
        /// show the password-changed notice.
        /// </summary>
        public string DoAuthenticate()
        {
            List<ClientModel> clients = null;
            try
            {
                clients = _clientService.GetByUser(_credentials);
            }
            catch (ConnectionException)
            {
                throw;
            }
            // A null list means no connection or rejected credentials. An empty list instead falls
            // through to the credential reset at the end.
            if (clients == null)
                return "Keine Verbindung oder ungültige Anmeldedaten.";
            if (clients.Count > 0)
            {
                ClientModel client = null;
                _clientId = _auswahlService.GetAuswahlByName("WebApiSync", "ClientId");
                // Example: clients with Ids 7 and 9 and a stored ClientId of "9" select 9. A
                // stored "5" matches neither and is treated like no stored value. A non-numeric
                // value makes int.Parse throw.
                if (_clientId.Wert != string.Empty)
                {
                    int clientId = int.Parse(_clientId.Wert);
                    client = clients.FirstOrDefault(item => item.Id == clientId);
                }
                if (client == null)
                {
                    // With several candidates and no usable stored ClientId, the user gets a list
                    // of instances and nothing is stored. A single candidate is adopted and its Id
                    // saved.
                    if (clients.Count > 1)
                    {
                        string message = "Für diese Anmeldedaten gibt es mehr als eine TERMINHELD Instanz.";
                        message += "\r\n\r\n";
                        foreach (var item in clients)
                        {
                            message += item.InstanceName + " (" + item.Id.ToString() + ")" + "\r\n";
                        }
                        message += "\r\n";
                        message += "Bitte wenden Sie sich für die Einrichtung an unseren Support unter 01234/56789-000.";
                        return message;
                    }
                    client = clients[0];
                    _clientId.Wert = client.Id.ToString();
                    _auswahlService.CreateOrUpdateAuswahl(_clientId);
                }
                // On first use the stored value defaults to this client's catalog, so the check
                // passes and the value is saved. Later, a client with a different catalog is
                // refused, and the credentials are kept.
                _initialCatalog = _auswahlService.GetAuswahlByName("WebApiSync", "InitialCatalog", client.InitialCatalog);
                if (_initialCatalog.Wert != client.InitialCatalog)
                {
                    return "Bereits mit einem anderen TERMINHELD verbunden.";
                }
                _auswahlService.CreateOrUpdateAuswahl(_initialCatalog);

                AuthenticationResponseModel response = _authenticationService.Authenticate(_credentials, client);
                // A null response or a missing refresh token falls through to clearing the
                // credentials.
                if (response != null && response.RefreshToken != null)
                {
                    _token.Wert = Password.Encrypt(response.RefreshToken);
                    _auswahlService.CreateOrUpdateAuswahl(_token);
                    return string.Empty;
                }
            }
            // Clearing the credentials means the config dialog, which is given _credentials, opens
            // with empty fields.
            _credentials.UserName = string.Empty;
            _credentials.Password = string.Empty;

            return "Ungültige Anmeldedaten.";
        }

        /// <summary>
        /// Calls the controllers in a fixed order: users, resources, tasks, contacts, appointments.
        /// Returns true only when all five calls finish, so DoWork's counter advances only on full
        /// passes. Handled failures return false.
        /// </summary>
        public bool DoSync(int count)
        {
            try
            {
                _resourceController.SyncUsers(false);
                _resourceController.SyncResources(false);
                _taskController.SyncTasks();
                _contactController.SyncContacts();
                _appointmentController.SyncAppointments();
                return true;
            }
            catch (AuthorizationException)
            {
                // After a token refresh the pass is not repeated here; the next loop pass retries.
                RefreshToken();
            }
            catch (ConnectionException)
            {
                Console.WriteLine("No connection.");
                try
                {
                    _refresher.ReleaseActiveClient();
                }
                catch (Exception)
                {
                    Console.WriteLine("Datenbank nicht erreichbar.");
                    return false;
                }
            }
            catch (InactiveException)
            {
            }
            catch (TimeoutException)
            {
                Console.WriteLine("Timeout syncing.");
            }
            catch (Exception ex)
            {
                try
                {
                    ErrorLog errorLog = new ErrorLog(ex);
                    _errorLogService.Create(errorLog);
                    Console.WriteLine(ex.ToString());
                }
                catch (Exception)
                {
                    Console.WriteLine("Datenbank nicht erreichbar.");
                    return false;
                }
            }
            return false;
        }

        /// <summary>
        /// Has two phases. The first loop fetches lookups and repeats Initialize until it succeeds.
        /// The second loop runs DoSync every _wait milliseconds. Both phases end on _completed, and
        /// the second also ends on a cancellation request.
        /// </summary>
        public void DoWork(object sender, DoWorkEventArgs e)
        {
            try
            {
                Connect();

                while (!_completed)
                {
                    try
                    {
                        // Lookups are fetched only once. If the call fails, _lookups stays null
                        // and the next pass tries again.
                        if (_lookups == null)
                        {
                            _lookups = _syncService.SyncLookups();

                            _patientService.Lookups = _lookups;
                            _contactController.Lookups = _lookups;
                            _appointmentController.Lookups = _lookups;
                        }

                        // Only the active client initializes. Initialize returns true when done,
                        // returns false on connection or timeout errors, and throws
                        // InitializeException otherwise, which ends DoWork quietly through the
                        // rethrow below.
                        if (_refresher.IsActiveClient)
                        if (Initialize())
                            break;
                    }
                    catch (AuthorizationException)
                    {
                        RefreshToken();
                    }
                    catch (ConnectionException)
                    {
                        Console.WriteLine("No connection.");
                    }
                    catch (InitializeException)
                    {
                        throw;
                    }
                    catch (TimeoutException)
                    {
                        Console.WriteLine("Timeout syncing.");
                    }
                    catch (SyncStoppedException)
                    {
                        _completed = true;
                    }
                    catch (Exception ex)
                    {
                        try
                        {
                            ErrorLog errorLog = new ErrorLog(ex);
                            _errorLogService.Create(errorLog);
                            Console.WriteLine(ex.ToString());
                        }
                        catch (Exception)
                        {
                            Console.WriteLine("Fehler bei der Fehlerprotokollierung, Datenbank nicht erreichbar.");
                        }
                    }
                    // The pause also follows a token refresh or a logged error, so a failing step
                    // is retried at most once per _wait.
                    Thread.Sleep(_wait);
                }

                // The counter only labels the console output and grows by one for each successful
                // DoSync pass.
                var count = 1;
                while (!_completed)
                {
                    try
                    {
                        if (_refresher.IsActiveClient)
                        {
                            Console.WriteLine("Syncing... " + count.ToString());
                            if (DoSync(count))
                                count++;
                        }
                        // The cancellation check runs whether or not this instance was active in
                        // the pass.
                        if (_worker.CancellationPending)
                        {
                            e.Cancel = true;
                            break;
                        }
                    }
                    catch (SyncStoppedException)
                    {
                        _completed = true;
                    }
                    catch
                    {
                        Console.WriteLine("Datenbank nicht erreichbar.");
                    }
                    Thread.Sleep(_wait);
                }
            }
            catch (InitializeException)
            {
                // intentionally left blank
            }
            catch (SyncStoppedException)
            {
                _completed = true;
            }
            catch (TimeZoneException)
            {
                _completed = true;
            }
            catch (Exception ex)
            {
                MessageBox.Show("Die TERMINHELD Schnittstelle wurde beendet. Bitte starten Sie TelteVex neu. Sollte das Problem weiter bestehen, wenden Sie sich bitte an unseren Support unter 01234/56789-000.", "TERMINHELD Schnittstelle", MessageBoxButtons.OK, MessageBoxIcon.Information);
                EventWriter.Write("SyncWorker.DoWork: " + ex.ToString());
                throw ex;
            }
        }

        public List<AppointmentModel> GetAppointments(DateTime beginDate, DateTime endDate, ref string rowVersion)
        {
            // rowVersion is passed by reference so the sync service can return the position
            // reached for the next call.
            return _syncService.SyncAppointmentChunks(beginDate, endDate, ref rowVersion);
        }

        public Mitarbeiter GetMitarbeiterByResourceId(int resourceId)
        {
            return _mitarbeiterService.GetMitarbeiterByResourceId(resourceId);
        }

        public List<Termin> GetTermineByDate(DateTime beginn, DateTime ende)
        {
            // ToList materialises the result before it is returned.
            return _terminService.GetTermineByDate(beginn, ende).ToList();
        }

        /// <summary>
        /// The "Done" marker is persisted, so initialization runs only once per database. It is
        /// written only after all four controllers succeed, so a failure in any of them makes the
        /// next pass start again with resources.
        /// </summary>
        public bool Initialize()
        {
            var initializing = _auswahlService.GetAuswahlByName("WebApiSync", "Initializing");
            if (initializing.Wert == "Done")
            {
                return true;
            }
            try
            {
                _resourceController.Initialize();
                _taskController.Initialize();
                _contactController.Initialize();
                _appointmentController.Initialize();
                initializing.Wert = "Done";
                _auswahlService.CreateOrUpdateAuswahl(initializing);
                InitializingDoneHandler();
                return true;
            }
            catch (ConnectionException)
            {
                Console.WriteLine("No connection.");
                return false;
            }
            catch (TimeoutException)
            {
                Console.WriteLine("Timeout initializing.");
                return false;
            }
            catch (Exception ex)
            {
                MessageBox.Show("Es ist ein Fehler bei der Initialisierung der Schnittstelle zu TERMINHELD aufgetreten. Bitte überprüfen Sie, ob eine Verbindung zum Internet besteht. Sollte das Problem weiter bestehen, wenden Sie sich bitte an unseren Support unter 01234/56789-000.", "Initialisierung fehlgeschlagen", MessageBoxButtons.OK, MessageBoxIcon.Information);
                try
                {
                    ErrorLog errorLog = new ErrorLog(ex);
                    _errorLogService.Create(errorLog);
                    Console.WriteLine(ex.ToString());
                }
                catch (Exception)
                {
                }
            }

            throw new InitializeException();
        }

        /// <summary>
        /// Order matters: connection strings first, then the error log service so later failures
        /// can be recorded, then the local login, which Auswahl access needs, then the server
        /// configuration, schema updates, the authentication service and finally the stored token
        /// that Connect reads.
        /// </summary>
        public void PrepareConnect()
        {
            Console.WriteLine("Worker wird gestartet...");
            TelteVex.Repositories.BaseRepository.SetConnectionString(_connectionString);
            OfflineDb.Repositories.BaseRepository.SetConnectionString(_connectionString);

            _errorLogService = new ErrorLogService(new ErrorLogRepository());

            TelteVex.Services.BenutzerService benutzerService = new TelteVex.Services.BenutzerService(new BenutzerRepository());
            TelteVex.Services.AnmeldungService anmeldungService = new TelteVex.Services.AnmeldungService(new AnmeldungRepository(), benutzerService);
            // Retries the local login once a second. If _completed is set first, _anmeldung stays
            // null.
            while (!_completed)
            {
                Console.Write("TelteVex anmelden...");
                _anmeldung = anmeldungService.Login("XML", "");
                if (_anmeldung != null)
                {
                    Console.WriteLine("Ok.");
                    break;
                }
                Console.WriteLine("fehlgeschlagen.");
                Thread.Sleep(1000); // 1 Sekunde auf Anmeldung warten
            }

            CheckTimeZone();

            _auswahlRepository = new AuswahlRepository(_anmeldung);
            _auswahlService = new AuswahlService(_auswahlRepository);

            _config = new BaseConfig(_auswahlService);
            _clientService = new ClientService(_config);
            // Each retry rebuilds the config and client service, so settings entered meanwhile are
            // picked up.
            while (!_completed)
            {
                if ((_config.ApiBaseUrl != string.Empty) && (_config.IdSrvBaseUrl != string.Empty))
                    break;
                Console.WriteLine("Server-Konfiguration fehlt.");
                Thread.Sleep(_wait);
                _config = new BaseConfig(_auswahlService);
                _clientService = new ClientService(_config);
            }
            var version = _auswahlService.GetAuswahlByName("WebApiSync", "Version", "0");
            var versionNumber = 0;
            // A non-numeric Version leaves versionNumber at 0, which runs every step.
            try
            {
                versionNumber = Int32.Parse(version.Wert);
            }
            catch
            {
            }
            // Example: a stored "0" runs both blocks and ends at "3"; "2" runs only the second
            // block; "3" or higher runs neither. Only the second block writes the new Version.
            if (versionNumber < 2)
            {
                var maxResourceVersion = _auswahlService.GetAuswahlByName("WebApiSync", "MaxResourceVersion", "");
                maxResourceVersion.Wert = string.Empty;
                _auswahlService.CreateOrUpdateAuswahl(maxResourceVersion);
                Updater.SetModifiedFromVersion(_connectionString);
                Updater.InitTerminSync(_connectionString);
            }
            if (versionNumber < 3)
            {
                Updater.DropTerminTrigger(_connectionString);
                version.Wert = "3";
                _auswahlService.CreateOrUpdateAuswahl(version);
            }

            // Triggers are activated on every start, whatever the stored version.
            Updater.ActivateTriggers(_connectionString);
            _authenticationService = new AuthenticationService(_config);

            // Defaults to empty, so a database without a token goes to Authenticate in Connect.
            _token = _auswahlService.GetAuswahlByName("WebApiSync", "Token", string.Empty);
        }

        /// <summary>
        /// Exceptions thrown by WorkerCompleted subscribers go to the event log instead of
        /// propagating.
        /// </summary>
        public void RunWorkerCompleted(object sender, RunWorkerCompletedEventArgs eventArgs)
        {
            try
            {
                WorkerCompleted?.Invoke();
            }
            catch (Exception ex)
            {
                EventWriter.Write("SyncWorker.RunWorkerCompleted: " + ex.ToString());
            }
        }

        /// <summary>
        /// Does nothing while the worker is busy. Resetting _completed lets a stopped worker run
        /// again, and each run repeats Connect in full.
        /// </summary>
        public void Start()
        {
            if (_worker != null && !_worker.IsBusy)
            {
                _completed = false;
                _worker.RunWorkerAsync();
            }
        }

        /// <summary>
        /// Blocks the calling thread, polling every _wait milliseconds while any upload is active,
        /// unless the refresher reports this instance as not active. It sets _completed but does
        /// not wait for DoWork to return.
        /// </summary>
        public void Stop()
        {
            if ((_worker != null) && _worker.IsBusy)
            {
                while (IsUploadActive)
                {
                    if (_refresher.IsNotActive())
                        break;
                    Thread.Sleep(_wait);
                }
                _completed = true;
            }
        }

        public void UpdateAppointmentId(Termin termin, int appointmentId)
        {
            _terminService.UpdateTerminAppointmentId(termin, appointmentId);
        }

        public void UpdateAppointments(List<Guid> guids)
        {
            _terminService.UpdateAppointments(guids);
        }

        /// <summary>
        /// Every branch of the loop ends in break, so it runs at most once. If the dialog returns
        /// OK, _completed stays false and no login is attempted here; the new credentials are used
        /// on the next Authenticate call, for example from RefreshToken.
        /// </summary>
        private void Authenticate()
        {
            Console.Write("Terminheld anmelden...");
            // With StoreCredentials enabled, the stored encrypted user name and password replace
            // whatever credentials were passed in.
            if (_auswahlService.GetAuswahlByName("WebApiSync", "StoreCredentials").ToBoolean())
            {
                _credentials.UserName = Password.Decrypt(_auswahlService.GetWertByName("WebApiSync", "UserName", ""));
                _credentials.Password = Password.Decrypt(_auswahlService.GetWertByName("WebApiSync", "Password", ""));
            }
            while (!_completed)
            {
                if ((_credentials.UserName == null || _credentials.UserName == string.Empty) || (_credentials.Password == null || _credentials.Password == string.Empty))
                {
                    if (ShowConfigDialog() != DialogResult.OK)
                    {
                        _completed = true;
                    }
                    break;
                }
                else
                {
                    string result = DoAuthenticate();
                    if (result != string.Empty)
                    {
                        Console.WriteLine(result);
                        if (result == "Ungültige Anmeldedaten.")
                        {
                            // A topmost owner form keeps the notice above other windows.
                            Form topmostForm = new Form { TopMost = true };
                            if (MessageBox.Show(topmostForm, 
                                "Ihr TERMINHELD Passwort hat sich geändert. Bitte tragen Sie im folgenden Fenster Ihr aktuelles TERMINHELD Passwort ein.",
                                "TERMINHELD Schnittstelle", MessageBoxButtons.OK, MessageBoxIcon.Information) == DialogResult.OK)
                            {
                                topmostForm.Dispose();
                            }
                        }

                        // Every failed login, whatever the reason, ends with the config dialog;
                        // cancelling it stops the worker.
                        if (ShowConfigDialog() != DialogResult.OK)
                        {
                            _completed = true;
                        }
                        break;
                    }
                    else
                    {
                        Console.WriteLine("Ok.");
                        break;
                    }
                }
            }
        }

        /// <summary>
        /// Example: ("srv", "db", "u", "p") gives "Data Source=srv;Initial Catalog=db;User
        /// Id=u;Password=p;". A null or empty userId gives "Data Source=srv;Initial
        /// Catalog=db;Integrated Security=SSPI;" and ignores the password.
        /// </summary>
        private string BuildConnectionString(string dataSource, string initialCatalog, string userId, string password)
        {
            string connectionString = $"Data Source={dataSource};Initial Catalog={initialCatalog}";
            if (userId != null && userId != string.Empty)
            {
                connectionString += $";User Id={userId};Password={password};";
            }
            else
            {
                connectionString += ";Integrated Security=SSPI;";
            }
            return connectionString;
        }

        /// <summary>
        /// Runs on the controller's thread. Each Invoke blocks until its queue is drained on the
        /// dispatcher thread, with the XML queue always handled before the Termin queue.
        /// </summary>
        private void Dispatch()
        {
            if (_xmlDllQueue.Count > 0)
            {
                _dispatcher.Invoke(() => { ProcessXmlDllQueue(); });
            }
            if (_terminQueue.Count > 0)
            {
                _dispatcher.Invoke(() => { ProcessTerminQueue(); });
            }
        }

        /// <summary>
        /// Drains items one at a time and stops early if _completed is set, which leaves the rest
        /// queued. An error on one item is logged and the loop moves on to the next.
        /// </summary>
        private void ProcessTerminQueue()
        {
            while (!_completed)
            {
                if (_terminQueue.Count <= 0)
                    break;
                try
                {
                    Termin termin = _terminQueue.Dequeue();
                    if (termin.Sms != null)
                    {
                        // Only items whose Sms value is positive are forwarded: "TERMINIERT"
                        // becomes an update and any other status a delete. A null TerminId is sent
                        // as Guid.Empty.
                        if (termin.Sms.Value > 0)
                        {
                            if (termin.Status == "TERMINIERT")
                                DbSms.UpdateTerminAsync(termin.Typ, termin.Id, termin.TerminId != null ? termin.TerminId.Value : Guid.Empty);
                            else
                                DbSms.DeleteTerminAsync(termin.Typ, termin.Id, termin.TerminId != null ? termin.TerminId.Value : Guid.Empty);
                        }
                    }
                }
                catch (Exception ex)
                {
                    ErrorLog errorLog = new ErrorLog(ex);
                    _errorLogService.Create(errorLog);
                    Console.WriteLine(ex.ToString());
                }
            }
        }

        /// <summary>
        /// Drains XML commands one at a time, logging and skipping any that fail. Commands other
        /// than Delete, Insert and Update are dropped.
        /// </summary>
        private void ProcessXmlDllQueue()
        {
            while (!_completed)
            {
                if (_xmlDllQueue.Count <= 0)
                    break;
                try
                {
                    XmlDllArgs xmlDllArgs = _xmlDllQueue.Dequeue();
                    switch (xmlDllArgs.Command)
                    {
                        case XmlDllCommand.Delete:
                            _dll.DeleteXml(xmlDllArgs.Key);
                            break;
                        // Insert and Update perform the same call.
                        case XmlDllCommand.Insert:
                            _dll.UpdateXmlSilent(xmlDllArgs.Key, xmlDllArgs.Data, xmlDllArgs.NewKey, xmlDllArgs.Len);
                            break;
                        case XmlDllCommand.Update:
                            _dll.UpdateXmlSilent(xmlDllArgs.Key, xmlDllArgs.Data, xmlDllArgs.NewKey, xmlDllArgs.Len);
                            break;
                        default:
                            break;
                    }
                }
                catch (Exception ex)
                {
                    ErrorLog errorLog = new ErrorLog(ex);
                    _errorLogService.Create(errorLog);
                    Console.WriteLine(ex.ToString());
                }
            }
        }

        /// <summary>
        /// An empty token goes straight to Authenticate. A null refresh result also calls
        /// Authenticate but keeps the stored token. Any exception, including one from decryption,
        /// clears the stored token before Authenticate is called.
        /// </summary>
        private void RefreshToken()
        {
            if (_token.Wert != null && _token.Wert != string.Empty)
            {
                try
                {
                    AuthenticationResponseModel result = _authenticationService.RefreshAccessToken(Password.Decrypt(_token.Wert));
                    if (result == null)
                        Authenticate();
                    else
                    {
                        // The new refresh token is stored encrypted, replacing the one just used.
                        _token.Wert = Password.Encrypt(result.RefreshToken);
                        _auswahlService.CreateOrUpdateAuswahl(_token);
                        Console.WriteLine("Token refreshed");
                    }
                }
                catch (Exception)
                {
                    _token.Wert = string.Empty;
                    _auswahlService.CreateOrUpdateAuswahl(_token);
                    Authenticate();
                }
            }
            else
            {
                Authenticate();
            }
        }

        /// <summary>
        /// The dispatcher Invoke calls in this and the following handlers block the raising thread
        /// until UI subscribers return.
        /// </summary>
        private void SyncProgressHandler(int count, int total, string syncStep)
        {
            _dispatcher.Invoke(() =>
            {
                SyncProgressChanged?.Invoke(count, total, syncStep);
            });
        }

        private void InitializingDoneHandler()
        {
            _dispatcher.Invoke(() =>
            {
                InitializingChanged?.Invoke();
            });
        }

        /// <summary>
        /// Raised by TerminService and passed on to RefreshAuftragTask subscribers on the
        /// dispatcher thread.
        /// </summary>
        private void RefreshAuftragHandler()
        {
            _dispatcher.Invoke(() =>
            {
                RefreshAuftragTask?.Invoke();
            });
        }

        private void RefreshTerminHandler(Termin termin)
        {
            _dispatcher.Invoke(() =>
            {
                CellChanged?.Invoke(termin.Id, termin.Timestamp, termin.SyncStatus != null ? termin.SyncStatus.Value : 0, termin.SyncSent != null ? termin.SyncSent.Value : DateTime.MinValue);
            });
        }

        /// <summary>
        /// Raised by the resource controller so the appointment controller reloads the appointments
        /// of that Mitarbeiter.
        /// </summary>
        private void ReloadAppointments(Mitarbeiter mitarbeiter)
        {
            _appointmentController.Reload(mitarbeiter);
        }

        /// <summary>
        /// Shows the dialog on the dispatcher thread and returns Cancel unless it is confirmed. On
        /// OK, the dialog's credentials replace _credentials.
        /// </summary>
        private DialogResult ShowConfigDialog()
        {
            DialogResult result = DialogResult.Cancel;
            _dispatcher.Invoke(() =>
            {
                var configDialog = new ConfigDialog { Active = true, Anmeldung = _anmeldung, Credentials = _credentials, Worker = this };
                result = configDialog.ShowDialog();
                if (result == DialogResult.OK)
                {
                    _credentials = configDialog.Credentials;
                }
            });

            return result;
        }

        /// <summary>
        /// Queued items wait until the next Dispatch from a controller.
        /// </summary>
        private void TerminHandler(Termin termin)
        {
            _terminQueue.Enqueue(termin);
        }

        /// <summary>
        /// Only subscribed for active _mandanten entries, after _dll has been created.
        /// </summary>
        private void XmlDllHandler(XmlDllArgs args)
        {
            _xmlDllQueue.Enqueue(args);
        }
    }
}
