using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_BENUTZER. BEN_KURZ is the code that Anmeldung.BenutzerKurz copies at log
    /// on.
    /// </summary>
    [Table("ST_BENUTZER")]
    public class Benutzer
    {
        #region reference members

        /// <summary>
        /// Unlike most entities here, Status gets no default value.
        /// </summary>
        public Benutzer()
        {
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier
        /// </summary>
        [Column("BEN_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// the code of the name of the user
        /// </summary>
        [Column("BEN_KURZ")]
        public string Kurz { get; set; }

        /// <summary>
        /// the surname of the user
        /// </summary>
        [Column("BEN_NACHNAME")]
        public string Nachname { get; set; }

        /// <summary>
        /// the forename of the user
        /// </summary>
        [Column("BEN_VORNAME")]
        public string Vorname { get; set; }

        /// <summary>
        /// the description of the user
        /// </summary>
        [Column("BEN_TEXT")]
        public string Text { get; set; }

        /// <summary>
        /// (not used)
        /// </summary>
        [Column("BEN_STATUS")]
        public string Status { get; set; }

        /// <summary>
        /// the obscured password of the user
        /// </summary>
        [Column("BEN_PASSWORT")]
        public string Passwort { get; set; }

        /// <summary>
        /// the rights of the user
        /// </summary>
        [Column("BEN_RECHTE")]
        public string Rechte { get; set; }

        /// <summary>
        /// not used! ?
        /// </summary>
        [Column("BEN_EINDEUTIG")]
        public bool Eindeutig { get; set; }

        /// <summary>
        /// database identifier of the anmeldung entity
        /// </summary>
        [Column("BEN_ANM_ID")]
        public int? AnmeldungId { get; set; }

        /// <summary>
        /// the time stamp
        /// </summary>
        [Column("BEN_TIMESTAMP")]
        public DateTime Timestamp { get; set; }

        #endregion
    }
}
