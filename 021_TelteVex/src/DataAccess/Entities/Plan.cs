/*
 * Maps a plan row with a time range and optional references to a Mitarbeiter, a Raum and a Geraet,
 * each stored as a nullable id plus a copied Kurz value. Unlike Tarif, Mandant and Patient, it has
 * no constructor, so Status is null on a new instance.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
// ReSharper disable InconsistentNaming

namespace TelteVex.DataAccess.Entities
{
    [Table("ST_PLAN")]
    public class Plan
    {
        [Column("PLA_ID")]
        [Key()]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// PlanId is nullable, so a row may exist without a GUID.
        /// </summary>
        [Column("PLA_GUID")]
        public Guid? PlanId { get; set; }

        [Column("PLA_STATUS")]
        public string Status { get; set; }

        /// <summary>
        /// Typ, Wochentag and Wert are plain ints with no range check, and each is 0 on a new
        /// instance.
        /// </summary>
        [Column("PLA_TYP")]
        public int Typ { get; set; }

        [Column("PLA_WOCHENTAG")]
        public int Wochentag { get; set; }

        /// <summary>
        /// Beginn and Ende are not nullable, and nothing here checks that Beginn comes before Ende.
        /// </summary>
        [Column("PLA_BEGINN")]
        public DateTime Beginn { get; set; }

        [Column("PLA_ENDE")]
        public DateTime Ende { get; set; }

        [Column("PLA_WERT")]
        public int Wert { get; set; }

        [Column("PLA_MIT_ID")]
        public int? MitarbeiterId { get; set; }

        [Column("PLA_MIT_KURZ")]
        public string MitarbeiterKurz { get; set; }

        [Column("PLA_RAU_ID")]
        public int? RaumId { get; set; }

        [Column("PLA_RAU_KURZ")]
        public string RaumKurz { get; set; }

        [Column("PLA_GER_ID")]
        public int? GeraetId { get; set; }

        [Column("PLA_GER_KURZ")]
        public string GeraetKurz { get; set; }

        [Column("PLA_ANM_ID")]
        public int? AnmeldungId { get; set; }

        [Column("PLA_TIMESTAMP")]
        public DateTime Timestamp { get; set; }
    }
}
