using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_GERAETEGRUPPE. Group membership lives in the separate GeraetGeraetegruppe
    /// table.
    /// </summary>
    [Table("ST_GERAETEGRUPPE")]
    public class Geraetegruppe
    {
        #region reference members

        public Geraetegruppe()
        {
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier
        /// </summary>
        [Column("GGR_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// the code of the name of the equipment group
        /// </summary>
        [Column("GGR_KURZ")]
        public string Kurz { get; set; }

        /// <summary>
        /// (not used!?)
        /// </summary>
        [Column("GGR_STATUS")]
        public string Status { get; set; }

        #endregion
    }
}
