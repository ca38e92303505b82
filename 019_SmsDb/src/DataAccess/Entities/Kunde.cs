/*
 * Holds the per-location SMS settings: login data, sender, message text and lead time, with
 * exactly one row per StandortId as the services read them.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace SmsDb.DataAccess.Entities
{
    public class Kunde
    {
        /// <summary>
        /// Database-assigned key; KundeService copies it onto incoming objects so updates keep the
        /// stored key.
        /// </summary>
        [Key]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int AutoId { get; set; }
        public string Kundennummer { get; set; }
        public int StandortId { get; set; }
        public string SMSBenutzer { get; set;}
        public string SMSPasswort { get; set;}
        public string SMSKundennummer { get; set;}
        public bool SMSEinzeltermin { get; set;}
        public bool SMSGruppentermin { get; set;}
        public string SMSAbsender { get; set;}
        public string SMSInhalt { get; set;}
        /// <summary>
        /// Lead time in days: KundeService sets each future unsent Termin's Sollzeit to Beginn
        /// minus this many days.
        /// </summary>
        public int? SMSVorlauf { get; set;}
    }
}
