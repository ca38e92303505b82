using OfflineDb.Models;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using System;
using System.Collections.Generic;

namespace TelteVex.Services
{
    /// <summary>
    /// Service-Interface für Mitarbeiter.
    /// </summary>
    public interface IMitarbeiterService
    {
        /// <summary>
        /// Erstellt einen Mitarbeiter oder ändert ihn.
        /// </summary>
        /// <param name="mitarbeiter">
        /// Ein Mitarbeiter.
        /// </param>
        void CreateOrUpdateMitarbeiter(Mitarbeiter mitarbeiter);

        /// <summary>
        /// Erstellt eine Resource oder ändert sie.
        /// </summary>
        /// <param name="resource">
        /// Eine Resource.
        /// </param>
        /// <param name="initializing">
        /// Gibt an, ob die Datenbank initialisiert wird.
        /// </param>
        void CreateOrUpdateResource(ResourceModel resource, bool initializing = false);

        /// <summary>
        /// Liefert alle Mitarbeiter 
        /// in alphabetischer Reihenfolge 
        /// nach der Kurzbezeichnung.
        /// </summary>
        /// <returns>
        /// Alle Mitarbeiter.
        /// </returns>
        IList<Mitarbeiter> GetAllMitarbeiter();

        /// <summary>
        /// Liefert den Mitarbeiter
        /// mit der vorgegebenen ID.
        /// </summary>
        /// <param name="id">
        /// Die ID eines Mitarbeiters.
        /// </param>
        /// <returns>
        /// Der gefundene Mitarbeiter oder null, 
        /// wenn ein solcher Mitarbeiter nicht gefunden wurde.
        /// </returns>
        Mitarbeiter GetMitarbeiterById(int id);

        /// <summary>
        /// Liefert den Mitarbeiter
        /// mit der vorgegebenen GUID.
        /// </summary>
        /// <param name="id">
        /// Die GUID eines Mitarbeiters.
        /// </param>
        /// <returns>
        /// Der gefundene Mitarbeiter oder null, 
        /// wenn ein solcher Mitarbeiter nicht gefunden wurde.
        /// </returns>
        Mitarbeiter GetMitarbeiterByGuid(Guid id);

        /// <summary>
        /// Liefert den Mitarbeiter
        /// mit der vorgegebenen GUID 
        /// bzw. Kurzbezeichnung.
        /// </summary>
        /// <param name="id">
        /// Die GUID eines Mitarbeiters.
        /// </param>
        /// <param name="kurz">
        /// Die Kurzbezeichnung eines Mitarbeiters.
        /// </param>
        /// <returns>
        /// Der gefundene Mitarbeiter oder null, 
        /// wenn ein solcher Mitarbeiter nicht gefunden wurde.
        /// </returns>
        Mitarbeiter GetMitarbeiterByGuidOrKurz(Guid id, string kurz);

        /// <summary>
        /// Liefert Mitarbeiter in alphabetischer Reihenfolge
        /// nach der Kurzbezeichnung.
        /// </summary>
        /// <param name="modified">
        /// Der Modifikationsstatus, nach dem gefiltert werden soll.
        /// </param>
        /// <returns>
        /// Die gefundenen Mitarbeiter.
        /// </returns>
        IList<Mitarbeiter> GetMitarbeiter(Modification modified = Modification.None);

        /// <summary>
        /// Liefert den Mitarbeiter
        /// mit der vorgegebenen ResourceId.
        /// </summary>
        /// <param name="id">
        /// Die Id eines Mitarbeiters.
        /// </param>
        /// <returns>
        /// Der gefundene Mitarbeiter oder null, 
        /// wenn ein solcher Mitarbeiter nicht gefunden wurde.
        /// </returns>
        Mitarbeiter GetMitarbeiterByResourceId(int id);

        /// <summary>
        /// Liefert den Mitarbeiter
        /// mit der vorgegebenen Kurzbezeichnung.
        /// </summary>
        /// <param name="kurz">
        /// Die Kurzbezeichnung eines Mitarbeiters.
        /// </param>
        /// <returns>
        /// Der gefundene Mitarbeiter oder null, 
        /// wenn ein solcher Mitarbeiter nicht gefunden wurde.
        /// </returns>
        Mitarbeiter GetMitarbeiterByKurz(string kurz);

        /// <summary>
        /// Initialisiert die Mitarbeiter.
        /// </summary>
        void InitializeMitarbeiter();

        /// <summary>
        /// Setzt das Modifikationsflag für einen Mitarbeiter zurück.
        /// </summary>
        /// <param name="resourceId">
        /// Die Resource-Id eines Mitarbeiters.
        /// </param>
        void ResetMitarbeiterModified(int resourceId);

        /// <summary>
        /// Löscht den Konflikt mit einem modifizierten Mitarbeiter.
        /// </summary>
        /// <param name="id">
        /// Die GUID eines Mitarbeiters.
        /// </param>
        void ResolveMitarbeiterError(Guid id);

        /// <summary>
        /// Setzt das Modifikationsflag 
        /// bei einem Mitarbeiter.
        /// </summary>
        /// <param name="id">
        /// Die ID des Mitarbeiters.
        /// </param>
        /// <param name="modified">
        /// Der entsprechende Flag-Wert.
        /// </param>
        void SetMitarbeiterModified(int id, Modification modified);
    }
}
