/*
 * Maps a series row that stores a copy of patient values (names, birth date, gender) together with
 * a nullable PatientId, plus a nullable Leistung reference with its copied Kurz. The copied
 * patient values are plain columns, so later changes to the Patient row do not reach them through
 * this class.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    [Table("ST_SERIE")]
    public class Serie
    {
        [Column("SER_ID")]
        [Key]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("SER_PAT_ID")]
        public int? PatientId { get; set; }

        [Column("SER_PAT_NACHNAME")]
        public string PatientNachname { get; set; }

        [Column("SER_PAT_VORNAME")]
        public string PatientVorname { get; set; }

        [Column("SER_PAT_GEBURTSDATUM")]
        public DateTime? PatientGeburtsdatum { get; set; }

        [Column("SER_PAT_GESCHLECHT")]
        public string PatientGeschlecht { get; set; }

        [Column("SER_LEI_ID")]
        public int? LeistungId { get; set; }

        [Column("SER_LEI_KURZ")]
        public string LeistungKurz { get; set; }
    }
}
