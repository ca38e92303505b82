using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_AUSWAHL, a generic store of options keyed by Gruppe and Name, whose Wert is
    /// kept as a string and converted on read.
    /// </summary>
    [Table("ST_AUSWAHL")]
    public class Auswahl
    {
        #region reference members

        /// <summary>
        /// This parameterless constructor is the one Entity Framework uses when it materializes
        /// rows from the database.
        /// </summary>
        public Auswahl()
        {
        }

        /// <summary>
        /// Wert defaults to null, which ToBoolean reads as false and ToUlong reads as 0.
        /// </summary>
        public Auswahl(string gruppe, string name, string wert = null)
        {
            Gruppe = gruppe;
            Name = name;
            Wert = wert;
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier
        /// </summary>
        [Column("AUS_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// either 0, for a simple listing, or 1, for a combo box
        /// </summary>
        [Column("AUS_TYP")]
        public int Typ { get; set; }

        /// <summary>
        /// e.g. "LVA", "Optionen", "Strings", ...
        /// </summary>
        [Column("AUS_GRUPPE")]
        public string Gruppe { get; set; }

        /// <summary>
        /// the numeric sequence in the combo box
        /// </summary>
        [Column("AUS_FOLGE")]
        public int Folge { get; set; }

        /// <summary>
        /// the name of the Auswahl
        /// </summary>
        [Column("AUS_NAME")]
        public string Name { get; set; }

        /// <summary>
        /// the value of the Auswahl
        /// </summary>
        [Column("AUS_WERT")]
        public string Wert { get; set; }

        /// <summary>
        /// a description of the value
        /// </summary>
        [Column("AUS_TEXT")]
        public string Text { get; set; }

        /// <summary>
        /// database identifier of the Anmeldung entity
        /// </summary>
        [Column("AUS_ANM_ID")]
        public int? AnmeldungId { get; set; }

        /// <summary>
        /// a general time stamp
        /// </summary>
        [Column("AUS_TIMESTAMP")]
        public DateTime Timestamp { get; set; }

        #endregion
        #region methods

        /// <summary>
        /// Convert Wert to bool
        /// </summary>
        public bool ToBoolean()
        {
            // A null or empty Wert means false.
            if (String.IsNullOrEmpty(Wert))
            {
                return false;
            }

            bool s;
            // The comparison is ordinal and case sensitive, so only the exact text "True" gives
            // true. Values such as "true", "1" or "TRUE" all give false.
            switch (Wert)
            {
                case "True" :
                    s = true;
                    break;
                default :
                    s = false;
                    break;
            }

            return s;
        }

        /// <summary>
        /// Convert Wert to ulong
        /// (so that it can be converted to an 64 bit int color directly by using VCL, i.e. Drawing.Color.FromArgb(int.Parse(Wert)))
        /// </summary>
        public ulong ToUlong()
        {
            // Any value that UInt64.Parse rejects gives 0 instead of an exception. This covers
            // null, a negative number, a value above UInt64.MaxValue and non-numeric text, so 0
            // cannot be told apart from a stored "0".
            ulong s;

            try
            {
                // The parse uses the current culture, so grouping characters or surrounding text
                // in Wert fall back to 0.
                s = UInt64.Parse(Wert);
            }
            catch (Exception)
            {
                s = 0;
            }

            return s;
        }

        #endregion        
    }
}
