/*
 * Contract for storing and finding Mitarbeiter entities. It covers create-or-update from either an
 * entity or a ResourceModel, and lookups by int id, Guid, resource id or kurz. It also offers a
 * list filtered by Modification and calls that set or reset modified and error state.
 */
using OfflineDb.Models;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;
using System;
using System.Collections.Generic;

namespace TelteVex.Services
{
    public interface IMitarbeiterService
    {
        #region Methods

        void CreateOrUpdateMitarbeiter(Mitarbeiter mitarbeiter);

        void CreateOrUpdateResource(ResourceModel resource, bool initializing = false);

        IList<Mitarbeiter> GetAllMitarbeiter();

        Mitarbeiter GetMitarbeiterById(int id);

        Mitarbeiter GetMitarbeiterByGuid(Guid id);

        Mitarbeiter GetMitarbeiterByGuidOrKurz(Guid id, string kurz);

        Mitarbeiter GetMitarbeiterByKurz(string kurz);

        IList<Mitarbeiter> GetMitarbeiter(Modification modified = Modification.None);

        Mitarbeiter GetMitarbeiterByResourceId(int id);

        void InitializeMitarbeiter();

        /// <summary>
        /// Keyed by resource id, unlike SetMitarbeiterModified, which takes a plain id.
        /// </summary>
        void ResetMitarbeiterModified(int resourceId);

        void ResolveMitarbeiterError(Guid id);

        void SetMitarbeiterModified(int id, Modification modified);

        #endregion Methods
    }
}
