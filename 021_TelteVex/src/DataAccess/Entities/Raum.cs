using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_RAUM. Group membership lives in the separate RaumRaumgruppe table.
    /// </summary>
    [Table("ST_RAUM")]
    public class Raum
    {
        [Column("RAU_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("RAU_KURZ")]
        public string Kurz { get; set; }

        [Column("RAU_NAME")]
        public string Name { get; set; }

        [Column("RAU_STATUS")]
        public string Status { get; set; }
    }
}
