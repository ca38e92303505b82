using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_ANMELDUNG, which records one row per log on.
    /// </summary>
    [Table("ST_ANMELDUNG")]
    public class Anmeldung
    {
        #region reference members

        /// <summary>
        /// Status defaults to "A" even though the property is marked unused, so inserted rows never
        /// carry a null status.
        /// </summary>
        public Anmeldung()
        {
            Status = "A";
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier
        /// </summary>
        [Column("ANM_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// database identifier of the user
        /// </summary>
        [Column("ANM_BEN_ID")]
        public int BenutzerId { get; set; }

        /// <summary>
        /// the code of the user
        /// </summary>
        [Column("ANM_BEN_KURZ")]
        public string BenutzerKurz { get; set; }

        /// <summary>
        /// not used!
        /// </summary>
        [Column("ANM_STATUS")]
        public string Status { get; set; }

        /// <summary>
        /// the log on time
        /// </summary>
        [Column("ANM_ZEIT")]
        [DatabaseGenerated(DatabaseGeneratedOption.Computed)]
        public DateTime Zeit { get; set; }
        
        #endregion
    }
}
