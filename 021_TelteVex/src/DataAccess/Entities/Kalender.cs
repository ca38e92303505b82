using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_KALENDER.
    /// </summary>
    [Table("ST_KALENDER")]
    public class Kalender
    {
        #region reference members

        public Kalender()
        {
            // New calendars start with status "A". The System property shadows the System
            // namespace inside this class, so references to that namespace within the class need
            // the global:: prefix.
            Status = "A";
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier
        /// </summary>
        [Column("KAL_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// the status of the row (active, locked, or deleted)
        /// </summary>
        [Column("KAL_STATUS")]
        public string Status { get; set; }

        /// <summary>
        /// either 0 (calendar is a predefined period) or 1 (dynamic calendar type)
        /// </summary>
        [Column("KAL_TYP")]
        public int Typ { get; set; }

        /// <summary>
        /// the name of the calendar
        /// </summary>
        [Column("KAL_NAME")]
        public string Name { get; set; }

        /// <summary>
        /// whether the calendar is a system calendar (1) or not (0)
        /// </summary>
        [Column("KAL_SYSTEM")]
        public bool? System { get; set; }

        /// <summary>
        /// a description of the calendar
        /// </summary>
        [Column("KAL_TEXT")]
        public string Text { get; set; }

        /// <summary>
        /// database identifier of the Anmeldung entity
        /// </summary>
        [Column("KAL_ANM_ID")]
        public int? AnmeldungId { get; set; }

        /// <summary>
        /// a general time stamp
        /// </summary>
        [Column("KAL_TIMESTAMP")]
        public DateTime Timestamp { get; set; }

        #endregion        
    }
}
