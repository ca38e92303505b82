using OfflineDb.Models;
using OfflineDb.TransferObjects.Lookups;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using System;
using System.Collections.Generic;

namespace TelteVex.Services
{
    /// <summary>
    /// Service-Interface für Patienten.
    /// </summary>
    public interface IPatientService
    {
        /// <summary>
        /// Gibt die Lookup-Listen zurück.
        /// </summary>
        LookupsModel Lookups { get; set; }

        /// <summary>
        /// Erstellt einen Kontakt oder ändert ihn.
        /// </summary>
        /// <param name="contact">
        /// Ein Kontakt.
        /// </param>
        /// <param name="initializing">
        /// Gibt an, ob die Datenbank initialisiert wird.
        /// </param>
        void CreateOrUpdateContact(ContactModel contact, bool initializing = false);

        /// <summary>
        /// Erstellt einen Patienten oder ändert ihn.
        /// </summary>
        /// <param name="patient">
        /// Ein Patient.
        /// </param>
        void CreateOrUpdatePatient(Patient patient);

        /// <summary>
        /// Liefert alle Patienten 
        /// in alphabetischer Reihenfolge 
        /// nach dem Nachnamen.
        /// </summary>
        /// <returns>
        /// Alle Patienten.
        /// </returns>
        IList<Patient> GetAllPatienten();

        /// <summary>
        /// Liefert die maximale ID eines Patienten.
        /// </summary>
        /// <returns>
        /// Die maximale ID oder 0, 
        /// wenn nicht gefunden.
        /// </returns>
        int GetMaxPatientId();

        /// <summary>
        /// Liefert den Patienten
        /// mit der vorgegebenen ContactId.
        /// </summary>
        /// <param name="id">
        /// Die ContactId eines Patienten.
        /// </param>
        /// <returns>
        /// Der gefundene Patient oder null, 
        /// wenn ein solcher Patient nicht gefunden wurde.
        /// </returns>
        Patient GetPatientByContactId(int id);

        /// <summary>
        /// Liefert den Patienten
        /// mit der vorgegebenen GUID.
        /// </summary>
        /// <param name="id">
        /// Die GUID eines Patienten.
        /// </param>
        /// <returns>
        /// Der gefundene Patient oder null, 
        /// wenn ein solcher Patient nicht gefunden wurde.
        /// </returns>
        Patient GetPatientByGuid(Guid id);

        /// <summary>
        /// Liefert den Patienten
        /// mit der vorgegebenen GUID bzw.
        /// vorgegebenen Namensangaben.
        /// </summary>
        /// <param name="id">
        /// Die GUID eines Patienten.
        /// </param>
        /// <param name="nachname">
        /// Der Nachname eines Patienten.
        /// </param>
        /// <param name="vorname">
        /// Der Vorname eines Patienten.
        /// </param>
        /// <param name="geburtsdatum">
        /// Das Geburtsdatum eines Patienten.
        /// </param>
        /// <returns>
        /// Der gefundene Patient oder null, 
        /// wenn ein solcher Patient nicht gefunden wurde.
        /// </returns>
        Patient GetPatientByGuidOrName(Guid id, string nachname, string vorname, DateTime? geburtsdatum);

        /// <summary>
        /// Liefert den Patienten
        /// mit der vorgegebenen ID.
        /// </summary>
        /// <param name="id">
        /// Die ID eines Patienten.
        /// </param>
        /// <returns>
        /// Der gefundene Patient oder null,
        /// wenn ein solcher Patient nicht gefunden wurde.
        /// </returns>
        Patient GetPatientById(int id);

        /// <summary>
        /// Liefert den Patienten
        /// mit dem vorgegebenen Namen und
        /// Geburtsdatum.
        /// </summary>
        /// <param name="name">
        /// Der Name eines Patienten.
        /// </param>
        /// <param name="geburtsdatum">
        /// Das Geburtsdatum eines Patienten.
        /// </param>
        /// <returns>
        /// Der gefundene Patient oder null, 
        /// wenn ein solcher Patient nicht gefunden wurde.
        /// </returns>
        Patient GetPatientByName(string name, DateTime? geburtsdatum);

        /// <summary>
        /// Liefert Patienten in alphabetischer Reihenfolge
        /// nach dem Nachnamen.
        /// </summary>
        /// <param name="modified">
        /// Der Modifikationsstatus, nach dem gefiltert werden soll.
        /// </param>
        /// <returns>
        /// Die gefundenen Patienten.
        /// </returns>
        IList<Patient> GetPatienten(Modification modified = Modification.None, int minId = 0, int maxId = 0);

        /// <summary>
        /// Initialisiert die Patienten.
        /// </summary>
        void InitializePatienten();

        /// <summary>
        /// Prüft, ob ein Patient anonymisierbar ist.
        /// </summary>
        /// <param name="patient">
        /// Ein Patient.
        /// </param>
        bool IsPatientAnonymizable(Patient patient);

        /// <summary>
        /// Prüft, ob ein Patient löschbar ist.
        /// </summary>
        /// <param name="patient">
        /// Ein Patient.
        /// </param>
        bool IsPatientDeleteable(Patient patient);

        /// <summary>
        /// Löscht den Konflikt mit einem modifizierten Patienten.
        /// </summary>
        /// <param name="id">
        /// Die GUID eines Patienten.
        /// </param>
        void ResolvePatientError(Guid id);
    }
}
