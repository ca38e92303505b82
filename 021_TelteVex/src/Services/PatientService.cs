using OfflineDb.Models;
using OfflineDb.TransferObjects.Lookups;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using TelteVex.Helpers;
using TelteVex.Repositories;
using System;
using System.Collections.Generic;
using System.Linq;

namespace TelteVex.Services
{
    /// <summary>
    /// Service für Patienten.
    /// </summary>
    public class PatientService : IPatientService
    {
        /// <summary>
        /// Das Patient-Repository.
        /// </summary>
        private readonly IPatientRepository _repository;

        /// <summary>
        /// Das Auftrag-Repository.
        /// </summary>
        private readonly IAuftragRepository _auftragRepository;

        /// <summary>
        /// Das Auswahl-Repository.
        /// </summary>
        private readonly IAuswahlRepository _auswahlRepository;

        /// <summary>
        /// Das Gruppe-Repository.
        /// </summary>
        private readonly IGruppeRepository _gruppeRepository;

        /// <summary>
        /// Das Termin-Repository.
        /// </summary>
        private readonly ITerminRepository _terminRepository;

        /// <summary>
        /// Erzeugt eine neue Instanz von PatientService.
        /// </summary>
        /// <param name="repository">
        /// Das verwendete Patient-Repository.
        /// </param>
        /// <param name="auftragRepository">
        /// Das verwendete Auftrag-Repository.
        /// </param>
        /// <param name="auswahlRepository">
        /// Das verwendete Auswahl-Repository.
        /// </param>
        /// <param name="gruppeRepository">
        /// Das verwendete Gruppe-Repository.
        /// </param>
        /// <param name="terminRepository">
        /// Das verwendete Termin-Repository.
        /// </param>
        public PatientService(
            IPatientRepository repository,
            IAuftragRepository auftragRepository,
            IAuswahlRepository auswahlRepository,
            IGruppeRepository gruppeRepository,
            ITerminRepository terminRepository)
        {
            _repository = repository;
            _auftragRepository = auftragRepository;
            _auswahlRepository = auswahlRepository;
            _gruppeRepository = gruppeRepository;
            _terminRepository = terminRepository;
        }

        /// <summary>
        /// Gibt die Lookup-Listen zurück.
        /// </summary>
        public LookupsModel Lookups
        {
            get
            {
                return _repository.Lookups;
            }
            set
            {
                _repository.Lookups = value;
            }
        }

