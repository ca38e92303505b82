/*
 * Entity for a room group with an identity key plus short name and status columns. Unlike Raum it
 * has no name column, and rooms join it by id through RaumRaumgruppe.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_RAUMGRUPPE.
    /// </summary>
    [Table("ST_RAUMGRUPPE")]
    public class Raumgruppe
    {
        [Column("RGR_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("RGR_KURZ")]
        public string Kurz { get; set; }

        [Column("RGR_STATUS")]
        public string Status { get; set; }
    }
}
