/*
 * Contract for storing and finding Patient entities, with a settable LookupsModel property. It
 * covers create-or-update from a Patient or a ContactModel, and lookups by int id, contact id,
 * Guid or name with a nullable geburtsdatum. It also offers a list filtered by Modification and an
 * id range, and checks on whether a patient may be deleted or anonymized.
 */
using OfflineDb.Models;
using OfflineDb.TransferObjects.Lookups;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using System;
using System.Collections.Generic;

namespace TelteVex.Services
{
    public interface IPatientService
    {
        #region Properties

        LookupsModel Lookups { get; set; }

        #endregion Properties

        #region Methods

        void CreateOrUpdateContact(ContactModel contact, bool initializing = false);

        void CreateOrUpdatePatient(Patient patient);

        IList<Patient> GetAllPatienten();

        int GetMaxPatientId();

        Patient GetPatientByContactId(int id);

        Patient GetPatientByGuid(Guid id);

        Patient GetPatientByGuidOrName(Guid id, string nachname, string vorname, DateTime? geburtsdatum);

        Patient GetPatientById(int id);

        Patient GetPatientByName(string name, DateTime? geburtsdatum);

        /// <summary>
        /// The filter and both id bounds are optional, defaulting to Modification.None and 0.
        /// </summary>
        IList<Patient> GetPatienten(Modification modified = Modification.None, int minId = 0, int maxId = 0);

        void InitializePatienten();

        bool IsPatientAnonymizable(Patient patient);

        bool IsPatientDeleteable(Patient patient);

        void ResolvePatientError(Guid id);

        #endregion Methods
    }
}
