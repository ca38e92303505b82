using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_GERAET, which holds one row per piece of equipment.
    /// </summary>
    [Table("ST_GERAET")]
    public class Geraet
    {
        #region reference members

        /// <summary>
        /// New equipment starts with status "A". Takt is non-nullable, so it is written as 0 unless
        /// it is set.
        /// </summary>
        public Geraet()
        {
            Status = "A";
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier 
        /// </summary>
        [Column("GER_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// the code of the name of the equipment
        /// </summary>
        [Column("GER_KURZ")]
        public string Kurz { get; set; }

        /// <summary>
        /// the name of the equipment
        /// </summary>
        [Column("GER_NAME")]
        public string Name { get; set; }

        /// <summary>
        /// a description of the equipment
        /// </summary>
        [Column("GER_TEXT")]
        public string Text { get; set; }

        /// <summary>
        /// not used!
        /// </summary>
        [Column("GER_TAKT")]
        public int Takt { get; set; }

        /// <summary>
        /// the status of the row (active, locked, or deleted)
        /// </summary>
        [Column("GER_STATUS")]
        public string Status { get; set; }

        /// <summary>
        /// database identifier of the anmeldung entity
        /// </summary>
        [Column("GER_ANM_ID")]
        public int? AnmeldungId { get; set; }

        /// <summary>
        /// the time stamp
        /// </summary>
        [Column("GER_TIMESTAMP")]
        public DateTime Timestamp { get; set; }

        #endregion
    }
}
