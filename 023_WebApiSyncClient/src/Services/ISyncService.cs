using OfflineDb.Models;
using OfflineDb.TransferObjects.Lookups;
using RestSharp;
using System;
using System.Collections.Generic;

namespace WebApiSyncClient.Services
{
    /// <summary>
    /// Pull methods take a rowVersion and fetch only data changed after it. Overloads with a
    /// collection push the local data and return the raw REST response.
    /// </summary>
    public interface ISyncService
    {
        /// <summary>
        /// Synchronisiert einige Appointments vom Provider.
        /// </summary>
        /// <param name="beginDate">Wann geht der Synchronisierungs-Zeitraum los?</param>
        /// <param name="rowVersion">Alle Daten nach dieser Version bekommen.</param>
        /// <param name="resourceId">Falls ein bestimmter Behandler synchronisiert werden soll einfach die ResourceId angeben.</param>
        /// <returns>Eine Liste von Terminen.</returns>
        List<AppointmentModel> SyncAppointments(DateTime? beginDate, string rowVersion = null, Int32? resourceId = null);

        /// <summary>
        /// Holt einen großen Zeitraum von Terminen vom DB-Service mit der Angabe von Anfang und Ende.
        /// </summary>
        /// <param name="beginDate">Wann geht der Synchronisierungs-Zeitraum los?</param>
        /// <param name="endDate">Wann endet der Synchronisierungszeitraum?</param>
        /// <param name="rowVersion">Alle Daten nach dieser Version bekommen.</param>
        /// <returns>Eine Liste von Terminen.</returns>
        List<AppointmentModel> SyncAppointmentChunks(DateTime beginDate, DateTime endDate, ref string rowVersion);

        /// <summary>
        /// Sendet die angegebenen Termine an den Api Service.
        /// </summary>
        IRestResponse SyncAppointments(IEnumerable<AppointmentModel> appointments);

        /// <summary>
        /// Holt von der API alle einmalig auftretenden Daten, wie z.b. StatusNames.
        /// </summary>
        /// <param name="rowVersion">Alle Daten nach dieser Version bekommen.</param>
        LookupsModel SyncLookups(string rowVersion = null);

        /// <summary>
        /// Holt alle Kontakte vom Provider.
        /// </summary>
        List<ContactModel> SyncPatients(string rowVersion = null);

        /// <summary>
        /// Sendet die angegebenen Kontakte an den Api Service.
        /// </summary>
        IRestResponse SyncPatients(IEnumerable<ContactModel> contacts);

        /// <summary>
        /// Holt alle Behandler/Resourcen vom Provider.
        /// </summary>
        List<ResourceModel> SyncResources(string rowVersion = null);

        /// <summary>
        /// Sendet die angegebenen Resources an den Api Service.
        /// </summary>
        IRestResponse SyncResources(IEnumerable<ResourceModel> resources);

        /// <summary>
        /// Holt alle Aufgaben/Tasks vom Provider.
        /// </summary>
        List<TaskModel> SyncTasks(string rowVersion = null);

        /// <summary>
        /// Sendet die angegebenen Aufgaben an den Api Service.
        /// </summary>
        IRestResponse SyncTasks(IEnumerable<TaskModel> tasks);

        /// <summary>
        /// Holt alle Benutzer vom Provider.
        /// </summary>
        List<UserModel> SyncUsers(string rowVersion = null);
    }
}
