/*
 * Links a Patient to a Mandant. Because Nummer lives on the link row, a patient linked to several
 * Mandanten can carry a different Nummer for each, and the virtual navigations expose both ends.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    [Table("ST_PATIENT_MANDANT")]
    public class PatientMandant
    {
        [Column("PMA_ID")]
        [Key]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("PMA_MAN_ID")]
        public int MandantId { get; set; }

        [Column("PMA_PAT_ID")]
        public int PatientId { get; set; }

        [Column("PMA_NUMMER")]
        public string Nummer { get; set; }

        public virtual Mandant Mandant { get; set; }

        public virtual Patient Patient { get; set; }
    }
}