        /// <summary>
        /// Erstellt einen Kontakt oder ändert ihn.
        /// </summary>
        /// <param name="contact">
        /// Ein Kontakt.
        /// </param>
        /// <param name="initializing">
        /// Gibt an, ob die Datenbank initialisiert wird.
        /// </param>
        public void CreateOrUpdateContact(ContactModel contact, bool initializing = false)
        {
            var patient = _repository.GetByGuidOrName(contact.ContactId,
                contact.LastName, contact.FirstName, contact.DateOfBirth);
            if ((patient != null) & initializing)
            {
                _repository.UpdateContactId(patient, contact.Id);
                return;
            }
            if (patient == null)
            {
                patient = new Patient();
            }
            patient.PatientId = contact.ContactId;
            var maxLengthSurname = 50;
            if (!string.IsNullOrEmpty(contact.LastName) &&
                !string.IsNullOrEmpty(contact.FirstName))
            {
                maxLengthSurname = 80 - contact.FirstName.Length - 2;
                if (maxLengthSurname > 50)
                {
                    maxLengthSurname = 50;
                }
            }
            patient.Nachname = contact.LastName.Truncate(maxLengthSurname);
            patient.Vorname = contact.FirstName.Truncate(30);
            patient.Name = patient.Nachname;
            if (!string.IsNullOrEmpty(patient.Vorname))
            {
                patient.Name += ", " + patient.Vorname;
            }
            patient.Geburtsdatum = contact.DateOfBirth;
            switch (contact.Sex)
            {
                case 1:
                    patient.Geschlecht = "M";
                    break;
                case 2:
                    patient.Geschlecht = "W";
                    break;
                case 3:
                    patient.Geschlecht = "D";
                    break;
                default:
                    patient.Geschlecht = "";
                    break;
            }
            if (contact.IsDeleted)
            {
                patient.Status = "I";
            }
            else
            {
                if (!contact.IsDuplicateOf.HasValue) {
                    patient.IsDuplicateOf = null;
                }
                patient.Status = "A";
            }
            if (contact.IsAnonymized)
            {
                if (patient.Anonym && patient.ContactId.HasValue)
                {
                    _repository.ResetModified(patient.ContactId.Value);
                    return;
                }
                if (IsPatientAnonymizable(patient))
                {
                    patient.Status = "D";
                    patient.Anonym = true;
                    patient.Vorname = null;
                }
            }
            patient.Titel = contact.Title;
            patient.Namenszusatz = contact.Affix;
            if (!string.IsNullOrEmpty(contact.HealthInsuranceCompanyIdentifier) &&
                IsValidIK(contact.HealthInsuranceCompanyIdentifier))
            {
                patient.KasseIK = contact.HealthInsuranceCompanyIdentifier;
            }
            if (!string.IsNullOrEmpty(contact.HealthInsuranceId) &&
                contact.HealthInsuranceId.Length <= 12)
            {
                patient.Versichertennummer = contact.HealthInsuranceId;
            }
            patient.ContactId = contact.Id;
            var coPhone = 0;
            var coNumber = "";
            var privatePhoneType = Lookups.PhoneTypes.FirstOrDefault(item => item.Name == "Privat");
            if (privatePhoneType != null)
            {
                var privatePhone = contact.ContactPhones.FirstOrDefault(
                    item => item.PhoneTypeId == privatePhoneType.Id);
                if (privatePhone != null)
                {
                    coPhone = privatePhone.Id;
                    coNumber = privatePhone.Number;
                }
            }
            var moPhone = 0;
            var moNumber = "";
            var mobilePhoneType = Lookups.PhoneTypes.FirstOrDefault(item => item.Name == "Mobil");
            if (mobilePhoneType != null)
            {
                var mobilePhone = contact.ContactPhones.FirstOrDefault(
                    item => item.PhoneTypeId == mobilePhoneType.Id);
                if (mobilePhone != null)
                {
                    moPhone = mobilePhone.Id;
                    moNumber = mobilePhone.Number;
                }
            }
            var fPhone = 0;
            var fNumber = "";
            var faxPhoneType = Lookups.PhoneTypes.FirstOrDefault(item => item.Name == "Fax");
            if (faxPhoneType != null)
            {
                var faxPhone = contact.ContactPhones.FirstOrDefault(
                    item => item.PhoneTypeId == faxPhoneType.Id);
                if (faxPhone != null)
                {
                    fPhone = faxPhone.Id;
                    fNumber = faxPhone.Number;
                }
            }
            var woPhone = 0;
            var woNumber = "";
            var workPhoneType = Lookups.PhoneTypes.FirstOrDefault(item => item.Name == "Arbeit");
            if (workPhoneType != null)
            {
                var workPhone = contact.ContactPhones.FirstOrDefault(
                    item => item.PhoneTypeId == workPhoneType.Id);
                if (workPhone != null)
                {
                    woPhone = workPhone.Id;
                    woNumber = workPhone.Number;
                }
            }
            var mailId = 0;
            var mailAddress = "";
            var mail = contact.ContactMails.FirstOrDefault();
            if (mail != null)
            {
                mailId = mail.Id;
                mailAddress = mail.Address;
            }
            patient.Telefon = coNumber;
            var adresse = new Adresse();
            adresse.Timestamp = DateTime.Now;
            adresse.Telefon = coNumber;
            adresse.Firma = woNumber;
            adresse.Mobil = moNumber;
            adresse.Fax = fNumber;
            adresse.Email = mailAddress;
            adresse.PrivatePhoneId = coPhone;
            adresse.WorkPhoneId = woPhone;
            adresse.MobilePhoneId = moPhone;
            adresse.PrivateMailId = mailId;
            adresse.FaxPhoneId = fPhone;
            var address = contact.Addresses.FirstOrDefault();
            if (address != null)
            {
                var land = "D";
                if (patient.PatientAdressen != null && patient.PatientAdressen.Count > 0)
                {
                    var firstAdresse = patient.PatientAdressen.FirstOrDefault().Adresse;
                    if (firstAdresse != null)
                    {
                        land = firstAdresse.Land;
                    }
                }
                adresse.Land = land;
                adresse.Plz = address.PostalCode;
                adresse.Strasse = address.Street;
                adresse.Ort = address.City;
                adresse.AddressId = address.Id;
                adresse.Zusatz = address.Street2;
                adresse.Name = address.AddressName;
                adresse.AnredeKurz = address.AddressSalutation;
            }
            adresse.AnredeLang = contact.Salutation;
            var patientAdresse = new PatientAdresse();
            patientAdresse.Patient = patient;
            patientAdresse.PatientName = patient.Name;
            patientAdresse.Adresse = adresse;
            patientAdresse.Folge = 1;
            patient.PatientAdressen = new List<PatientAdresse>();
            patient.PatientAdressen.Add(patientAdresse);
            CreateOrUpdatePatient(patient);
        }

