/*
 * Keeps local patients and a remote contact list in step in both directions. SyncContacts first
 * uploads patients read with Modification.New, turned into contact models and sent in batches that
 * shrink on failure. It then downloads contacts newer than a version kept as a setting and writes
 * each one back through the patient service. Initialize only downloads, after preparing the
 * patients, and passes the initializing flag on to every store. Each loop asks the refresher
 * whether work may go on and throws InactiveException if not, and progress events fire only when
 * 100 or more contacts are handled.
 */
using TelteVex.DataAccess.Entities;
using TelteVex.Exceptions;
using TelteVex.Helpers;
using TelteVex.Services;
using Newtonsoft.Json;
using OfflineDb.DataAccess.Entities;
using OfflineDb.Models;
using OfflineDb.Services;
using OfflineDb.TransferObjects.Lookups;
using System;
using System.Collections.Generic;
using System.Linq;
using WebApiSyncClient.Exceptions;
using WebApiSyncClient.Services;

namespace WebApiSyncClient
{
    public class ContactController
    {
        private IPatientService _patientService;
        private ISyncService _syncService;
        private IAuswahlService _auswahlService;
        private IErrorLogService _errorLogService;
        /// <summary>
        /// Asked before each contact is handled; once RefreshActive returns false, the running sync
        /// stops with an InactiveException.
        /// </summary>
        private ActiveRefresher _refresher;
        /// <summary>
        /// Setting that holds the highest contact version downloaded so far; its Wert is sent as
        /// the starting point of the next download.
        /// </summary>
        private Auswahl _maxContactVersion;
        /// <summary>
        /// True only while UploadPatienten runs; its finally block clears the flag even when the
        /// upload throws.
        /// </summary>
        private bool _isUploadActive;
        /// <summary>
        /// Chooses how GetModifiedContacts reads patients. It starts above BLOCKSIZE so the first
        /// call scans in blocks, and afterwards it holds the count that the previous call found.
        /// </summary>
        private int _lastPatientCount = Constants.BLOCKSIZE + 1;

        /// <summary>
        /// Called without a null check, so a handler must be attached before any sync that handles
        /// 100 or more contacts.
        /// </summary>
        public event SyncProgressEventHandler SyncProgressChanged;
        /// <summary>
        /// Raised once for each downloaded contact after the store attempt, whether storing
        /// succeeded or a duplicate was logged.
        /// </summary>
        public event DispatchHandler Dispatch;
        public bool IsUploadActive
        {
            get { return _isUploadActive; }
        }
        /// <summary>
        /// Phone and mail types are looked up by name in this list while uploads are built, so it
        /// must be set before SyncContacts reaches a patient with a phone number or mail address.
        /// </summary>
        public LookupsModel Lookups { get; set; }

        public ContactController(
            IPatientService patientService,
            ISyncService syncService,
            IAuswahlService auswahlService,
            IErrorLogService errorLogService,
            ActiveRefresher refresher
            )
        {
            _patientService = patientService;
            _syncService = syncService;
            _auswahlService = auswahlService;
            _errorLogService = errorLogService;
            _refresher = refresher;
        }

