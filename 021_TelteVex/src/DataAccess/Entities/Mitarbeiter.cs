using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

// ReSharper disable InconsistentNaming

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Staff record mapped to ST_MITARBEITER; the Resource properties and Modified carry no Column
    /// attribute and are passed through.
    /// </summary>
    [Table("ST_MITARBEITER")]
    public class Mitarbeiter
    {
        public Mitarbeiter()
        {
            // New staff start with status "A" and Modified 0, so a freshly created record never
            // carries a foreign change marker.
            Status = "A";
            Modified = 0;
        }

        [Column("MIT_ID")]
        [Key]
        [DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }
        
        /// <summary>
        /// Separate GUID next to the identity key, so a staff member can be addressed before the
        /// database has assigned Id.
        /// </summary>
        [Column("MIT_GUID")]
        public Guid MitarbeiterId { get; set; }

        [Column("MIT_KURZ")]
        public string Kurz { get; set; }
        
        [Column("MIT_NAME")]
        public string Name { get; set; }

        [Column("MIT_NACHNAME")]
        public string Nachname { get; set; }

        [Column("MIT_VORNAME")]
        public string Vorname { get; set; }

        [Column("MIT_TEXT")]
        public string Text { get; set; }

        /// <summary>
        /// Time grid of this staff member's schedule, stored as an integer.
        /// </summary>
        [Column("MIT_TAKT")]
        public int Takt { get; set; }

        /// <summary>
        /// Optional default room; null means no fixed room.
        /// </summary>
        [Column("MIT_RAU_ID")]
        public int? RaumId { get; set; }

        [Column("MIT_STATUS")]
        public string Status { get; set; }
        
        [Column("MIT_ANM_ID")]
        public int? AnmeldungId { get; set; }

        [Column("MIT_TIMESTAMP")]
        public DateTime Timestamp { get; set; }

        /// <summary>
        /// Dieser Wert wird vom MEDICO verwaltet. Es ist die GUID aus der Tabelle MT_RESOURCE, die mit dem Mitarbeiter korrespondiert.
        /// </summary>
        public int? ResourceId { get; set; }

        /// <summary>
        /// Dieser Wert wird vom MEDICO verwaltet. Es ist der ShortName aus der Tabelle MT_RESOURCE, die mit dem Mitarbeiter korrespondiert.
        /// </summary>
        public string ResourceShortName { get; set; }

        /// <summary>
        /// Dieser Wert wird vom MEDICO verwaltet. Es ist der Name aus der Tabelle MT_RESOURCE, die mit dem Mitarbeiter korrespondiert.
        /// </summary>
        public string ResourceName { get; set; }

        /// <summary>
        /// Wird von 32PLAN/PYXIS verwaltet. Wird en dieser Stelle durchgereicht. Ist im PatientResource als SSMA_TIMESTAMP definiert
        /// </summary>
        public int Modified { get; set; }
    }
}
