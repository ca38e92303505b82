using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_GRUPPE_PATIENT, which records membership of a patient in a Gruppe. The
    /// patient name fields are copies held beside PatientId.
    /// </summary>
    [Table("ST_GRUPPE_PATIENT")]
    public class GruppePatient
    {
        #region reference members

        /// <summary>
        /// No defaults are set here, so GruppeId, MandantId and PatientId stay 0 until they are
        /// assigned.
        /// </summary>
        public GruppePatient()
        {
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier
        /// </summary>
        [Column("GRP_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// database identifier of the Gruppe entity
        /// </summary>
        [Column("GRP_GRU_ID")]
        public int GruppeId { get; set; }

        /// <summary>
        /// database identifier of the Mandant entity
        /// </summary>
        [Column("GRP_MAN_ID")]
        public int MandantId { get; set; }

        /// <summary>
        /// database identifier of the Patient entity
        /// </summary>
        [Column("GRP_PAT_ID")]
        public int PatientId { get; set; }

        /// <summary>
        /// the name (surname and forename) of the Patient
        /// </summary>
        [Column("GRP_PAT_NACHNAME")]
        public string PatientNachname { get; set; }

        /// <summary>
        /// the forename of the Patient
        /// </summary>
        [Column("GRP_PAT_VORNAME")]
        public string PatientVorname { get; set; }

        /// <summary>
        /// the date of birth of the Patient
        /// </summary>
        [Column("GRP_PAT_GEBURTSDATUM")]
        public DateTime? PatientGeburtsdatum { get; set; }

        /// <summary>
        /// the gender ('Geschlecht') of the Patient
        /// </summary>
        [Column("GRP_PAT_GESCHLECHT")]
        public string PatientGeschlecht { get; set; }

        /// <summary>
        /// The Gruppe entity of which the patient is a member
        /// </summary>
        public virtual Gruppe Gruppe { get; set; }

        /// <summary>
        /// The Patient entity associated with the membership 
        /// </summary>
        public virtual Patient Patient { get; set; }

        #endregion        
    }
}
