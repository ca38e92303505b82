using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_AUFTRAG. The patient name fields are stored copies held beside PatientId,
    /// so they can drift from the Patient row if only one of them is updated.
    /// </summary>
    [Table("ST_AUFTRAG")]
    public class Auftrag
    {
        #region reference members

        /// <summary>
        /// Constructor
        /// </summary>
        public Auftrag()
        {
            // New orders start with status "A".
            Status = "A";
        }

        #endregion

        #region properties

        /// <summary>
        /// database identifier
        /// </summary>
        [Column("AUF_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// database identifier of the Mandant entity
        /// </summary>
        [Column("AUF_MAN_ID")]
        public int MandantId { get; set; }

        /// <summary>
        /// the Auftrag number
        /// </summary>
        [Column("AUF_NUMMER")]
        public string Nummer { get; set; }

        /// <summary>
        /// the reason for the Auftrag
        /// </summary>
        [Column("AUF_TEXT")]
        public string Text { get; set; }

        /// <summary>
        /// potential values: AuftragTypUnbestimmt, AuftragTypBlanko, or AuftragTypAllgemein
        /// </summary>
        [Column("AUF_TYP")]
        public int Typ { get; set; }

        /// <summary>
        /// database identifier of the patient entity
        /// </summary>
        [Column("AUF_PAT_ID")]
        public int PatientId { get; set; }

        /// <summary>
        /// the summary name of the patient (i.e. surname and forename in bold text)
        /// </summary>
        [Column("AUF_PAT_NACHNAME")]
        public string PatientNachname { get; set; }

        /// <summary>
        /// the forename of the patient
        /// </summary>
        [Column("AUF_PAT_VORNAME")]
        public string PatientVorname { get; set; }

        /// <summary>
        /// the date of birth of the patient
        /// </summary>
        [Column("AUF_PAT_GEBURTSDATUM")]
        public DateTime? PatientGeburtsdatum { get; set; }

        /// <summary>
        /// the gender ('Geschlecht') of the patient
        /// </summary>
        [Column("AUF_PAT_GESCHLECHT")]
        public string PatientGeschlecht { get; set; }

        /// <summary>
        /// not used!? (sql column is nullable, c# property is non-mandatory)
        /// </summary>
        [Column("AUF_DATUM")]
        public DateTime? Datum { get; set; }

        /// <summary>
        /// the preferred start time of the Auftrag
        /// </summary>
        [Column("AUF_BEGINN")]
        public DateTime? Beginn { get; set; }

        /// <summary>
        /// the number of corresponding tasks illustrated by the treatment sheets
        /// </summary>
        [Column("AUF_ANZAHL")]
        public int? Anzahl { get; set; }

        /// <summary>
        /// all tasks within an Auftrag that have been scheduled/matched (i.e. ignore all blanks)
        /// </summary>
        [Column("AUF_OFFEN")]
        public int? Offen { get; set; }

        /// <summary>
        /// not used!?
        /// </summary>
        [Column("AUF_HAUSBESUCH")]
        public bool? Hausbesuch { get; set; }

        /// <summary>
        /// database identifier of the tarif entity
        /// </summary>
        [Column("AUF_TAR_ID")]
        public int? TarifId { get; set; }

        /// <summary>
        /// the code of the name of the tarif
        /// </summary>
        [Column("AUF_TAR_KURZ")]
        public string TarifKurz { get; set; }

        /// <summary>
        /// not used!?
        /// </summary>
        [Column("AUF_STATUS")]
        public string Status { get; set; }

        /// <summary>
        /// not used!? But maybe indicates wether the blanko slots of a gruppe treatment are to be considered for the appointment was not used at all?
        /// </summary>
        [Column("AUF_BLANKO")]
        public bool? Blanko { get; set; }

        /// <summary>
        /// numer of absent gruppe member with lack of excuse for gruppe treatments
        /// </summary>
        [Column("AUF_BLANKO_GELB")]
        public int? BlankoGelb { get; set; }

        /// <summary>
        /// not used!?
        /// </summary>
        [Column("AUF_BLANKO_ROT")]
        public int? BlankoRot { get; set; }


        /// <summary>
        /// The Mandant entity of the Auftrag
        /// </summary>
        public virtual Mandant Mandant { get; set; }

        /// <summary>
        /// The patient entity of the Auftrag
        /// </summary>
        public virtual Patient Patient { get; set; }

        /// <summary>
        /// The tarif entity of the Auftrag
        /// </summary>
        public virtual Tarif Tarif { get; set; }

        /// <summary>
        /// A list of the individual treatment types (Leistung) named within the Auftrag (i.e. the searched and reqired task specifications)
        /// </summary>
        public virtual List<AuftragLeistung> AuftragLeistungen { get; set; }

        /// <summary>
        /// The task appointments of individual treatments scheduled for the Auftrag
        /// </summary>
        public virtual List<Termin> Termine { get; set; }

        /// <summary>
        /// The task appointments of group treatments scheduled for the Auftrag (These are listed as individual tasks.) 
        /// </summary>
        public List<TerminGruppe> TermineGruppe { get; set; }

        #endregion
    }
}
