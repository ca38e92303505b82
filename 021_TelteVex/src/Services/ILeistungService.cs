using OfflineDb.Models;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using System;
using System.Collections.Generic;

namespace TelteVex.Services
{
    /// <summary>
    /// Service-Interface für Leistungen.
    /// </summary>
    public interface ILeistungService
    {
        /// <summary>
        /// Erstellt eine Leistung oder ändert sie.
        /// </summary>
        /// <param name="leistung">
        /// Eine Leistung.
        /// </param>
        void CreateOrUpdateLeistung(Leistung leistung);

        /// <summary>
        /// Erstellt einen Task oder ändert ihn.
        /// </summary>
        /// <param name="task">
        /// Ein Task.
        /// </param>
        /// <param name="initializing">
        /// Gibt an, ob die Datenbank initialisiert wird.
        /// </param>
        void CreateOrUpdateTask(TaskModel task, bool initializing = false);

        /// <summary>
        /// Liefert alle Leistungen
        /// in alphabetischer Reihenfolge 
        /// nach der Kurzbezeichnung.
        /// </summary>
        /// <returns>
        /// Alle Leistungen.
        /// </returns>
        IList<Leistung> GetAllLeistungen();

        /// <summary>
        /// Liefert die Leistung
        /// mit der vorgegebenen ID.
        /// </summary>
        /// <param name="id">
        /// Die ID einer Leistung.
        /// </param>
        /// <returns>
        /// Die gefundene Leistung oder null, 
        /// wenn eine solche Leistung nicht gefunden wurde.
        /// </returns>
        Leistung GetLeistungById(int id);

        /// <summary>
        /// Liefert die Leistung
        /// mit der vorgegebenen GUID.
        /// </summary>
        /// <param name="id">
        /// Die GUID einer Leistung.
        /// </param>
        /// <returns>
        /// Die gefundene Leistung oder null, 
        /// wenn eine solche Leistung nicht gefunden wurde.
        /// </returns>
        Leistung GetLeistungByGuid(Guid id);

        /// <summary>
        /// Liefert die Leistung
        /// mit der vorgegebenen GUID 
        /// bzw. Kurzbezeichnung.
        /// </summary>
        /// <param name="id">
        /// Die GUID der Leistung.
        /// </param>
        /// <param name="kurz">
        /// Die Kurzbezeichnung einer Leistung.
        /// </param>
        /// <returns>
        /// Die gefundene Leistung oder null, 
        /// wenn eine solche Leistung nicht gefunden wurde.
        /// </returns>
        Leistung GetLeistungByGuidOrKurz(Guid id, string kurz);

        /// <summary>
        /// Liefert die Leistung
        /// mit der vorgegebenen Kurzbezeichnung.
        /// </summary>
        /// <param name="kurz">
        /// Die Kurzbezeichnung einer Leistung.
        /// </param>
        /// <returns>
        /// Die gefundene Leistung oder null, 
        /// wenn eine solche Leistung nicht gefunden wurde.
        /// </returns>
        Leistung GetLeistungByKurz(string kurz);

        /// <summary>
        /// Liefert die Leistung
        /// mit der vorgegebenen Task-ID.
        /// </summary>
        /// <param name="id">
        /// Die ID eines Tasks.
        /// </param>
        /// <returns>
        /// Die gefundene Leistung oder null, 
        /// wenn eine solche Leistung nicht gefunden wurde.
        /// </returns>
        Leistung GetLeistungByTaskId(int id);

        /// <summary>
        /// Liefert Leistungen in alphabetischer Reihenfolge
        /// nach der Kurzbezeichnung.
        /// </summary>
        /// <param name="modified">
        /// Der Modifikationsstatus, nach dem gefiltert werden soll.
        /// </param>
        /// <returns>
        /// Die gefundenen Leistungen.
        /// </returns>
        IList<Leistung> GetLeistungen(Modification modified = Modification.None);

        /// <summary>
        /// Initialisiert die Leistungen.
        /// </summary>
        void InitializeLeistungen();

        /// <summary>
        /// Prüft, ob eine Leistung löschbar ist.
        /// </summary>
        /// <param name="leistung">
        /// Eine Leistung.
        /// </param>
        bool IsLeistungDeleteable(Leistung leistung);

        /// <summary>
        /// Setzt das Modifikationsflag für eine Leistung zurück.
        /// </summary>
        /// <param name="taskId">
        /// Die Task-ID einer Leistung.
        /// </param>
        void ResetLeistungModified(int taskId);

        /// <summary>
        /// Löscht den Konflikt mit einer modifizierten Leistung.
        /// </summary>
        /// <param name="id">
        /// Die GUID einer Leistung.
        /// </param>
        void ResolveLeistungError(Guid id);

        /// <summary>
        /// Setzt das Modifikationsflag 
        /// bei einer Leistung.
        /// </summary>
        /// <param name="id">
        /// Die ID der Leistung.
        /// </param>
        /// <param name="modified">
        /// Der entsprechende Flag-Wert.
        /// </param>
        void SetLeistungModified(int id, Modification modified);
    }
}