        /// <summary>
        /// Downloads every contact newer than the stored version without uploading first, and marks
        /// each store as initializing.
        /// </summary>
        public void Initialize()
        {
            _patientService.InitializePatienten();
            DownloadContacts(true);
        }
        /// <summary>
        /// Upload runs first, so an exception from it, InactiveException included, also skips the
        /// download.
        /// </summary>
        public void SyncContacts()
        {
            UploadPatienten();
            DownloadContacts();
        }
        private void DownloadContacts(bool initializing = false)
        {
            // The stored version is read again on each download, and its Wert tells SyncPatients
            // where to start.
            _maxContactVersion = _auswahlService.GetAuswahlByName("WebApiSync", "MaxContactVersion", "");
            List<ContactModel> contacts = _syncService.SyncPatients(_maxContactVersion.Wert);
            // A null or empty result leaves the stored version unchanged.
            if (contacts?.Count > 0)
            {
                //Schrittzähler
                int i = contacts.Count;
                int count = 0;
                // Progress step of about one percent. With 250 contacts, part is 2, and because
                // count++ compares the old value, events fire at counts 1, 3, 5 and so on. The 100
                // check keeps part at 1 or more.
                int part = contacts.Count / 100;
                //maxveränderung holen und speichern
                ContactModel latest = contacts.OrderByDescending(contact => contact.VersionAsInt).First();
                // The new maximum is set in memory here but saved only after the loop, so a stop
                // part-way leaves the stored version as it was, and the next run fetches the same
                // contacts again.
                _maxContactVersion.Wert = latest.Version;
                // Ascending version order applies older changes before newer ones for the same
                // contact.
                contacts.OrderBy(contact => contact.VersionAsInt).ToList().ForEach(contact =>
                {
                    if (!_refresher.RefreshActive())
                    {
                        throw new InactiveException();
                    }
                    Console.WriteLine(contact.LastName + " geändert in Terminheld, " + i--);
                    if (contacts.Count >= 100)
                    {
                        if (count++ % part == 0)
                        {
                            SyncProgressChanged(count, contacts.Count, "Kontakte synchronisieren...");
                        }
                    }
                    //storemodel
                    if (contact.FirstName == string.Empty) contact.FirstName = null;
                    // An empty first name is stored as null, the reverse of
                    // GetContactModelFromPatient, which sends null as empty.
                    StoreNewContact(contact, initializing);
                });
                // Step events can stop short of the total, so a closing event reports completion.
                if (contacts.Count >= 100)
                {
                    SyncProgressChanged(contacts.Count, contacts.Count, "Kontakte synchronisieren...");
                }
                _auswahlService.CreateOrUpdateAuswahl(_maxContactVersion);
            }
        }
        /// <summary>
        /// Builds the upload model for one patient, or returns null to skip the patient; i is used
        /// only in the console line.
        /// </summary>
        private ContactModel GetContactModelFromPatient(Patient patient, int i)
        {
            // A deleted, non-anonymous patient is skipped when a patient with the same name and
            // birth date is found whose status is not D.
            if (patient.Status == "D" && !patient.Anonym)
            {
                Patient p = _patientService.GetPatientByName(patient.Name, patient.Geburtsdatum);
                if (p != null && p.Status != "D")
                {
                    return null;
                }
            }
            Console.WriteLine(patient.Name + " geändert in TelteVex, " + i);
            ContactModel result = new ContactModel();

            // Id is the remote contact id and is set only if the patient already has one;
            // ContactId carries the local PatientId, which the upload uses as its key.
            if (patient.ContactId.HasValue) result.Id = patient.ContactId.Value;
            result.ContactId = patient.PatientId;
            result.FirstName = patient.Vorname;
            // A missing first name goes out as an empty string.
            if (result.FirstName == null) result.FirstName = String.Empty;
            result.LastName = patient.Nachname;
            result.DateOfBirth = patient.Geburtsdatum;
            result.Title = patient.Titel;
            result.Affix = patient.Namenszusatz;
            // Sex codes: M gives 1, W gives 2, D gives 3, and anything else, null included, gives
            // 0.
            switch (patient.Geschlecht)
            {
                case "M":
                    result.Sex = 1;
                    break;
                case "W":
                    result.Sex = 2;
                    break;
                case "D":
                    result.Sex = 3;
                    break;
                default:
                    result.Sex = 0;
                    break;
            }
            result.HealthInsuranceCompanyIdentifier = patient.KasseIK;
            result.HealthInsuranceId = patient.Versichertennummer;
            result.IsDeleted = patient.Status == "I" || patient.Status == "D";
            if (patient.IsDuplicateOf.HasValue)
            {
                // The duplicate link is stored as an internal id but sent as the parent's
                // PatientId; if no parent is found, the field is left unset.
                Patient parentPatient = _patientService.GetPatientById(patient.IsDuplicateOf.Value);
                if (parentPatient != null)
                {
                    result.IsDuplicateOf = parentPatient.PatientId;
                }
            }
            result.IsAnonymized = patient.Anonym;
            // The salutation stays empty unless the patient has an address.
            result.Salutation = string.Empty;
            if (patient.PatientAdressen != null)
            {
                // Only the first address is used, and the address, phone and mail lists are
                // created only on this path.
                PatientAdresse adresse = patient.PatientAdressen.FirstOrDefault();
                if (adresse != null)
                {
                    Adresse a = adresse.Adresse;
                    result.Salutation = a.AnredeLang;

                    result.Addresses = new List<AddressModel>();
                    // An address entry is added only if at least one of these six fields is
                    // non-empty; otherwise Addresses stays an empty list.
                    if ((a.Strasse != null && a.Strasse != string.Empty) ||
                        (a.Plz != null && a.Plz != string.Empty) ||
                        (a.Ort != null && a.Ort != string.Empty) ||
                        (a.AnredeKurz != null && a.AnredeKurz != string.Empty) ||
                        (a.Name != null && a.Name != string.Empty) ||
                        (a.Zusatz != null && a.Zusatz != string.Empty)
                        )
                    {
                        AddressModel address = new AddressModel();
                        address.Street = a.Strasse;
                        address.PostalCode = a.Plz;
                        address.City = a.Ort;
                        address.AddressSalutation = a.AnredeKurz;
                        address.AddressName = a.Name;
                        address.Street2 = a.Zusatz;
                        result.Addresses.Add(address);
                    }

                    result.ContactPhones = new List<ContactPhoneModel>();
                    if (a.Telefon != null && a.Telefon != string.Empty)
                    {
                        ContactPhoneModel phone = new ContactPhoneModel();
                        phone.ContactId = result.Id;
                        // Each number gets a phone type found by name in Lookups, and a number
                        // whose type is missing is dropped: Telefon uses Privat, Mobil uses Mobil,
                        // Firma uses Arbeit and Fax uses Fax.
                        PhoneTypeModel phoneType = Lookups.PhoneTypes.FirstOrDefault(item => item.Name == "Privat");
                        if (phoneType != null)
                        {
                            phone.PhoneTypeId = phoneType.Id;
                            phone.Number = a.Telefon;
                            result.ContactPhones.Add(phone);
                        }
                    }
                    if (a.Mobil != null && a.Mobil != string.Empty)
                    {
                        ContactPhoneModel phone = new ContactPhoneModel();
                        phone.ContactId = result.Id;
                        PhoneTypeModel phoneType = Lookups.PhoneTypes.FirstOrDefault(item => item.Name == "Mobil");
                        if (phoneType != null)
                        {
                            phone.PhoneTypeId = phoneType.Id;
                            phone.Number = a.Mobil;
                            result.ContactPhones.Add(phone);
                        }
                    }
                    if (a.Firma != null && a.Firma != string.Empty)
                    {
                        ContactPhoneModel phone = new ContactPhoneModel();
                        phone.ContactId = result.Id;
                        PhoneTypeModel phoneType = Lookups.PhoneTypes.FirstOrDefault(item => item.Name == "Arbeit");
                        if (phoneType != null)
                        {
                            phone.PhoneTypeId = phoneType.Id;
                            phone.Number = a.Firma;
                            result.ContactPhones.Add(phone);
                        }
                    }
                    if (a.Fax != null && a.Fax != string.Empty)
                    {
                        ContactPhoneModel phone = new ContactPhoneModel();
                        phone.ContactId = result.Id;
                        PhoneTypeModel phoneType = Lookups.PhoneTypes.FirstOrDefault(item => item.Name == "Fax");
                        if (phoneType != null)
                        {
                            phone.PhoneTypeId = phoneType.Id;
                            phone.Number = a.Fax;
                            result.ContactPhones.Add(phone);
                        }
                    }

                    result.ContactMails = new List<ContactMailModel>();
                    if (a.Email != null && a.Email != string.Empty)
                    {
                        ContactMailModel mail = new ContactMailModel();
                        mail.ContactId = result.Id;
                        // A mail address follows the same rule and is dropped if no Privat mail
                        // type exists.
                        MailTypeModel mailType = Lookups.MailTypes.FirstOrDefault(item => item.Name == "Privat");
                        if (mailType != null)
                        {
                            mail.MailTypeId = mailType.Id;
                            mail.Address = a.Email;
                            result.ContactMails.Add(mail);
                        }
                    }
                }
            }

            return result;
        }
        /// <summary>
        /// Gathers upload models for all patients read with Modification.New and leaves out those
        /// for which GetContactModelFromPatient returns null.
        /// </summary>
        private IList<ContactModel> GetModifiedContacts()
        {
            List<ContactModel> result = new List<ContactModel>();
            // A single query is used when the previous call found fewer than BLOCKSIZE patients,
            // and a block scan is used otherwise. If the single query returns BLOCKSIZE or more,
            // the next call scans in blocks again.
            if (_lastPatientCount >= 0 && _lastPatientCount < Constants.BLOCKSIZE)
            {
                // Here 0, 0 is passed in place of an id range.
                IList<Patient> modPatients = _patientService.GetPatienten(TelteVex.DataAccess.Modification.New, 0, 0);
                _lastPatientCount = modPatients.Count;
                int i = modPatients.Count;

                foreach (Patient patient in modPatients)
                {
                    if (!_refresher.RefreshActive())
                    {
                        throw new InactiveException();
                    }

                    ContactModel m = GetContactModelFromPatient(patient, i--);
                    if (m != null)
                    {
                        result.Add(m);
                    }
                }
            }
            else
            {
                // Example with a BLOCKSIZE of 1000 and a highest id of 2500: the blocks read are
                // 1–1000, 1001–2000 and 2001–2500, then start 3001 passes the clamped end 2500 and
                // the loop stops. With a highest id of 0, no block is read.
                int max = _patientService.GetMaxPatientId();
                int start = 1;
                int end = Constants.BLOCKSIZE;
                if (end > max) end = max;

                // Counts the patients across all blocks, so a small total switches the next call
                // to the single query.
                _lastPatientCount = 0;
                while (start <= end)
                {
                    IList<Patient> set = _patientService.GetPatienten(TelteVex.DataAccess.Modification.New, start, end);
                    if (set != null && set.Count > 0)
                    {
                        _lastPatientCount += set.Count;
                        int i = set.Count;
                        foreach (Patient patient in set)
                        {
                            if (!_refresher.RefreshActive())
                            {
                                throw new InactiveException();
                            }
                            ContactModel m = GetContactModelFromPatient(patient, i--);
                            if (m != null)
                            {
                                result.Add(m);
                            }
                        }
                    }
                    start += Constants.BLOCKSIZE;
                    end += Constants.BLOCKSIZE;
                    if (end > max) end = max;
                }
            }

            return result;
        }

