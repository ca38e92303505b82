using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_RAUM_RAUMGRUPPE, which links Raum and Raumgruppe by plain ids.
    /// </summary>
    [Table("ST_RAUM_RAUMGRUPPE")]
    public class RaumRaumgruppe
    {
        [Column("RRG_RAU_ID", Order = 0)]
        [Key]
        public int RaumId { get; set; }

        [Column("RRG_RGR_ID", Order = 1)]
        [Key]
        public int RaumgruppeId { get; set; }
    }
}
