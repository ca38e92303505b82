using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_LEISTUNG. Leistung carries both Id, the local identity key, and LeistungId,
    /// a Guid meant to identify the same Leistung across databases. The Guid is not generated here,
    /// so it stays Guid.Empty unless it is set.
    /// </summary>
    [Table("ST_LEISTUNG")]
    public class Leistung
    {
        #region reference members

        /// <summary>
        /// Constructor
        /// </summary>
        public Leistung()
        {
            // In the AARRGGBB layout this gives alpha 0 with red, green and blue all at 0xFF, that
            // is fully transparent white, which matches the "Transparent" name set on the next
            // line.
            Farbe = 0x00FFFFFF;
            Farbname = "Transparent";
            Status = "A";
            // Modified sits under a region headed "nicht persistent", but it has no NotMapped
            // attribute, so Entity Framework maps it by convention unless the model configuration
            // ignores it. The same holds for TaskId.
            Modified = 0;
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier
        /// </summary>
        [Column("LEI_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// the cross database identifier
        /// </summary>
        [Column("LEI_GUID")]
        public Guid LeistungId { get; set; }

        /// <summary>
        /// the code of the name
        /// </summary>
        [Column("LEI_KURZ")]
        public string Kurz { get; set; }

        /// <summary>
        /// the name of the Leistung
        /// </summary>
        [Column("LEI_NAME")]
        public string Name { get; set; }

        /// <summary>
        /// the standard duration
        /// </summary>
        [Column("LEI_DAUER")]
        public int? Dauer { get; set; }

        /// <summary>
        /// not used! ?
        /// </summary>
        [Column("LEI_VORBEREITUNG")]
        public bool? Vorbereitung { get; set; }

        /// <summary>
        /// not used! ?
        /// </summary>
        [Column("LEI_NACHBEREITUNG")]
        public bool? Nachbereitung { get; set; }

        /// <summary>
        /// not used! ?
        /// </summary>
        [Column("LEI_EINMALIG")]
        public int? Einmalig { get; set; }

        /// <summary>
        /// not used! ?
        /// </summary>
        [Column("LEI_HAUSBESUCH")]
        public bool? Hausbesuch { get; set; }

        /// <summary>
        /// the 32 bit integer Aarrggbb color value representing the alpha chanal, the red, the green, and the blue value of the Leistung.
        /// </summary>
        [Column("LEI_FARBE")]
        public int? Farbe { get; set; }

        /// <summary>
        /// Not used! (Intended for an svg color name. The database table colum is allwowing NULL wheras the property is mandatory in code.) 
        /// </summary>
        [Column("LEI_FARBNAME")]
        public string Farbname { get; set; }

        /// <summary>
        /// Whether the color is to be copied to the schedule (1) or not (0)
        /// </summary>
        [Column("LEI_FARBE_KOPIEREN")]
        public bool? FarbeKopieren { get; set; }

        /// <summary>
        /// database identifier of the required professional group
        /// </summary>
        [Column("LEI_BER_ID")]
        public int? BerufsgruppeId { get; set; }

        /// <summary>
        /// (not used! ?)
        /// </summary>
        [Column("LEI_QUA_ID")]
        public int? QualifikationId { get; set; }

        /// <summary>
        /// database identifier of the required room type
        /// </summary>
        [Column("LEI_RGR_ID")]
        public int? RaumgruppeId { get; set; }

        /// <summary>
        /// database identifier of the required equipment type
        /// </summary>
        [Column("LEI_GGR_ID")]
        public int? GeraetegruppeId { get; set; }

        /// <summary>
        /// database identifier of the required room type for homecare matching
        /// </summary>
        [Column("LEI_H_RGR_ID")]
        public int? HausbesuchRaumgruppeId { get; set; }

        /// <summary>
        /// database identifier of the required equipment type for homecare matching
        /// </summary>
        [Column("LEI_H_GGR_ID")]
        public int? HausbesuchGeraetegruppeId { get; set; }

        /// <summary>
        /// the status flag ('A' = aktiv, 'L' = locked, or 'D' = deleted)
        /// </summary>
        [Column("LEI_STATUS")]
        public string Status { get; set; }

        /// <summary>
        /// database identifier of the Anmeldung entity
        /// </summary>
        [Column("LEI_ANM_ID")]
        public int? AnmeldungId { get; set; }

        /// <summary>
        /// a general time stamp
        /// </summary>
        [Column("LEI_TIMESTAMP")]
        public DateTime Timestamp { get; set; }

        /// <summary>
        /// database identifier METAtask entity associated with this Leistung
        /// </summary>
        public int? TaskId { get; set; }

        #endregion

        #region nicht persistent

        /// <summary>
        /// a flag to whether the Leistung has been modified during the application session
        /// </summary>
        public int Modified { get; set; }

        #endregion        
    }
}
