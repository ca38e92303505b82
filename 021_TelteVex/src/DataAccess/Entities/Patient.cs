/*
 * Maps a patient row and its address links for Entity Framework, and provides a deep copy. The
 * entity keeps copied display values (KategorieName, TarifKurz, KasseName) beside their ids or
 * keys and does not synchronize them. DeepClone builds a separate object graph. It copies the
 * scalar values and rebuilds the address list so that each link row points back to the new Patient
 * and to a copy of its Adresse.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

// ReSharper disable InconsistentNaming

namespace TelteVex.DataAccess.Entities
{
    [Table("ST_PATIENT")]
    public class Patient
    {
        /// <summary>
        /// Only Status differs from the type default. Nr, Anonym and Modified are set to the values
        /// they would hold anyway, and loading a row overwrites all four.
        /// </summary>
        public Patient()
        {
            Nr = 0;
            Status = "A";
            Anonym = false;
            Modified = 0;
        }
        
        [Column("PAT_ID")]
        [Key]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("PAT_GUID")]
        public Guid PatientId { get; set; }

        [Column("PAT_NUMMER")]
        public string Nummer { get; set; }

        [Column("PAT_NR")]
        public int Nr { get; set; }

        [Column("PAT_NAME")]
        public string Name { get; set; }

        [Column("PAT_NACHNAME")]
        public string Nachname { get; set; }

        [Column("PAT_VORNAME")]
        public string Vorname { get; set; }

        /// <summary>
        /// Geburtsdatum is nullable, so a patient without a known birth date is stored as null
        /// rather than DateTime.MinValue.
        /// </summary>
        [Column("PAT_GEBURTSDATUM")]
        public DateTime? Geburtsdatum { get; set; }

        [Column("PAT_GESCHLECHT")]
        public string Geschlecht { get; set; }

        [Column("PAT_TITEL")]
        public string Titel { get; set; }

        [Column("PAT_NAMENSZUSATZ")]
        public string Namenszusatz { get; set; }

        [Column("PAT_KAT_ID")]
        public int? KategorieId { get; set; }

        [Column("PAT_KAT_NAME")]
        public string KategorieName { get; set; }

        [Column("PAT_TELEFON")]
        public string Telefon { get; set; }

        [Column("PAT_TAR_ID")]
        public int? TarifId { get; set; }

        [Column("PAT_TAR_KURZ")]
        public string TarifKurz { get; set; }

        [Column("PAT_VNUMMER")]
        public string Versichertennummer { get; set; }

        [Column("PAT_VSTATUS")]
        public string Versichertenstatus { get; set; }

        [Column("PAT_KAS_IK")]
        public string KasseIK { get; set; }

        [Column("PAT_KAS_NAME")]
        public string KasseName { get; set; }

        /// <summary>
        /// SmsEinzel and SmsGruppe are nullable flags, so null means "not set" and must be handled
        /// separately from false.
        /// </summary>
        [Column("PAT_SMSEINZEL")]
        public bool? SmsEinzel { get; set; }

        [Column("PAT_SMSGRUPPE")]
        public bool? SmsGruppe { get; set; }

        [Column("PAT_TEXT")]
        public string Text { get; set; }

        [Column("PAT_STATUS")]
        public string Status { get; set; }

        [Column("PAT_ANONYM")]
        public bool Anonym { get; set; }

        [Column("PAT_DUP_ID")]
        public int? IsDuplicateOf { get; set; }

        [Column("PAT_ANM_ID")]
        public int? AnmeldungId { get; set; }

        [Column("PAT_TIMESTAMP")]
        public DateTime Timestamp { get; set; }

        /// <summary>
        /// Dieser Wert wird vom MEDICO verwaltet. Es ist die ContactId aus der Tabelle CO_CONTACT, die mit dem Patienten korrespondiert.
        /// </summary>
        public int? ContactId { get; set; }

        /// <summary>
        /// Wird von 32PLAN/PYXIS verwaltet. Wird an dieser Stelle durchgereicht. Ist im PatientContact als SSMA_TIMESTAMP definiert
        /// </summary>
        public int Modified { get; set; }

        /// <summary>
        /// The constructor does not create this list, so it is null on a new Patient. DeepClone
        /// keeps null as null and turns an empty list into a new empty list.
        /// </summary>
        public virtual List<PatientAdresse> PatientAdressen { get; set; }

        /// <summary>
        /// Returns null for a null argument. Every scalar property is copied by value, and strings
        /// are shared references, which is harmless because strings are immutable. The clone keeps
        /// the original key values (Id and PatientId), so it describes the same rows rather than
        /// new ones.
        /// </summary>
        public static Patient DeepClone(Patient patient)
        {
            if (patient == null)
                return null;

            var clone = new Patient
            {
                Id = patient.Id,
                PatientId = patient.PatientId,
                Nummer = patient.Nummer,
                Nr = patient.Nr,
                Name = patient.Name,
                Nachname = patient.Nachname,
                Vorname = patient.Vorname,
                Geburtsdatum = patient.Geburtsdatum,
                Geschlecht = patient.Geschlecht,
                Titel = patient.Titel,
                Namenszusatz = patient.Namenszusatz,
                KategorieId = patient.KategorieId,
                KategorieName = patient.KategorieName,
                Telefon = patient.Telefon,
                TarifId = patient.TarifId,
                TarifKurz = patient.TarifKurz,
                Versichertennummer = patient.Versichertennummer,
                Versichertenstatus = patient.Versichertenstatus,
                KasseIK = patient.KasseIK,
                KasseName = patient.KasseName,
                SmsEinzel = patient.SmsEinzel,
                SmsGruppe = patient.SmsGruppe,
                Text = patient.Text,
                Status = patient.Status,
                Anonym = patient.Anonym,
                IsDuplicateOf = patient.IsDuplicateOf,
                AnmeldungId = patient.AnmeldungId,
                Timestamp = patient.Timestamp,
                ContactId = patient.ContactId,
                Modified = patient.Modified
            };

            // The clone gets a list only when the source has one, so null and empty stay
            // distinguishable in the copy.
            if (patient.PatientAdressen != null)
            {
                clone.PatientAdressen = new List<PatientAdresse>();
                foreach (var pa in patient.PatientAdressen)
                {
                    // Patient is set to the clone, not the source, so navigating from a copied
                    // link leads back into the copied graph, and the address is copied through
                    // Adresse.DeepClone. For example, a patient with two links yields a new list
                    // of two new PatientAdresse objects that both reference the clone.
                    var clonePa = new PatientAdresse
                    {
                        Id = pa.Id,
                        PatientId = pa.PatientId,
                        Patient = clone,
                        AdresseId = pa.AdresseId,
                        Adresse = Adresse.DeepClone(pa.Adresse)
                    };

                    clone.PatientAdressen.Add(clonePa);
                }
            }

            return clone;
        }
    }
}
