// ReSharper disable InconsistentNaming

using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// The database assigns Id on insert because of the Identity option. Each row pairs one
    /// LeistungId with one MitarbeiterId.
    /// </summary>
    [Table("ST_LEISTUNG_MITARBEITER")]
    public class LeistungMitarbeiter
    {
        [Column("LMI_ID")]
        [Key]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("LMI_LEI_ID")]
        public int LeistungId { get; set; }
        
        /// <summary>
        /// LeistungKurz is stored as a second copy of the Leistung reference beside LeistungId.
        /// Nothing in this class keeps the two consistent, so code that changes one has to set the
        /// other.
        /// </summary>
        [Column("LMI_LEI_KURZ")]
        public string LeistungKurz { get; set; }

        [Column("LMI_MIT_ID")]
        public int MitarbeiterId { get; set; }

        /// <summary>
        /// Prio is a plain int with no range check, and it is 0 on a new instance.
        /// </summary>
        [Column("LMI_PRIO")]
        public int Prio { get; set; }
    }

    /// <summary>
    /// This class has the same shape as LeistungMitarbeiter, with RaumId in place of MitarbeiterId.
    /// The same rules for the generated Id, the copied Kurz value and Prio apply.
    /// </summary>
    [Table("ST_LEISTUNG_RAUM")]
    public class LeistungRaum
    {
        [Column("LRA_ID")]
        [Key]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("LRA_LEI_ID")]
        public int LeistungId { get; set; }
        
        [Column("LRA_LEI_KURZ")]
        public string LeistungKurz { get; set; }

        [Column("LRA_RAU_ID")]
        public int RaumId { get; set; }

        [Column("LRA_PRIO")]
        public int Prio { get; set; }
    }

    /// <summary>
    /// Links a LeistungsgruppeId to a LeistungId. Folge is a plain int that is 0 on new instances,
    /// and nothing here checks it for duplicates within a group.
    /// </summary>
    [Table("ST_LEISTUNGSGRUPPE_LEISTUNG")]
    public class LeistungsgruppeLeistung
    {
        [Column("LGL_ID")]
        [Key]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("LGL_LGR_ID")]
        public int LeistungsgruppeId { get; set; }

        [Column("LGL_LEI_ID")]
        public int LeistungId { get; set; }
        
        [Column("LGL_LEI_KURZ")]
        public string LeistungKurz { get; set; }
       
        [Column("LGL_FOLGE")]
        public int Folge { get; set; }
    }
}
