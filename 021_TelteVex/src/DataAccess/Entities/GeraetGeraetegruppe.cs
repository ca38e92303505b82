using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_GERAET_GERAETEGRUPPE, which links Geraet and Geraetegruppe by plain ids
    /// without navigation properties. Nothing shown here stops the same pair from being stored
    /// twice.
    /// </summary>
    [Table("ST_GERAET_GERAETEGRUPPE")]
    public class GeraetGeraetegruppe
    {
        #region reference members

        public GeraetGeraetegruppe()
        {
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier
        /// </summary>
        [Column("GGG_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// database identifier of the equipment entity
        /// </summary>
        [Column("GGG_GER_ID")]
        public int GeraetId { get; set; }

        /// <summary>
        /// database identifier of the equipment group entity
        /// </summary>
        [Column("GGG_GGR_ID")]
        public int GeraetegruppeId { get; set; }

        #endregion
    }
}
