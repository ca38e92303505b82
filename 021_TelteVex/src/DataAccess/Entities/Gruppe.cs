using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_GRUPPE, the patient groups used for group treatments.
    /// </summary>
    [Table("ST_GRUPPE")]
    public class Gruppe
    {
        #region reference members

        public Gruppe()
        {
            // New groups start with status "A".
            Status = "A";
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier
        /// </summary>
        [Column("GRU_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// the name of the Gruppe
        /// </summary>
        [Column("GRU_NAME")]
        public string Name { get; set; }

        /// <summary>
        /// the status of the row (active, locked, or deleted)
        /// </summary>
        [Column("GRU_STATUS")]
        public string Status { get; set; }
        
        #endregion
    }
}
