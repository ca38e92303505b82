/*
 * Reads and writes Termin rows and the TerminGruppe rows returned by GetGruppentermine. Rows are
 * looked up by AppointmentTaskId, by Guid, by date range, or as the next Termin for a patient or
 * Leistung; Initialize takes an optional start date, an id range and a list of ints named
 * ignoreMitarbeiter. Several members change state from a Guid or an int id alone, without a Termin
 * argument: SetModified, MarkPassive, ResolveError, Cleanup and SetSent.
 */
using System;
using System.Collections.Generic;
using TelteVex.DataAccess;
using TelteVex.DataAccess.Entities;

namespace TelteVex.Repositories
{
    public interface ITerminRepository
    {
        void Initialize(DateTime? startDate, int minId, int maxId, IList<int> ignoreMitarbeiter);
        Termin GetByAppointmentTaskId(Guid id);
        IList<TerminGruppe> GetGruppentermine(Termin termin);
        Termin GetByAppointmentTaskMitarbeiter(Guid atGuid, int mitarbeiterId);
        IList<Termin> GetByAppointmentId(Guid id);
        /// <summary>
        /// GetByGuid and GetByAppointmentId return lists, so one Guid can match more than one
        /// Termin, while GetByAppointmentTaskId returns a single one.
        /// </summary>
        IList<Termin> GetByGuid(Guid id);
        Geraet GetGeraet(Termin termin, int geraetegruppeId, int gesamtdauer = 0);
        Raum GetRaum(Termin termin, int raumgruppeId, int gesamtdauer = 0);
        Auftrag GetAuftragById(int id);
        Auftrag GetAuftragByContact(int id, DateTimeOffset datum);
        void UpdateFarbe(Guid id);
        void UpdateTerminId(Termin termin, Guid terminId);
        /// <summary>
        /// init is a nullable bool, so callers can leave it as null, which is distinct from false.
        /// </summary>
        void CreateOrUpdate(Termin termin, bool? init = null);
        void SetUpdatedByAppointmentTaskId(Guid id);
        void SetDeletedByAppointmentTaskId(Guid id);
        void CreateOrUpdateGruppentermine(Termin termin, List<TerminGruppe> termineGruppe, Termin existingTermin = null);
        void UpdateAppointmentId(Termin termin, int? appointmentId);
        IList<Termin> GetByDate(DateTime beginn, DateTime ende);
        IList<Termin> GetModified(Modification modified = Modification.None, int minId = 0, int maxId = 0);
        IList<Termin> GetAll(int count = 0);
        int GetAllCount();
        IList<Termin> GetBesprechungByGuid(Guid id);
        Termin GetNextTerminByPatient(Patient patient);
        Termin GetNextTerminByLeistung(Leistung leistung);
        void SetModified(Guid id);
        void SetModifiedByMitarbeiter(Mitarbeiter mitarbeiter, DateTime beginn, Modification modified = Modification.None);
        void UpdateAuftrag(int id);
        void MarkPassive(Guid id);
        int GetMaxId();
        void ResolveError(Guid id);
        void Cleanup(Guid id);
        void SetIgnored(Termin termin, bool setSent = false);
        void UpdateAuftragId(Termin termin, int auftragId);
        void SetSent(int id);
    }
}
