/*
 * Reads and writes Leistung records together with their sync state. Rows can be found by local id,
 * Guid, Kurz or the TaskId written by UpdateTaskId; the Modification state is set by local id but
 * reset by TaskId, and GetModified filters with Modification.None when no value is passed.
 */
using System;
using System.Collections.Generic;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface ILeistungRepository
    {
        void Initialize();
        Leistung GetById(int id);
        IList<Leistung> GetModified(Modification modified = Modification.None);
        Leistung GetByGuid(Guid id);
        Leistung GetByKurz(string kurz);
        Leistung GetByGuidOrKurz(Guid id, string kurz);
        Leistung GetByTaskId(int id);
        IList<Leistung> GetAll();
        IList<Leistungsgruppe> GetLeistungsgruppenByLeistung(int id);
        void SetModified(int id, Modification modified);
        void ResetModified(int taskId);
        void ResolveError(Guid id);
        void UpdateTaskId(Leistung leistung, int taskId);
        void CreateOrUpdate(Leistung leistung);
    }
}
