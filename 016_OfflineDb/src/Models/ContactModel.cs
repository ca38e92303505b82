using OfflineDb.TransferObjects.Lookups;
using System;
using System.Collections.Generic;


namespace OfflineDb.Models
{
    public class ContactModel : ContactModelBase
    {
        /// <summary>
        /// Sex of the contact (optional)
        /// </summary>
        public int? Sex
        {
            get;
            set;
        }

        /// <summary>
        /// Address of the contact
        /// </summary>
        public List<AddressModel> Addresses
        {
            get;
            set;
        }

        /// <summary>
        /// Telephone numbers of the contact
        /// </summary>
        public List<ContactPhoneModel> ContactPhones
        {
            get;
            set;
        }

        /// <summary>
        /// E-mail addresses of the contact
        /// </summary>
        public List<ContactMailModel> ContactMails
        {
            get;
            set;
        }

        /// <summary>
        /// Title of the contact
        /// </summary>
        public string Title
        {
            get;
            set;
        }

        /// <summary>
        /// Affix of the contact
        /// </summary>
        public string Affix
        {
            get;
            set;
        }

        /// <summary>
        /// Salutation of the contact
        /// </summary>
        public string Salutation
        {
            get;
            set;
        }

        /// <summary>
        /// Contact marked as deleted?
        /// </summary>
        public bool IsDeleted
        {
            get;
            set;
        }

        /// <summary>
        /// Uuid of the contact which this contact is a duplicate. Null if its an unique contact
        /// </summary>
        public Guid? IsDuplicateOf
        {
            // Null means this contact is not marked as a duplicate.
            get;
            set;
        }

        /// <summary>
        /// Specify if the contact has already been anonymized or not
        /// </summary>
        public bool IsAnonymized
        {
            get;
            set;
        }

        /// <summary>
        /// Gets or sets the version of this contact
        /// </summary>
        /// <value>
        /// The version.
        /// </value>
        public string Version { get; set; }

        /// <summary>
        /// Gets or sets the version as int.
        /// </summary>
        /// <value>
        /// The version as int.
        /// </value>
        public long VersionAsInt { get; set; }

        /// <summary>
        /// Identifier of insurance
        /// </summary>
        public string HealthInsuranceId { get; set; }

        /// <summary>
        /// Identifier of health insurance company
        /// </summary>
        public string HealthInsuranceCompanyIdentifier { get; set; }
    }
}