        /// <summary>
        /// Stores one downloaded contact. A DuplicatePatientException is logged with the contact's
        /// ContactId and the download goes on with the next contact; any other exception ends the
        /// download.
        /// </summary>
        private void StoreNewContact(ContactModel contact, bool initializing = false)
        {
            Console.WriteLine(contact.LastName + " wird geändert in TelteVex");
            try
            {
                _patientService.CreateOrUpdateContact(contact, initializing);
            }
            catch (DuplicatePatientException e)
            {
                ErrorLog err = new ErrorLog(e.Message, "ContactController.StoreNewContact: " + contact.ContactId.ToString());
                _errorLogService.Create(err);
            }

            Dispatch?.Invoke();
        }
        /// <summary>
        /// Sends changed contacts in batches, starting at 512. A timeout or content error halves
        /// the batch and retries the same contacts, and ends the upload with that error once a
        /// single contact fails; a successful batch is removed from the pending set.
        /// </summary>
        private void UploadPatienten()
        {
            _isUploadActive = true;
            try
            {
                IList<ContactModel> contacts = GetModifiedContacts();
                // Keyed by ContactId, so a successful batch can be removed by its keys and a
                // failed contact by the id read back from its error.
                Dictionary<Guid, ContactModel> modified = new Dictionary<Guid, ContactModel>();
                foreach (ContactModel c in contacts)
                {
                    modified.Add(c.ContactId, c);
                }
            
                // Batch size cap. It is only ever halved during this upload: 512, then 256, and so
                // on.
                int max = 512;
                int count = 0;
                // Progress step as in the download; the 100 check on total keeps part at 1 or
                // more.
                int part = modified.Count / 100;
                int total = modified.Count;

                while (modified.Count > 0)
                {
                    // Each pass rebuilds the list from the contacts still pending, so a batch that
                    // failed is taken again on the next pass.
                    IList<ContactModel> modifiedList = modified.Values.ToList();
                    int i = modifiedList.Count;

                    Dictionary<Guid, ContactModel> set = new Dictionary<Guid, ContactModel>();
                    int j = 0;
                    while (modifiedList.Count > 0)
                    {
                        if (!_refresher.RefreshActive())
                        {
                            throw new InactiveException();
                        }
                        // Contacts are taken from the front until max are in the batch; the rest
                        // wait for later passes.
                        ContactModel contact = modifiedList.ElementAt(0);
                        modifiedList.RemoveAt(0);
                        Console.WriteLine(contact.LastName + " wird an Terminheld gesendet, " + i--);
                        set.Add(contact.ContactId, contact);
                        if (total >= 100)
                        {
                            if (count++ % part == 0)
                            {
                                SyncProgressChanged(count, total, "Kontakte synchronisieren...");
                            }
                        }
                        if (++j >= max)
                        {
                            break;
                        }
                    }

                    try
                    {
                        Console.WriteLine(set.Count.ToString() + " Kontakte senden...");
                        // Only after the call returns is the batch removed from the pending set.
                        _syncService.SyncPatients(set.Values);
                        foreach (Guid key in set.Keys)
                        {
                            modified.Remove(key);
                        }
                    } catch (TimeoutException)
                    {
                        // A single contact that still fails cannot be halved: the error goes to the
                        // caller, and the contacts stay pending for the next pass.
                        if (set.Count <= 1) throw;
                        max = max / 2;
                    } catch (ContentException)
                    {
                        if (set.Count <= 1) throw;
                        max = max / 2;
                    } catch (SyncException e)
                    {
                        // Each failing contact is logged with its serialized model, passed to
                        // ResolvePatientError and removed from the pending set. The other contacts
                        // in the batch stay pending and are sent again on the next pass.
                        e.Errors?.ForEach(error =>
                        {
                            ErrorLog er = new ErrorLog(error.Exception, "SyncWorker.UploadContacts: " + error.Model);
                            _errorLogService.Create(er);
                            // The contact's key is recovered by deserializing the model text
                            // carried in the error.
                            ContactModel contact = Serializer.DeserializeObject<ContactModel>(error.Model);
                            _patientService.ResolvePatientError(contact.ContactId);
                            modified.Remove(contact.ContactId);
                        });
                    }
                }

                if (total >= 100)
                {
                    SyncProgressChanged(total, total, "Kontakte synchronisieren...");
                }
            }
            finally
            {
                _isUploadActive = false;
            }
        }

        /// <summary>
        /// Receives the number of contacts handled so far, the total and a step text for display.
        /// </summary>
        public delegate void SyncProgressEventHandler(int count, int total, string syncStep);
        public delegate void DispatchHandler();
    }
}
