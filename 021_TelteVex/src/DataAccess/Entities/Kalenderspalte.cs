using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_KALENDERSPALTE. A column is tied to at most one of MitarbeiterId, RaumId or
    /// GeraetId; Kurz and Name copy that resource's code and name. Wochentag is a bit mask of the
    /// week days on which the column applies.
    /// </summary>
    [Table("ST_KALENDERSPALTE")]
    public class Kalenderspalte
    {
        #region reference members

        /// <summary>
        /// No defaults are set here, so non-nullable fields such as Wochentag stay 0 until
        /// assigned. A Wochentag of 0 has no day bits set.
        /// </summary>
        public Kalenderspalte()
        {
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier
        /// </summary>
        [Column("KSP_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// database identifier of the Kalender entity
        /// </summary>
        [Column("KSP_KAL_ID")]
        public int KalenderId { get; set; }

        /// <summary>
        /// the code of the name of the Kalender
        /// </summary>
        [Column("KSP_KAL_NAME")]
        public string KalenderName { get; set; }

        /// <summary>
        /// database identifier of the Mitarbeiter entity
        /// </summary>
        [Column("KSP_MIT_ID")]
        public int? MitarbeiterId { get; set; }

        /// <summary>
        /// database identifier of the Raum entity
        /// </summary>
        [Column("KSP_RAU_ID")]
        public int? RaumId { get; set; }

        /// <summary>
        /// database identifier of the Geraet entity
        /// </summary>
        [Column("KSP_GER_ID")]
        public int? GeraetId { get; set; }

        /// <summary>
        /// the code of the name of the Mitarbeiter or the Raum or the Geraet
        /// </summary>
        [Column("KSP_KURZ")]
        public string Kurz { get; set; }

        /// <summary>
        /// the name of the Mitarbeiter or the Raum or the Geraet
        /// </summary>
        [Column("KSP_NAME")]
        public string Name { get; set; }

        /// <summary>
        /// not used!?
        /// </summary>
        [Column("KSP_TAKT")]
        public int Takt { get; set; }

        /// <summary>
        /// not used! ?
        /// </summary>
        [Column("KSP_5IN2")]
        public bool FuenfInZwei { get; set; }

        /// <summary>
        /// bitwise place holder representing the week days
        /// </summary>
        [Column("KSP_WOCHENTAG")]
        public int Wochentag { get; set; }

        /// <summary>
        /// a description of the column
        /// </summary>
        [Column("KSP_TEXT")]
        public string Text { get; set; }

        /// <summary>
        /// (not used)
        /// </summary>
        [Column("KSP_FOLGE")]
        public int Folge { get; set; }

        /// <summary>
        /// database identifier of the Leistung entity
        /// </summary>
        [Column("KSP_LEI_ID")]
        public int? LeistungId { get; set; }

        /// <summary>
        /// the code of the name of the Leistung
        /// </summary>
        [Column("KSP_LEI_KURZ")]
        public string LeistungKurz { get; set; }

        /// <summary>
        /// database identifier of the Anmeldung entity
        /// </summary>
        [Column("KSP_ANM_ID")]
        public int? AnmeldungId { get; set; }

        /// <summary>
        /// a general time stamp
        /// </summary>
        [Column("KSP_TIMESTAMP")]
        public DateTime Timestamp { get; set; }
        #endregion

    }
}