        /// <summary>
        /// Erstellt einen Patienten oder ändert ihn.
        /// </summary>
        /// <param name="patient">
        /// Ein Patient.
        /// </param>
        public void CreateOrUpdatePatient(Patient patient)
        {
            // Wenn ein neuer Patient angelegt wird,
            // die Replikation aber noch nicht gelaufen ist,
            // wird das Replikationsflag auf SkipForReplication
            // gesetzt.
            patient.Modified = (int)Modification.SkipForReplication;
            _repository.CreateOrUpdate(patient);
        }

        /// <summary>
        /// Liefert alle Patienten 
        /// in alphabetischer Reihenfolge 
        /// nach dem Nachnamen.
        /// </summary>
        /// <returns>
        /// Alle Patienten.
        /// </returns>
        public IList<Patient> GetAllPatienten()
        {
            return _repository.GetAll();
        }

        /// <summary>
        /// Liefert die maximale ID eines Patienten.
        /// </summary>
        /// <returns>
        /// Die maximale ID oder 0, 
        /// wenn nicht gefunden.
        /// </returns>
        public int GetMaxPatientId()
        {
            return _repository.GetMaxId();
        }

        /// <summary>
        /// Liefert den Patienten
        /// mit der vorgegebenen ContactId.
        /// </summary>
        /// <param name="id">
        /// Die ContactId eines Patienten.
        /// </param>
        /// <returns>
        /// Der gefundene Patient oder null, 
        /// wenn ein solcher Patient nicht gefunden wurde.
        /// </returns>
        public Patient GetPatientByContactId(int id)
        {
            return _repository.GetByContactId(id);
        }

        /// <summary>
        /// Liefert den Patienten
        /// mit der vorgegebenen GUID.
        /// </summary>
        /// <param name="id">
        /// Die GUID eines Patienten.
        /// </param>
        /// <returns>
        /// Der gefundene Patient oder null, 
        /// wenn ein solcher Patient nicht gefunden wurde.
        /// </returns>
        public Patient GetPatientByGuid(Guid id)
        {
            return _repository.GetByGuid(id);
        }

        /// <summary>
        /// Liefert den Patienten
        /// mit der vorgegebenen GUID bzw.
        /// vorgegebenen Namensangaben.
        /// </summary>
        /// <param name="id">
        /// Die GUID eines Patienten.
        /// </param>
        /// <param name="nachname">
        /// Der Nachname eines Patienten.
        /// </param>
        /// <param name="vorname">
        /// Der Vorname eines Patienten.
        /// </param>
        /// <param name="geburtsdatum">
        /// Das Geburtsdatum eines Patienten.
        /// </param>
        /// <returns>
        /// Der gefundene Patient oder null, 
        /// wenn ein solcher Patient nicht gefunden wurde.
        /// </returns>
        public Patient GetPatientByGuidOrName(
            Guid id, string nachname, string vorname, DateTime? geburtsdatum)
        {
            return _repository.GetByGuidOrName(id, nachname, vorname, geburtsdatum);
        }

        /// <summary>
        /// Liefert den Patienten
        /// mit der vorgegebenen ID.
        /// </summary>
        /// <param name="id">
        /// Die ID eines Patienten.
        /// </param>
        /// <returns>
        /// Der gefundene Patient oder null,
        /// wenn ein solcher Patient nicht gefunden wurde.
        /// </returns>
        public Patient GetPatientById(int id)
        {
            return _repository.GetById(id);
        }

        /// <summary>
        /// Liefert den Patienten
        /// mit dem vorgegebenen Namen und
        /// Geburtsdatum.
        /// </summary>
        /// <param name="name">
        /// Der Name eines Patienten.
        /// </param>
        /// <param name="geburtsdatum">
        /// Das Geburtsdatum eines Patienten.
        /// </param>
        /// <returns>
        /// Der gefundene Patient oder null, 
        /// wenn ein solcher Patient nicht gefunden wurde.
        /// </returns>
        public Patient GetPatientByName(string name, DateTime? geburtsdatum)
        {
            return _repository.GetByName(name, geburtsdatum);
        }

