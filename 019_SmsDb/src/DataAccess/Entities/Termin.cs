/*
 * One appointment row per location, appointment and patient, carrying the mobile number and the
 * SMS send state; several columns map to fixed TER_ database names.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace SmsDb.DataAccess.Entities
{
    public class Termin
    {
        [Key]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int AutoId { get; set; }
        public int StandortId { get; set; }
        /// <summary>
        /// Not unique on its own: a group appointment shares one TerminId across several patient
        /// rows.
        /// </summary>
        [Column("TER_ID")]
        public int TerminId { get; set; }        
        [Column("TER_TYP")]
        public int Typ {get; set; }
        [Column("TER_PAT_ID")]
        public int PatientId {get; set; }
        [Column("TER_GUID")]
        public Guid Guid { get; set; }
        [Column("TER_BEGINN")]
        public DateTime Beginn { get; set; }
        public string Mobil { get; set; }
        [Column("TER_SMS")]
        public int Status { get; set; } //0 = not set, 1 = to be sent, 2 = sent, 3 = error
        /// <summary>
        /// Planned send time; GetNew returns a row once this is reached and Beginn is still ahead.
        /// </summary>
        public DateTime Sollzeit { get; set; }
        [Column("TER_SMSZEIT")]
        public DateTime? Zeit { get; set; }
        public int? SmsId { get; set; }
        public string Text { get; set;}
        /// <summary>
        /// Database rowversion that changes on every write; GetNewerByStandortAsync compares it to
        /// fetch changed rows, and EF uses it as a concurrency token on updates.
        /// </summary>
        [Timestamp]
        public byte[] Version { get; set; }
    }
}
