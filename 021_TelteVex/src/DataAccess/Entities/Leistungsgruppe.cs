/*
 * Entity Framework maps each property to its LGR_-prefixed column. The database generates Id on
 * insert, so a new row's Id is known only after saving.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_LEISTUNGSGRUPPE. Its services are listed in ST_LEISTUNGSGRUPPE_LEISTUNG.
    /// </summary>
    [Table("ST_LEISTUNGSGRUPPE")]
    public class Leistungsgruppe
    {
        [Column("LGR_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("LGR_KURZ")]
        public string Kurz { get; set; }

        [Column("LGR_NAME")]
        public string Name { get; set; }

        /// <summary>
        /// Status holds a text code; Enums.Status defines A for active.
        /// </summary>
        [Column("LGR_STATUS")]
        public string Status { get; set; }
    }
}
