/*
 * Maps a link row between a Patient and an Adresse. PatientId and AdresseId hold the keys, and the
 * virtual Patient and Adresse navigations hold the objects. PatientName is a stored copy that this
 * class does not keep in sync.
 */
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    [Table("ST_PATIENT_ADRESSE")]
    public class PatientAdresse
    {
        [Column("PAD_ID")]
        [Key]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("PAD_PAT_ID")]
        public int PatientId { get; set; }

        [Column("PAD_PAT_NAME")]
        public string PatientName { get; set; }

        [Column("PAD_ADR_ID")]
        public int AdresseId { get; set; }

        [Column("PAD_FOLGE")]
        public int Folge { get; set; }

        public virtual Patient Patient { get; set; }

        public virtual Adresse Adresse { get; set; }
    }
}
