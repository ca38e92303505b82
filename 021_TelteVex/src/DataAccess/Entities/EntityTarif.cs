/*
 * Maps the tariff table and its link rows for Entity Framework. A Tarif holds header columns and a
 * TarifLeistungen collection. Each TarifLeistung carries TarifId with a copied TarifKurz, and
 * refers to a Leistung, a Leistungsgruppe or both through two nullable id and Kurz pairs.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;
// ReSharper disable InconsistentNaming

namespace TelteVex.DataAccess.Entities
{
    [Table("ST_TARIF")]
    public class Tarif
    {
        /// <summary>
        /// New instances start with Status "A". When a row is loaded, the stored TAR_STATUS value
        /// replaces it.
        /// </summary>
        public Tarif()
        {
            Status = "A";
        }

        [Column("TAR_ID")]
        [Key]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("TAR_MAN_ID")]
        public int MandantId { get; set; }

        [Column("TAR_KURZ")]
        public string Kurz { get; set; }

        [Column("TAR_NAME")]
        public string Name { get; set; }

        [Column("TAR_TEXT")]
        public string Text { get; set; }

        [Column("TAR_STATUS")]
        public string Status { get; set; }

        /// <summary>
        /// Privat is nullable, so null is a third state that callers must handle separately from
        /// false.
        /// </summary>
        [Column("TAR_PRIVAT")]
        public bool? Privat { get; set; }
        
        /// <summary>
        /// The constructor does not create this list, so it is null on a new Tarif until it is
        /// assigned or loaded. Because it is virtual, Entity Framework can override it for lazy
        /// loading.
        /// </summary>
        public virtual List<TarifLeistung> TarifLeistungen { get; set; }
    }

    [Table("ST_TARIF_LEISTUNG")]
    public class TarifLeistung
    {
        [Column("TLE_ID")]
        [Key]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        [Column("TLE_TAR_ID")]
        public int TarifId { get; set; }

        [Column("TLE_TAR_KURZ")]
        public string TarifKurz { get; set; }

        /// <summary>
        /// LeistungId and LeistungsgruppeId are both nullable, and no code here requires either one
        /// to be set.
        /// </summary>
        [Column("TLE_LEI_ID")]
        public int? LeistungId { get; set; }

        [Column("TLE_LEI_KURZ")]
        public string LeistungKurz { get; set; }

        [Column("TLE_LGR_ID")]
        public int? LeistungsgruppeId { get; set; }

        [Column("TLE_LGR_KURZ")]
        public string LeistungsgruppeKurz { get; set; }

        [Column("TLE_NUMMER")]
        public string Nummer { get; set; }
    }
}
