/*
 * Reads and writes Patient records, found by local id, Guid, ContactId, or name with birth date.
 * Initialize and GetModified take an id range through minId and maxId, both 0 when omitted;
 * ResetModified is keyed by a ContactId, ResolveError by a Guid. Lookups is a settable
 * LookupsModel property and the one member that is not a method.
 */
using System;
using System.Collections.Generic;
using OfflineDb.TransferObjects.Lookups;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface IPatientRepository
    {
        void Initialize(int minId = 0, int maxId = 0);
        Patient GetById(int id);
        Patient GetByContactId(int id);
        IList<Patient> GetModified(Modification modified = Modification.None, int minId = 0, int maxId = 0);
        Patient GetByGuid(Guid id);
        Patient GetByName(string name, DateTime? geburtsdatum);
        IList<Patient> GetAll();
        Patient GetByGuidOrName(Guid id, string nachname, string vorname, DateTime? geburtsdatum);
        void UpdateContactId(Patient patient, int contactId);
        void CreateOrUpdate(Patient patient);
        LookupsModel Lookups { get; set; }
        string GetSmsNumber(Patient patient);
        void ResetModified(int contactId);
        void ResolveError(Guid id);
        int GetMaxId();
    }
}
