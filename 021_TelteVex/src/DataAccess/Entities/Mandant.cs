/*
 * Maps a Mandant row for Entity Framework. New instances start with Status "A", and the other
 * values are set by the caller or loaded from the MAN_* columns.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    [Table("ST_MANDANT")]
    public class Mandant
    {
        public Mandant()
        {
            Status = "A";
        }

        [Column("MAN_ID")]
        [Key()]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("MAN_KURZ")]
        public string Kurz { get; set; }
        
        [Column("MAN_NAME")]
        public string Name { get; set; }

        [Column("MAN_IK")]
        public string IK { get; set; }

        [Column("MAN_STATUS")]
        public string Status { get; set; }

        /// <summary>
        /// This value is not nullable and the constructor does not set it, so a new instance holds
        /// DateTime.MinValue until it is assigned.
        /// </summary>
        [Column("MAN_TIMESTAMP")]
        public DateTime Timestamp { get; set; }
    }
}
