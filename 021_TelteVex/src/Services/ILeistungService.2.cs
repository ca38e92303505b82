/*
 * Service layer over Leistung records; most methods match ILeistungRepository members under longer
 * names, such as GetLeistungen for GetModified with the same None default. It adds
 * IsLeistungDeleteable and CreateOrUpdateTask, which takes an OfflineDb TaskModel and an
 * initializing flag that is false when omitted, and has no counterpart of
 * GetLeistungsgruppenByLeistung or UpdateTaskId.
 */
using System;
using System.Collections.Generic;
using OfflineDb.Models;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Services
{
    public interface ILeistungService
    {
        void InitializeLeistungen();
        Leistung GetLeistungById(int id);
        IList<Leistung> GetLeistungen(Modification modified = Modification.None);
        Leistung GetLeistungByGuid(Guid id);
        Leistung GetLeistungByKurz(string kurz);
        Leistung GetLeistungByGuidOrKurz(Guid id, string kurz);
        Leistung GetLeistungByTaskId(int id);
        IList<Leistung> GetAllLeistungen();
        bool IsLeistungDeleteable(Leistung leistung);
        void SetLeistungModified(int id, Modification modified);
        void ResetLeistungModified(int taskId);
        void ResolveLeistungError(Guid id);
        void CreateOrUpdateTask(TaskModel task, bool initializing = false);
        void CreateOrUpdateLeistung(Leistung leistung);
    }
}
