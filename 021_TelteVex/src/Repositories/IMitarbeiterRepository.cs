/*
 * Same shape as ILeistungRepository for Mitarbeiter, with ResourceId in place of TaskId:
 * SetModified works on the local id while ResetModified takes a ResourceId, and UpdateResourceId
 * also receives a short name and a name. GetAllIgnored returns a separate list beside GetAll.
 */
using System;
using System.Collections.Generic;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface IMitarbeiterRepository
    {
        void Initialize();
        Mitarbeiter GetById(int id);
        IList<Mitarbeiter> GetModified(Modification modified = Modification.None);
        Mitarbeiter GetByGuid(Guid id);
        Mitarbeiter GetByResourceId(int id);
        IList<Mitarbeiter> GetAll();
        IList<Mitarbeiter> GetAllIgnored();
        Mitarbeiter GetByGuidOrKurz(Guid id, string kurz);
        Mitarbeiter GetByKurz(string kurz);
        void SetModified(int id, Modification modified);
        void ResetModified(int resourceId);
        void ResolveError(Guid id);
        void UpdateResourceId(Mitarbeiter mitarbeiter, int resourceId, string shortName, string name);
        void CreateOrUpdate(Mitarbeiter mitarbeiter);
    }
}
