using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_AUFTRAG_LEISTUNG, which holds one row per required Leistung or
    /// Leistungsgruppe of an Auftrag. AuftragNummer, LeistungKurz and LeistungsgruppeKurz are
    /// stored copies of the codes held beside the ids. Both ids are nullable, so a row may name a
    /// single Leistung, a whole group, or neither. FrequenzVon and FrequenzBis bound the wait
    /// between occurrences; the code itself does not check that FrequenzVon is no greater than
    /// FrequenzBis.
    /// </summary>
    [Table("ST_AUFTRAG_LEISTUNG")]
    public class AuftragLeistung
    {
        #region properties

        /// <summary>
        /// database identifier
        /// </summary>
        [Column("ALE_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// database identifier of the Auftrag entity
        /// </summary>
        [Column("ALE_AUF_ID")]
        public int AuftragId { get; set; }

        /// <summary>
        /// the code of the name of the Auftrag
        /// </summary>
        [Column("ALE_AUF_NUMMER")]
        public string AuftragNummer { get; set; }

        /// <summary>
        /// database identifier of the Leistung entity
        /// </summary>
        [Column("ALE_LEI_ID")]
        public int? LeistungId { get; set; }

        /// <summary>
        /// the code of the Leistung
        /// </summary>
        [Column("ALE_LEI_KURZ")]
        public string LeistungKurz { get; set; }

        /// <summary>
        /// database identifier of the Leistungsgruppe
        /// </summary>
        [Column("ALE_LGR_ID")]
        public int? LeistungsgruppeId { get; set; }

        /// <summary>
        /// the code of the Leistungsgruppe
        /// </summary>
        [Column("ALE_LGR_KURZ")]
        public string LeistungsgruppeKurz { get; set; }

        /// <summary>
        /// the number of occurences of the Leistung within the Auftrag
        /// </summary>
        [Column("ALE_ANZAHL")]
        public int Anzahl { get; set; }

        /// <summary>
        /// the minimum wait
        /// </summary>
        [Column("ALE_FREQUENZVON")]
        public int? FrequenzVon { get; set; }

        /// <summary>
        /// the maximum wait
        /// </summary>
        [Column("ALE_FREQUENZBIS")]
        public int? FrequenzBis { get; set; }

        /// <summary>
        /// This flag indicates whether the impatient ('vorrangig') patient can be added as a late member into the group therapy even when it has already started, 
        /// thus bypassing the regular maximum wait time between previously scheduled group therapy sessions.
        /// </summary>
        [Column("ALE_VORRANGIG")]
        public bool? Vorrangig { get; set; }

        /// <summary>
        /// Not used! (The total number of times the patient has missed appointments within the treatment.)
        /// </summary>
        [Column("ALE_OFFEN")]
        public int? Offen { get; set; }

        #endregion        
    }
}
