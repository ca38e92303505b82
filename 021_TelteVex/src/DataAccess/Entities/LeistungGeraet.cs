using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_LEISTUNG_GERAET, which assigns a Geraet to a Leistung, with Prio as a rank
    /// for choosing among several assigned devices. LeistungKurz is a copy of the Leistung code
    /// held beside LeistungId.
    /// </summary>
    [Table("ST_LEISTUNG_GERAET")]
    public class LeistungGeraet
    {
        #region reference members

        public LeistungGeraet()
        {
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier
        /// </summary>
        [Column("LGE_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// database identifier of the Leistung entity
        /// </summary>
        [Column("LGE_LEI_ID")]
        public int LeistungId { get; set; }

        /// <summary>
        /// code of the name of the Leistung
        /// </summary>
        [Column("LGE_LEI_KURZ")]
        public string LeistungKurz { get; set; }

        /// <summary>
        /// database identifier of the Geraet entity
        /// </summary>
        [Column("LGE_GER_ID")]
        public int GeraetId { get; set; }

        /// <summary>
        /// the priority rank
        /// </summary>
        [Column("LGE_PRIO")]
        public int Prio { get; set; }

        #endregion
    }
}