        /// <summary>
        /// Liefert Patienten in alphabetischer Reihenfolge
        /// nach dem Nachnamen.
        /// </summary>
        /// <param name="modified">
        /// Der Modifikationsstatus, nach dem gefiltert werden soll.
        /// </param>
        /// <param name="minId">
        /// Die Id, von der an gefiltert werden soll.
        /// </param>
        /// <param name="maxId">
        /// Die Id, bis zu der gefiltert werden soll.
        /// </param>
        /// <returns>
        /// Die gefundenen Patienten.
        /// </returns>
        public IList<Patient> GetPatienten(Modification modified = Modification.None, 
            int minId = 0, int maxId = 0)
        {
            return _repository.GetModified(modified, minId, maxId);
        }

        /// <summary>
        /// Initialisiert die Patienten.
        /// </summary>
        public void InitializePatienten()
        {
            var maxPatientId = GetMaxPatientId();
            var minPatientId = 1;
            var maxId = Constants.BLOCKSIZE;
            if (maxId > maxPatientId)
            {
                maxId = maxPatientId;
            }
            while (minPatientId <= maxId)
            {
                Console.WriteLine("Initialisiere Patienten... " + maxId);
                _repository.Initialize(minPatientId, maxId);
                minPatientId += Constants.BLOCKSIZE;
                maxId += Constants.BLOCKSIZE;
                if (maxId > maxPatientId)
                {
                    maxId = maxPatientId;
                }
            }
        }

        /// <summary>
        /// Prüft, ob ein Patient anonymisierbar ist.
        /// </summary>
        /// <param name="patient">
        /// Ein Patient.
        /// </param>
        public bool IsPatientAnonymizable(Patient patient)
        {
            return true;
        }

        /// <summary>
        /// Prüft, ob ein Patient löschbar ist.
        /// </summary>
        /// <param name="patient">
        /// Ein Patient.
        /// </param>
        public bool IsPatientDeleteable(Patient patient)
        {
            var newTermin = _terminRepository.GetNextTerminByPatient(patient);
            if (newTermin != null)
            {
                return false;
            }
            var lastAuftrag = _auftragRepository.GetLastByPatient(patient);
            if (lastAuftrag != null)
            {
                return false;
            }
            var gruppen = _gruppeRepository.GetByPatient(patient);
            if (gruppen.Any())
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// Prüft, ob eine Institutionskennzeichen gültig ist.
        /// 
        /// Vorgehensweise:
        /// Wird von rechts nach links geprüft. Die Ziffer an der 9. Stelle ist die Prüfziffer. 
        /// Die Ziffer an 8. Stelle wird mit 1 multipliziert, 
        /// die an 7. Stelle wird mit 2 multipliziert usw. 
        /// Die an 2. Stelle mit 7 und die an 1. Stelle noch einmal mit 1. 
        /// Die neuen Zahlen ab der 7. Stelle werden dann quersummiert. 
        /// Dabei werden die Zahlen ab 10 einstellig gerechnet, 
        /// also z.B. aus der 12 wird 1 + 2 = 3. 
        /// Diese Quersummen werden addiert und mit der Prüfziffer verglichen. 
        /// Dann stimmt das IK.
        /// 
        /// Strukturaufbau:
        /// Position 1 – 2: In der Regel fest 10
        /// Position 3 – 7: Lfd. Nummer
        /// Position 8 – 9: Prüfziffer, auch Check digit genannt, 
        /// durch ein Computerprogramm ermittelt nach der Formel (Modulo 10).
        /// </summary>
        /// <param name="ik">
        /// Das Institutionskennzeichen.
        /// </param>
        public static bool IsValidIK(string ik)
        {
            if (ik == null || (ik.Length != 7 && ik.Length != 9))
            {
                return false;
            }
            if (ik.Length == 7)
            {
                ik = "10" + ik;
            }
            int check;
            if (!Int32.TryParse(ik, out check))
            {// IK must be numeric
                return false;
            }
            var sum = 0;
            const int checkPosition = 8;
            for (var i = 2; i < checkPosition; i++)
            {
                if (i % 2 == 0)
                {
                    var j = (ik[i] - '0') * 2;
                    if (j > 9)
                    {
                        j -= 9;
                    }
                    sum += j;
                }
                else
                {
                    sum += ik[i] - '0';
                }
            }
            if (sum % 10 != ik[checkPosition] - '0')
            {// checksum wrong?
                return false;
            }
            return true;
        }

        /// <summary>
        /// Löscht den Konflikt mit einem modifizierten Patienten.
        /// </summary>
        /// <param name="id">
        /// Die GUID eines Patienten.
        /// </param>
        public void ResolvePatientError(Guid id)
        {
            _repository.ResolveError(id);
        }
    }
}
