/*
 * Mirrors the patients and orders (Auftrag) of one client, identified by IK, into an external XML
 * interface, and creates patients in the StarkePraxis database. Each sending action builds an XML
 * key and usually an XML data string, each prefixed with an iso8859-1 declaration. It wraps them
 * in XmlDllArgs with a Delete, Insert or Update command and raises XmlDllEvent; the subscribers
 * carry out the command, and with no subscriber nothing is sent. The constructor fixes whether
 * patient and order sync is on, and the sending actions return early when their flag is off.
 * Database access goes through a patient service that is built lazily from ConnectionString and
 * discarded whenever ConnectionString is set.
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Text;
using TelteVex.DataAccess.Entities;
using StarkePraxis;
using StarkePraxis.Helpers;
using StarkePraxis.Repositories;
using StarkePraxis.Services;
using Priderex.TelteVex;

namespace TelteVex.Interface
{
    public class StarkePraxisMandant
    {
        /// <summary>
        /// Handlers receive the built command; for insert and update the args also carry a result
        /// StringBuilder and its capacity.
        /// </summary>
        public delegate void XmlDllEventHandler(XmlDllArgs args);

        public event XmlDllEventHandler XmlDllEvent;

        /// <summary>
        /// Static and filled by the constructor only while null, so the first instance creates it
        /// and all later instances share it.
        /// </summary>
        private static IXmlDll _dll;
        private string _connectionString;
        private bool _express;
        private bool _schnittstelle;

        /// <summary>
        /// Both flags are computed once in the constructor; setting Active or IK afterwards does
        /// not recompute them.
        /// </summary>
        private bool _syncAuftrag;
        private bool _syncPatient;

        private IPatientService _patientService;

        private IRezeptService _rezeptService;

        public bool Active { get; set; }

        public string IK { get; set; }

        public string ConnectionString
        { 
            get { return _connectionString; }
            set
            {
                // Dropping the cached service makes the next EnsurePatientService build a new one
                // against the new connection string.
                _connectionString = value;
                _patientService = null;
            }
        }

        /// <summary>
        /// Sync is on only when the client is active, its per-IK flag is set, and the install is
        /// either not Express or has Schnittstelle enabled. Example: Active true, SyncPatient true,
        /// Express true, Schnittstelle false gives _syncPatient false; the same with Schnittstelle
        /// true gives true.
        /// </summary>
        public StarkePraxisMandant(string ik)
        {
            if (_dll == null)
            {
                _dll = XmlDllFactory.GetDll("dll", false, "");
            }
            IK = ik;
            Active = XmlInterface.IsActive(IK);
            _express = Priderex.TelteVex.Config.Config.Express;
            _schnittstelle = Priderex.TelteVex.Config.Config.Schnittstelle;

            _syncPatient = XmlInterface.SyncPatient(IK);
            _syncPatient = Active && _syncPatient && (!_express || _schnittstelle);
            _syncAuftrag = XmlInterface.SyncAuftrag(IK);
            _syncAuftrag = Active && _syncAuftrag && (!_express || _schnittstelle);
        }

        #region Aktionen

        /// <summary>
        /// Sets the anonym flag on existing before building the key, so the Delete command's key
        /// carries anonym="1"; when sync is off, existing is left unchanged.
        /// </summary>
        public void AnonymizePatient(DataAccess.Entities.Patient patient, DataAccess.Entities.Patient existing)
        {
            if (!_syncPatient)
            {
                return;
            }
            existing.Anonym = true;

            var key = "<?xml version=\"1.0\" encoding=\"iso8859-1\"?>\r\n" + FormatPatientKey(existing);
            var args = new XmlDllArgs(XmlDllCommand.Delete, key, "", null, 0);
            XmlDllEvent?.Invoke(args);
        }

        public void CheckDatabase()
        {
            // The column is added only when sys.columns shows no Guid column on PATIENT, so calls
            // after the first change nothing.
            Helpers.Sql.ExecuteNonQuery("IF (SELECT COUNT(*) FROM sys.columns c INNER JOIN sys.tables t ON c.object_id = t.object_id WHERE t.name = 'PATIENT' AND c.Name = 'Guid') = 0 ALTER TABLE PATIENT ADD [Guid] [uniqueidentifier] NULL", ConnectionString);
        }

        /// <summary>
        /// Runs regardless of the sync flags and raises no event. The new number is the current
        /// maximum plus one, e.g. a maximum of 41 gives 42, which is returned; the birth date goes
        /// through Clarion.GetClarionDate and PatientId is stored as Guid.
        /// </summary>
        public int CreatePatient(DataAccess.Entities.Patient patient)
        {
            EnsurePatientService();
            
            var start = new StarkePraxis.DataAccess.Entities.Patient();
            start.Nr = _patientService.GetMaxNr() + 1;
            start.Name = patient.Name;
            start.Nachname = patient.Nachname;
            start.Vorname = patient.Vorname;
            start.Geburtsdatum = Clarion.GetClarionDate(patient.Geburtsdatum);
            start.Guid = patient.PatientId;

            _patientService.CreateOrUpdatePatient(start);

            return start.Nr;
        }

        public void DeletePatient(DataAccess.Entities.Patient patient)
        {
            if (!_syncPatient)
            {
                return;
            }
            EnsurePatientService();
            
            // Only name and converted birth date are filled into the probe passed to
            // IsPatientDeleteable; when it reports false, no Delete command is raised and nothing
            // else happens.
            var start = new StarkePraxis.DataAccess.Entities.Patient();
            start.Name = patient.Name;
            start.Geburtsdatum = Clarion.GetClarionDate(patient.Geburtsdatum);

            if (_patientService.IsPatientDeleteable(start))
            {
                var key = "<?xml version=\"1.0\" encoding=\"iso8859-1\"?>\r\n" + FormatPatientKey(patient);
                var args = new XmlDllArgs(XmlDllCommand.Delete, key, "", null, 0);
                XmlDllEvent?.Invoke(args);
            }
        }

        public int GetMaxPatientNr()
        {
            EnsurePatientService();
            
            return _patientService.GetMaxNr();
        }

        public void InsertPatient(DataAccess.Entities.Patient patient)
        {
            if (!_syncPatient)
            {
                return;
            }
            // The result StringBuilder starts empty with capacity 1000 and is passed together with
            // that capacity.
            var key = "<?xml version=\"1.0\" encoding=\"iso8859-1\"?>\r\n" + FormatPatientKey(patient);
            var data = "<?xml version=\"1.0\" encoding=\"iso8859-1\"?>\r\n" + FormatPatientData(patient);
            var result = new StringBuilder(1000);
            var args = new XmlDllArgs(XmlDllCommand.Insert, key, data, result, result.Capacity);
            XmlDllEvent?.Invoke(args);
        }

        public void UpdateAuftrag(DataAccess.Entities.Auftrag auftrag)
        {
            // Orders with Typ 4 are never sent, whatever the sync flag says.
            if (!_syncAuftrag || auftrag.Typ == 4)
            {
                return;
            }

            var key = "<?xml version=\"1.0\" encoding=\"iso8859-1\"?>\r\n" + FormatAuftragKey(auftrag);
            var data = "<?xml version=\"1.0\" encoding=\"iso8859-1\"?>\r\n" + FormatAuftragData(auftrag);
            var result = new StringBuilder(1000);
            // The result buffer is pre-filled with the order key, which holds only client IK and
            // order number.
            result.Append(key);
            var args = new XmlDllArgs(XmlDllCommand.Update, key, data, result, result.Capacity);
            XmlDllEvent?.Invoke(args);
        }

        public void UpdatePatient(DataAccess.Entities.Patient patient, DataAccess.Entities.Patient existing)
        {
            if (!_syncPatient)
            {
                return;
            }
            // The key comes from existing, the prior state, while the result buffer is pre-filled
            // with the key of patient, the new state, and the data holds the full new record; when
            // name, birth date or anonym flag changed, the two keys differ.
            var key = "<?xml version=\"1.0\" encoding=\"iso8859-1\"?>\r\n" + FormatPatientKey(existing);
            var data = "<?xml version=\"1.0\" encoding=\"iso8859-1\"?>\r\n" + FormatPatientKey(patient);
            var data2 = "<?xml version=\"1.0\" encoding=\"iso8859-1\"?>\r\n" + FormatPatientData(patient);
            var result = new StringBuilder(1000);
            result.Append(data);
            var args = new XmlDllArgs(XmlDllCommand.Update, key, data2, result, result.Capacity);
            XmlDllEvent?.Invoke(args);
        }

        #endregion

        #region Funktionen

        /// <summary>
        /// Hands ConnectionString to BaseRepository before creating the repositories, and builds
        /// the service once per connection string because the setter resets the field.
        /// </summary>
        private void EnsurePatientService()
        {
            if (_patientService == null)
            {
                BaseRepository.SetConnectionString(ConnectionString);
                _patientService = new PatientService(new PatientRepository(), new RezeptRepository(), new RezmemoRepository());
            }
        }

        private void EnsureRezeptService()
        {
            if (_rezeptService == null)
            {
                BaseRepository.SetConnectionString(ConnectionString);
                _rezeptService = new RezeptService(new RezeptRepository());
            }
        }

        private string FormatAuftragData(Auftrag auftrag)
        {
            // Status "V" maps to Vollständig and any other status to Offen; Typ 2 gives
            // privat="1", any other Typ "0".
            var vollständig = auftrag.Status == "V";
            var privat = auftrag.Typ == 2 ? 1 : 0;
            var status = vollständig ? "Vollständig" : "Offen";

            // Output order is the auftrag element, tarif, patient, leistung lines, then attended
            // (termin) and missed (ausfall) appointments, each list sorted by start.
            var result = "<auftrag" +
                " mandant=" + Quote(IK) +
                " nummer=" + Quote(auftrag.Nummer) +
                " datum=" + Quote(auftrag.Datum) +
                " beginn=" + Quote(auftrag.Beginn) +
                " privat=" + Quote(privat) +
                " text=" + Quote(auftrag.Text) +
                " anzahl=" + Quote(auftrag.Anzahl) +
                " status=" + Quote(status) +
                " hausbesuch=" + Quote(auftrag.Hausbesuch) +
                " />";
            if (auftrag.Tarif != null)
            {
                result += "\r\n" + FormatTarifData(auftrag.Tarif);
            }
            if (auftrag.Patient != null)
            {
                result += "\r\n" + FormatPatientData(auftrag.Patient);
            }
            // No CRLF is added here because FormatLeistungData prefixes each of its lines itself.
            if (auftrag.Tarif != null)
            {
                result += FormatLeistungData(auftrag);
            }
            // Appointments count when they belong to this order and are WAHRGENOMMEN, plus those
            // in Termine whose Id matches a WAHRGENOMMEN entry of TermineGruppe; a TermineGruppe
            // entry without a match in Termine is dropped.
            var terminList = auftrag.Termine.Where(item => item.AuftragId != null && item.AuftragId.Value == auftrag.Id && item.Status == "WAHRGENOMMEN").ToList();
            foreach (var termineGruppe in auftrag.TermineGruppe.Where(item => item.Status == "WAHRGENOMMEN").ToList())
            {
                var termin = auftrag.Termine.FirstOrDefault(item => item.Id == termineGruppe.Id);
                if (termin != null)
                {
                    terminList.Add(termin);
                }
            }
            // Group appointments are written once per formatted date plus service numbers. Because
            // Quote keeps only dd.MM.yyyy, two group appointments on one day at 09:00 and 11:00
            // with numbers "A|B" give a single termin line; appointments without a group are all
            // written.
            var check = new List<string>();
            foreach (var termin in terminList.OrderBy(item => item.Beginn))
            {
                var leistungen = GetLeistungNummer(auftrag.Tarif, termin);
                var data = "<termin" +
                    " datum=" + Quote(termin.Beginn) +
                    " mitarbeiter=" + Quote(termin.MitarbeiterKurz) +
                    " hausbesuch=" + Quote(termin.Hausbesuch) +
                    " videobehandlung=" + Quote(termin.Videobehandlung) +
                    " leistungen=" + Quote(leistungen) +
                    " />";

                if (termin.LeistungsgruppeId == null)
                {
                    result += "\r\n" + data;
                }
                else
                {
                    var value = "datum=" + Quote(termin.Beginn) + " nummer=" + Quote(leistungen);
                    if (!check.Contains(value))
                    {
                        check.Add(value);
                        result += "\r\n" + data;
                    }
                }
            }

            // Missed appointments are gathered the same way with status AUSGEFALLEN and use their
            // own dedup list, so an attended and a missed appointment with equal date and numbers
            // both appear.
            var ausfallList = auftrag.Termine.Where(item => item.AuftragId != null && item.AuftragId.Value == auftrag.Id && item.Status == "AUSGEFALLEN").ToList();
            foreach (var termineGruppe in auftrag.TermineGruppe.Where(item => item.Status == "AUSGEFALLEN").ToList())
            {
                var termin = auftrag.Termine.FirstOrDefault(item => item.Id == termineGruppe.Id);
                if (termin != null)
                {
                    ausfallList.Add(termin);
                }
            }
            var control = new List<string>();
            foreach (var termin in ausfallList.OrderBy(item => item.Beginn))
            {
                var leistungen = GetLeistungNummer(auftrag.Tarif, termin);
                var data = "<ausfall" +
                    " datum=" + Quote(termin.Beginn) +
                    " mitarbeiter=" + Quote(termin.MitarbeiterKurz) +
                    " leistungen=" + Quote(leistungen) +
                    " />";

                if (termin.LeistungsgruppeId == null)
                {
                    result += "\r\n" + data;
                }
                else
                {
                    var value = "datum=" + Quote(termin.Beginn) + " nummer=" + Quote(leistungen);
                    if (!control.Contains(value))
                    {
                        control.Add(value);
                        result += "\r\n" + data;
                    }
                }
            }

            return result;
        }

        /// <summary>
        /// An order is identified by client IK and order number only.
        /// </summary>
        private string FormatAuftragKey(Auftrag auftrag)
        {
            var result = "<auftrag" +
                " mandant=" + Quote(IK) +
                " nummer=" + Quote(auftrag.Nummer) +
                " />";

            return result;
        }

        /// <summary>
        /// Each order service is resolved to its tariff numbers, and services with no number in the
        /// tariff are skipped.
        /// </summary>
        private string FormatLeistungData(Auftrag auftrag)
        {
            var result = string.Empty;
            var control = new Hashtable();
            var list = new List<LeistungST>();

            foreach (var auftragLeistung in auftrag.AuftragLeistungen)
            {
                var nummer = GetTarifLeistung(auftrag.Tarif, auftragLeistung);
                if (nummer == string.Empty)
                {
                    continue;
                }
                // Entries with a service group are kept once per number string, tracked in the
                // Hashtable; entries without a group are keyed by their own new object and so
                // never collide.
                if (auftragLeistung.LeistungsgruppeId == null || !control.Contains(nummer))
                {
                    var leistungST = new LeistungST();
                    if (auftragLeistung.LeistungsgruppeId != null)
                    {
                        leistungST.Kurz = auftragLeistung.LeistungsgruppeKurz;
                    }
                    else
                    {
                        leistungST.Kurz = auftragLeistung.LeistungKurz;
                    }
                    leistungST.Add(nummer);
                    leistungST.Anzahl = auftragLeistung.Anzahl;
                    // Missing frequencies become 0, and Vorrangig is set to 1 only when the flag
                    // is present and true.
                    leistungST.FrequenzVon = auftragLeistung.FrequenzVon ?? 0;
                    leistungST.FrequenzBis = auftragLeistung.FrequenzBis ?? 0;
                    if (auftragLeistung.Vorrangig != null && auftragLeistung.Vorrangig.Value)
                    {
                        leistungST.Vorrangig = 1;
                    }
                    if (auftragLeistung.LeistungsgruppeId != null)
                    {
                        control.Add(nummer, leistungST);
                    }
                    else
                    {
                        control.Add(leistungST, leistungST);
                    }
                    list.Add(leistungST);
                }
            }

            // One leistung line is written per entry of the object's Nummer, to which the joined
            // number string such as "A|B" was added above.
            foreach (var leistungST in list)
            {
                foreach (var nummer in leistungST.Nummer)
                {
                    result += "\r\n" + 
                        "<leistung" +
                        " kurz=" + Quote(leistungST.Kurz) +
                        " nummer=" + Quote(nummer) +
                        " anzahl=" + Quote(leistungST.Anzahl) +
                        " frequenzvon=" + Quote(leistungST.FrequenzVon) +
                        " frequenzbis=" + Quote(leistungST.FrequenzBis) +
                        " vorrangig=" + Quote(leistungST.Vorrangig) +
                        " />";
                }
            }

            return result;
        }

        private string FormatPatientData(DataAccess.Entities.Patient patient)
        {
            var adresse = new Adresse();
            // Only the first linked address is used; without one, a new empty Adresse supplies the
            // address attributes.
            if (patient.PatientAdressen != null && patient.PatientAdressen.Count > 0)
            {
                adresse = patient.PatientAdressen[0].Adresse;
            }
            var result = "<patient" +
                " mandant=" + Quote(IK) +
                " nachname=" + Quote(patient.Nachname) +
                " vorname=" + Quote(patient.Vorname) +
                " geburtsdatum=" + Quote(patient.Geburtsdatum) +
                " geschlecht=" + Quote(patient.Geschlecht) +
                " titel=" + Quote(patient.Titel) +
                " namenszusatz=" + Quote(patient.Namenszusatz) +
                " telefon=" + Quote(patient.Telefon) +
                " kategorie=" + Quote(patient.KategorieName) +
                " tarif=" + Quote(patient.TarifKurz) +
                " text=" + Quote(patient.Text) +
                " anredekurz=" + Quote(adresse.AnredeKurz) +
                " anredelang=" + Quote(adresse.AnredeLang) +
                " adressname=" + Quote(adresse.Name) +
                " zusatz=" + Quote(adresse.Zusatz) +
                " strasse=" + Quote(adresse.Strasse) +
                " land=" + Quote(adresse.Land) +
                " plz=" + Quote(adresse.Plz) +
                " ort=" + Quote(adresse.Ort) +
                " telefon2=" + Quote(adresse.Firma) +
                " mobil=" + Quote(adresse.Mobil) +
                " fax=" + Quote(adresse.Fax) +
                " email=" + Quote(adresse.Email) +
                " vnummer=" + Quote(patient.Versichertennummer) +
                " vstatus=" + Quote(patient.Versichertenstatus) +
                " kas_ik=" + Quote(patient.KasseIK) +
                " kas_name=" + Quote(patient.KasseName) +
                " anonym=\"" + (patient.Anonym ? "1" : "0") + "\"" +
                " />";

            return result;
        }

        private string FormatPatientKey(DataAccess.Entities.Patient patient)
        {
            // Holds the fields that identify a patient to the interface: client IK, names, birth
            // date and the anonym flag, so a change to any of them changes the key.
            var result = "<patient" +
                " mandant=" + Quote(IK) +
                " nachname=" + Quote(patient.Nachname) +
                " vorname=" + Quote(patient.Vorname) +
                " geburtsdatum=" + Quote(patient.Geburtsdatum) +
                " anonym=\"" + (patient.Anonym ? "1" : "0") + "\"" +
                " />";

            return result;
        }

        private string FormatTarifData(Tarif tarif)
        {
            var result =
                "<tarif" +
                " mandant=" + Quote(IK) +
                " name=" + Quote(tarif.Kurz) +
                " privat=" + Quote(tarif.Privat) +
                " text=" + Quote(tarif.Text) +
                " />";

            return result;
        }

        #endregion

        #region Helfer

        /// <summary>
        /// Matches tariff services by the appointment's group when it has one, otherwise by its
        /// service id, and joins the numbers in ascending order with "|", e.g. B and A give "A|B";
        /// no match gives an empty string.
        /// </summary>
        private string GetLeistungNummer(Tarif tarif, Termin termin)
        {
            var nummerList = new List<string>();
            if (termin.LeistungsgruppeId != null)
            {
                nummerList = tarif.TarifLeistungen.Where(tarifLeistung => tarifLeistung.LeistungsgruppeId == termin.LeistungsgruppeId).OrderBy(item => item.Nummer).Select(tarifLeistung => tarifLeistung.Nummer).ToList();
            }
            else
            {
                nummerList = tarif.TarifLeistungen.Where(tarifLeistung => tarifLeistung.LeistungId == termin.LeistungId).OrderBy(item => item.Nummer).Select(tarifLeistung => tarifLeistung.Nummer).ToList();
            }

            return string.Join("|", nummerList);
        }

        /// <summary>
        /// Same matching for an order service; each number is appended with a trailing "|", which
        /// is trimmed at the end, so B and A give "A|B" and no match gives an empty string.
        /// </summary>
        private string GetTarifLeistung(Tarif tarif, AuftragLeistung auftragLeistung)
        {
            var result = string.Empty;
            List<TarifLeistung> list = null;
            if (auftragLeistung.LeistungsgruppeId != null)
            {
                list = tarif.TarifLeistungen.Where(tarifLeistung => tarifLeistung.LeistungsgruppeId == auftragLeistung.LeistungsgruppeId.Value).OrderBy(item => item.Nummer).ToList();
            }
            else
            {
                list = tarif.TarifLeistungen.Where(tarifLeistung => tarifLeistung.LeistungId == auftragLeistung.LeistungId.Value).OrderBy(item => item.Nummer).ToList();
            }
            list.ForEach(tarifLeistung => result += tarifLeistung.Nummer + "|");
            if (result != string.Empty)
            {
                result = result.TrimEnd('|');
            }

            return result;
        }

        /// <summary>
        /// Returns an attribute value including its quotes, except for DateTime.MinValue, which
        /// yields an unquoted null.
        /// </summary>
        private string Quote(object value)
        {
            if (value == null || value == DBNull.Value)
            {
                return "\"\"";
            }
            if (value.GetType() == typeof(bool))
            {
                // Booleans are written as "1" or "0".
                return "\"" + ((bool)value ? "1" : "0") + "\"";
            }
            if (value.GetType() == typeof(DateTime?))
            {
                var result = (DateTime?)value;
                if (result != null)
                {
                    value = result.Value;
                }
                else
                {
                    value = DateTime.MinValue;
                }
            }
            if (value.GetType() == typeof(DateTime))
            {
                var result = (DateTime)value;
                if (result == DateTime.MinValue)
                {
                    return "null";
                }
                // Years below 100 are moved forward by 1752 years, e.g. year 50 becomes 1802; the
                // time of day is always dropped by the format.
                if (result.Year < 100)
                {
                    result = result.AddYears(1752);
                }
                return "\"" + result.ToString("dd.MM.yyyy") + "\"";
            }
            if (value.GetType() == typeof(Guid))
            {
                var guid = (Guid)value;
                // An empty Guid gives an empty quoted value instead of the zero Guid text.
                return "\"" + (guid != Guid.Empty ? value.ToString() : "") + "\"";
            }
            if (value.GetType() == typeof(string))
            {
                var result = value.ToString();
                if (result != string.Empty)
                {
                    // & is replaced first so that the & of the entities added afterwards is not
                    // escaped again; only CRLF pairs become character references, and a lone LF
                    // stays as it is.
                    result = result.Replace("&", "&amp;");
                    result = result.Replace("<", "&lt;");
                    result = result.Replace(">", "&gt;");
                    result = result.Replace("'", "&apos;");
                    result = result.Replace("\"", "&quot;");
                    result = result.Replace("\r\n", "&#13;&#10;");
                }
                return "\"" + result + "\"";
            }
            // Other types, e.g. int counts, are written with ToString.
            return "\"" + value.ToString() + "\"";
        }
        
        #endregion

        private class TerminAuftrag
        {
            public int Id { get; set; }

            public DateTime Beginn { get; set; }

            public int? LeistungId { get; set; }

            public int? LeistungsgruppeId { get; set; }

            public string MitarbeiterKurz { get; set; }

            public string Status { get; set; }
        }
    }
}
