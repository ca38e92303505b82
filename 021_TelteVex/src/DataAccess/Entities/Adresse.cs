using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace TelteVex.DataAccess.Entities
{
    /// <summary>
    /// Maps to table ST_ADRESSE through a data annotation, so the column names on each property
    /// must match that table exactly. The six nullable id properties near the end carry no Column
    /// attribute and so are treated as ordinary mapped columns by Entity Framework unless the model
    /// configuration excludes them.
    /// </summary>
    [Table("ST_ADRESSE")]
    public class Adresse
    {
        #region reference members

        /// <summary>
        /// Constructor
        /// </summary>
        public Adresse()
        {
            // New rows start with status "A", which the status comment lists alongside locked and
            // deleted as the active state. Code that builds an Adresse without this constructor
            // has to set the status itself.
            Status = "A";
        }

        #endregion

        #region properties

        /// <summary>
        /// the database identifier
        /// </summary>
        [Column("ADR_ID")]
        [Key, DatabaseGenerated(DatabaseGeneratedOption.Identity)]
        public int Id { get; set; }

        /// <summary>
        /// the status of the row (active, locked, or deleted)
        /// </summary>
        [Column("ADR_STATUS")]
        public string Status { get; set; }

        /// <summary>
        /// the informal form of address
        /// </summary>
        [Column("ADR_ANREDEKURZ")]
        public string AnredeKurz { get; set; }

        /// <summary>
        /// the formal form of address
        /// </summary>
        [Column("ADR_ANREDELANG")]
        public string AnredeLang { get; set; }

        /// <summary>
        /// the name
        /// </summary>
        [Column("ADR_NAME")]
        public string Name { get; set; }

        /// <summary>
        /// the additional information
        /// </summary>
        [Column("ADR_ZUSATZ")]
        public string Zusatz { get; set; }

        /// <summary>
        /// the street
        /// </summary>
        [Column("ADR_STRASSE")]
        public string Strasse { get; set; }

        /// <summary>
        /// the country
        /// </summary>
        [Column("ADR_LAND")]
        public string Land { get; set; }

        /// <summary>
        /// the ZIP code
        /// </summary>
        [Column("ADR_PLZ")]
        public string Plz { get; set; }

        /// <summary>
        /// the city
        /// </summary>
        [Column("ADR_ORT")]
        public string Ort { get; set; }

        /// <summary>
        /// the fixed line phone number
        /// </summary>
        [Column("ADR_TELEFON")]
        public string Telefon { get; set; }

        /// <summary>
        /// the company
        /// </summary>
        [Column("ADR_FIRMA")]
        public string Firma { get; set; }

        /// <summary>
        /// the mobile phone number
        /// </summary>
        [Column("ADR_MOBIL")]
        public string Mobil { get; set; }

        /// <summary>
        /// the fax number
        /// </summary>
        [Column("ADR_FAX")]
        public string Fax { get; set; }

        /// <summary>
        /// the mail address
        /// </summary>
        [Column("ADR_EMAIL")]
        public string Email { get; set; }

        /// <summary>
        /// the time stamp
        /// </summary>
        [Column("ADR_TIMESTAMP")]
        public DateTime Timestamp { get; set; }

        /// <summary>
        /// the foreign key to parent DmsAppTerminStarke implementation
        /// references the id of the Adresse in the parent DmsAppTerminStarke table
        /// not contained in the table itself, is contained in a CPatient object
        /// </summary>
        public int? AddressId { get; set; }

        /// <summary>
        /// the foreign key to parent DmsAppTerminStarke implementation
        /// references the id of the private Telefon in the parent DmsAppTerminStarke table
        /// not contained in the table itself, is contained in a CPatient object
        /// </summary>
        public int? PrivatePhoneId { get; set; }

        /// <summary>
        /// the foreign key to parent DmsAppTerminStarke implementation
        /// references the id of the work Telefon in the parent DmsAppTerminStarke table
        /// not contained in the table itself, is contained in a CPatient object
        /// </summary>
        public int? WorkPhoneId { get; set; }

        /// <summary>
        /// the foreign key to parent DmsAppTerminStarke implementation
        /// references the id of the Mobilfunkrufnummer in the parent DmsAppTerminStarke table
        /// not contained in the table itself, is contained in a CPatient object
        /// </summary>
        public int? MobilePhoneId { get; set; }

        /// <summary>
        /// the foreign key to parent DmsAppTerminStarke implementation
        /// references the id of the Internetadresse in the parent DmsAppTerminStarke table
        /// not contained in the table itself, is contained in a CPatient object
        /// </summary>
        public int? FaxPhoneId { get; set; }

        /// <summary>
        /// the foreign key to parent DmsAppTerminStarke implementation
        /// references the id of the private Internetadresse in the parent DmsAppTerminStarke table
        /// not contained in the table itself, is contained in a CPatient object
        /// </summary>
        public int? PrivateMailId { get; set; }

        #endregion

        #region static methods

        /// <summary>
        /// Deep clones the Adresse object. The result object is detached from all
        /// other objects.
        /// </summary>
        public static Adresse DeepClone(Adresse adresse)
        {
            // A null input yields null rather than throwing, so callers may clone optional
            // addresses without checking them first.
            if (adresse == null)
            {
                return null;
            }

            // Every property of Adresse is a string, an int, a nullable int or a DateTime, so
            // copying each one leaves the result sharing no mutable object with the source. The Id
            // is kept as well, so attaching both objects to one context would make Entity
            // Framework see two entities with the same key.
            var result = new Adresse
            {
                Id = adresse.Id,
                Status = adresse.Status,

                AnredeKurz = adresse.AnredeKurz,
                AnredeLang = adresse.AnredeLang,
                Name = adresse.Name,
                Zusatz = adresse.Zusatz,
                Strasse = adresse.Strasse,

                Land = adresse.Land,
                Plz = adresse.Plz,
                Ort = adresse.Ort,
                Telefon = adresse.Telefon,
                Firma = adresse.Firma,
                Mobil = adresse.Mobil,
                Fax = adresse.Fax,
                Email = adresse.Email,
                Timestamp = adresse.Timestamp,
                AddressId = adresse.AddressId,
                PrivatePhoneId = adresse.PrivatePhoneId,
                WorkPhoneId = adresse.WorkPhoneId,
                PrivateMailId = adresse.PrivateMailId,
                MobilePhoneId = adresse.MobilePhoneId,
                FaxPhoneId = adresse.FaxPhoneId
            };

            // Any property added to Adresse later must also be copied above, or clones will
            // silently drop it.
            return result;
        }
        #endregion
    }
}
